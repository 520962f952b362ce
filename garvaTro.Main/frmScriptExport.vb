''' <summary>
''' Lets the user pick a source file in cboFiles, lists the distinct class names of the Scripts
''' entries from that file, previews one class's lines from Exports, and writes each checked class's
''' lines to the export directory. Choosing a file rebuilds the checked list, and the export then
''' reads Exports by each checked name and takes the extension from the chosen file name. When
''' FastExport is set, the class selected in the main form is checked, previewed and exported at
''' once, and a timer then closes the dialog. Both ways of closing set DialogResult to Cancel.
''' </summary>
Public Class frmScriptExport

    Private Sub clbScripts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clbScripts.SelectedIndexChanged
        ' Clearing the list for another file leaves no selection.
        If clbScripts.SelectedIndex = -1 Then Exit Sub
        ' The preview looks up the lines in Exports by the name shown in the list, so each listed
        ' class name is used as an Exports key.
        Dim toExport As String = clbScripts.Items(clbScripts.SelectedIndex).ToString
        lblScript.Text = toExport
        txtScript.Text = ""
        txtScript.Visible = False
        Dim xcodeline As String

        For Each xcodeline In Exports(toExport)
            txtScript.AppendText(xcodeline & vbNewLine)
        Next
        txtScript.Visible = True
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click
        For xx As Integer = 0 To clbScripts.Items.Count - 1
            clbScripts.SetItemCheckState(xx, CheckState.Unchecked)
        Next
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        For xx As Integer = 0 To clbScripts.Items.Count - 1
            clbScripts.SetItemCheckState(xx, CheckState.Checked)
        Next

    End Sub

    Private Sub btnExportScripts_Click(sender As Object, e As EventArgs) Handles btnExportScripts.Click
        ExportTheScripts()
    End Sub
    Private Sub ExportTheScripts()
        Dim ClassName As String
        Dim DestinationDirectory As String
        Dim theMsg As String
        ' Emptied for each class and grown by ReDim Preserve below, so a class with no kept line
        ' is written as an empty file.
        Dim excode(5) As String
        Dim theActualLine As String
        Dim nn As Integer
        Dim destiFile As String
        Dim writeTime As Date
        Dim isAnySelected As Boolean = False

        Dim timeCheckStart As Date = Now
        DestinationDirectory = My.Settings.ExportDirectory
        theMsg = "The following scripts have been exported to " & My.Settings.ExportDirectory & vbCrLf & vbCrLf
        theMainForm.MyLog(theMsg)
        For xx As Integer = 0 To clbScripts.Items.Count - 1
            If clbScripts.GetItemChecked(xx) Then
                isAnySelected = True
                ClassName = clbScripts.Items(xx).ToString

                nn = 0
                ReDim excode(-1)
                For ii As Integer = 0 To Exports(ClassName).Count - 1
                    theActualLine = Exports(ClassName).Item(ii)
                    ' The test is on the upper-cased line, so a marker written in any case, such
                    ' as "@DoNotExport", drops the line.
                    If theActualLine.ToUpper.Contains("@DONOTEXPORT") Then
                        Continue For
                    End If
                    ReDim Preserve excode(nn)
                    excode(nn) = theActualLine
                    nn += 1
                Next

                theActualLine = cboFiles.Text

                ' The extension is the last three characters of the chosen file name, so "Main.vb"
                ' gives ".vb" and class "Foo" is written as "Foo.vb"; a file name shorter than
                ' three characters makes Substring throw.
                theActualLine = theActualLine.Substring(theActualLine.Length - 3)
                ' The directory setting is joined by plain concatenation, so it has to end with a
                ' path separator.
                destiFile = DestinationDirectory & ClassName & theActualLine

                Try
                    System.IO.File.WriteAllLines(destiFile, excode)
                    theMsg = theMsg & "      " & ClassName & theActualLine & vbCrLf
                    theMainForm.MyLog("      " & ClassName & theActualLine)
                Catch ex As Exception
                    MsgBox("Write Failed for: " & destiFile & vbCrLf & "EX: " & ex.Message)
                    ' A failed write ends the whole export: later checked classes are not written
                    ' and the summary box is not shown.
                    Exit Sub
                End Try

                writeTime = System.IO.File.GetLastWriteTime(destiFile)
                Dim dd As TimeSpan = writeTime - timeCheckStart

                Dim tt As Double = dd.TotalMilliseconds
                ' Compares the file's last-write time with the moment the export began; a write
                ' time 5 seconds before the start gives tt = -5000 and raises both warnings, while
                ' small clock differences under 3 seconds pass.
                If tt < -3000 Then
                    MsgBox("File may not have been copied, LastModifiedDate looks hinky: " & DestinationDirectory & ClassName & ".vb" & vbCrLf)
                    MsgBox("    Destination File Time is now: " & writeTime.ToString)
                End If
            End If
        Next
        If isAnySelected = False Then
            MsgBox("NO SCRIPTS SELECTED FOR EXPORT", , "belviTix Export")
        Else
            MsgBox(theMsg, , "belviTix Export")
        End If

    End Sub

    Private Sub cboFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFiles.SelectedIndexChanged
        clbScripts.Items.Clear()

        Dim sf As ScriptData

        Dim theFileName As String
        Dim classWasSeen As Boolean
        Dim SelectedClass As String
        Dim SelectedFile As String = cboFiles.Items(cboFiles.SelectedIndex).ToString

        For Each sf In Scripts.Values
            theFileName = System.IO.Path.GetFileName(sf.Filename)
            ' Only entries whose file name, without its directory, equals the chosen item are
            ' listed.
            If theFileName <> SelectedFile Then Continue For
            classWasSeen = False
            ' Several Scripts entries can share a class name, so this scan keeps each name in the
            ' list once.
            For Each wrkClass As String In clbScripts.Items
                If wrkClass = sf.ClassName Then
                    classWasSeen = True
                    Exit For
                End If
            Next
            If classWasSeen Then Continue For
            clbScripts.Items.Add(sf.ClassName)
            ' Only the class currently selected in the main form is checked and selected in fast
            ' mode.
            SelectedClass = theMainForm.cboClasses.Items(theMainForm.cboClasses.SelectedIndex).ToString
            'NOTE - ClassName should eq FunctionName - limited testing suggest it's true
            If SelectedClass <> clbScripts.Items(clbScripts.Items.Count - 1).ToString Then
                Continue For
            End If
            If FastExport = True Then
                clbScripts.SetItemCheckState(clbScripts.Items.Count - 1, CheckState.Checked)
                ' Setting SelectedIndex also runs the preview handler, filling txtScript with this
                ' class's lines.
                clbScripts.SelectedIndex = clbScripts.Items.Count - 1
            End If
        Next
        If FastExport Then
            ExportTheScripts()
            tmrCloseForm.Start()
        End If

    End Sub
    Private Sub btnScriptFolder_Click(sender As Object, e As EventArgs) Handles btnScriptFolder.Click
        Dim frmFolderPath As New frmScriptFolder
        frmFolderPath.ShowDialog()
        frmFolderPath.Dispose()
        frmFolderPath = Nothing
    End Sub

    Private Sub tmrCloseForm_Tick(sender As Object, e As EventArgs) Handles tmrCloseForm.Tick
        ' Stopping the timer first makes it fire only once before the dialog closes.
        tmrCloseForm.Stop()
        Me.DialogResult = DialogResult.Cancel

    End Sub
End Class
