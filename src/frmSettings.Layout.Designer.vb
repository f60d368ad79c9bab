Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim flpGeneral As New FlowLayoutPanel()
        Dim flpNotifications As New FlowLayoutPanel()
        Dim flpDashboard As New FlowLayoutPanel()
        Dim flpEmail As New FlowLayoutPanel()
        Dim flpGraphs As New FlowLayoutPanel()
        Dim flpGraphExtras As New FlowLayoutPanel()
        Dim flpDatabase As New FlowLayoutPanel()
        Dim flpTechnical As New FlowLayoutPanel()
        Dim rowDatabaseButtons As New FlowLayoutPanel()
        Dim rowEmailQueue As New FlowLayoutPanel()
        Dim rowNICDL As New FlowLayoutPanel()
        Dim rowNICUL As New FlowLayoutPanel()
        Dim rowDashFont As New FlowLayoutPanel()
        Dim rowScreenshotDash As New FlowLayoutPanel()
        Dim rowScreenshotGraph As New FlowLayoutPanel()
        Dim rowClear As New FlowLayoutPanel()
        Dim rowClean As New FlowLayoutPanel()
        Me.TableLayoutPanel1 = New TableLayoutPanel()
        Me.TabControl1 = New TabControl()
        Me.TabPage1 = New TabPage()
        Me.TabPage2 = New TabPage()
        Me.TabPage3 = New TabPage()
        Me.TabPage4 = New TabPage()
        Me.TabPage5 = New TabPage()
        Me.TabPage6 = New TabPage()
        Me.TabPage7 = New TabPage()
        Me.TabPage8 = New TabPage()
        Me.FlowLayoutPanel1 = New FlowLayoutPanel()
        Me.butSave = New Button()
        Me.butClose = New Button()
        Me.Panel1 = New Panel()
        Me.Label1 = New Label()
        Me.txtDatabase = New TextBox()
        Me.butBrowse = New Button()
        Me.butBackup = New Button()
        Me.butCompact = New Button()
        Me.Label2 = New Label()
        Me.numCheckInterval = New NumericUpDown()
        Me.Label8 = New Label()
        Me.numPingTimeout = New NumericUpDown()
        Me.Label17 = New Label()
        Me.numDownCount = New NumericUpDown()
        Me.chkCheckEnabled = New CheckBox()
        Me.chkOptimiseOnClose = New CheckBox()
        Me.chkRunWithWindows = New CheckBox()
        Me.chkAlwaysMinimise = New CheckBox()
        Me.Label7 = New Label()
        Me.chkNotifyBalloon = New CheckBox()
        Me.chkNotifyEmail = New CheckBox()
        Me.chkNotifyByDiscord = New CheckBox()
        Me.Label22 = New Label()
        Me.txtDiscordWebhookURL = New TextBox()
        Me.Label23 = New Label()
        Me.numResendInterval = New NumericUpDown()
        Me.Label11 = New Label()
        Me.lblEmailQueue = New Label()
        Me.butClearEmailQueue = New Button()
        Me.Label24 = New Label()
        Me.Label38 = New Label()
        Me.chkNICMonitor = New CheckBox()
        Me.Label36 = New Label()
        Me.cboNIC = New ComboBox()
        Me.Label37 = New Label()
        Me.cboNICDisplay = New ComboBox()
        Me.Label41 = New Label()
        Me.chkNICDLEvent = New CheckBox()
        Me.numNICDLEventThresh = New NumericUpDown()
        Me.chkNICULEvent = New CheckBox()
        Me.numNICULEventThresh = New NumericUpDown()
        Me.chkNICColourGrade = New CheckBox()
        Me.Label42 = New Label()
        Me.txtDashFont = New TextBox()
        Me.butFontBrowse = New Button()
        Me.Label16 = New Label()
        Me.txtEmailSMTP = New TextBox()
        Me.Label15 = New Label()
        Me.numEmailPort = New NumericUpDown()
        Me.chkEmailSSL = New CheckBox()
        Me.Label14 = New Label()
        Me.txtEmailUserName = New TextBox()
        Me.Label13 = New Label()
        Me.txtEmailPassword = New MaskedTextBox()
        Me.Label3 = New Label()
        Me.txtEmailFrom = New TextBox()
        Me.Label5 = New Label()
        Me.txtEmailTo = New TextBox()
        Me.Label6 = New Label()
        Me.txtEmailCC = New TextBox()
        Me.Label9 = New Label()
        Me.numEmailQueueMax = New NumericUpDown()
        Me.Label12 = New Label()
        Me.Label4 = New Label()
        Me.cboGraphType = New ComboBox()
        Me.Label40 = New Label()
        Me.cboPalette = New ComboBox()
        Me.Label44 = New Label()
        Me.numGraphLineWidth = New NumericUpDown()
        Me.Label43 = New Label()
        Me.numGraphPointSize = New NumericUpDown()
        Me.lblGraphTrans = New Label()
        Me.numGraphTrans = New NumericUpDown()
        Me.chkAutoRefreshGraph = New CheckBox()
        Me.chkGraphLogarithmic = New CheckBox()
        Me.chkDontShowTimeouts = New CheckBox()
        Me.chkGraphTimeoutMix = New CheckBox()
        Me.chkScaleBreakGraph = New CheckBox()
        Me.chkGraphShowMinMax = New CheckBox()
        Me.chkColourGrade = New CheckBox()
        Me.chkShowJitter = New CheckBox()
        Me.chkGraphShowEvents = New CheckBox()
        Me.Label39 = New Label()
        Me.picGraphEventColour = New PictureBox()
        Me.chkGraphTrendLine = New CheckBox()
        Me.Label45 = New Label()
        Me.cboTrendlineType = New ComboBox()
        Me.chkGraphAvgSeriesOrder = New CheckBox()
        Me.Label27 = New Label()
        Me.cboGraphEventsLocation = New ComboBox()
        Me.chkScreenshotDash = New CheckBox()
        Me.Label28 = New Label()
        Me.txtScreenshotFileDash = New TextBox()
        Me.butSSDashBrowse = New Button()
        Me.chkScreenshotGraph = New CheckBox()
        Me.Label29 = New Label()
        Me.txtScreenshotFileGraph = New TextBox()
        Me.butScreenshotGraphBrowse = New Button()
        Me.Label30 = New Label()
        Me.Label31 = New Label()
        Me.Label32 = New Label()
        Me.Label33 = New Label()
        Me.Label34 = New Label()
        Me.lblDBSize = New Label()
        Me.Label10 = New Label()
        Me.butClearLogs = New Button()
        Me.butClearEvents = New Button()
        Me.butClearHosts = New Button()
        Me.butClearDatabase = New Button()
        Me.Label19 = New Label()
        Me.butClean = New Button()
        Me.pgrClean = New ProgressBar()
        Me.lblHost = New Label()
        Me.Label20 = New Label()
        Me.butMigrateDB = New Button()
        Me.Label21 = New Label()
        Me.Label25 = New Label()
        Me.Label26 = New Label()
        Me.Label46 = New Label()
        Me.lblProgramArchitectureMode = New Label()
        Me.Label18 = New Label()
        Me.dlgBrowse = New OpenFileDialog()
        Me.dlgSaveFile = New SaveFileDialog()
        Me.ColorDialog1 = New ColorDialog()
        Me.FontDialog1 = New FontDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.numCheckInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPingTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDownCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numResendInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNICDLEventThresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNICULEventThresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEmailPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEmailQueueMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numGraphLineWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numGraphPointSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numGraphTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel1.Dock = DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Dock = DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.TabIndex = 0
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Dock = DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Controls.Add(Me.butClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.butSave)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'butClose
        '
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New Size(90, 26)
        Me.butClose.Text = "Close"
        Me.butClose.UseVisualStyleBackColor = True
        '
        'butSave
        '
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New Size(90, 26)
        Me.butSave.Text = "Save"
        Me.butSave.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(flpGeneral)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New Padding(3)
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'flpGeneral
        '
        flpGeneral.AutoScroll = True
        flpGeneral.Dock = DockStyle.Fill
        flpGeneral.FlowDirection = FlowDirection.TopDown
        flpGeneral.WrapContents = False
        flpGeneral.Controls.Add(Me.Label1)
        flpGeneral.Controls.Add(Me.Panel1)
        flpGeneral.Controls.Add(rowDatabaseButtons)
        flpGeneral.Controls.Add(Me.Label2)
        flpGeneral.Controls.Add(Me.numCheckInterval)
        flpGeneral.Controls.Add(Me.Label8)
        flpGeneral.Controls.Add(Me.numPingTimeout)
        flpGeneral.Controls.Add(Me.Label17)
        flpGeneral.Controls.Add(Me.numDownCount)
        flpGeneral.Controls.Add(Me.chkCheckEnabled)
        flpGeneral.Controls.Add(Me.chkOptimiseOnClose)
        flpGeneral.Controls.Add(Me.chkRunWithWindows)
        flpGeneral.Controls.Add(Me.chkAlwaysMinimise)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Database file:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtDatabase)
        Me.Panel1.Controls.Add(Me.butBrowse)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New Size(570, 28)
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New Point(0, 3)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New Size(480, 20)
        '
        'butBrowse
        '
        Me.butBrowse.Location = New Point(486, 1)
        Me.butBrowse.Name = "butBrowse"
        Me.butBrowse.Size = New Size(80, 25)
        Me.butBrowse.Text = "Browse..."
        Me.butBrowse.UseVisualStyleBackColor = True
        '
        'rowDatabaseButtons
        '
        rowDatabaseButtons.AutoSize = True
        rowDatabaseButtons.Margin = New Padding(0)
        rowDatabaseButtons.WrapContents = False
        rowDatabaseButtons.Controls.Add(Me.butBackup)
        rowDatabaseButtons.Controls.Add(Me.butCompact)
        '
        'butBackup
        '
        Me.butBackup.AutoSize = True
        Me.butBackup.Name = "butBackup"
        Me.butBackup.Text = "Backup database"
        Me.butBackup.UseVisualStyleBackColor = True
        '
        'butCompact
        '
        Me.butCompact.AutoSize = True
        Me.butCompact.Name = "butCompact"
        Me.butCompact.Text = "Compact database"
        Me.butCompact.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Check interval (seconds):"
        '
        'numCheckInterval
        '
        Me.numCheckInterval.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.numCheckInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numCheckInterval.Name = "numCheckInterval"
        Me.numCheckInterval.Size = New Size(100, 20)
        Me.numCheckInterval.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Ping timeout (milliseconds):"
        '
        'numPingTimeout
        '
        Me.numPingTimeout.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numPingTimeout.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.numPingTimeout.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numPingTimeout.Name = "numPingTimeout"
        Me.numPingTimeout.Size = New Size(100, 20)
        Me.numPingTimeout.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Failed pings in a row before a host is down:"
        '
        'numDownCount
        '
        Me.numDownCount.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numDownCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numDownCount.Name = "numDownCount"
        Me.numDownCount.Size = New Size(100, 20)
        Me.numDownCount.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'chkCheckEnabled
        '
        Me.chkCheckEnabled.AutoSize = True
        Me.chkCheckEnabled.Name = "chkCheckEnabled"
        Me.chkCheckEnabled.Text = "Auto-check hosts every check interval"
        Me.chkCheckEnabled.UseVisualStyleBackColor = True
        '
        'chkOptimiseOnClose
        '
        Me.chkOptimiseOnClose.AutoSize = True
        Me.chkOptimiseOnClose.Name = "chkOptimiseOnClose"
        Me.chkOptimiseOnClose.Text = "Optimise the database on exit"
        Me.chkOptimiseOnClose.UseVisualStyleBackColor = True
        '
        'chkRunWithWindows
        '
        Me.chkRunWithWindows.AutoSize = True
        Me.chkRunWithWindows.Name = "chkRunWithWindows"
        Me.chkRunWithWindows.Text = "Run with Windows"
        Me.chkRunWithWindows.UseVisualStyleBackColor = True
        '
        'chkAlwaysMinimise
        '
        Me.chkAlwaysMinimise.AutoSize = True
        Me.chkAlwaysMinimise.Name = "chkAlwaysMinimise"
        Me.chkAlwaysMinimise.Text = "Always start minimised"
        Me.chkAlwaysMinimise.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(flpNotifications)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New Padding(3)
        Me.TabPage2.Text = "Notifications"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'flpNotifications
        '
        flpNotifications.AutoScroll = True
        flpNotifications.Dock = DockStyle.Fill
        flpNotifications.FlowDirection = FlowDirection.TopDown
        flpNotifications.WrapContents = False
        flpNotifications.Controls.Add(Me.Label7)
        flpNotifications.Controls.Add(Me.chkNotifyBalloon)
        flpNotifications.Controls.Add(Me.chkNotifyEmail)
        flpNotifications.Controls.Add(Me.chkNotifyByDiscord)
        flpNotifications.Controls.Add(Me.Label22)
        flpNotifications.Controls.Add(Me.txtDiscordWebhookURL)
        flpNotifications.Controls.Add(Me.Label23)
        flpNotifications.Controls.Add(Me.numResendInterval)
        flpNotifications.Controls.Add(Me.Label11)
        flpNotifications.Controls.Add(rowEmailQueue)
        flpNotifications.Controls.Add(Me.Label24)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Notify when a host goes down or comes back up by:"
        '
        'chkNotifyBalloon
        '
        Me.chkNotifyBalloon.AutoSize = True
        Me.chkNotifyBalloon.Name = "chkNotifyBalloon"
        Me.chkNotifyBalloon.Text = "Balloon tip"
        Me.chkNotifyBalloon.UseVisualStyleBackColor = True
        '
        'chkNotifyEmail
        '
        Me.chkNotifyEmail.AutoSize = True
        Me.chkNotifyEmail.Name = "chkNotifyEmail"
        Me.chkNotifyEmail.Text = "E-mail (server settings on the E-mail tab)"
        Me.chkNotifyEmail.UseVisualStyleBackColor = True
        '
        'chkNotifyByDiscord
        '
        Me.chkNotifyByDiscord.AutoSize = True
        Me.chkNotifyByDiscord.Name = "chkNotifyByDiscord"
        Me.chkNotifyByDiscord.Text = "Discord"
        Me.chkNotifyByDiscord.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Discord webhook URL:"
        '
        'txtDiscordWebhookURL
        '
        Me.txtDiscordWebhookURL.Name = "txtDiscordWebhookURL"
        Me.txtDiscordWebhookURL.Size = New Size(560, 20)
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Wait before resending a failed notification (seconds):"
        '
        'numResendInterval
        '
        Me.numResendInterval.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.numResendInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numResendInterval.Name = "numResendInterval"
        Me.numResendInterval.Size = New Size(100, 20)
        Me.numResendInterval.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Notifications waiting in the queue:"
        '
        'rowEmailQueue
        '
        rowEmailQueue.AutoSize = True
        rowEmailQueue.Margin = New Padding(0)
        rowEmailQueue.WrapContents = False
        rowEmailQueue.Controls.Add(Me.lblEmailQueue)
        rowEmailQueue.Controls.Add(Me.butClearEmailQueue)
        '
        'lblEmailQueue
        '
        Me.lblEmailQueue.Anchor = AnchorStyles.Left
        Me.lblEmailQueue.AutoSize = True
        Me.lblEmailQueue.Name = "lblEmailQueue"
        Me.lblEmailQueue.Text = "0"
        '
        'butClearEmailQueue
        '
        Me.butClearEmailQueue.AutoSize = True
        Me.butClearEmailQueue.Name = "butClearEmailQueue"
        Me.butClearEmailQueue.Text = "Clear queue"
        Me.butClearEmailQueue.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Name = "Label24"
        Me.Label24.Text = ""
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(flpDashboard)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New Padding(3)
        Me.TabPage3.Text = "Dashboard"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'flpDashboard
        '
        flpDashboard.AutoScroll = True
        flpDashboard.Dock = DockStyle.Fill
        flpDashboard.FlowDirection = FlowDirection.TopDown
        flpDashboard.WrapContents = False
        flpDashboard.Controls.Add(Me.Label38)
        flpDashboard.Controls.Add(Me.chkNICMonitor)
        flpDashboard.Controls.Add(Me.Label36)
        flpDashboard.Controls.Add(Me.cboNIC)
        flpDashboard.Controls.Add(Me.Label37)
        flpDashboard.Controls.Add(Me.cboNICDisplay)
        flpDashboard.Controls.Add(Me.Label41)
        flpDashboard.Controls.Add(rowNICDL)
        flpDashboard.Controls.Add(rowNICUL)
        flpDashboard.Controls.Add(Me.chkNICColourGrade)
        flpDashboard.Controls.Add(Me.Label42)
        flpDashboard.Controls.Add(rowDashFont)
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New Font(Me.Label38.Font, FontStyle.Bold)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "Network transfer monitor"
        '
        'chkNICMonitor
        '
        Me.chkNICMonitor.AutoSize = True
        Me.chkNICMonitor.Name = "chkNICMonitor"
        Me.chkNICMonitor.Text = "Monitor the network adapter's transfer rates"
        Me.chkNICMonitor.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "Network adapter:"
        '
        'cboNIC
        '
        Me.cboNIC.FormattingEnabled = True
        Me.cboNIC.Name = "cboNIC"
        Me.cboNIC.Size = New Size(400, 21)
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "Show transfer rates in:"
        '
        'cboNICDisplay
        '
        Me.cboNICDisplay.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboNICDisplay.FormattingEnabled = True
        Me.cboNICDisplay.Items.AddRange(New Object() {"MBits", "MBytes"})
        Me.cboNICDisplay.Name = "cboNICDisplay"
        Me.cboNICDisplay.Size = New Size(120, 21)
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Name = "Label41"
        Me.Label41.Text = "Add an event when a rate rises to its threshold (in the units above):"
        '
        'rowNICDL
        '
        rowNICDL.AutoSize = True
        rowNICDL.Margin = New Padding(0)
        rowNICDL.WrapContents = False
        rowNICDL.Controls.Add(Me.chkNICDLEvent)
        rowNICDL.Controls.Add(Me.numNICDLEventThresh)
        '
        'chkNICDLEvent
        '
        Me.chkNICDLEvent.Anchor = AnchorStyles.Left
        Me.chkNICDLEvent.Name = "chkNICDLEvent"
        Me.chkNICDLEvent.Size = New Size(100, 20)
        Me.chkNICDLEvent.Text = "Download"
        Me.chkNICDLEvent.UseVisualStyleBackColor = True
        '
        'numNICDLEventThresh
        '
        Me.numNICDLEventThresh.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numNICDLEventThresh.Name = "numNICDLEventThresh"
        Me.numNICDLEventThresh.Size = New Size(100, 20)
        Me.numNICDLEventThresh.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'rowNICUL
        '
        rowNICUL.AutoSize = True
        rowNICUL.Margin = New Padding(0)
        rowNICUL.WrapContents = False
        rowNICUL.Controls.Add(Me.chkNICULEvent)
        rowNICUL.Controls.Add(Me.numNICULEventThresh)
        '
        'chkNICULEvent
        '
        Me.chkNICULEvent.Anchor = AnchorStyles.Left
        Me.chkNICULEvent.Name = "chkNICULEvent"
        Me.chkNICULEvent.Size = New Size(100, 20)
        Me.chkNICULEvent.Text = "Upload"
        Me.chkNICULEvent.UseVisualStyleBackColor = True
        '
        'numNICULEventThresh
        '
        Me.numNICULEventThresh.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numNICULEventThresh.Name = "numNICULEventThresh"
        Me.numNICULEventThresh.Size = New Size(100, 20)
        Me.numNICULEventThresh.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'chkNICColourGrade
        '
        Me.chkNICColourGrade.AutoSize = True
        Me.chkNICColourGrade.Name = "chkNICColourGrade"
        Me.chkNICColourGrade.Text = "Colour grade the transfer rates"
        Me.chkNICColourGrade.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Name = "Label42"
        Me.Label42.Text = "Dashboard font:"
        '
        'rowDashFont
        '
        rowDashFont.AutoSize = True
        rowDashFont.Margin = New Padding(0)
        rowDashFont.WrapContents = False
        rowDashFont.Controls.Add(Me.txtDashFont)
        rowDashFont.Controls.Add(Me.butFontBrowse)
        '
        'txtDashFont
        '
        Me.txtDashFont.Anchor = AnchorStyles.Left
        Me.txtDashFont.Name = "txtDashFont"
        Me.txtDashFont.Size = New Size(400, 20)
        '
        'butFontBrowse
        '
        Me.butFontBrowse.Name = "butFontBrowse"
        Me.butFontBrowse.Size = New Size(80, 25)
        Me.butFontBrowse.Text = "Browse..."
        Me.butFontBrowse.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(flpEmail)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New Padding(3)
        Me.TabPage4.Text = "E-mail"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'flpEmail
        '
        flpEmail.AutoScroll = True
        flpEmail.Dock = DockStyle.Fill
        flpEmail.FlowDirection = FlowDirection.TopDown
        flpEmail.WrapContents = False
        flpEmail.Controls.Add(Me.Label16)
        flpEmail.Controls.Add(Me.txtEmailSMTP)
        flpEmail.Controls.Add(Me.Label15)
        flpEmail.Controls.Add(Me.numEmailPort)
        flpEmail.Controls.Add(Me.chkEmailSSL)
        flpEmail.Controls.Add(Me.Label14)
        flpEmail.Controls.Add(Me.txtEmailUserName)
        flpEmail.Controls.Add(Me.Label13)
        flpEmail.Controls.Add(Me.txtEmailPassword)
        flpEmail.Controls.Add(Me.Label3)
        flpEmail.Controls.Add(Me.txtEmailFrom)
        flpEmail.Controls.Add(Me.Label5)
        flpEmail.Controls.Add(Me.txtEmailTo)
        flpEmail.Controls.Add(Me.Label6)
        flpEmail.Controls.Add(Me.txtEmailCC)
        flpEmail.Controls.Add(Me.Label9)
        flpEmail.Controls.Add(Me.numEmailQueueMax)
        flpEmail.Controls.Add(Me.Label12)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "SMTP server:"
        '
        'txtEmailSMTP
        '
        Me.txtEmailSMTP.Name = "txtEmailSMTP"
        Me.txtEmailSMTP.Size = New Size(400, 20)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Port:"
        '
        'numEmailPort
        '
        Me.numEmailPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numEmailPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEmailPort.Name = "numEmailPort"
        Me.numEmailPort.Size = New Size(100, 20)
        Me.numEmailPort.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'chkEmailSSL
        '
        Me.chkEmailSSL.AutoSize = True
        Me.chkEmailSSL.Name = "chkEmailSSL"
        Me.chkEmailSSL.Text = "Use SSL"
        Me.chkEmailSSL.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "User name:"
        '
        'txtEmailUserName
        '
        Me.txtEmailUserName.Name = "txtEmailUserName"
        Me.txtEmailUserName.Size = New Size(400, 20)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Password:"
        '
        'txtEmailPassword
        '
        Me.txtEmailPassword.Name = "txtEmailPassword"
        Me.txtEmailPassword.PasswordChar = "*"c
        Me.txtEmailPassword.Size = New Size(400, 20)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "From address:"
        '
        'txtEmailFrom
        '
        Me.txtEmailFrom.Name = "txtEmailFrom"
        Me.txtEmailFrom.Size = New Size(400, 20)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "To address:"
        '
        'txtEmailTo
        '
        Me.txtEmailTo.Name = "txtEmailTo"
        Me.txtEmailTo.Size = New Size(400, 20)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "CC address:"
        '
        'txtEmailCC
        '
        Me.txtEmailCC.Name = "txtEmailCC"
        Me.txtEmailCC.Size = New Size(400, 20)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Most notifications kept in the queue:"
        '
        'numEmailQueueMax
        '
        Me.numEmailQueueMax.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numEmailQueueMax.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEmailQueueMax.Name = "numEmailQueueMax"
        Me.numEmailQueueMax.Size = New Size(100, 20)
        Me.numEmailQueueMax.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Name = "Label12"
        Me.Label12.Text = ""
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(flpGraphs)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New Padding(3)
        Me.TabPage5.Text = "Graph"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'flpGraphs
        '
        flpGraphs.AutoScroll = True
        flpGraphs.Dock = DockStyle.Fill
        flpGraphs.FlowDirection = FlowDirection.TopDown
        flpGraphs.WrapContents = False
        flpGraphs.Controls.Add(Me.Label4)
        flpGraphs.Controls.Add(Me.cboGraphType)
        flpGraphs.Controls.Add(Me.Label40)
        flpGraphs.Controls.Add(Me.cboPalette)
        flpGraphs.Controls.Add(Me.Label44)
        flpGraphs.Controls.Add(Me.numGraphLineWidth)
        flpGraphs.Controls.Add(Me.Label43)
        flpGraphs.Controls.Add(Me.numGraphPointSize)
        flpGraphs.Controls.Add(Me.lblGraphTrans)
        flpGraphs.Controls.Add(Me.numGraphTrans)
        flpGraphs.Controls.Add(Me.chkAutoRefreshGraph)
        flpGraphs.Controls.Add(Me.chkGraphLogarithmic)
        flpGraphs.Controls.Add(Me.chkDontShowTimeouts)
        flpGraphs.Controls.Add(Me.chkGraphTimeoutMix)
        flpGraphs.Controls.Add(Me.chkScaleBreakGraph)
        flpGraphs.Controls.Add(Me.chkGraphShowMinMax)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Graph type:"
        '
        'cboGraphType
        '
        Me.cboGraphType.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboGraphType.FormattingEnabled = True
        Me.cboGraphType.Name = "cboGraphType"
        Me.cboGraphType.Size = New Size(200, 21)
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Name = "Label40"
        Me.Label40.Text = "Colour palette:"
        '
        'cboPalette
        '
        Me.cboPalette.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPalette.FormattingEnabled = True
        Me.cboPalette.Items.AddRange(New Object() {"Bright", "Grayscale", "Excel", "Light", "Pastel", "Earth Tones", "Semi Transparent", "Berry", "Chocolate", "Fire", "Sea Green", "Bright Pastel"})
        Me.cboPalette.Name = "cboPalette"
        Me.cboPalette.Size = New Size(200, 21)
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "Line width:"
        '
        'numGraphLineWidth
        '
        Me.numGraphLineWidth.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numGraphLineWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numGraphLineWidth.Name = "numGraphLineWidth"
        Me.numGraphLineWidth.Size = New Size(100, 20)
        Me.numGraphLineWidth.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Point size:"
        '
        'numGraphPointSize
        '
        Me.numGraphPointSize.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numGraphPointSize.Name = "numGraphPointSize"
        Me.numGraphPointSize.Size = New Size(100, 20)
        Me.numGraphPointSize.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblGraphTrans
        '
        Me.lblGraphTrans.AutoSize = True
        Me.lblGraphTrans.Name = "lblGraphTrans"
        Me.lblGraphTrans.Text = "Area transparency (0 to 255):"
        '
        'numGraphTrans
        '
        Me.numGraphTrans.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numGraphTrans.Name = "numGraphTrans"
        Me.numGraphTrans.Size = New Size(100, 20)
        Me.numGraphTrans.Value = New Decimal(New Integer() {128, 0, 0, 0})
        '
        'chkAutoRefreshGraph
        '
        Me.chkAutoRefreshGraph.AutoSize = True
        Me.chkAutoRefreshGraph.Name = "chkAutoRefreshGraph"
        Me.chkAutoRefreshGraph.Text = "Refresh the graph after each check"
        Me.chkAutoRefreshGraph.UseVisualStyleBackColor = True
        '
        'chkGraphLogarithmic
        '
        Me.chkGraphLogarithmic.AutoSize = True
        Me.chkGraphLogarithmic.Name = "chkGraphLogarithmic"
        Me.chkGraphLogarithmic.Text = "Logarithmic"
        Me.chkGraphLogarithmic.UseVisualStyleBackColor = True
        '
        'chkDontShowTimeouts
        '
        Me.chkDontShowTimeouts.AutoSize = True
        Me.chkDontShowTimeouts.Name = "chkDontShowTimeouts"
        Me.chkDontShowTimeouts.Text = "Don't show timeouts"
        Me.chkDontShowTimeouts.UseVisualStyleBackColor = True
        '
        'chkGraphTimeoutMix
        '
        Me.chkGraphTimeoutMix.AutoSize = True
        Me.chkGraphTimeoutMix.Name = "chkGraphTimeoutMix"
        Me.chkGraphTimeoutMix.Text = "Group timeouts as red bar"
        Me.chkGraphTimeoutMix.UseVisualStyleBackColor = True
        '
        'chkScaleBreakGraph
        '
        Me.chkScaleBreakGraph.AutoSize = True
        Me.chkScaleBreakGraph.Name = "chkScaleBreakGraph"
        Me.chkScaleBreakGraph.Text = "Scale break"
        Me.chkScaleBreakGraph.UseVisualStyleBackColor = True
        '
        'chkGraphShowMinMax
        '
        Me.chkGraphShowMinMax.AutoSize = True
        Me.chkGraphShowMinMax.Name = "chkGraphShowMinMax"
        Me.chkGraphShowMinMax.Text = "Show min/max lines"
        Me.chkGraphShowMinMax.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(flpGraphExtras)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New Padding(3)
        Me.TabPage6.Text = "Graph extras"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'flpGraphExtras
        '
        flpGraphExtras.AutoScroll = True
        flpGraphExtras.Dock = DockStyle.Fill
        flpGraphExtras.FlowDirection = FlowDirection.TopDown
        flpGraphExtras.WrapContents = False
        flpGraphExtras.Controls.Add(Me.chkColourGrade)
        flpGraphExtras.Controls.Add(Me.chkShowJitter)
        flpGraphExtras.Controls.Add(Me.chkGraphShowEvents)
        flpGraphExtras.Controls.Add(Me.Label39)
        flpGraphExtras.Controls.Add(Me.picGraphEventColour)
        flpGraphExtras.Controls.Add(Me.chkGraphTrendLine)
        flpGraphExtras.Controls.Add(Me.Label45)
        flpGraphExtras.Controls.Add(Me.cboTrendlineType)
        flpGraphExtras.Controls.Add(Me.chkGraphAvgSeriesOrder)
        flpGraphExtras.Controls.Add(Me.Label27)
        flpGraphExtras.Controls.Add(Me.cboGraphEventsLocation)
        flpGraphExtras.Controls.Add(Me.chkScreenshotDash)
        flpGraphExtras.Controls.Add(Me.Label28)
        flpGraphExtras.Controls.Add(rowScreenshotDash)
        flpGraphExtras.Controls.Add(Me.chkScreenshotGraph)
        flpGraphExtras.Controls.Add(Me.Label29)
        flpGraphExtras.Controls.Add(rowScreenshotGraph)
        '
        'chkColourGrade
        '
        Me.chkColourGrade.AutoSize = True
        Me.chkColourGrade.Name = "chkColourGrade"
        Me.chkColourGrade.Text = "Colour grade latency"
        Me.chkColourGrade.UseVisualStyleBackColor = True
        '
        'chkShowJitter
        '
        Me.chkShowJitter.AutoSize = True
        Me.chkShowJitter.Name = "chkShowJitter"
        Me.chkShowJitter.Text = "Enable jitter calculations (can slow down loading lots of logs)"
        Me.chkShowJitter.UseVisualStyleBackColor = True
        '
        'chkGraphShowEvents
        '
        Me.chkGraphShowEvents.AutoSize = True
        Me.chkGraphShowEvents.Name = "chkGraphShowEvents"
        Me.chkGraphShowEvents.Text = "Show events on the graph"
        Me.chkGraphShowEvents.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Name = "Label39"
        Me.Label39.Text = "Event colour (click to change):"
        '
        'picGraphEventColour
        '
        Me.picGraphEventColour.BorderStyle = BorderStyle.FixedSingle
        Me.picGraphEventColour.Cursor = Cursors.Hand
        Me.picGraphEventColour.Name = "picGraphEventColour"
        Me.picGraphEventColour.Size = New Size(60, 20)
        Me.picGraphEventColour.TabStop = False
        '
        'chkGraphTrendLine
        '
        Me.chkGraphTrendLine.AutoSize = True
        Me.chkGraphTrendLine.Name = "chkGraphTrendLine"
        Me.chkGraphTrendLine.Text = "Show trendlines"
        Me.chkGraphTrendLine.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Name = "Label45"
        Me.Label45.Text = "Trendline type:"
        '
        'cboTrendlineType
        '
        Me.cboTrendlineType.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboTrendlineType.FormattingEnabled = True
        Me.cboTrendlineType.Items.AddRange(New Object() {"Linear", "Moving average (2%)", "Moving average (5%)", "Moving average (10%)", "Average (custom)"})
        Me.cboTrendlineType.Name = "cboTrendlineType"
        Me.cboTrendlineType.Size = New Size(200, 21)
        '
        'chkGraphAvgSeriesOrder
        '
        Me.chkGraphAvgSeriesOrder.AutoSize = True
        Me.chkGraphAvgSeriesOrder.Name = "chkGraphAvgSeriesOrder"
        Me.chkGraphAvgSeriesOrder.Text = "Order the graph's series by average latency"
        Me.chkGraphAvgSeriesOrder.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Graph and events location:"
        '
        'cboGraphEventsLocation
        '
        Me.cboGraphEventsLocation.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboGraphEventsLocation.FormattingEnabled = True
        Me.cboGraphEventsLocation.Name = "cboGraphEventsLocation"
        Me.cboGraphEventsLocation.Size = New Size(200, 21)
        '
        'chkScreenshotDash
        '
        Me.chkScreenshotDash.AutoSize = True
        Me.chkScreenshotDash.Name = "chkScreenshotDash"
        Me.chkScreenshotDash.Text = "Save a picture of the dashboard after each check"
        Me.chkScreenshotDash.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Dashboard picture file:"
        '
        'rowScreenshotDash
        '
        rowScreenshotDash.AutoSize = True
        rowScreenshotDash.Margin = New Padding(0)
        rowScreenshotDash.WrapContents = False
        rowScreenshotDash.Controls.Add(Me.txtScreenshotFileDash)
        rowScreenshotDash.Controls.Add(Me.butSSDashBrowse)
        '
        'txtScreenshotFileDash
        '
        Me.txtScreenshotFileDash.Anchor = AnchorStyles.Left
        Me.txtScreenshotFileDash.Name = "txtScreenshotFileDash"
        Me.txtScreenshotFileDash.Size = New Size(460, 20)
        '
        'butSSDashBrowse
        '
        Me.butSSDashBrowse.Name = "butSSDashBrowse"
        Me.butSSDashBrowse.Size = New Size(80, 25)
        Me.butSSDashBrowse.Text = "Browse..."
        Me.butSSDashBrowse.UseVisualStyleBackColor = True
        '
        'chkScreenshotGraph
        '
        Me.chkScreenshotGraph.AutoSize = True
        Me.chkScreenshotGraph.Name = "chkScreenshotGraph"
        Me.chkScreenshotGraph.Text = "Save a picture of the graph after each check"
        Me.chkScreenshotGraph.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Graph picture file:"
        '
        'rowScreenshotGraph
        '
        rowScreenshotGraph.AutoSize = True
        rowScreenshotGraph.Margin = New Padding(0)
        rowScreenshotGraph.WrapContents = False
        rowScreenshotGraph.Controls.Add(Me.txtScreenshotFileGraph)
        rowScreenshotGraph.Controls.Add(Me.butScreenshotGraphBrowse)
        '
        'txtScreenshotFileGraph
        '
        Me.txtScreenshotFileGraph.Anchor = AnchorStyles.Left
        Me.txtScreenshotFileGraph.Name = "txtScreenshotFileGraph"
        Me.txtScreenshotFileGraph.Size = New Size(460, 20)
        '
        'butScreenshotGraphBrowse
        '
        Me.butScreenshotGraphBrowse.Name = "butScreenshotGraphBrowse"
        Me.butScreenshotGraphBrowse.Size = New Size(80, 25)
        Me.butScreenshotGraphBrowse.Text = "Browse..."
        Me.butScreenshotGraphBrowse.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(flpDatabase)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New Padding(3)
        Me.TabPage7.Text = "Database"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'flpDatabase
        '
        flpDatabase.AutoScroll = True
        flpDatabase.Dock = DockStyle.Fill
        flpDatabase.FlowDirection = FlowDirection.TopDown
        flpDatabase.WrapContents = False
        flpDatabase.Controls.Add(Me.lblDBSize)
        flpDatabase.Controls.Add(Me.Label10)
        flpDatabase.Controls.Add(rowClear)
        flpDatabase.Controls.Add(Me.Label19)
        flpDatabase.Controls.Add(rowClean)
        flpDatabase.Controls.Add(Me.lblHost)
        flpDatabase.Controls.Add(Me.Label20)
        flpDatabase.Controls.Add(Me.butMigrateDB)
        flpDatabase.Controls.Add(Me.Label21)
        flpDatabase.Controls.Add(Me.Label25)
        flpDatabase.Controls.Add(Me.Label26)
        '
        'lblDBSize
        '
        Me.lblDBSize.AutoSize = True
        Me.lblDBSize.Name = "lblDBSize"
        Me.lblDBSize.Text = "Current database size:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Remove data from the database:"
        '
        'rowClear
        '
        rowClear.AutoSize = True
        rowClear.Margin = New Padding(0)
        rowClear.WrapContents = False
        rowClear.Controls.Add(Me.butClearLogs)
        rowClear.Controls.Add(Me.butClearEvents)
        rowClear.Controls.Add(Me.butClearHosts)
        rowClear.Controls.Add(Me.butClearDatabase)
        '
        'butClearLogs
        '
        Me.butClearLogs.AutoSize = True
        Me.butClearLogs.Name = "butClearLogs"
        Me.butClearLogs.Text = "Clear logs"
        Me.butClearLogs.UseVisualStyleBackColor = True
        '
        'butClearEvents
        '
        Me.butClearEvents.AutoSize = True
        Me.butClearEvents.Name = "butClearEvents"
        Me.butClearEvents.Text = "Clear events"
        Me.butClearEvents.UseVisualStyleBackColor = True
        '
        'butClearHosts
        '
        Me.butClearHosts.AutoSize = True
        Me.butClearHosts.Name = "butClearHosts"
        Me.butClearHosts.Text = "Clear hosts"
        Me.butClearHosts.UseVisualStyleBackColor = True
        '
        'butClearDatabase
        '
        Me.butClearDatabase.AutoSize = True
        Me.butClearDatabase.Name = "butClearDatabase"
        Me.butClearDatabase.Text = "Clear logs and events"
        Me.butClearDatabase.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Halve the number of logs of every host to keep the database small:"
        '
        'rowClean
        '
        rowClean.AutoSize = True
        rowClean.Margin = New Padding(0)
        rowClean.WrapContents = False
        rowClean.Controls.Add(Me.butClean)
        rowClean.Controls.Add(Me.pgrClean)
        '
        'butClean
        '
        Me.butClean.Name = "butClean"
        Me.butClean.Size = New Size(130, 25)
        Me.butClean.Text = "Reduce accuracy"
        Me.butClean.UseVisualStyleBackColor = True
        '
        'pgrClean
        '
        Me.pgrClean.Anchor = AnchorStyles.Left
        Me.pgrClean.Name = "pgrClean"
        Me.pgrClean.Size = New Size(300, 20)
        Me.pgrClean.Visible = False
        '
        'lblHost
        '
        Me.lblHost.AutoSize = True
        Me.lblHost.Name = "lblHost"
        Me.lblHost.Text = "Host"
        Me.lblHost.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Back up the database, then keep only its hosts:"
        '
        'butMigrateDB
        '
        Me.butMigrateDB.AutoSize = True
        Me.butMigrateDB.Name = "butMigrateDB"
        Me.butMigrateDB.Text = "Migrate database"
        Me.butMigrateDB.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Name = "Label21"
        Me.Label21.Text = ""
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Name = "Label25"
        Me.Label25.Text = ""
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Name = "Label26"
        Me.Label26.Text = ""
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(flpTechnical)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New Padding(3)
        Me.TabPage8.Text = "Technical"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'flpTechnical
        '
        flpTechnical.AutoScroll = True
        flpTechnical.Dock = DockStyle.Fill
        flpTechnical.FlowDirection = FlowDirection.TopDown
        flpTechnical.WrapContents = False
        flpTechnical.Controls.Add(Me.Label46)
        flpTechnical.Controls.Add(Me.lblProgramArchitectureMode)
        flpTechnical.Controls.Add(Me.Label18)
        flpTechnical.Controls.Add(Me.Label30)
        flpTechnical.Controls.Add(Me.Label31)
        flpTechnical.Controls.Add(Me.Label32)
        flpTechnical.Controls.Add(Me.Label33)
        flpTechnical.Controls.Add(Me.Label34)
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New Font(Me.Label46.Font, FontStyle.Bold)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = "Technical information"
        '
        'lblProgramArchitectureMode
        '
        Me.lblProgramArchitectureMode.AutoSize = True
        Me.lblProgramArchitectureMode.Name = "lblProgramArchitectureMode"
        Me.lblProgramArchitectureMode.Text = "Program running in "
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Name = "Label18"
        Me.Label18.Text = ""
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Name = "Label30"
        Me.Label30.Text = ""
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Name = "Label31"
        Me.Label31.Text = ""
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Name = "Label32"
        Me.Label32.Text = ""
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Name = "Label33"
        Me.Label33.Text = ""
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Name = "Label34"
        Me.Label34.Text = ""
        '
        'dlgBrowse
        '
        Me.dlgBrowse.FileName = ""
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(624, 481)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Settings"
        CType(Me.numCheckInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPingTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDownCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numResendInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNICDLEventThresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNICULEventThresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEmailPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEmailQueueMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGraphLineWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGraphPointSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGraphTrans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
