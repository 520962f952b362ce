<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScriptExport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScriptExport))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFiles = New System.Windows.Forms.ComboBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnExportScripts = New System.Windows.Forms.Button()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.lblScript = New System.Windows.Forms.Label()
        Me.txtScript = New System.Windows.Forms.TextBox()
        Me.clbScripts = New System.Windows.Forms.CheckedListBox()
        Me.btnScriptFolder = New System.Windows.Forms.Button()
        Me.tmrCloseForm = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(20, 73)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 26)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Scripts"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 23)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 26)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "File"
        '
        'cboFiles
        '
        Me.cboFiles.FormattingEnabled = True
        Me.cboFiles.Location = New System.Drawing.Point(74, 17)
        Me.cboFiles.Margin = New System.Windows.Forms.Padding(6)
        Me.cboFiles.Name = "cboFiles"
        Me.cboFiles.Size = New System.Drawing.Size(1042, 33)
        Me.cboFiles.TabIndex = 30
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(1296, 23)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(164, 54)
        Me.btnClose.TabIndex = 27
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnExportScripts
        '
        Me.btnExportScripts.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportScripts.Location = New System.Drawing.Point(22, 650)
        Me.btnExportScripts.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExportScripts.Name = "btnExportScripts"
        Me.btnExportScripts.Size = New System.Drawing.Size(348, 98)
        Me.btnExportScripts.TabIndex = 26
        Me.btnExportScripts.Text = "Export Selected Scripts"
        Me.btnExportScripts.UseVisualStyleBackColor = True
        '
        'btnClearAll
        '
        Me.btnClearAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearAll.Location = New System.Drawing.Point(208, 590)
        Me.btnClearAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(136, 38)
        Me.btnClearAll.TabIndex = 25
        Me.btnClearAll.Text = "Clear All"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAll.Location = New System.Drawing.Point(44, 590)
        Me.btnSelectAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(136, 38)
        Me.btnSelectAll.TabIndex = 24
        Me.btnSelectAll.Text = "Select All"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'lblScript
        '
        Me.lblScript.AutoSize = True
        Me.lblScript.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScript.Location = New System.Drawing.Point(378, 73)
        Me.lblScript.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblScript.Name = "lblScript"
        Me.lblScript.Size = New System.Drawing.Size(0, 26)
        Me.lblScript.TabIndex = 23
        '
        'txtScript
        '
        Me.txtScript.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScript.Location = New System.Drawing.Point(384, 102)
        Me.txtScript.Margin = New System.Windows.Forms.Padding(4)
        Me.txtScript.Multiline = True
        Me.txtScript.Name = "txtScript"
        Me.txtScript.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtScript.Size = New System.Drawing.Size(1108, 587)
        Me.txtScript.TabIndex = 22
        '
        'clbScripts
        '
        Me.clbScripts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.clbScripts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbScripts.FormattingEnabled = True
        Me.clbScripts.Location = New System.Drawing.Point(22, 102)
        Me.clbScripts.Margin = New System.Windows.Forms.Padding(4)
        Me.clbScripts.Name = "clbScripts"
        Me.clbScripts.Size = New System.Drawing.Size(346, 408)
        Me.clbScripts.TabIndex = 21
        '
        'btnScriptFolder
        '
        Me.btnScriptFolder.Location = New System.Drawing.Point(768, 712)
        Me.btnScriptFolder.Margin = New System.Windows.Forms.Padding(6)
        Me.btnScriptFolder.Name = "btnScriptFolder"
        Me.btnScriptFolder.Size = New System.Drawing.Size(270, 44)
        Me.btnScriptFolder.TabIndex = 33
        Me.btnScriptFolder.Text = "Specify Script Folder"
        Me.btnScriptFolder.UseVisualStyleBackColor = True
        '
        'tmrCloseForm
        '
        Me.tmrCloseForm.Interval = 50
        '
        'frmScriptExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1520, 771)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnScriptFolder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboFiles)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnExportScripts)
        Me.Controls.Add(Me.btnClearAll)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.lblScript)
        Me.Controls.Add(Me.txtScript)
        Me.Controls.Add(Me.clbScripts)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "frmScriptExport"
        Me.Text = "Export Scripts to HS script folder"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cboFiles As ComboBox
    Friend WithEvents btnClose As Button
    Friend WithEvents btnExportScripts As Button
    Friend WithEvents btnClearAll As Button
    Friend WithEvents btnSelectAll As Button
    Friend WithEvents lblScript As Label
    Friend WithEvents txtScript As TextBox
    Friend WithEvents clbScripts As CheckedListBox
    Friend WithEvents btnScriptFolder As Button
    Friend WithEvents tmrCloseForm As Timer
End Class
