<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateProgram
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
        Me.btnClose = New System.Windows.Forms.Button()
        Me.chkAutoUpdates = New System.Windows.Forms.CheckBox()
        Me.btnCheckNow = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(144, 155)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(148, 53)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'chkAutoUpdates
        '
        Me.chkAutoUpdates.AutoSize = True
        Me.chkAutoUpdates.Location = New System.Drawing.Point(12, 19)
        Me.chkAutoUpdates.Name = "chkAutoUpdates"
        Me.chkAutoUpdates.Size = New System.Drawing.Size(428, 29)
        Me.chkAutoUpdates.TabIndex = 1
        Me.chkAutoUpdates.Text = "Check for Updates when Program Starts"
        Me.chkAutoUpdates.UseVisualStyleBackColor = True
        '
        'btnCheckNow
        '
        Me.btnCheckNow.Location = New System.Drawing.Point(70, 78)
        Me.btnCheckNow.Name = "btnCheckNow"
        Me.btnCheckNow.Size = New System.Drawing.Size(315, 54)
        Me.btnCheckNow.TabIndex = 2
        Me.btnCheckNow.Text = "Check for Updates Now"
        Me.btnCheckNow.UseVisualStyleBackColor = True
        '
        'frmUpdateProgram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCheckNow)
        Me.Controls.Add(Me.chkAutoUpdates)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdateProgram"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Check for Updates"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnClose As Button
    Friend WithEvents chkAutoUpdates As CheckBox
    Friend WithEvents btnCheckNow As Button
End Class
