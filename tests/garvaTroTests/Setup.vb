' Prepares one run: a work folder as the current directory (where the server writes its debug log),
' settings pointing into it, a script file that the VBscripts project does not compile, the
' stand-in server, and belviTix connected to it.
<SetUpFixture>
Public Class Setup
    Friend Shared Work As String
    Friend Shared NotInProject As String = ScriptFolder(Path.Combine("VBscripts", "NotInProject.vb"))
    Private Shared ReadOnly SavedLocation As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "tenScriptAidLocation.txt")

    <OneTimeSetUp>
    Public Sub StartAll()
        Work = Path.Combine(Path.GetTempPath(), "garvaTroTests-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(Path.Combine(Work, "export"))
        File.WriteAllText(Path.Combine(Work, "Debug_Composite.Log"), "old")
        Environment.CurrentDirectory = Work
        Directory.CreateDirectory(Path.GetDirectoryName(SavedLocation))
        File.WriteAllText(SavedLocation, Reflection.Assembly.GetExecutingAssembly().Location)
        File.WriteAllText(NotInProject, "Public Class NotInProject" & vbCrLf & "    Public Sub Main(ByVal Parms As Object)" & vbCrLf & "    End Sub" & vbCrLf & "End Class" & vbCrLf)
        Settings.DebugLoggingEnabled = True
        Settings.DebugLogPath = Work
        Settings.ExportDirectory = Path.Combine(Work, "export") & Path.DirectorySeparatorChar
        Settings.Save()
        StartServer()
        StartProgram()
    End Sub

    <OneTimeTearDown>
    Public Sub StopAll()
        File.Delete(NotInProject)
        File.Delete(SavedLocation)
        Server.Stop()
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Work, True)
    End Sub
End Class
