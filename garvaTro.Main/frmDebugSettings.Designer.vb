<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebugSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDebugSettings))
        Me.txtDebugLogPath = New System.Windows.Forms.TextBox()
        Me.lblDebugLogPath = New System.Windows.Forms.Label()
        Me.chkEnableDebugLog = New System.Windows.Forms.CheckBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtDebugLogPath
        '
        Me.txtDebugLogPath.Location = New System.Drawing.Point(10, 139)
        Me.txtDebugLogPath.Name = "txtDebugLogPath"
        Me.txtDebugLogPath.Size = New System.Drawing.Size(329, 20)
        Me.txtDebugLogPath.TabIndex = 13
        '
        'lblDebugLogPath
        '
        Me.lblDebugLogPath.AutoSize = True
        Me.lblDebugLogPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDebugLogPath.Location = New System.Drawing.Point(7, 123)
        Me.lblDebugLogPath.Name = "lblDebugLogPath"
        Me.lblDebugLogPath.Size = New System.Drawing.Size(124, 13)
        Me.lblDebugLogPath.TabIndex = 12
        Me.lblDebugLogPath.Text = "HS Debug Log Path:"
        '
        'chkEnableDebugLog
        '
        Me.chkEnableDebugLog.AutoSize = True
        Me.chkEnableDebugLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableDebugLog.Location = New System.Drawing.Point(10, 89)
        Me.chkEnableDebugLog.Name = "chkEnableDebugLog"
        Me.chkEnableDebugLog.Size = New System.Drawing.Size(155, 17)
        Me.chkEnableDebugLog.TabIndex = 11
        Me.chkEnableDebugLog.Text = "Enable Debug Logging"
        Me.chkEnableDebugLog.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(10, 9)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(329, 74)
        Me.RichTextBox1.TabIndex = 10
        Me.RichTextBox1.Text = "HomeSeer can write detailed debugging information to a Debug Log  file.  tenScrip" & _
    "ting can enable this logging while it is running, and provides the capability to" & _
    " display the Debug Log contents."
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(282, 181)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(57, 26)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmDebugSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(353, 216)
        Me.Controls.Add(Me.txtDebugLogPath)
        Me.Controls.Add(Me.lblDebugLogPath)
        Me.Controls.Add(Me.chkEnableDebugLog)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDebugSettings"
        Me.Text = "Turn HS Detailed Debugging ON/OFF"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDebugLogPath As System.Windows.Forms.TextBox
    Friend WithEvents lblDebugLogPath As System.Windows.Forms.Label
    Friend WithEvents chkEnableDebugLog As System.Windows.Forms.CheckBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
