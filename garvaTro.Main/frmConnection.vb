''' <summary>
''' Edits the HsComputer setting: loading fills the text box, typing strips colons, and the button
''' saves the text and then ends the application.
''' </summary>
Public Class frmConnection

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        My.Settings.HsComputer = txtHsComputer.Text
        ' Saving must come before End, which stops the process at once.
        My.Settings.Save()
        End

    End Sub

    Private Sub frmConnection_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtHsComputer.Text = My.Settings.HsComputer

    End Sub

    Private Sub txtHsComputer_TextChanged(sender As Object, e As EventArgs) Handles txtHsComputer.TextChanged
        ' A colon is removed wherever it was typed; the rest of the address stays.
        If txtHsComputer.Text.Contains(":") Then
            Beep()
            ' Assigning Text raises TextChanged again; that second pass finds no colon and stops.
            txtHsComputer.Text = txtHsComputer.Text.Replace(":", "")
        End If
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub
End Class
