' Lets the user pick .vb or .cs files from the export folder kept in settings and append each one,
' wrapped in a class, to the script file chosen in cboFiles. Load starts a timer whose single tick
' copies the main form's file choice and shows the folder path. The checklist is filled by
' ScriptsToList when the user asks for it or toggles chkShowAll. Names already in Exports get a
' "*" prefix, which the ItemCheck handler uses to refuse checking them. After a successful import
' the whole application ends.
Imports System.IO

Public Class frmScriptImport

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmScriptImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tmrStart.Start()
    End Sub

    Private Sub tmrStart_Tick(sender As Object, e As EventArgs) Handles tmrStart.Tick
        ' Stopping on the first tick makes this setup run once.
        tmrStart.Stop()
        cboFiles.SelectedIndex = theMainForm.cboFiles.SelectedIndex

        txtScriptFolder.Text = My.Settings.ExportDirectory

    End Sub

    Private Sub ScriptsToList()
        ' use with the directory names come from and the file name - to see if it was already defined

        Dim sdir As String

        clbScripts.Items.Clear()
        sdir = My.Settings.ExportDirectory
        ' Ensures a trailing separator, so "C:\exp" becomes "C:\exp\" before files are listed.
        If Not sdir.Substring(sdir.Length - 1) = Path.DirectorySeparatorChar Then sdir += Path.DirectorySeparatorChar

        Try
            Dim di As New System.IO.DirectoryInfo(sdir)
            Dim files() As System.IO.FileInfo
            Dim fi As System.IO.FileInfo
            files = di.GetFiles()

            Dim fname As String
            Dim sf As String

            For Each fi In files
                If fi.Extension.ToUpper = ".VB" Or fi.Extension.ToUpper = ".CS" Then
                    fname = fi.Name
                    ' Both accepted extensions are three characters, so "Lights.vb" gives
                    ' "Lights", the key form Exports is tested with.
                    sf = fname.Substring(0, fname.Length - 3)     ' strip off .vb or .cs
                    If Exports.ContainsKey(sf) Then
                        ' already exists, mark that way - if not showing all, do not show it in list
                        fname = "*" & fname & " (Already Exists in belviTix Project)"
                        ' The "*" prefix added here is what clbScripts_ItemCheck checks, so marked
                        ' items can be shown but never checked.
                        If chkShowAll.Checked Then clbScripts.Items.Add(fname)
                    Else
                        clbScripts.Items.Add(fname)
                    End If
                End If
            Next
        Catch err As Exception
            ' Any failure while listing logs the folder and the message, then closes the form.
            Beep()
            theMainForm.MyLog("Exception Importing Scripts from: " & sdir)
            theMainForm.MyLog(".... " & err.Message)
            MsgBox("Error Ocurred, see belviTix log", vbOKOnly, "garvaTro")
            Me.Close()
        End Try
    End Sub

    Private Sub btnImportScripts_Click(sender As Object, e As EventArgs) Handles btnImportScripts.Click
        Dim idx, idxp As Integer
        Dim scriptpart As String
        Dim sb As StreamReader
        Dim sw As StreamWriter
        Dim appl As String
        Dim appl2 As String
        Dim fs As String
        Dim ext As String
        Dim Script As String
        Dim Imported As String
        Dim SelectedScripts As Boolean

        Imported = ""
        SelectedScripts = False

        For idx = 0 To clbScripts.Items.Count - 1

            If clbScripts.GetItemChecked(idx) Then       ' import this script

                SelectedScripts = True

                fs = My.Settings.ExportDirectory
                If Not (fs.Substring(fs.Length - 1) = Path.DirectorySeparatorChar) Then fs += Path.DirectorySeparatorChar
                ' Only unmarked items can be checked, so the item text is the plain file name in
                ' the export folder.
                fs += clbScripts.Items(idx).ToString
                sb = New StreamReader(fs)
                scriptpart = sb.ReadToEnd
                sb.Close()

                ' The last three characters, upper-cased, pick the branch, e.g. "Lights.cs" gives
                ' ".CS".
                ext = fs.Substring(fs.Length - 3).ToUpper

                Select Case ext
                    Case ".VB"      ' open destination file
                        ' The destination file must have the same extension as the script being
                        ' imported.
                        fs = cboFiles.Items(cboFiles.SelectedIndex).ToString.ToUpper
                        fs = fs.Substring(fs.Length - 3)
                        If Not (fs = ".VB") Then
                            MsgBox("You are trying to Import a VB script in to a file without an extension of .vb")
                            ' Leaving here keeps any scripts already appended in earlier
                            ' iterations, and no summary is shown.
                            Exit Sub
                        End If
                        ' find VBscripts in path in case running in debug mode (else everything gets messed up)
                        appl2 = My.Application.Info.DirectoryPath
                        idxp = appl2.IndexOf("bin")
                        ' Drops the 14 characters before "bin" from the application path, e.g.
                        ' "C:\src\garvaTro.Main\bin\Debug" gives "C:\src\" plus "VBscripts\".
                        appl = appl2.Substring(0, idxp - 14) & "VBscripts" & Path.DirectorySeparatorChar
                        appl = appl & cboFiles.Items(cboFiles.SelectedIndex).ToString

                        ' Opened in append mode, so existing content stays and each import is
                        ' added at the end.
                        sw = New StreamWriter(appl, True)
                        Script = clbScripts.Items(idx).ToString
                        Script = Script.Substring(0, Script.Length - 3)
                        ' The script body is wrapped in a class named after the file without its
                        ' extension.
                        sw.WriteLine(vbCrLf & "CLASS " & Script)
                        sw.Write(scriptpart)
                        sw.WriteLine(vbCrLf & "END CLASS")
                        sw.Close()
                        ' Collected for the summary message shown after the loop.
                        Imported += clbScripts.Items(idx).ToString.ToUpper & vbCrLf
                    Case ".CS"
                        fs = cboFiles.Items(cboFiles.SelectedIndex).ToString.ToUpper
                        fs = fs.Substring(fs.Length - 3)
                        If Not (fs = ".CS") Then
                            MsgBox("You are trying to Import a C# script in to a file without an extension of .cs")
                            Exit Sub
                        End If

                        appl2 = My.Application.Info.DirectoryPath
                        idxp = appl2.IndexOf("bin")
                        appl = appl2.Substring(0, idxp - 14) & "CSscripts" & Path.DirectorySeparatorChar
                        appl = appl & cboFiles.Items(cboFiles.SelectedIndex).ToString

                        sw = New StreamWriter(appl, True)
                        Script = clbScripts.Items(idx).ToString
                        Script = Script.Substring(0, Script.Length - 3)
                        sw.WriteLine(vbCrLf & "public class " & Script)
                        sw.WriteLine("{")
                        ' Adds a read-only hs field from CSscripts.CSinit.hsobject inside each
                        ' imported class, tagged @DONOTEXPORT.
                        sw.WriteLine("readonly HomeSeerAPI.IHSApplication hs = CSscripts.CSinit.hsobject;       // @DONOTEXPORT)")
                        sw.Write(scriptpart)
                        sw.WriteLine("}")
                        sw.Close()
                        Imported += clbScripts.Items(idx).ToString.ToUpper & vbCrLf
                    Case Else
                        ' Any other extension logs it and stops, leaving earlier appended scripts
                        ' in place.
                        theMainForm.MyLog("Import found invalid extension: " & ext)
                        MsgBox("Processing Error, check belviTix Log", vbOKOnly, "garvaTro")
                        Exit Sub
                End Select
            End If
        Next

        ' End terminates the application at once, after the summary is acknowledged, so the user
        ' can edit the imported scripts.
        If SelectedScripts Then
            Script = "The Following Scripts were Imported:" & vbCrLf & vbCrLf & Imported
            Script += vbCrLf & "   TO: " & cboFiles.Items(cboFiles.SelectedIndex).ToString & vbCrLf & vbCrLf
            Script += "If the Imported Script contains IMPORTS or USING statements, they must be manually moved to the beginning of the Script File" & vbCrLf & vbCrLf
            Script += "The belviTix project will now terminate so you can edit your imported scripts"
            MsgBox(Script, vbOKOnly, "garvaTro")
            End
        Else
            MsgBox("No Scripts Checked", vbOKOnly, "garvaTro")
        End If


    End Sub

    Private Sub clbScripts_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbScripts.ItemCheck
        Dim s As String

        s = clbScripts.Items(e.Index).ToString
        ' Setting NewValue back to Unchecked cancels the check before it takes effect.
        If (e.NewValue = CheckState.Checked) And (s.Substring(0, 1) = "*") Then
            MsgBox("Selected Script already defined in the belviTix Project. Cannot Import it.", vbOKOnly, "garvaTro")
            e.NewValue = CheckState.Unchecked
        End If
    End Sub

    Private Sub chkShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAll.CheckedChanged
        ' The list is rebuilt so marked "already exists" items are added or left out to match the
        ' checkbox.
        ScriptsToList()
    End Sub

    Private Sub btnScriptFolder_Click(sender As Object, e As EventArgs) Handles btnScriptFolder.Click
        Dim f As New frmScriptFolder
        ' The folder dialog may change ExportDirectory, so the shown path is refreshed after it
        ' closes.
        f.ShowDialog()
        f.Dispose()
        f = Nothing

        txtScriptFolder.Text = My.Settings.ExportDirectory
    End Sub

    Private Sub btnRetrieveScriptList_Click(sender As Object, e As EventArgs) Handles btnRetrieveScriptList.Click
        ' Rebuilds the checklist from the current export folder, clearing any earlier checks.
        ScriptsToList()

    End Sub
End Class
