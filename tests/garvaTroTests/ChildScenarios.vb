' Jobs that end the program with End run in a child process of this program: each returns 0 only if
' End was reached, or a code naming the step that went wrong.
Imports garvaTro

Friend Module ChildScenarios
    Friend Function Run(ByVal args As String()) As Integer
        Select Case args(1)
            Case "connection" : Return Connection()
            Case "import" : Return Import()
        End Select
        Return 2
    End Function

    ' The host cannot be reached, so the connection dialog opens; a colon typed into it is refused.
    Private Function Connection() As Integer
        Settings.HsComputer = "nohost.invalid"
        ShowMainForm()
        Dim f = FindForm(Of frmConnection)(60)
        OnUi(Sub() f.txtHsComputer.Text = "LOCALHOST:")
        If OnUi(Function() f.txtHsComputer.Text) <> "LOCALHOST" Then Return 3
        OnUi(Sub() f.Button2.PerformClick())
        Return 4
    End Function

    ' Lists the export folder, refuses a script the project already has, imports a new one into TryIt.vb.
    Private Function Import() As Integer
        Const existing As String = "*SpeakAndLogCs.cs (Already Exists in belviTix Project)"
        StartProgram()
        OnUi(Sub() MainForm.cboFiles.SelectedItem = "TryIt.vb")
        BeginUi(Sub() MainForm.ImportScriptsToolStripMenuItem.PerformClick())
        Dim f = FindForm(Of frmScriptImport)()
        WaitFor(Function() OnUi(Function() f.txtScriptFolder.Text.Length > 0))
        Dim items = OnUi(Function()
                             f.chkShowAll.Checked = True
                             Return f.clbScripts.Items.Cast(Of String).ToList()
                         End Function)
        If Not items.Contains(existing) OrElse Not items.Contains("ImportedHello.vb") Then Return 3
        OnUi(Sub() f.clbScripts.SetItemChecked(items.IndexOf(existing), True))
        If OnUi(Function() f.clbScripts.CheckedItems.Count) <> 0 Then Return 4
        OnUi(Sub()
                 f.clbScripts.SetItemChecked(items.IndexOf("ImportedHello.vb"), True)
                 f.btnImportScripts.PerformClick()
             End Sub)
        Return 5
    End Function
End Module
