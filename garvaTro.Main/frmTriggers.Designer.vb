<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTriggers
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTriggers))
        Me.grdTriggers = New System.Windows.Forms.DataGridView()
        Me.Device = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Condition = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.File = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Script = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Method = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parms = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.txtParms = New System.Windows.Forms.TextBox()
        Me.cboMethod = New System.Windows.Forms.ComboBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.pnlAdd = New System.Windows.Forms.Panel()
        Me.cboScript = New System.Windows.Forms.ComboBox()
        Me.cboFile = New System.Windows.Forms.ComboBox()
        Me.cboCondition = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDevice = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lstDeviceRefs = New System.Windows.Forms.ListBox()
        Me.btnDeviceRefs = New System.Windows.Forms.Button()
        CType(Me.grdTriggers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdd.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdTriggers
        '
        Me.grdTriggers.AllowUserToAddRows = False
        Me.grdTriggers.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.grdTriggers.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTriggers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grdTriggers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTriggers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Device, Me.Condition, Me.File, Me.Script, Me.Method, Me.Parms})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTriggers.DefaultCellStyle = DataGridViewCellStyle5
        Me.grdTriggers.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdTriggers.Location = New System.Drawing.Point(9, 55)
        Me.grdTriggers.MultiSelect = False
        Me.grdTriggers.Name = "grdTriggers"
        Me.grdTriggers.ReadOnly = True
        Me.grdTriggers.RowHeadersVisible = False
        Me.grdTriggers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTriggers.Size = New System.Drawing.Size(656, 159)
        Me.grdTriggers.TabIndex = 6
        '
        'Device
        '
        Me.Device.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Device.DataPropertyName = "Device"
        Me.Device.HeaderText = "Device"
        Me.Device.Name = "Device"
        Me.Device.ReadOnly = True
        Me.Device.Width = 66
        '
        'Condition
        '
        Me.Condition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Condition.DataPropertyName = "Condition"
        Me.Condition.HeaderText = "Condition"
        Me.Condition.Name = "Condition"
        Me.Condition.ReadOnly = True
        Me.Condition.Width = 76
        '
        'File
        '
        Me.File.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.File.DataPropertyName = "File"
        Me.File.HeaderText = "File"
        Me.File.Name = "File"
        Me.File.ReadOnly = True
        Me.File.Width = 48
        '
        'Script
        '
        Me.Script.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Script.DataPropertyName = "Script"
        Me.Script.HeaderText = "Script"
        Me.Script.Name = "Script"
        Me.Script.ReadOnly = True
        Me.Script.Width = 59
        '
        'Method
        '
        Me.Method.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Method.DataPropertyName = "Method"
        Me.Method.HeaderText = "Method"
        Me.Method.Name = "Method"
        Me.Method.ReadOnly = True
        Me.Method.Width = 68
        '
        'Parms
        '
        Me.Parms.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Parms.DataPropertyName = "Parms"
        Me.Parms.HeaderText = "Parms"
        Me.Parms.Name = "Parms"
        Me.Parms.ReadOnly = True
        Me.Parms.Width = 61
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(95, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(157, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Add a New Device Trigger"
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(110, 236)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(130, 35)
        Me.btnAdd.TabIndex = 12
        Me.btnAdd.Text = "Add Trigger"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txtParms
        '
        Me.txtParms.Location = New System.Drawing.Point(50, 175)
        Me.txtParms.Multiline = True
        Me.txtParms.Name = "txtParms"
        Me.txtParms.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtParms.Size = New System.Drawing.Size(260, 36)
        Me.txtParms.TabIndex = 11
        '
        'cboMethod
        '
        Me.cboMethod.FormattingEnabled = True
        Me.cboMethod.Location = New System.Drawing.Point(59, 147)
        Me.cboMethod.Name = "cboMethod"
        Me.cboMethod.Size = New System.Drawing.Size(260, 21)
        Me.cboMethod.TabIndex = 10
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(590, 506)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'pnlAdd
        '
        Me.pnlAdd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAdd.Controls.Add(Me.Label7)
        Me.pnlAdd.Controls.Add(Me.btnAdd)
        Me.pnlAdd.Controls.Add(Me.txtParms)
        Me.pnlAdd.Controls.Add(Me.cboMethod)
        Me.pnlAdd.Controls.Add(Me.cboScript)
        Me.pnlAdd.Controls.Add(Me.cboFile)
        Me.pnlAdd.Controls.Add(Me.cboCondition)
        Me.pnlAdd.Controls.Add(Me.Label6)
        Me.pnlAdd.Controls.Add(Me.Label5)
        Me.pnlAdd.Controls.Add(Me.Label4)
        Me.pnlAdd.Controls.Add(Me.Label3)
        Me.pnlAdd.Controls.Add(Me.Label2)
        Me.pnlAdd.Controls.Add(Me.Label1)
        Me.pnlAdd.Controls.Add(Me.txtDevice)
        Me.pnlAdd.Location = New System.Drawing.Point(9, 230)
        Me.pnlAdd.Name = "pnlAdd"
        Me.pnlAdd.Size = New System.Drawing.Size(346, 293)
        Me.pnlAdd.TabIndex = 7
        '
        'cboScript
        '
        Me.cboScript.FormattingEnabled = True
        Me.cboScript.Location = New System.Drawing.Point(50, 120)
        Me.cboScript.Name = "cboScript"
        Me.cboScript.Size = New System.Drawing.Size(260, 21)
        Me.cboScript.TabIndex = 9
        '
        'cboFile
        '
        Me.cboFile.FormattingEnabled = True
        Me.cboFile.Location = New System.Drawing.Point(39, 92)
        Me.cboFile.Name = "cboFile"
        Me.cboFile.Size = New System.Drawing.Size(260, 21)
        Me.cboFile.TabIndex = 8
        '
        'cboCondition
        '
        Me.cboCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondition.FormattingEnabled = True
        Me.cboCondition.Items.AddRange(New Object() {"Value Change"})
        Me.cboCondition.Location = New System.Drawing.Point(67, 65)
        Me.cboCondition.Name = "cboCondition"
        Me.cboCondition.Size = New System.Drawing.Size(121, 21)
        Me.cboCondition.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Parms"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Method"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Script"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "File"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Condition"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(134, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Device Reference Number"
        '
        'txtDevice
        '
        Me.txtDevice.Location = New System.Drawing.Point(150, 39)
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(50, 20)
        Me.txtDevice.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(9, 10)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(656, 39)
        Me.TextBox1.TabIndex = 5
        Me.TextBox1.Text = "Use this panel to maintain a list of Device Triggers.  If Device Triggers are ena" & _
    "bled, then scripts will be run whenever a Device Status or Value changes per the" & _
    " table below."
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(399, 229)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(225, 37)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Delete Selected Trigger"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lstDeviceRefs
        '
        Me.lstDeviceRefs.FormattingEnabled = True
        Me.lstDeviceRefs.HorizontalScrollbar = True
        Me.lstDeviceRefs.Location = New System.Drawing.Point(375, 303)
        Me.lstDeviceRefs.Name = "lstDeviceRefs"
        Me.lstDeviceRefs.Size = New System.Drawing.Size(289, 199)
        Me.lstDeviceRefs.TabIndex = 10
        '
        'btnDeviceRefs
        '
        Me.btnDeviceRefs.Location = New System.Drawing.Point(375, 274)
        Me.btnDeviceRefs.Name = "btnDeviceRefs"
        Me.btnDeviceRefs.Size = New System.Drawing.Size(154, 23)
        Me.btnDeviceRefs.TabIndex = 11
        Me.btnDeviceRefs.Text = "Display Device Ref Numbers"
        Me.btnDeviceRefs.UseVisualStyleBackColor = True
        '
        'frmTriggers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(676, 535)
        Me.Controls.Add(Me.btnDeviceRefs)
        Me.Controls.Add(Me.lstDeviceRefs)
        Me.Controls.Add(Me.grdTriggers)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pnlAdd)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTriggers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manage Triggers:  Run Script when Device Value Changes"
        CType(Me.grdTriggers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdd.ResumeLayout(False)
        Me.pnlAdd.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdTriggers As DataGridView
    Friend WithEvents Device As DataGridViewTextBoxColumn
    Friend WithEvents Condition As DataGridViewTextBoxColumn
    Friend WithEvents File As DataGridViewTextBoxColumn
    Friend WithEvents Script As DataGridViewTextBoxColumn
    Friend WithEvents Method As DataGridViewTextBoxColumn
    Friend WithEvents Parms As DataGridViewTextBoxColumn
    Friend WithEvents Label7 As Label
    Friend WithEvents btnAdd As Button
    Friend WithEvents txtParms As TextBox
    Friend WithEvents cboMethod As ComboBox
    Friend WithEvents btnClose As Button
    Friend WithEvents pnlAdd As Panel
    Friend WithEvents cboScript As ComboBox
    Friend WithEvents cboFile As ComboBox
    Friend WithEvents cboCondition As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtDevice As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents lstDeviceRefs As ListBox
    Friend WithEvents btnDeviceRefs As Button
End Class
