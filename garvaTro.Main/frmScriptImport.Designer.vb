<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmScriptImport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScriptImport))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.clbScripts = New System.Windows.Forms.CheckedListBox()
        Me.tmrStart = New System.Windows.Forms.Timer(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFiles = New System.Windows.Forms.ComboBox()
        Me.btnImportScripts = New System.Windows.Forms.Button()
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.btnScriptFolder = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtScriptFolder = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRetrieveScriptList = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(1146, 13)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(104, 54)
        Me.btnClose.TabIndex = 28
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'clbScripts
        '
        Me.clbScripts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.clbScripts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbScripts.FormattingEnabled = True
        Me.clbScripts.Location = New System.Drawing.Point(22, 358)
        Me.clbScripts.Margin = New System.Windows.Forms.Padding(4)
        Me.clbScripts.Name = "clbScripts"
        Me.clbScripts.Size = New System.Drawing.Size(826, 321)
        Me.clbScripts.TabIndex = 29
        '
        'tmrStart
        '
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 915)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(173, 26)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Import Into File"
        '
        'cboFiles
        '
        Me.cboFiles.FormattingEnabled = True
        Me.cboFiles.Location = New System.Drawing.Point(198, 910)
        Me.cboFiles.Margin = New System.Windows.Forms.Padding(6)
        Me.cboFiles.Name = "cboFiles"
        Me.cboFiles.Size = New System.Drawing.Size(494, 33)
        Me.cboFiles.TabIndex = 36
        '
        'btnImportScripts
        '
        Me.btnImportScripts.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportScripts.Location = New System.Drawing.Point(748, 877)
        Me.btnImportScripts.Margin = New System.Windows.Forms.Padding(4)
        Me.btnImportScripts.Name = "btnImportScripts"
        Me.btnImportScripts.Size = New System.Drawing.Size(348, 98)
        Me.btnImportScripts.TabIndex = 40
        Me.btnImportScripts.Text = "Import Selected Scripts"
        Me.btnImportScripts.UseVisualStyleBackColor = True
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Location = New System.Drawing.Point(860, 381)
        Me.chkShowAll.Margin = New System.Windows.Forms.Padding(6)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(389, 29)
        Me.chkShowAll.TabIndex = 43
        Me.chkShowAll.Text = "Show Scripts already in belviTix"
        Me.chkShowAll.UseVisualStyleBackColor = True
        '
        'btnScriptFolder
        '
        Me.btnScriptFolder.Location = New System.Drawing.Point(780, 129)
        Me.btnScriptFolder.Margin = New System.Windows.Forms.Padding(6)
        Me.btnScriptFolder.Name = "btnScriptFolder"
        Me.btnScriptFolder.Size = New System.Drawing.Size(270, 44)
        Me.btnScriptFolder.TabIndex = 44
        Me.btnScriptFolder.Text = "Specify Script Folder"
        Me.btnScriptFolder.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(10, 17)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(958, 29)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "(1)  Verify that the Script Folder location is correct.  If not, specify correct l" &
    "ocation."
        '
        'txtScriptFolder
        '
        Me.txtScriptFolder.Enabled = False
        Me.txtScriptFolder.Location = New System.Drawing.Point(26, 79)
        Me.txtScriptFolder.Margin = New System.Windows.Forms.Padding(6)
        Me.txtScriptFolder.Name = "txtScriptFolder"
        Me.txtScriptFolder.Size = New System.Drawing.Size(1020, 31)
        Me.txtScriptFolder.TabIndex = 46
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(10, 219)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(611, 29)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "(2)  Click Button to retrieve a list of Script from HS3."
        '
        'btnRetrieveScriptList
        '
        Me.btnRetrieveScriptList.Location = New System.Drawing.Point(722, 213)
        Me.btnRetrieveScriptList.Margin = New System.Windows.Forms.Padding(6)
        Me.btnRetrieveScriptList.Name = "btnRetrieveScriptList"
        Me.btnRetrieveScriptList.Size = New System.Drawing.Size(290, 44)
        Me.btnRetrieveScriptList.TabIndex = 48
        Me.btnRetrieveScriptList.Text = "Retrieve HS3 Script List"
        Me.btnRetrieveScriptList.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(10, 306)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(527, 29)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "(3)  Select which Scripts to Import from HS3."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(10, 763)
        Me.Label5.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1228, 115)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'frmScriptImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1262, 988)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnRetrieveScriptList)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtScriptFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnScriptFolder)
        Me.Controls.Add(Me.chkShowAll)
        Me.Controls.Add(Me.btnImportScripts)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboFiles)
        Me.Controls.Add(Me.clbScripts)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "frmScriptImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Scripts from HS script folder"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnClose As Button
    Friend WithEvents clbScripts As CheckedListBox
    Friend WithEvents tmrStart As Timer
    Friend WithEvents Label2 As Label
    Friend WithEvents cboFiles As ComboBox
    Friend WithEvents btnImportScripts As Button
    Friend WithEvents chkShowAll As CheckBox
    Friend WithEvents btnScriptFolder As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtScriptFolder As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnRetrieveScriptList As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
End Class
