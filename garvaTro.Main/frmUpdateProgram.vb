' Connects the update dialog's buttons to the main form's update check.
Public Class frmUpdateProgram
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnCheckNow_Click(sender As Object, e As EventArgs) Handles btnCheckNow.Click
        Dim sUp As String = theMainForm.CheckForProgramUpdates
        ' Any non-empty result counts as an update found and opens the web page; an empty string
        ' means the program is current.
        If sUp.Length > 0 Then
            theMainForm.GoToWebForUpdates("belviTix")
        Else
            MsgBox("You have the most current version of belviTix", , "belviTix")
        End If
    End Sub
End Class
