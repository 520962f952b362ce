Public Class frmConnection

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Save comes before End, which exits the whole program at once.
        My.Settings.HsComputer = txtHsComputer.Text
        My.Settings.Save()
        End

    End Sub

    Private Sub frmConnection_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtHsComputer.Text = My.Settings.HsComputer

    End Sub

    Private Sub txtHsComputer_TextChanged(sender As Object, e As EventArgs) Handles txtHsComputer.TextChanged
        ' Setting Text reruns this handler, which trims the last character until no colon remains.
        If txtHsComputer.Text.Contains(":") Then
            Beep()
            txtHsComputer.Text = txtHsComputer.Text.Substring(0, txtHsComputer.Text.Length - 1)
        End If
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub
End Class
