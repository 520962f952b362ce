<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class belviTix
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(belviTix))
        Me.tmrStartup = New System.Windows.Forms.Timer(Me.components)
        Me.chkProcessAsHsParms = New System.Windows.Forms.CheckBox()
        Me.btnDebugLogs = New System.Windows.Forms.Button()
        Me.picHS = New System.Windows.Forms.PictureBox()
        Me.lblScriptRunning = New System.Windows.Forms.Label()
        Me.lblClickToRun = New System.Windows.Forms.Label()
        Me.cboClasses = New System.Windows.Forms.ComboBox()
        Me.cboFiles = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDeviceName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboMethods = New System.Windows.Forms.ComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblConnected = New System.Windows.Forms.Label()
        Me.BelviTixWebSiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomeSeerHelpFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtParms = New System.Windows.Forms.TextBox()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomeSeerSDKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tenScriptAidMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tenHsEventsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutBelviTix010ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.mnuHsLogSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.CFFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportScriptsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRunSubMain = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ImportScriptsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnRunTenScriptAid = New System.Windows.Forms.Button()
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnOpenClose = New System.Windows.Forms.Button()
        Me.chkUseHsEventsForLog = New System.Windows.Forms.CheckBox()
        Me.btnNewVersion = New System.Windows.Forms.Button()
        Me.btnExportThisScript = New System.Windows.Forms.Button()
        CType(Me.picHS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrStartup
        '
        '
        'chkProcessAsHsParms
        '
        Me.chkProcessAsHsParms.AutoSize = True
        Me.chkProcessAsHsParms.Location = New System.Drawing.Point(1030, 175)
        Me.chkProcessAsHsParms.Margin = New System.Windows.Forms.Padding(6)
        Me.chkProcessAsHsParms.Name = "chkProcessAsHsParms"
        Me.chkProcessAsHsParms.Size = New System.Drawing.Size(302, 29)
        Me.chkProcessAsHsParms.TabIndex = 88
        Me.chkProcessAsHsParms.Text = "Process as HS Parameters"
        Me.chkProcessAsHsParms.UseVisualStyleBackColor = True
        '
        'btnDebugLogs
        '
        Me.btnDebugLogs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDebugLogs.ForeColor = System.Drawing.Color.Red
        Me.btnDebugLogs.Location = New System.Drawing.Point(378, 221)
        Me.btnDebugLogs.Margin = New System.Windows.Forms.Padding(6)
        Me.btnDebugLogs.Name = "btnDebugLogs"
        Me.btnDebugLogs.Size = New System.Drawing.Size(264, 40)
        Me.btnDebugLogs.TabIndex = 85
        Me.btnDebugLogs.Text = "Show HS Debug Log"
        Me.btnDebugLogs.UseVisualStyleBackColor = True
        Me.btnDebugLogs.Visible = False
        '
        'picHS
        '
        Me.picHS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHS.Image = My.Resources.Resources.logo
        Me.picHS.InitialImage = My.Resources.Resources.logo
        Me.picHS.Location = New System.Drawing.Point(1194, 2)
        Me.picHS.Margin = New System.Windows.Forms.Padding(6)
        Me.picHS.Name = "picHS"
        Me.picHS.Size = New System.Drawing.Size(133, 25)
        Me.picHS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picHS.TabIndex = 84
        Me.picHS.TabStop = False
        Me.picHS.Visible = False
        '
        'lblScriptRunning
        '
        Me.lblScriptRunning.AutoSize = True
        Me.lblScriptRunning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScriptRunning.ForeColor = System.Drawing.Color.Red
        Me.lblScriptRunning.Location = New System.Drawing.Point(26, 271)
        Me.lblScriptRunning.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblScriptRunning.Name = "lblScriptRunning"
        Me.lblScriptRunning.Size = New System.Drawing.Size(169, 26)
        Me.lblScriptRunning.TabIndex = 81
        Me.lblScriptRunning.Text = "Script Running"
        Me.lblScriptRunning.Visible = False
        '
        'lblClickToRun
        '
        Me.lblClickToRun.AutoSize = True
        Me.lblClickToRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClickToRun.Location = New System.Drawing.Point(22, 310)
        Me.lblClickToRun.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblClickToRun.Name = "lblClickToRun"
        Me.lblClickToRun.Size = New System.Drawing.Size(184, 26)
        Me.lblClickToRun.TabIndex = 80
        Me.lblClickToRun.Text = "Click to Run==>"
        '
        'cboClasses
        '
        Me.cboClasses.FormattingEnabled = True
        Me.cboClasses.Location = New System.Drawing.Point(130, 118)
        Me.cboClasses.Margin = New System.Windows.Forms.Padding(6)
        Me.cboClasses.Name = "cboClasses"
        Me.cboClasses.Size = New System.Drawing.Size(744, 33)
        Me.cboClasses.TabIndex = 79
        '
        'cboFiles
        '
        Me.cboFiles.FormattingEnabled = True
        Me.cboFiles.Location = New System.Drawing.Point(130, 62)
        Me.cboFiles.Margin = New System.Windows.Forms.Padding(6)
        Me.cboFiles.Name = "cboFiles"
        Me.cboFiles.Size = New System.Drawing.Size(744, 33)
        Me.cboFiles.TabIndex = 78
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(22, 118)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 26)
        Me.Label4.TabIndex = 77
        Me.Label4.Text = "Script"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(22, 68)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 26)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "File"
        '
        'lblDeviceName
        '
        Me.lblDeviceName.AutoSize = True
        Me.lblDeviceName.Location = New System.Drawing.Point(544, 402)
        Me.lblDeviceName.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(0, 25)
        Me.lblDeviceName.TabIndex = 74
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 168)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 26)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Method"
        '
        'cboMethods
        '
        Me.cboMethods.FormattingEnabled = True
        Me.cboMethods.Location = New System.Drawing.Point(130, 174)
        Me.cboMethods.Margin = New System.Windows.Forms.Padding(6)
        Me.cboMethods.Name = "cboMethods"
        Me.cboMethods.Size = New System.Drawing.Size(744, 33)
        Me.cboMethods.TabIndex = 69
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(451, 6)
        '
        'lblConnected
        '
        Me.lblConnected.AutoSize = True
        Me.lblConnected.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblConnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnected.ForeColor = System.Drawing.Color.Red
        Me.lblConnected.Location = New System.Drawing.Point(1200, 12)
        Me.lblConnected.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblConnected.Name = "lblConnected"
        Me.lblConnected.Size = New System.Drawing.Size(244, 37)
        Me.lblConnected.TabIndex = 68
        Me.lblConnected.Text = "Not Connected"
        '
        'BelviTixWebSiteToolStripMenuItem
        '
        Me.BelviTixWebSiteToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BelviTixWebSiteToolStripMenuItem.Name = "BelviTixWebSiteToolStripMenuItem"
        Me.BelviTixWebSiteToolStripMenuItem.Size = New System.Drawing.Size(454, 54)
        Me.BelviTixWebSiteToolStripMenuItem.Text = "belviTix Web Site"
        '
        'HomeSeerHelpFileToolStripMenuItem
        '
        Me.HomeSeerHelpFileToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HomeSeerHelpFileToolStripMenuItem.Name = "HomeSeerHelpFileToolStripMenuItem"
        Me.HomeSeerHelpFileToolStripMenuItem.Size = New System.Drawing.Size(454, 54)
        Me.HomeSeerHelpFileToolStripMenuItem.Text = "HomeSeer Help File"
        '
        'txtParms
        '
        Me.txtParms.Font = New System.Drawing.Font("Arial", 10.125!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParms.Location = New System.Drawing.Point(902, 90)
        Me.txtParms.Margin = New System.Windows.Forms.Padding(4)
        Me.txtParms.Multiline = True
        Me.txtParms.Name = "txtParms"
        Me.txtParms.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtParms.Size = New System.Drawing.Size(586, 77)
        Me.txtParms.TabIndex = 65
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.BelviTixWebSiteToolStripMenuItem, Me.HomeSeerHelpFileToolStripMenuItem, Me.HomeSeerSDKToolStripMenuItem, Me.tenScriptAidMenuItem, Me.tenHsEventsMenuItem, Me.ToolStripSeparator2, Me.mnuCheckForUpdates, Me.AboutBelviTix010ToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(111, 49)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HomeSeerSDKToolStripMenuItem
        '
        Me.HomeSeerSDKToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HomeSeerSDKToolStripMenuItem.Name = "HomeSeerSDKToolStripMenuItem"
        Me.HomeSeerSDKToolStripMenuItem.Size = New System.Drawing.Size(454, 54)
        Me.HomeSeerSDKToolStripMenuItem.Text = "HomeSeer SDK"
        '
        'tenScriptAidMenuItem
        '
        Me.tenScriptAidMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.tenScriptAidMenuItem.Name = "tenScriptAidMenuItem"
        Me.tenScriptAidMenuItem.Size = New System.Drawing.Size(454, 54)
        Me.tenScriptAidMenuItem.Text = "Run tenScriptAid"
        '
        'tenHsEventsMenuItem
        '
        Me.tenHsEventsMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.tenHsEventsMenuItem.Name = "tenHsEventsMenuItem"
        Me.tenHsEventsMenuItem.Size = New System.Drawing.Size(454, 54)
        Me.tenHsEventsMenuItem.Text = "Run tenHsEvents"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(451, 6)
        '
        'mnuCheckForUpdates
        '
        Me.mnuCheckForUpdates.Name = "mnuCheckForUpdates"
        Me.mnuCheckForUpdates.Size = New System.Drawing.Size(454, 54)
        Me.mnuCheckForUpdates.Text = "Check for Updates"
        '
        'AboutBelviTix010ToolStripMenuItem
        '
        Me.AboutBelviTix010ToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.AboutBelviTix010ToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.AboutBelviTix010ToolStripMenuItem.Name = "AboutBelviTix010ToolStripMenuItem"
        Me.AboutBelviTix010ToolStripMenuItem.Size = New System.Drawing.Size(454, 54)
        Me.AboutBelviTix010ToolStripMenuItem.Text = "About: belviTix 3.1"
        '
        'ConnectionToolStripMenuItem
        '
        Me.ConnectionToolStripMenuItem.Name = "ConnectionToolStripMenuItem"
        Me.ConnectionToolStripMenuItem.Size = New System.Drawing.Size(210, 49)
        Me.ConnectionToolStripMenuItem.Text = "Connection"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(896, 58)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(231, 26)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "Optional Parameters"
        '
        'mnuHsLogSettings
        '
        Me.mnuHsLogSettings.Name = "mnuHsLogSettings"
        Me.mnuHsLogSettings.Size = New System.Drawing.Size(257, 49)
        Me.mnuHsLogSettings.Text = "HS Debug Log"
        '
        'CFFToolStripMenuItem
        '
        Me.CFFToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CFFToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CFFToolStripMenuItem.Name = "CFFToolStripMenuItem"
        Me.CFFToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CFFToolStripMenuItem.Size = New System.Drawing.Size(20, 49)
        Me.CFFToolStripMenuItem.Text = "CFF"
        '
        'ExportScriptsToolStripMenuItem
        '
        Me.ExportScriptsToolStripMenuItem.Name = "ExportScriptsToolStripMenuItem"
        Me.ExportScriptsToolStripMenuItem.Size = New System.Drawing.Size(251, 49)
        Me.ExportScriptsToolStripMenuItem.Text = "&Export Scripts"
        '
        'btnRunSubMain
        '
        Me.btnRunSubMain.Enabled = False
        Me.btnRunSubMain.Font = New System.Drawing.Font("Arial", 7.875!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRunSubMain.Location = New System.Drawing.Point(228, 271)
        Me.btnRunSubMain.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRunSubMain.Name = "btnRunSubMain"
        Me.btnRunSubMain.Size = New System.Drawing.Size(1242, 83)
        Me.btnRunSubMain.TabIndex = 62
        Me.btnRunSubMain.Text = "Run Sub Main()"
        Me.btnRunSubMain.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.MenuStrip1.GripMargin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CFFToolStripMenuItem, Me.ConnectionToolStripMenuItem, Me.mnuHsLogSettings, Me.ImportScriptsToolStripMenuItem, Me.ExportScriptsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 4, 0, 4)
        Me.MenuStrip1.Size = New System.Drawing.Size(1518, 57)
        Me.MenuStrip1.TabIndex = 67
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'ImportScriptsToolStripMenuItem
        '
        Me.ImportScriptsToolStripMenuItem.Name = "ImportScriptsToolStripMenuItem"
        Me.ImportScriptsToolStripMenuItem.Size = New System.Drawing.Size(255, 49)
        Me.ImportScriptsToolStripMenuItem.Text = "Import Scripts"
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(1468, 2)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(6)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(44, 48)
        Me.btnExit.TabIndex = 92
        Me.btnExit.Text = "X"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnRunTenScriptAid
        '
        Me.btnRunTenScriptAid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRunTenScriptAid.Location = New System.Drawing.Point(1196, 366)
        Me.btnRunTenScriptAid.Margin = New System.Windows.Forms.Padding(6)
        Me.btnRunTenScriptAid.Name = "btnRunTenScriptAid"
        Me.btnRunTenScriptAid.Size = New System.Drawing.Size(205, 40)
        Me.btnRunTenScriptAid.TabIndex = 94
        Me.btnRunTenScriptAid.Text = "Run tenScriptAid"
        Me.btnRunTenScriptAid.UseVisualStyleBackColor = True
        '
        'lstLog
        '
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.HorizontalExtent = 2000
        Me.lstLog.HorizontalScrollbar = True
        Me.lstLog.ItemHeight = 25
        Me.lstLog.Location = New System.Drawing.Point(24, 415)
        Me.lstLog.Margin = New System.Windows.Forms.Padding(4)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.ScrollAlwaysVisible = True
        Me.lstLog.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstLog.Size = New System.Drawing.Size(1464, 54)
        Me.lstLog.TabIndex = 61
        Me.lstLog.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 386)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(185, 26)
        Me.Label6.TabIndex = 63
        Me.Label6.Text = "belviTix Log"
        '
        'btnOpenClose
        '
        Me.btnOpenClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenClose.Location = New System.Drawing.Point(222, 374)
        Me.btnOpenClose.Margin = New System.Windows.Forms.Padding(6)
        Me.btnOpenClose.Name = "btnOpenClose"
        Me.btnOpenClose.Size = New System.Drawing.Size(112, 40)
        Me.btnOpenClose.TabIndex = 97
        Me.btnOpenClose.Text = "Open"
        Me.btnOpenClose.UseVisualStyleBackColor = True
        '
        'chkUseHsEventsForLog
        '
        Me.chkUseHsEventsForLog.AutoSize = True
        Me.chkUseHsEventsForLog.Location = New System.Drawing.Point(803, 373)
        Me.chkUseHsEventsForLog.Margin = New System.Windows.Forms.Padding(6)
        Me.chkUseHsEventsForLog.Name = "chkUseHsEventsForLog"
        Me.chkUseHsEventsForLog.Size = New System.Drawing.Size(360, 29)
        Me.chkUseHsEventsForLog.TabIndex = 98
        Me.chkUseHsEventsForLog.Text = "Use tenHsEvents for Log Display"
        Me.chkUseHsEventsForLog.UseVisualStyleBackColor = True
        '
        'btnNewVersion
        '
        Me.btnNewVersion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNewVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.875!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewVersion.ForeColor = System.Drawing.Color.Red
        Me.btnNewVersion.Location = New System.Drawing.Point(388, 362)
        Me.btnNewVersion.Name = "btnNewVersion"
        Me.btnNewVersion.Size = New System.Drawing.Size(359, 46)
        Me.btnNewVersion.TabIndex = 99
        Me.btnNewVersion.Text = "Version 10.99 Available"
        Me.btnNewVersion.UseVisualStyleBackColor = True
        '
        'btnExportThisScript
        '
        Me.btnExportThisScript.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportThisScript.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExportThisScript.Location = New System.Drawing.Point(24, 221)
        Me.btnExportThisScript.Margin = New System.Windows.Forms.Padding(6)
        Me.btnExportThisScript.Name = "btnExportThisScript"
        Me.btnExportThisScript.Size = New System.Drawing.Size(264, 40)
        Me.btnExportThisScript.TabIndex = 100
        Me.btnExportThisScript.Text = "Export This Script"
        Me.btnExportThisScript.UseVisualStyleBackColor = True
        '
        'belviTix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1518, 464)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnExportThisScript)
        Me.Controls.Add(Me.btnNewVersion)
        Me.Controls.Add(Me.chkUseHsEventsForLog)
        Me.Controls.Add(Me.btnOpenClose)
        Me.Controls.Add(Me.btnRunTenScriptAid)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.chkProcessAsHsParms)
        Me.Controls.Add(Me.btnDebugLogs)
        Me.Controls.Add(Me.picHS)
        Me.Controls.Add(Me.lblScriptRunning)
        Me.Controls.Add(Me.lblClickToRun)
        Me.Controls.Add(Me.cboClasses)
        Me.Controls.Add(Me.cboFiles)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDeviceName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboMethods)
        Me.Controls.Add(Me.lblConnected)
        Me.Controls.Add(Me.txtParms)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnRunSubMain)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "belviTix"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "belviTix"
        CType(Me.picHS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmrStartup As System.Windows.Forms.Timer
    Friend WithEvents chkProcessAsHsParms As System.Windows.Forms.CheckBox
    Friend WithEvents btnDebugLogs As System.Windows.Forms.Button
    Friend WithEvents picHS As System.Windows.Forms.PictureBox
    Friend WithEvents lblScriptRunning As System.Windows.Forms.Label
    Friend WithEvents lblClickToRun As System.Windows.Forms.Label
    Friend WithEvents cboClasses As System.Windows.Forms.ComboBox
    Friend WithEvents cboFiles As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDeviceName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMethods As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblConnected As System.Windows.Forms.Label
    Friend WithEvents BelviTixWebSiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomeSeerHelpFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtParms As System.Windows.Forms.TextBox
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomeSeerSDKToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutBelviTix010ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents mnuHsLogSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CFFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportScriptsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRunSubMain As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ImportScriptsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents tenScriptAidMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRunTenScriptAid As System.Windows.Forms.Button
    Friend WithEvents tenHsEventsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstLog As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOpenClose As System.Windows.Forms.Button
    Friend WithEvents chkUseHsEventsForLog As System.Windows.Forms.CheckBox
    Friend WithEvents btnNewVersion As System.Windows.Forms.Button
    Friend WithEvents btnExportThisScript As System.Windows.Forms.Button
    Friend WithEvents mnuCheckForUpdates As System.Windows.Forms.ToolStripMenuItem

End Class
