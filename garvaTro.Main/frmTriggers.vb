' Lets the user build, edit and list trigger rows that tie a device and a condition to a script
' file, class and method with parameters. Choosing a file fills the class list from Scripts, and
' choosing a class fills the method list, so the three combo boxes cascade in that order. Add
' builds a TriggerData from the current choices and rebinds the grid to Triggers. The edit button
' copies a selected row back into the editors and removes it from the grid. Another button lists
' HomeSeer device refs sorted by location and name.
Imports HomeSeerAPI
Imports Scheduler
Public Class frmTriggers
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTriggers.CellContentClick

    End Sub

    Private Sub TriggerDataBindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The grid shows Triggers from the start. Preselecting the first condition needs cboCondition
    ''' to hold at least one item, and the device list stays hidden until it is requested.
    ''' </summary>
    Private Sub frmTriggers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        grdTriggers.DataSource = Triggers
        cboCondition.SelectedIndex = 0
        lstDeviceRefs.Hide()
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub cboFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFile.SelectedIndexChanged
        ' Matching ignores case because this value and each script's file name are both
        ' upper-cased.
        Dim s As String = cboFile.Items(cboFile.SelectedIndex).ToString.ToUpper

        cboScript.Items.Clear()
        For Each v As ScriptData In Scripts.Values
            If System.IO.Path.GetFileName(v.Filename).ToUpper = s Then
                ' Several ScriptData entries can share one class, so a class already in the list
                ' is skipped and each class appears once.
                Dim aflag As Boolean = False
                For Each d As String In cboScript.Items
                    If d = v.ClassName Then
                        aflag = True
                        Exit For
                    End If
                Next
                If Not aflag Then
                    cboScript.Items.Add(v.ClassName)
                End If
            End If
        Next
        ' Selecting the first class raises cboScript_SelectedIndexChanged, which in turn fills the
        ' method list.
        If cboScript.Items.Count > 0 Then
            cboScript.SelectedIndex = 0
        End If
        cboScript.Refresh()


    End Sub

    Private Sub cboScript_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboScript.SelectedIndexChanged
        Dim s As String = cboScript.Items(cboScript.SelectedIndex).ToString.ToUpper

        cboMethod.Items.Clear()
        For Each v As ScriptData In Scripts.Values
            ' Every script entry whose class matches adds its method, so the method list holds one
            ' item per matching entry.
            If System.IO.Path.GetFileName(v.ClassName).ToUpper = s Then
                cboMethod.Items.Add(v.MethodName)
            End If
        Next
        If cboMethod.Items.Count > 0 Then
            cboMethod.SelectedIndex = 0
        End If
        cboMethod.Refresh()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Nothing is added unless a file, class and method are all chosen. The condition, device
        ' and parameters are taken as they stand.
        If cboFile.SelectedIndex = -1 Or cboScript.SelectedIndex = -1 Or cboMethod.SelectedIndex = -1 Then Exit Sub
        Dim newrow As New TriggerData(txtDevice.Text, cboCondition.Items(cboCondition.SelectedIndex), cboFile.Items(cboFile.SelectedIndex), cboScript.Items(cboScript.SelectedIndex), cboMethod.Items(cboMethod.SelectedIndex), txtParms.Text)
        Triggers.Add(newrow)

        ' Clearing and then resetting DataSource makes the grid rebuild its rows from Triggers, so
        ' the new entry appears.
        grdTriggers.DataSource = Nothing
        grdTriggers.DataSource = Triggers
        grdTriggers.Refresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each selected row is loaded into the editors and then removed, so with several rows
        ' selected the editors end up holding the last one.
        For Each r As DataGridViewRow In grdTriggers.SelectedRows
            txtDevice.Text = r.Cells("Device").Value.ToString
            For i As Integer = 0 To cboCondition.Items.Count - 1
                If cboCondition.Items(i).ToString = r.Cells("Condition").Value.ToString Then
                    cboCondition.SelectedIndex = i
                    Exit For
                End If
            Next
            ' File must be set before class, and class before method, because each selection
            ' change refills the next combo box. A value that is not found leaves the previous
            ' selection in place.
            For i As Integer = 0 To cboFile.Items.Count - 1
                If cboFile.Items(i).ToString = r.Cells("File").Value.ToString Then
                    cboFile.SelectedIndex = i
                    Exit For
                End If
            Next
            For i As Integer = 0 To cboScript.Items.Count - 1
                If cboScript.Items(i).ToString = r.Cells("Script").Value.ToString Then
                    cboScript.SelectedIndex = i
                    Exit For
                End If
            Next
            For i As Integer = 0 To cboMethod.Items.Count - 1
                If cboMethod.Items(i).ToString = r.Cells("Method").Value.ToString Then
                    cboMethod.SelectedIndex = i
                    Exit For
                End If
            Next

            txtParms.Text = r.Cells("Parms").Value.ToString

            ' With the row removed, a later Add re-creates it from the edited values instead of
            ' leaving the old row beside it.
            grdTriggers.Rows.Remove(r)
        Next

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub btnDeviceRefs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeviceRefs.Click
        Dim col As New List(Of KeyValuePair(Of String, Integer))

        lstDeviceRefs.Show()
        lstDeviceRefs.Items.Add("Retrieving Devices from HS .......")

        Dim dev As Classes.DeviceClass
        Dim EN As Classes.clsDeviceEnumeration
        EN = hs.GetDeviceEnumerator
        If EN Is Nothing Then
            theMainForm.MyLog("Error retrieving Devices from HS")
            lstDeviceRefs.Items.Add("...Error retrieving Devices from HS")
        Else

            Do
                dev = EN.GetNext

                If dev Is Nothing Then
                    ' Continue Do jumps to the Loop While test, so an empty result is skipped
                    ' without ending the enumeration.
                    Continue Do
                End If

                ' Two devices with the same location2, location and name are both listed.
                col.Add(New KeyValuePair(Of String, Integer)(dev.Location2(hs) & "." & dev.Location(hs) & "." & dev.Name(hs), dev.Ref(hs)))

            Loop While Not EN.Finished
        End If

        ' Clearing here also removes the progress or error message, so after a failed enumeration
        ' the list is left empty.
        lstDeviceRefs.Items.Clear()
        ' Keys compare first, and equal keys fall back to the ref. For example, two
        ' "Home.Kitchen.Lamp" entries with refs 17 and 9 list 9 first.
        col.Sort(Function(a, b) If(a.Key = b.Key, a.Value.CompareTo(b.Value), a.Key.CompareTo(b.Key)))
        For Each k As KeyValuePair(Of String, Integer) In col
            ' Refs are zero-padded to four digits, for example 42 shows as "0042". Rows are
            ' ordered by the location and name key, and by ref where two keys are the same.
            lstDeviceRefs.Items.Add(Format(k.Value, "0000") & "  " & k.Key)
        Next
    End Sub
End Class
