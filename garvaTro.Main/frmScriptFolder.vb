Imports System.IO 'for testing access to folder

Public Class frmScriptFolder

    Private Sub frmScriptFolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtScriptFolder.Text = My.Settings.ExportDirectory
        ' Clears the designer placeholder text.
        lblResults.Text = ""

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim tempstr As String
        tempstr = txtScriptFolder.Text
        ' Either slash counts as a trailing separator, so "C:\Scripts" becomes "C:\Scripts\" and
        ' "C:/Scripts/" is kept as is; an empty entry becomes the separator alone.
        If Not tempstr.EndsWith("\") And Not tempstr.EndsWith("/") Then
            tempstr &= Path.DirectorySeparatorChar
        End If
        'folder ends with a proper \ / 
        My.Settings.ExportDirectory = tempstr
        ' Without Save the new path lasts only until the application exits.
        My.Settings.Save()

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnCheckFolder_Click(sender As Object, e As EventArgs) Handles btnCheckFolder.Click

        lblResults.Text = ""
        Dim tempstr As String
        tempstr = txtScriptFolder.Text
        If Not tempstr.EndsWith("\") And Not tempstr.EndsWith("/") Then
            tempstr &= Path.DirectorySeparatorChar
        End If
        'folder ends with a proper \ / 
        Try

            'Test to see if we can access the directory
            Dim testdir As New DirectoryInfo(tempstr)

            ' GetFiles counts files only, not subfolders. A missing folder or denied access throws
            ' here and is reported below.
            Dim files() As FileInfo = testdir.GetFiles ' try to get all files in folder

            lblResults.Text = "Access Successful. " & tempstr & " contains " & files.Count.ToString & " items."

        Catch ex As Exception
            Beep()
            lblResults.Text = "Access to " & tempstr & " Failed:  " & ex.Message
        End Try


    End Sub
End Class
