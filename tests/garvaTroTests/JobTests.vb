' One test a job, each driving belviTix as its user does, against the stand-in server.
Imports garvaTro

''' <summary>
''' NUnit runs these tests in their Order numbers against one shared belviTix and server, so state
''' carries over between them. For example, Order(10) needs debug logging still on from startup, and
''' Order(11) is what turns it off.
''' </summary>
<TestFixture, Order(1)>
Public Class JobTests

    ''' <summary>
    ''' All four steps run in one Invoke, and PerformClick runs the handler synchronously, so the
    ''' Run handler has returned when this returns. The file is chosen before txtParms is set
    ''' because choosing a file loads that script's remembered parameters into txtParms, as Order(3)
    ''' shows, and would overwrite text typed earlier.
    ''' </summary>
    Private Sub RunFromForm(ByVal file As String, ByVal parms As String, ByVal asHsParms As Boolean)
        OnUi(Sub()
                 MainForm.chkProcessAsHsParms.Checked = asHsParms
                 MainForm.cboFiles.SelectedItem = file
                 MainForm.txtParms.Text = parms
                 MainForm.btnRunSubMain.PerformClick()
             End Sub)
    End Sub

    <Test, Order(1)>
    Public Sub StartupConnectsToTheHostAndIsInitialized()
        Assert.AreEqual("Connected", OnUi(Function() MainForm.lblConnected.Text))
        ' The pattern is the literal text InitIO returned "", that is, an empty-string result.
        ' WaitFor polls the server log for up to 15 seconds because the entry may land after the
        ' label already reads Connected.
        WaitFor(Function() ServerLog().Contains("InitIO returned """""))
        StringAssert.Contains("Config link belviTix registered for belviTix", ServerLog())
        StringAssert.Contains("belviTix: Started", ServerLog())
        ' Debug logging was on, so the old composite log is gone and its button shows.
        Dim log = Path.Combine(Setup.Work, "Debug_Composite.Log")
        ' This passes when the log is missing or no longer starts with "old", so a leftover file
        ' beginning "old" means startup did not replace it.
        Assert.IsFalse(File.Exists(log) AndAlso File.ReadAllText(log).StartsWith("old"))
        Assert.IsTrue(OnUi(Function() MainForm.btnDebugLogs.Visible))
    End Sub

    <Test, Order(2)>
    Public Sub ScriptsOfBothFoldersAreListedAndBound()
        Dim files = OnUi(Function() MainForm.cboFiles.Items.Cast(Of String).ToList())
        CollectionAssert.IsSubsetOf({"AlexaToSonos.vb", "EventsOneMinute.vb", "SpeakAndLogCs.cs"}, files)
        ' The two global files sit in the script folders but are kept out of the run list.
        CollectionAssert.DoesNotContain(files, "VBGlobals.vb")
        CollectionAssert.DoesNotContain(files, "CSGlobals.cs")
        ' Util.Scripts is keyed by "Class.Method" text, and oType.Name gives the bound class, one
        ' from each language.
        Assert.AreEqual("AlexaToSonos", Util.Scripts("AlexaToSonos.Main").oType.Name)
        Assert.AreEqual("SpeakAndLogCs", Util.Scripts("SpeakAndLogCs.Main").oType.Name)
    End Sub

    <Test, Order(3)>
    Public Sub VbScriptRunsWithTheFirstHsParameter()
        ' With HS-parameter handling on, SonosPlayer becomes "Sonos Kitchen", which matches
        ' "kitchen" before the comma, not "office" after it.
        RunFromForm("AlexaToSonos.vb", "control the kitchen,office", True)
        Assert.AreEqual("Sonos Kitchen", Server.Vars("SonosPlayer"))
        Assert.IsTrue(Settings.ProcessAsHsParms)
        ' The parameters are remembered for the script and come back when it is chosen again.
        OnUi(Sub() MainForm.cboFiles.SelectedItem = "SpeakAndLogCs.cs")
        ' Switching away and back makes the form reload the text it stored for AlexaToSonos.
        ' Settings.Parms keeps it under the upper-cased "CLASS.METHOD=" key.
        OnUi(Sub() MainForm.cboFiles.SelectedItem = "AlexaToSonos.vb")
        Assert.AreEqual("control the kitchen,office", OnUi(Function() MainForm.txtParms.Text))
        CollectionAssert.Contains(Settings.Parms, "ALEXATOSONOS.MAIN=control the kitchen,office")
    End Sub

    <Test, Order(4)>
    Public Sub CsScriptRunsWithTheParametersSplitOnCommas()
        ' Here the parameters are not treated as HS parameters, and the log shows the typed text
        ' whole, followed by the end-of-run entry for SpeakAndLogCs.Main.
        RunFromForm("SpeakAndLogCs.cs", "hello,world", False)
        StringAssert.Contains("Speak: hello,world", ServerLog())
        StringAssert.Contains("Debug Ended for SpeakAndLogCs.Main", ServerLog())
    End Sub

    <Test, Order(5)>
    Public Sub AutoRunScriptFromTheHostRunsTheScript()
        ' The host's command calls the plug-in's AutoRunScript with "Class|Method|parms". Tracing
        ' "SpeakAndLogCs|Main|one|two" gives class SpeakAndLogCs, method Main and parameters one
        ' and two, which the script logs back joined as "one|two".
        StringAssert.StartsWith("PluginFunction returned", Server.Command("func AutoRunScript SpeakAndLogCs|Main|one|two"))
        StringAssert.Contains("SpeakAndLogCs: one|two", ServerLog())
    End Sub

    <Test, Order(6)>
    Public Sub ExportThisScriptWritesItWithoutItsLocalLines()
        OnUi(Sub() MainForm.cboFiles.SelectedItem = "SpeakAndLogCs.cs")
        ' The export ends with a modal message box, so it is started with BeginUi. The harness
        ' timer closes that box within about 100 ms, and WaitOne returns False after 30 s if the
        ' click never finishes.
        Assert.IsTrue(BeginUi(Sub() MainForm.btnExportThisScript.PerformClick()).WaitOne(30000))
        Dim text = File.ReadAllText(Path.Combine(Setup.Work, "export", "SpeakAndLogCs.cs"))
        StringAssert.Contains("public void Main(object parms)", text)
        StringAssert.DoesNotContain("@DONOTEXPORT", text)
        ' Last() takes the newest recorded box, the one the export showed at its end.
        StringAssert.StartsWith("The following scripts have been exported", TakeMessageBoxTexts().Last())
        Assert.IsTrue(OnUi(Function() MainForm.Enabled), "main form usable again after the export dialog")
        ' Export Scripts: a class whose lines are all marked is written empty, not with the lines of
        ' the class exported before it.
        Dim kept = Util.Exports("SendAnEmail")
        ' The class's export lines are swapped for a single line carrying @DONOTEXPORT, so every
        ' line of it is dropped. Finally puts the old collection back even if an assert fails,
        ' because later tests share Util.
        Util.Exports("SendAnEmail") = New Specialized.StringCollection()
        Util.Exports("SendAnEmail").Add("    Public Sub Main(ByVal Parms As Object)  ' @DONOTEXPORT")
        Try
            ' frmScriptExport is modal, so BeginUi opens it and FindForm waits until it is
            ' visible.
            Dim done = BeginUi(Sub() MainForm.ExportScriptsToolStripMenuItem.PerformClick())
            Dim f = FindForm(Of frmScriptExport)()
            OnUi(Sub()
                     ' Choosing the file fills clbScripts with its classes, and GetCallerId is
                     ' checked ahead of SendAnEmail. Closing the dialog ends the modal call, which
                     ' lets done be set.
                     f.cboFiles.SelectedItem = "EventsOneMinute.vb"
                     f.clbScripts.SetItemChecked(f.clbScripts.Items.IndexOf("GetCallerId"), True)
                     f.clbScripts.SetItemChecked(f.clbScripts.Items.IndexOf("SendAnEmail"), True)
                     f.btnExportScripts.PerformClick()
                     f.btnClose.PerformClick()
                 End Sub)
            Assert.IsTrue(done.WaitOne(30000))
        Finally
            Util.Exports("SendAnEmail") = kept
        End Try
        StringAssert.Contains("Public Function GetFromOpenCNAM", File.ReadAllText(Path.Combine(Setup.Work, "export", "GetCallerId.vb")))
        ' The class with every line marked must yield an empty file.
        Assert.AreEqual("", File.ReadAllText(Path.Combine(Setup.Work, "export", "SendAnEmail.vb")))
    End Sub

    <Test, Order(7)>
    Public Sub ImportAppendsAScriptAndEndsTheProgram()
        ' The child appends to the real TryIt.vb under Root, so its text is saved here and written
        ' back in Finally.
        Dim target = ScriptFolder(Path.Combine("VBscripts", "TryIt.vb"))
        Dim before = File.ReadAllText(target)
        ' ChildScenarios.Import looks for exactly the name "ImportedHello.vb" in the export
        ' folder's list.
        File.WriteAllText(Path.Combine(Setup.Work, "export", "ImportedHello.vb"), "Public Sub Main(ByVal Parms As Object)" & vbCrLf & "End Sub" & vbCrLf)
        Try
            ' The child returns 0 only if End was reached. Otherwise 2 means an unknown scenario
            ' name, 3 a missing list entry, 4 that the existing script could be checked, and 5
            ' that the import click returned without ending the program.
            Assert.AreEqual(0, RunChild("import"))
            ' The Replace pair normalises line ends. LF becomes CRLF, which turns an existing CRLF
            ' into CR CR LF, and the second Replace folds that back to CRLF, so mixed endings
            ' compare as CRLF. The imported body is wrapped in CLASS ImportedHello and END CLASS,
            ' with a blank line before END CLASS.
            StringAssert.EndsWith(vbCrLf & "CLASS ImportedHello" & vbCrLf & "Public Sub Main(ByVal Parms As Object)" & vbCrLf & "End Sub" & vbCrLf & vbCrLf & "END CLASS" & vbCrLf, File.ReadAllText(target).Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
        Finally
            File.WriteAllText(target, before)
        End Try
    End Sub

    <Test, Order(8)>
    Public Sub ScriptFolderIsCheckedAndSaved()
        ' The helper's location file, read at startup, shows its button.
        Assert.IsTrue(OnUi(Function() MainForm.btnRunTenScriptAid.Visible))
        Dim folder = Path.Combine(Setup.Work, "export")
        ' An empty folder is taken as the root folder, checked and saved so.
        Dim empty = OnUi(Function()
                             ' Each form is built, shown and driven on the UI thread, and Using
                             ' disposes it before the results leave that thread as strings.
                             Using f As New frmScriptFolder
                                 f.Show()
                                 f.txtScriptFolder.Text = ""
                                 f.btnCheckFolder.PerformClick()
                                 f.btnSave.PerformClick()
                                 Return f.lblResults.Text
                             End Using
                         End Function)
        ' An empty folder is reported as the bare separator; on Linux the text starts "Access
        ' Successful. / contains".
        StringAssert.StartsWith("Access Successful. " & Path.DirectorySeparatorChar & " contains", empty)
        ' Reload rereads the saved file, so the assert checks what Save wrote rather than the
        ' in-memory value.
        Settings.Reload()
        Assert.AreEqual(Path.DirectorySeparatorChar.ToString, Settings.ExportDirectory)
        Dim results = OnUi(Function()
                               Using f As New frmScriptFolder
                                   f.Show()
                                   ' A missing folder gives a result containing "Failed", while
                                   ' the export folder passes. Only the second one is saved.
                                   f.txtScriptFolder.Text = Path.Combine(Setup.Work, "missing")
                                   f.btnCheckFolder.PerformClick()
                                   Dim bad = f.lblResults.Text
                                   f.txtScriptFolder.Text = folder
                                   f.btnCheckFolder.PerformClick()
                                   Dim good = f.lblResults.Text
                                   f.btnSave.PerformClick()
                                   Return {bad, good}
                               End Using
                           End Function)
        StringAssert.Contains("Failed", results(0))
        StringAssert.StartsWith("Access Successful. ", results(1))
        Settings.Reload()
        ' The saved folder gains a trailing separator, so ".../export" is stored as ".../export/".
        Assert.AreEqual(folder & Path.DirectorySeparatorChar, Settings.ExportDirectory)
    End Sub

    <Test, Order(9)>
    Public Sub ConnectionDialogSavesTheHostAndEnds()
        ' In the child, an unreachable host opens the connection dialog. The text "LOCALHOST:"
        ' must read back without the colon (else code 3), and Button2 must end the program (else
        ' 4). Reload then reads the value the child process saved.
        Assert.AreEqual(0, RunChild("connection"))
        Settings.Reload()
        Assert.AreEqual("LOCALHOST", Settings.HsComputer)
    End Sub

    <Test, Order(10)>
    Public Sub ShowHsDebugLogOpensTheServersLogInTheViewer()
        Dim log = Path.Combine(Setup.Work, "Debug_Composite.Log")
        StringAssert.Contains("belviTix: Started", File.ReadAllText(log))
        ' PATH is prefixed with the viewer folder so belviTix's start of Notepad.exe resolves
        ' there.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "stubs", "Notepad") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        OnUi(Sub() MainForm.btnDebugLogs.PerformClick())
        Dim viewer = MainForm.DebugLogProccess
        Try
            ' On Linux, /proc/<pid>/cmdline lists the arguments, each ended by a NUL byte. The
            ' check therefore needs the last two arguments to be exactly Viewer.exe and the log
            ' path.
            WaitFor(Function() File.ReadAllText("/proc/" & viewer.Id & "/cmdline").EndsWith("Viewer.exe" & vbNullChar & log & vbNullChar))
            Assert.IsFalse(OnUi(Function() MainForm.lstLog.Items.Cast(Of String).Any(Function(l) l.Contains("Could not find Debug Log"))))
        Finally
            ' Kill sits in Finally so the viewer window never outlives the test.
            viewer.Kill()
        End Try
    End Sub

    <Test, Order(11)>
    Public Sub DebugSettingsAreSavedAndApplied()
        ' The settings dialog is modal, so BeginUi opens it. Its box is still checked because
        ' debug logging has stayed on since startup.
        BeginUi(Sub() MainForm.mnuHsLogSettings.PerformClick())
        Dim f = FindForm(Of frmDebugSettings)()
        Assert.IsTrue(OnUi(Function() f.chkEnableDebugLog.Checked))
        OnUi(Sub()
                 f.chkEnableDebugLog.Checked = False
                 f.txtDebugLogPath.Text = Path.Combine(Setup.Work, "other")
                 f.Button1.PerformClick()
             End Sub)
        ' The debug-log button hides only after the dialog closes, so WaitFor polls for it.
        WaitFor(Function() Not OnUi(Function() MainForm.btnDebugLogs.Visible))
        Settings.Reload()
        Assert.IsFalse(Settings.DebugLoggingEnabled)
        Assert.AreEqual(Path.Combine(Setup.Work, "other"), Settings.DebugLogPath)
    End Sub

    <Test, Order(12)>
    Public Sub UpdateCheckReportsAndSavesTheChoice()
        ' Earlier box texts are drained so that only this update check's boxes are examined.
        TakeMessageBoxTexts()
        Dim done = BeginUi(Sub() MainForm.mnuCheckForUpdates.PerformClick())
        Dim f = FindForm(Of frmUpdateProgram)()
        OnUi(Sub()
                 f.chkAutoUpdates.Checked = True
                 f.btnCheckNow.PerformClick()
                 f.btnClose.PerformClick()
             End Sub)
        Assert.IsTrue(done.WaitOne(30000))
        ' The box was closed by the harness timer, which recorded its text.
        CollectionAssert.Contains(TakeMessageBoxTexts(), "You have the most current version of belviTix")
        Settings.Reload()
        Assert.IsTrue(Settings.AutoUpdates)
    End Sub

    <Test, Order(13)>
    Public Sub TriggersFormShowsTriggersAndDevices()
        ' A second device of the same name is listed too; Add with no script chosen adds nothing.
        Server.Devices.Add(New HsServer.Device With {.Ref = 99, .Location2 = "Virtual", .Location = "Virtual", .Name = "Guests"})
        Dim shown As String()
        Try
            shown = OnUi(Function()
                             ' The trigger is added to Util.Triggers before the form opens so the
                             ' grid shows it. The count of "1" then shows that Add, with no script
                             ' chosen, added no row.
                             Util.Triggers.Add(New TriggerData("Virtual Virtual Guests", "Value Change", "TryIt.vb", "TryIt", "Main", "x"))
                             Using f As New frmTriggers
                                 f.Show()
                                 f.btnDeviceRefs.PerformClick()
                                 f.btnAdd.PerformClick()
                                 Return {CStr(f.grdTriggers.Rows(0).Cells("Device").Value), f.grdTriggers.Rows.Count.ToString, String.Join("|", f.lstDeviceRefs.Items.Cast(Of String))}
                             End Using
                         End Function)
        Finally
            Server.Devices.RemoveAt(Server.Devices.Count - 1)
        End Try
        Assert.AreEqual("Virtual Virtual Guests", shown(0))
        Assert.AreEqual("1", shown(1))
        ' Each entry shows the ref padded to four digits and two spaces, then the dotted location
        ' and name. Ref 99 gives "0099  Virtual.Virtual.Guests", listed beside device 1 of the
        ' same name.
        StringAssert.Contains("0001  Virtual.Virtual.Guests", shown(2))
        StringAssert.Contains("0099  Virtual.Virtual.Guests", shown(2))
    End Sub

    <Test, Order(14)>
    Public Sub DeviceControlScriptsSwitchTheSprinkler()
        ' RunScript is called directly on the UI thread with one empty parameter. Device 20's
        ' value reads 100 after the on script and 0 after the off script.
        OnUi(Sub() MainForm.RunScript("SprinklerOn", "Main", {""}))
        Assert.AreEqual(100, Server.Find(20).Value)
        OnUi(Sub() MainForm.RunScript("SprinklerOff", "Main", {""}))
        Assert.AreEqual(0, Server.Find(20).Value)
    End Sub

    <Test, Order(15)>
    Public Sub HouseStatusReadsDevicesAndVariables()
        OnUi(Sub() MainForm.RunScript("HouseStatus", "Main", {""}))
        ' The script builds HouseStatus from device states and stored variables, and the test
        ' checks its start and the player part.
        StringAssert.StartsWith("house alarm is Ready To Arm", CStr(Server.Vars("HouseStatus")))
        StringAssert.Contains("ten is now controlling the Sonos Kitchen player", CStr(Server.Vars("HouseStatus")))
    End Sub

    <Test, Order(16)>
    Public Sub PbxRecordNamesTheCallerFromTheLocalStore()
        ' The schema from MailList.sql is created and one caller row is added. The parameters keep
        ' the values out of the SQL text.
        Using con As New System.Data.SQLite.SQLiteConnection("data source=""d:\files\maillist\MailList.db3""")
            con.Open()
            Call New System.Data.SQLite.SQLiteCommand(File.ReadAllText(ScriptFolder(Path.Combine("VBscripts", "MailList.sql"))), con).ExecuteNonQuery()
            Dim insert As New System.Data.SQLite.SQLiteCommand("INSERT INTO PhoneNumbers (Number, Name, Type) VALUES (@Number, @Name, @Type)", con)
            insert.Parameters.AddWithValue("@Number", "3145550123")
            insert.Parameters.AddWithValue("@Name", "Jane Caller")
            insert.Parameters.AddWithValue("@Type", "Friend")
            insert.ExecuteNonQuery()
        End Using
        ' The device text is set to a caller record whose number matches the inserted row, before
        ' the script reads it.
        Server.Find("tenHsPanPbx01").Text = "CID,3145550123,x,y,0"
        OnUi(Sub() MainForm.RunScript("PbxRecordReceived", "Main", {""}))
        StringAssert.Contains("Speak: House Phone is Ringing", ServerLog())
        StringAssert.Contains("SpeakCall From Jane Caller", ServerLog())
        Using con As New System.Data.SQLite.SQLiteConnection("data source=""d:\files\Lantavan D Web Sites\PhoneCalls.db3""")
            con.Open()
            ' The script's call log must hold the looked-up name with type Call, joined here as
            ' "Name|Type".
            Assert.AreEqual("Jane Caller|Call", New System.Data.SQLite.SQLiteCommand("SELECT Name || '|' || Type FROM PhoneLog", con).ExecuteScalar())
        End Using
    End Sub

    <Test, Order(17)>
    Public Sub HelpMenuAndLogOptionStartTheSavedHelpers()
        Dim helper = Path.Combine(Setup.Work, "helper.sh"), ran = Path.Combine(Setup.Work, "helper.ran")
        ' Each run of the helper appends one line to helper.ran. chmod makes it executable so it
        ' can be started directly.
        File.WriteAllText(helper, "#!/bin/sh" & vbLf & "echo ran >> '" & ran & "'" & vbLf)
        Process.Start("chmod", "+x " & helper).WaitForExit()
        Dim docs = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' Both location files name the same helper, so line counts of 1, 2 and 3 show that each of
        ' the three actions started it once more.
        File.WriteAllText(Path.Combine(docs, "tenScriptAidLocation.txt"), helper)
        File.WriteAllText(Path.Combine(docs, "tenHsEventsLocation.txt"), helper)
        TakeMessageBoxTexts()
        Try
            OnUi(Sub() MainForm.tenScriptAidMenuItem.PerformClick())
            WaitFor(Function() File.Exists(ran) AndAlso File.ReadAllLines(ran).Length = 1)
            OnUi(Sub() MainForm.tenHsEventsMenuItem.PerformClick())
            WaitFor(Function() File.ReadAllLines(ran).Length = 2)
            OnUi(Sub() MainForm.chkUseHsEventsForLog.Checked = True)
            WaitFor(Function() File.ReadAllLines(ran).Length = 3)
            ' No message box means none of the three starts reported an error.
            CollectionAssert.IsEmpty(TakeMessageBoxTexts())
        Finally
            ' Unchecking the option and deleting the events location file keep the log option from
            ' starting the helper in later runs.
            OnUi(Sub() MainForm.chkUseHsEventsForLog.Checked = False)
            File.Delete(Path.Combine(docs, "tenHsEventsLocation.txt"))
        End Try
    End Sub
End Class
