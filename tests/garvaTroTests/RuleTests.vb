' The rules and error paths that running scripts rests on, then the host ending the program.
Imports garvaTro

''' <summary>
''' Order(2) runs these tests before TerminationTests, which closes the program they all drive.
''' </summary>
<TestFixture, Order(2)>
Public Class RuleTests

    <Test>
    Public Sub PluginFunctionRejectsBadRequests()
        ' Each command is followed by a check of the server log for the refusal or error it should
        ' cause.
        Server.Command("func AutoRunScript SpeakAndLogCs")
        StringAssert.Contains("You must specify at least 2 parameters", ServerLog())
        Server.Command("func NoSuchProc")
        StringAssert.Contains("Method NoSuchProc does not exist in this plugin.", ServerLog())
        Server.Command("func AutoRunScript")
        StringAssert.Contains("Error in PluginProc", ServerLog())
    End Sub

    <Test>
    Public Sub ScriptsThatCannotRunAreRefused()
        ' Drains message box texts left by earlier tests, so indices 0 to 3 below belong only to
        ' these attempts.
        TakeMessageBoxTexts()
        OnUi(Sub()
                 ' Setup writes this file, but the VBscripts project does not compile it, so
                 ' running it must be refused.
                 MainForm.cboFiles.SelectedItem = "NotInProject.vb"
                 MainForm.btnRunSubMain.PerformClick()
                 MainForm.RunScript("NoSuchClass", "Main", {""})
                 ' "main" differs from the defined "Main" only in case; the expected result is a
                 ' warning and then a refusal.
                 MainForm.RunScript("SpeakAndLogCs", "main", {""})
             End Sub)
        Dim texts = TakeMessageBoxTexts()
        StringAssert.StartsWith("You cannot Run NotInProject.vb", texts(0))
        Assert.AreEqual("Attempt to run a script that is not defined to belviTix: NoSuchClass.Main", texts(1))
        StringAssert.StartsWith("Warning:  Method name= main", texts(2))
        Assert.AreEqual("Attempt to run a script that is not defined to belviTix: SpeakAndLogCs.main", texts(3))
    End Sub

    <Test>
    Public Sub ScriptExceptionIsReportedAndLogged()
        TakeMessageBoxTexts()
        OnUi(Sub() MainForm.RunScript("Test01", "Main", {""}))
        CollectionAssert.Contains(TakeMessageBoxTexts(), "Execution Error in Test01.Main, see belviTix Log")
        ' A script error makes the log list visible.
        Assert.IsTrue(OnUi(Function() MainForm.lstLog.Visible))
        StringAssert.Contains("Debug Ended for Test01.Main", ServerLog())
    End Sub
End Class

<TestFixture, Order(3)>
Public Class TerminationTests

    <Test>
    Public Sub HostDisconnectShowsTerminatingAndClosesTheProgram()
        Server.Command("disconnect")
        ' The terminating form must appear before the main form is disposed or hidden.
        WaitFor(Function() OnUi(Function() Application.OpenForms.OfType(Of frmTerminating).Any()), 30)
        WaitFor(Function() OnUi(Function() MainForm.IsDisposed OrElse Not MainForm.Visible), 30)
    End Sub
End Class
