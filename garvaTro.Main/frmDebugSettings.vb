''' <summary>
''' Edits the debug logging settings: the check box shows or hides the path controls, and the button
''' writes both values to settings, saves them and closes the form.
''' </summary>
Public Class frmDebugSettings


    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        My.Settings.DebugLoggingEnabled = chkEnableDebugLog.Checked
        My.Settings.DebugLogPath = txtDebugLogPath.Text
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub chkEnableDebugLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableDebugLog.CheckedChanged
        ' When the path controls are hidden, their text is still saved by Button1.
        txtDebugLogPath.Visible = chkEnableDebugLog.Checked
        lblDebugLogPath.Visible = chkEnableDebugLog.Checked
    End Sub

End Class
