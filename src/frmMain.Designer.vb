Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Me.pnlMain = New System.Windows.Forms.TableLayoutPanel()
        Me.mnuToolbar = New System.Windows.Forms.ToolStrip()
        Me.mnuToolbarHostAdd = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarEventAdd = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarHostEdit = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarHostDelete = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolbarCheckNow = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarAutoCheck = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolbarViewText = New System.Windows.Forms.ToolStripLabel()
        Me.mnuToolbarRefresh = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarView = New System.Windows.Forms.ToolStripComboBox()
        Me.mnuToolbarDontShowTimeouts = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolBarJitter = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarGraphOnDash = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnuToolbarGraphOnDashEvent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolbarGraphOnDashGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolbarSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolbarNIC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolbarPingSweep = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarResolve = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolbarSettings = New System.Windows.Forms.ToolStripButton()
        Me.mnuToolbarAbout = New System.Windows.Forms.ToolStripButton()
        Me.stsStatusbar = New System.Windows.Forms.StatusStrip()
        Me.stsStatusbarStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsStatusbarAutoCheck = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsBarDown = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsBarUp = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlTab = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlTabTabs = New System.Windows.Forms.FlowLayoutPanel()
        Me.butTab1 = New System.Windows.Forms.Button()
        Me.butTab2 = New System.Windows.Forms.Button()
        Me.pnlTab1 = New System.Windows.Forms.Panel()
        Me.pnlSplit = New SplitContainerEx()
        Me.lstHosts = New ListViewFlickerFree()
        Me.mnuHostsContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHostsContextAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHostsContextEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHostsContextToggleState = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHostsContextCopyIP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHostsFilterIP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHostsFilterExIP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHostsTraceRoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHostsTraceRouteDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHostsContextDeleteLogs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHostsContextDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHostsContextDeleteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.imlHostIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlGraph = New System.Windows.Forms.TableLayoutPanel()
        Me.chtGraph = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.mnuGraph = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuGraphTypeLabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphType = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphPalette = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraphTimeoutMix = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphScaleBreak = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraphShowEvents = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraphTrendLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphShowMinMaxLines = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphLogarithmic = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraphSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlGraphAxisControl = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.numAxisYMax = New System.Windows.Forms.NumericUpDown()
        Me.lblAxisY = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numAxisYMin = New System.Windows.Forms.NumericUpDown()
        Me.lblAxisYMin = New System.Windows.Forms.Label()
        Me.chkGraphZeroBased = New System.Windows.Forms.CheckBox()
        Me.butGraphAxisAuto = New System.Windows.Forms.Button()
        Me.pnlGraphFilters = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtGraphIPFilter = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtGraphExcludeIPFilter = New System.Windows.Forms.TextBox()
        Me.cmdClearFilters = New System.Windows.Forms.Button()
        Me.lstEvents = New ListViewFlickerFree()
        Me.mnuEventsContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEventsContextRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEventsContextRemoveAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.imlEventIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.bgwCheckHosts = New System.ComponentModel.BackgroundWorker()
        Me.timCheck = New System.Windows.Forms.Timer(Me.components)
        Me.sysTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.bgwProcessEmailQueue = New System.ComponentModel.BackgroundWorker()
        Me.bgwGetWANIP = New System.ComponentModel.BackgroundWorker()
        Me.bgwNICMonitor = New System.ComponentModel.BackgroundWorker()
        Me.pnlTab2 = New System.Windows.Forms.Panel()
        Me.pnlMain.SuspendLayout()
        Me.mnuToolbar.SuspendLayout()
        Me.stsStatusbar.SuspendLayout()
        Me.pnlTab.SuspendLayout()
        Me.pnlTabTabs.SuspendLayout()
        Me.pnlTab1.SuspendLayout()
        CType(Me.pnlSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSplit.Panel1.SuspendLayout()
        Me.pnlSplit.Panel2.SuspendLayout()
        Me.pnlSplit.SuspendLayout()
        Me.mnuHostsContext.SuspendLayout()
        Me.pnlGraph.SuspendLayout()
        CType(Me.chtGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuGraph.SuspendLayout()
        Me.pnlGraphAxisControl.SuspendLayout()
        CType(Me.numAxisYMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAxisYMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGraphFilters.SuspendLayout()
        Me.mnuEventsContext.SuspendLayout()
        Me.pnlTab2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.ColumnCount = 1
        Me.pnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlMain.Controls.Add(Me.mnuToolbar, 0, 0)
        Me.pnlMain.Controls.Add(Me.stsStatusbar, 0, 2)
        Me.pnlMain.Controls.Add(Me.pnlTab, 0, 1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.RowCount = 3
        Me.pnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.pnlMain.Size = New System.Drawing.Size(1283, 928)
        Me.pnlMain.TabIndex = 0
        '
        'mnuToolbar
        '
        Me.mnuToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolbarHostAdd, Me.mnuToolbarEventAdd, Me.mnuToolbarHostEdit, Me.mnuToolbarHostDelete, Me.mnuToolbarSep1, Me.mnuToolbarCheckNow, Me.mnuToolbarAutoCheck, Me.mnuToolbarSep2, Me.mnuToolbarViewText, Me.mnuToolbarRefresh, Me.mnuToolbarView, Me.mnuToolbarDontShowTimeouts, Me.mnuToolBarJitter, Me.mnuToolbarGraphOnDash, Me.mnuToolbarSep3, Me.mnuToolbarNIC, Me.ToolStripSeparator10, Me.mnuToolbarPingSweep, Me.mnuToolbarResolve, Me.ToolStripSeparator3, Me.mnuToolbarSettings, Me.mnuToolbarAbout})
        Me.mnuToolbar.Location = New System.Drawing.Point(0, 0)
        Me.mnuToolbar.Name = "mnuToolbar"
        Me.mnuToolbar.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.mnuToolbar.Size = New System.Drawing.Size(1283, 40)
        Me.mnuToolbar.TabIndex = 0
        Me.mnuToolbar.Text = "ToolStrip1"
        '
        'mnuToolbarHostAdd
        '
        Me.mnuToolbarHostAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarHostAdd.Image = CType(resources.GetObject("mnuToolbarHostAdd.Image"), System.Drawing.Image)
        Me.mnuToolbarHostAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarHostAdd.Name = "mnuToolbarHostAdd"
        Me.mnuToolbarHostAdd.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarHostAdd.Text = "Add host"
        '
        'mnuToolbarEventAdd
        '
        Me.mnuToolbarEventAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarEventAdd.Image = CType(resources.GetObject("mnuToolbarEventAdd.Image"), System.Drawing.Image)
        Me.mnuToolbarEventAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarEventAdd.Name = "mnuToolbarEventAdd"
        Me.mnuToolbarEventAdd.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarEventAdd.Text = "Add custom event"
        '
        'mnuToolbarHostEdit
        '
        Me.mnuToolbarHostEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarHostEdit.Image = CType(resources.GetObject("mnuToolbarHostEdit.Image"), System.Drawing.Image)
        Me.mnuToolbarHostEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarHostEdit.Name = "mnuToolbarHostEdit"
        Me.mnuToolbarHostEdit.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarHostEdit.Text = "View/Edit host"
        Me.mnuToolbarHostEdit.Visible = False
        '
        'mnuToolbarHostDelete
        '
        Me.mnuToolbarHostDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarHostDelete.Image = CType(resources.GetObject("mnuToolbarHostDelete.Image"), System.Drawing.Image)
        Me.mnuToolbarHostDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarHostDelete.Name = "mnuToolbarHostDelete"
        Me.mnuToolbarHostDelete.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarHostDelete.Text = "Remove host"
        Me.mnuToolbarHostDelete.Visible = False
        '
        'mnuToolbarSep1
        '
        Me.mnuToolbarSep1.Name = "mnuToolbarSep1"
        Me.mnuToolbarSep1.Size = New System.Drawing.Size(6, 40)
        '
        'mnuToolbarCheckNow
        '
        Me.mnuToolbarCheckNow.Image = CType(resources.GetObject("mnuToolbarCheckNow.Image"), System.Drawing.Image)
        Me.mnuToolbarCheckNow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarCheckNow.Name = "mnuToolbarCheckNow"
        Me.mnuToolbarCheckNow.Size = New System.Drawing.Size(134, 34)
        Me.mnuToolbarCheckNow.Text = "Check now"
        '
        'mnuToolbarAutoCheck
        '
        Me.mnuToolbarAutoCheck.Image = CType(resources.GetObject("mnuToolbarAutoCheck.Image"), System.Drawing.Image)
        Me.mnuToolbarAutoCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarAutoCheck.Name = "mnuToolbarAutoCheck"
        Me.mnuToolbarAutoCheck.Size = New System.Drawing.Size(139, 34)
        Me.mnuToolbarAutoCheck.Text = "Auto-check"
        '
        'mnuToolbarSep2
        '
        Me.mnuToolbarSep2.Name = "mnuToolbarSep2"
        Me.mnuToolbarSep2.Size = New System.Drawing.Size(6, 40)
        '
        'mnuToolbarViewText
        '
        Me.mnuToolbarViewText.Name = "mnuToolbarViewText"
        Me.mnuToolbarViewText.Size = New System.Drawing.Size(62, 34)
        Me.mnuToolbarViewText.Text = "View:"
        '
        'mnuToolbarRefresh
        '
        Me.mnuToolbarRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarRefresh.Image = CType(resources.GetObject("mnuToolbarRefresh.Image"), System.Drawing.Image)
        Me.mnuToolbarRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarRefresh.Name = "mnuToolbarRefresh"
        Me.mnuToolbarRefresh.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarRefresh.Text = "Refresh"
        '
        'mnuToolbarView
        '
        Me.mnuToolbarView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mnuToolbarView.Name = "mnuToolbarView"
        Me.mnuToolbarView.Size = New System.Drawing.Size(220, 40)
        '
        'mnuToolbarDontShowTimeouts
        '
        Me.mnuToolbarDontShowTimeouts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarDontShowTimeouts.Image = CType(resources.GetObject("mnuToolbarDontShowTimeouts.Image"), System.Drawing.Image)
        Me.mnuToolbarDontShowTimeouts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarDontShowTimeouts.Name = "mnuToolbarDontShowTimeouts"
        Me.mnuToolbarDontShowTimeouts.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarDontShowTimeouts.Text = "Don't show timeouts"
        '
        'mnuToolBarJitter
        '
        Me.mnuToolBarJitter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolBarJitter.Image = CType(resources.GetObject("mnuToolBarJitter.Image"), System.Drawing.Image)
        Me.mnuToolBarJitter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolBarJitter.Name = "mnuToolBarJitter"
        Me.mnuToolBarJitter.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolBarJitter.Text = "Enable jitter calculations. Warning: this can slow down log loading with lots of " &
    "data."
        '
        'mnuToolbarGraphOnDash
        '
        Me.mnuToolbarGraphOnDash.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarGraphOnDash.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolbarGraphOnDashEvent, Me.mnuToolbarGraphOnDashGraph})
        Me.mnuToolbarGraphOnDash.Image = CType(resources.GetObject("mnuToolbarGraphOnDash.Image"), System.Drawing.Image)
        Me.mnuToolbarGraphOnDash.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarGraphOnDash.Name = "mnuToolbarGraphOnDash"
        Me.mnuToolbarGraphOnDash.Size = New System.Drawing.Size(40, 34)
        '
        'mnuToolbarGraphOnDashEvent
        '
        Me.mnuToolbarGraphOnDashEvent.Image = CType(resources.GetObject("mnuToolbarGraphOnDashEvent.Image"), System.Drawing.Image)
        Me.mnuToolbarGraphOnDashEvent.Name = "mnuToolbarGraphOnDashEvent"
        Me.mnuToolbarGraphOnDashEvent.Size = New System.Drawing.Size(325, 40)
        Me.mnuToolbarGraphOnDashEvent.Text = "Events on dashboard"
        '
        'mnuToolbarGraphOnDashGraph
        '
        Me.mnuToolbarGraphOnDashGraph.Image = CType(resources.GetObject("mnuToolbarGraphOnDashGraph.Image"), System.Drawing.Image)
        Me.mnuToolbarGraphOnDashGraph.Name = "mnuToolbarGraphOnDashGraph"
        Me.mnuToolbarGraphOnDashGraph.Size = New System.Drawing.Size(325, 40)
        Me.mnuToolbarGraphOnDashGraph.Text = "Graph on dashboard"
        '
        'mnuToolbarSep3
        '
        Me.mnuToolbarSep3.Name = "mnuToolbarSep3"
        Me.mnuToolbarSep3.Size = New System.Drawing.Size(6, 40)
        '
        'mnuToolbarNIC
        '
        Me.mnuToolbarNIC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarNIC.Image = CType(resources.GetObject("mnuToolbarNIC.Image"), System.Drawing.Image)
        Me.mnuToolbarNIC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarNIC.Name = "mnuToolbarNIC"
        Me.mnuToolbarNIC.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarNIC.Text = "NIC monitor"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 40)
        '
        'mnuToolbarPingSweep
        '
        Me.mnuToolbarPingSweep.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarPingSweep.Image = CType(resources.GetObject("mnuToolbarPingSweep.Image"), System.Drawing.Image)
        Me.mnuToolbarPingSweep.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarPingSweep.Name = "mnuToolbarPingSweep"
        Me.mnuToolbarPingSweep.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarPingSweep.Text = "Ping Sweep"
        '
        'mnuToolbarResolve
        '
        Me.mnuToolbarResolve.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarResolve.Image = CType(resources.GetObject("mnuToolbarResolve.Image"), System.Drawing.Image)
        Me.mnuToolbarResolve.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarResolve.Name = "mnuToolbarResolve"
        Me.mnuToolbarResolve.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarResolve.Text = "IP / DNS Tools"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        '
        'mnuToolbarSettings
        '
        Me.mnuToolbarSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarSettings.Image = CType(resources.GetObject("mnuToolbarSettings.Image"), System.Drawing.Image)
        Me.mnuToolbarSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarSettings.Name = "mnuToolbarSettings"
        Me.mnuToolbarSettings.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarSettings.Text = "Settings"
        '
        'mnuToolbarAbout
        '
        Me.mnuToolbarAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuToolbarAbout.Image = CType(resources.GetObject("mnuToolbarAbout.Image"), System.Drawing.Image)
        Me.mnuToolbarAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolbarAbout.Name = "mnuToolbarAbout"
        Me.mnuToolbarAbout.Size = New System.Drawing.Size(40, 34)
        Me.mnuToolbarAbout.Text = "About"
        '
        'stsStatusbar
        '
        Me.stsStatusbar.BackColor = System.Drawing.SystemColors.Menu
        Me.stsStatusbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsStatusbarStatus, Me.stsStatusbarAutoCheck, Me.stsBarDown, Me.stsBarUp})
        Me.stsStatusbar.Location = New System.Drawing.Point(0, 885)
        Me.stsStatusbar.Name = "stsStatusbar"
        Me.stsStatusbar.Padding = New System.Windows.Forms.Padding(2, 0, 28, 0)
        Me.stsStatusbar.Size = New System.Drawing.Size(1283, 43)
        Me.stsStatusbar.TabIndex = 1
        Me.stsStatusbar.Text = "StatusStrip1"
        '
        'stsStatusbarStatus
        '
        Me.stsStatusbarStatus.Name = "stsStatusbarStatus"
        Me.stsStatusbarStatus.Size = New System.Drawing.Size(1098, 34)
        Me.stsStatusbarStatus.Spring = True
        Me.stsStatusbarStatus.Text = "Welcome"
        Me.stsStatusbarStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stsStatusbarAutoCheck
        '
        Me.stsStatusbarAutoCheck.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.stsStatusbarAutoCheck.Name = "stsStatusbarAutoCheck"
        Me.stsStatusbarAutoCheck.Size = New System.Drawing.Size(155, 34)
        Me.stsStatusbarAutoCheck.Text = "Auto-check off"
        '
        'stsBarDown
        '
        Me.stsBarDown.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.stsBarDown.Image = CType(resources.GetObject("stsBarDown.Image"), System.Drawing.Image)
        Me.stsBarDown.Name = "stsBarDown"
        Me.stsBarDown.Size = New System.Drawing.Size(20, 34)
        Me.stsBarDown.Visible = False
        '
        'stsBarUp
        '
        Me.stsBarUp.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.stsBarUp.Image = CType(resources.GetObject("stsBarUp.Image"), System.Drawing.Image)
        Me.stsBarUp.Name = "stsBarUp"
        Me.stsBarUp.Size = New System.Drawing.Size(20, 34)
        Me.stsBarUp.Visible = False
        '
        'pnlTab
        '
        Me.pnlTab.ColumnCount = 1
        Me.pnlTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlTab.Controls.Add(Me.pnlTabTabs, 0, 0)
        Me.pnlTab.Controls.Add(Me.pnlTab1, 0, 1)
        Me.pnlTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab.Location = New System.Drawing.Point(4, 44)
        Me.pnlTab.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTab.Name = "pnlTab"
        Me.pnlTab.RowCount = 2
        Me.pnlTab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.pnlTab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlTab.Size = New System.Drawing.Size(1275, 834)
        Me.pnlTab.TabIndex = 3
        '
        'pnlTabTabs
        '
        Me.pnlTabTabs.Controls.Add(Me.butTab1)
        Me.pnlTabTabs.Controls.Add(Me.butTab2)
        Me.pnlTabTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTabTabs.Location = New System.Drawing.Point(0, 0)
        Me.pnlTabTabs.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTabTabs.Name = "pnlTabTabs"
        Me.pnlTabTabs.Size = New System.Drawing.Size(1275, 44)
        Me.pnlTabTabs.TabIndex = 0
        '
        'butTab1
        '
        Me.butTab1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.butTab1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butTab1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butTab1.Location = New System.Drawing.Point(0, 0)
        Me.butTab1.Margin = New System.Windows.Forms.Padding(0)
        Me.butTab1.Name = "butTab1"
        Me.butTab1.Size = New System.Drawing.Size(180, 40)
        Me.butTab1.TabIndex = 0
        Me.butTab1.Text = "Dashboard"
        Me.butTab1.UseVisualStyleBackColor = False
        '
        'butTab2
        '
        Me.butTab2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butTab2.Location = New System.Drawing.Point(185, 0)
        Me.butTab2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.butTab2.Name = "butTab2"
        Me.butTab2.Size = New System.Drawing.Size(180, 40)
        Me.butTab2.TabIndex = 1
        Me.butTab2.Text = "Events"
        Me.butTab2.UseVisualStyleBackColor = True
        '
        'pnlTab1
        '
        Me.pnlTab1.Controls.Add(Me.pnlSplit)
        Me.pnlTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab1.Location = New System.Drawing.Point(0, 44)
        Me.pnlTab1.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTab1.Name = "pnlTab1"
        Me.pnlTab1.Size = New System.Drawing.Size(1275, 790)
        Me.pnlTab1.TabIndex = 1
        '
        'pnlSplit
        '
        Me.pnlSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSplit.Location = New System.Drawing.Point(0, 0)
        Me.pnlSplit.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.pnlSplit.Name = "pnlSplit"
        Me.pnlSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'pnlSplit.Panel1
        '
        Me.pnlSplit.Panel1.Controls.Add(Me.lstHosts)
        '
        'pnlSplit.Panel2
        '
        Me.pnlSplit.Panel2.Controls.Add(Me.pnlGraph)
        Me.pnlSplit.Size = New System.Drawing.Size(1275, 790)
        Me.pnlSplit.SplitterDistance = 244
        Me.pnlSplit.SplitterWidth = 12
        Me.pnlSplit.TabIndex = 3
        '
        'lstHosts
        '
        Me.lstHosts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstHosts.ContextMenuStrip = Me.mnuHostsContext
        Me.lstHosts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstHosts.FullRowSelect = True
        Me.lstHosts.Location = New System.Drawing.Point(0, 0)
        Me.lstHosts.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.lstHosts.MultiSelect = False
        Me.lstHosts.Name = "lstHosts"
        Me.lstHosts.Size = New System.Drawing.Size(1275, 244)
        Me.lstHosts.SmallImageList = Me.imlHostIcons
        Me.lstHosts.TabIndex = 0
        Me.lstHosts.UseCompatibleStateImageBehavior = False
        Me.lstHosts.View = System.Windows.Forms.View.Details
        '
        'mnuHostsContext
        '
        Me.mnuHostsContext.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.mnuHostsContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHostsContextAdd, Me.mnuHostsContextEdit, Me.mnuHostsContextToggleState, Me.mnuHostsContextCopyIP, Me.ToolStripSeparator7, Me.mnuHostsFilterIP, Me.mnuHostsFilterExIP, Me.ToolStripSeparator5, Me.mnuHostsTraceRoute, Me.mnuHostsTraceRouteDetail, Me.ToolStripSeparator6, Me.mnuHostsContextDeleteLogs, Me.mnuHostsContextDelete, Me.ToolStripSeparator2, Me.mnuHostsContextDeleteAll})
        Me.mnuHostsContext.Name = "mnuHostsContext"
        Me.mnuHostsContext.Size = New System.Drawing.Size(402, 424)
        '
        'mnuHostsContextAdd
        '
        Me.mnuHostsContextAdd.Image = CType(resources.GetObject("mnuHostsContextAdd.Image"), System.Drawing.Image)
        Me.mnuHostsContextAdd.Name = "mnuHostsContextAdd"
        Me.mnuHostsContextAdd.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsContextAdd.Text = "Add host"
        '
        'mnuHostsContextEdit
        '
        Me.mnuHostsContextEdit.Image = CType(resources.GetObject("mnuHostsContextEdit.Image"), System.Drawing.Image)
        Me.mnuHostsContextEdit.Name = "mnuHostsContextEdit"
        Me.mnuHostsContextEdit.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsContextEdit.Text = "View / Edit host"
        '
        'mnuHostsContextToggleState
        '
        Me.mnuHostsContextToggleState.Image = CType(resources.GetObject("mnuHostsContextToggleState.Image"), System.Drawing.Image)
        Me.mnuHostsContextToggleState.Name = "mnuHostsContextToggleState"
        Me.mnuHostsContextToggleState.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsContextToggleState.Text = "Toggle state"
        '
        'mnuHostsContextCopyIP
        '
        Me.mnuHostsContextCopyIP.Image = CType(resources.GetObject("mnuHostsContextCopyIP.Image"), System.Drawing.Image)
        Me.mnuHostsContextCopyIP.Name = "mnuHostsContextCopyIP"
        Me.mnuHostsContextCopyIP.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsContextCopyIP.Text = "Copy IP / Hostname to clipboard"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(398, 6)
        '
        'mnuHostsFilterIP
        '
        Me.mnuHostsFilterIP.Image = CType(resources.GetObject("mnuHostsFilterIP.Image"), System.Drawing.Image)
        Me.mnuHostsFilterIP.Name = "mnuHostsFilterIP"
        Me.mnuHostsFilterIP.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsFilterIP.Text = "Add to graph inclusions filter"
        '
        'mnuHostsFilterExIP
        '
        Me.mnuHostsFilterExIP.Image = CType(resources.GetObject("mnuHostsFilterExIP.Image"), System.Drawing.Image)
        Me.mnuHostsFilterExIP.Name = "mnuHostsFilterExIP"
        Me.mnuHostsFilterExIP.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsFilterExIP.Text = "Add to graph exclusions filter"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(398, 6)
        '
        'mnuHostsTraceRoute
        '
        Me.mnuHostsTraceRoute.Image = CType(resources.GetObject("mnuHostsTraceRoute.Image"), System.Drawing.Image)
        Me.mnuHostsTraceRoute.Name = "mnuHostsTraceRoute"
        Me.mnuHostsTraceRoute.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsTraceRoute.Text = "Trace Route (fast, basic)"
        '
        'mnuHostsTraceRouteDetail
        '
        Me.mnuHostsTraceRouteDetail.Image = CType(resources.GetObject("mnuHostsTraceRouteDetail.Image"), System.Drawing.Image)
        Me.mnuHostsTraceRouteDetail.Name = "mnuHostsTraceRouteDetail"
        Me.mnuHostsTraceRouteDetail.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsTraceRouteDetail.Text = "Trace Route (slow, detail)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(398, 6)
        '
        'mnuHostsContextDeleteLogs
        '
        Me.mnuHostsContextDeleteLogs.Image = CType(resources.GetObject("mnuHostsContextDeleteLogs.Image"), System.Drawing.Image)
        Me.mnuHostsContextDeleteLogs.Name = "mnuHostsContextDeleteLogs"
        Me.mnuHostsContextDeleteLogs.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsContextDeleteLogs.Text = "Remove all host logs"
        '
        'mnuHostsContextDelete
        '
        Me.mnuHostsContextDelete.Image = CType(resources.GetObject("mnuHostsContextDelete.Image"), System.Drawing.Image)
        Me.mnuHostsContextDelete.Name = "mnuHostsContextDelete"
        Me.mnuHostsContextDelete.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsContextDelete.Text = "Remove host"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(398, 6)
        '
        'mnuHostsContextDeleteAll
        '
        Me.mnuHostsContextDeleteAll.Image = CType(resources.GetObject("mnuHostsContextDeleteAll.Image"), System.Drawing.Image)
        Me.mnuHostsContextDeleteAll.Name = "mnuHostsContextDeleteAll"
        Me.mnuHostsContextDeleteAll.Size = New System.Drawing.Size(401, 36)
        Me.mnuHostsContextDeleteAll.Text = "Remove all hosts"
        '
        'imlHostIcons
        '
        Me.imlHostIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imlHostIcons.ImageStream = CType(resources.GetObject("imlHostIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlHostIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlHostIcons.Images.SetKeyName(0, "ledgrey.png")
        Me.imlHostIcons.Images.SetKeyName(1, "ledgreen.png")
        Me.imlHostIcons.Images.SetKeyName(2, "ledred.png")
        Me.imlHostIcons.Images.SetKeyName(3, "ledblue.png")
        '
        'pnlGraph
        '
        Me.pnlGraph.ColumnCount = 1
        Me.pnlGraph.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlGraph.Controls.Add(Me.chtGraph, 0, 1)
        Me.pnlGraph.Controls.Add(Me.pnlGraphAxisControl, 0, 2)
        Me.pnlGraph.Controls.Add(Me.pnlGraphFilters, 0, 0)
        Me.pnlGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGraph.Location = New System.Drawing.Point(0, 0)
        Me.pnlGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlGraph.Name = "pnlGraph"
        Me.pnlGraph.RowCount = 3
        Me.pnlGraph.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlGraph.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlGraph.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlGraph.Size = New System.Drawing.Size(1275, 534)
        Me.pnlGraph.TabIndex = 6
        '
        'chtGraph
        '
        Me.chtGraph.BackColor = System.Drawing.SystemColors.Window
        Me.chtGraph.BorderlineColor = System.Drawing.SystemColors.Menu
        ChartArea1.AxisX.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisX.LabelStyle.ForeColor = System.Drawing.SystemColors.ControlText
        ChartArea1.AxisX.LineColor = System.Drawing.SystemColors.ControlText
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisX.MajorTickMark.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisX.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisX.MinorTickMark.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisX.TitleFont = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisX.TitleForeColor = System.Drawing.SystemColors.ControlText
        ChartArea1.AxisY.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisY.LabelStyle.ForeColor = System.Drawing.SystemColors.ControlText
        ChartArea1.AxisY.LineColor = System.Drawing.SystemColors.ControlText
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisY.MajorTickMark.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisY.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisY.MinorTickMark.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisY.TitleFont = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisY.TitleForeColor = System.Drawing.SystemColors.ControlText
        ChartArea1.AxisY2.IsLabelAutoFit = False
        ChartArea1.AxisY2.LabelStyle.Enabled = False
        ChartArea1.AxisY2.LineColor = System.Drawing.Color.Transparent
        ChartArea1.AxisY2.MajorGrid.Enabled = False
        ChartArea1.AxisY2.MajorTickMark.Enabled = False
        ChartArea1.BackColor = System.Drawing.SystemColors.Window
        ChartArea1.BorderColor = System.Drawing.SystemColors.ControlText
        ChartArea1.Name = "ChartArea1"
        Me.chtGraph.ChartAreas.Add(ChartArea1)
        Me.chtGraph.ContextMenuStrip = Me.mnuGraph
        Me.chtGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Legend1.BackColor = System.Drawing.SystemColors.Window
        Legend1.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend1.ForeColor = System.Drawing.SystemColors.ControlText
        Legend1.IsDockedInsideChartArea = False
        Legend1.IsTextAutoFit = False
        Legend1.MaximumAutoSize = 25.0!
        Legend1.Name = "Legend1"
        Legend1.TitleFont = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend1.TitleForeColor = System.Drawing.SystemColors.ControlText
        Me.chtGraph.Legends.Add(Legend1)
        Me.chtGraph.Location = New System.Drawing.Point(0, 51)
        Me.chtGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.chtGraph.Name = "chtGraph"
        Me.chtGraph.Size = New System.Drawing.Size(1275, 432)
        Me.chtGraph.TabIndex = 0
        Me.chtGraph.Text = "Chart1"
        '
        'mnuGraph
        '
        Me.mnuGraph.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.mnuGraph.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGraphTypeLabel, Me.mnuGraphType, Me.ToolStripMenuItem1, Me.mnuGraphPalette, Me.ToolStripSeparator11, Me.mnuGraphTimeoutMix, Me.mnuGraphScaleBreak, Me.ToolStripSeparator9, Me.mnuGraphShowEvents, Me.ToolStripSeparator8, Me.mnuGraphTrendLine, Me.mnuGraphShowMinMaxLines, Me.mnuGraphLogarithmic, Me.ToolStripSeparator4, Me.mnuGraphSave})
        Me.mnuGraph.Name = "mnuGraph"
        Me.mnuGraph.Size = New System.Drawing.Size(329, 444)
        '
        'mnuGraphTypeLabel
        '
        Me.mnuGraphTypeLabel.Enabled = False
        Me.mnuGraphTypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuGraphTypeLabel.Name = "mnuGraphTypeLabel"
        Me.mnuGraphTypeLabel.Size = New System.Drawing.Size(328, 36)
        Me.mnuGraphTypeLabel.Text = "Graph type:"
        '
        'mnuGraphType
        '
        Me.mnuGraphType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mnuGraphType.Name = "mnuGraphType"
        Me.mnuGraphType.Size = New System.Drawing.Size(220, 38)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(328, 36)
        Me.ToolStripMenuItem1.Text = "Palette:"
        '
        'mnuGraphPalette
        '
        Me.mnuGraphPalette.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mnuGraphPalette.Items.AddRange(New Object() {"Bright", "Grayscale", "Excel", "Light", "Pastel", "Earth Tones", "Semi Transparent", "Berry", "Chocolate", "Fire", "Sea Green", "Bright Pastel"})
        Me.mnuGraphPalette.Name = "mnuGraphPalette"
        Me.mnuGraphPalette.Size = New System.Drawing.Size(220, 38)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(325, 6)
        '
        'mnuGraphTimeoutMix
        '
        Me.mnuGraphTimeoutMix.Name = "mnuGraphTimeoutMix"
        Me.mnuGraphTimeoutMix.Size = New System.Drawing.Size(328, 36)
        Me.mnuGraphTimeoutMix.Text = "Group timeouts as red bar"
        '
        'mnuGraphScaleBreak
        '
        Me.mnuGraphScaleBreak.Name = "mnuGraphScaleBreak"
        Me.mnuGraphScaleBreak.Size = New System.Drawing.Size(328, 36)
        Me.mnuGraphScaleBreak.Text = "Scale break"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(325, 6)
        '
        'mnuGraphShowEvents
        '
        Me.mnuGraphShowEvents.Name = "mnuGraphShowEvents"
        Me.mnuGraphShowEvents.Size = New System.Drawing.Size(328, 36)
        Me.mnuGraphShowEvents.Text = "Show events"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(325, 6)
        '
        'mnuGraphTrendLine
        '
        Me.mnuGraphTrendLine.Name = "mnuGraphTrendLine"
        Me.mnuGraphTrendLine.Size = New System.Drawing.Size(328, 36)
        Me.mnuGraphTrendLine.Text = "Show trendlines"
        '
        'mnuGraphShowMinMaxLines
        '
        Me.mnuGraphShowMinMaxLines.Name = "mnuGraphShowMinMaxLines"
        Me.mnuGraphShowMinMaxLines.Size = New System.Drawing.Size(328, 36)
        Me.mnuGraphShowMinMaxLines.Text = "Show min/max lines"
        Me.mnuGraphShowMinMaxLines.Visible = False
        '
        'mnuGraphLogarithmic
        '
        Me.mnuGraphLogarithmic.Name = "mnuGraphLogarithmic"
        Me.mnuGraphLogarithmic.Size = New System.Drawing.Size(328, 36)
        Me.mnuGraphLogarithmic.Text = "Logarithmic"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(325, 6)
        '
        'mnuGraphSave
        '
        Me.mnuGraphSave.Name = "mnuGraphSave"
        Me.mnuGraphSave.Size = New System.Drawing.Size(328, 36)
        Me.mnuGraphSave.Text = "Save As Image..."
        '
        'pnlGraphAxisControl
        '
        Me.pnlGraphAxisControl.AutoSize = True
        Me.pnlGraphAxisControl.BackColor = System.Drawing.SystemColors.Menu
        Me.pnlGraphAxisControl.Controls.Add(Me.Label3)
        Me.pnlGraphAxisControl.Controls.Add(Me.numAxisYMax)
        Me.pnlGraphAxisControl.Controls.Add(Me.lblAxisY)
        Me.pnlGraphAxisControl.Controls.Add(Me.Label5)
        Me.pnlGraphAxisControl.Controls.Add(Me.numAxisYMin)
        Me.pnlGraphAxisControl.Controls.Add(Me.lblAxisYMin)
        Me.pnlGraphAxisControl.Controls.Add(Me.chkGraphZeroBased)
        Me.pnlGraphAxisControl.Controls.Add(Me.butGraphAxisAuto)
        Me.pnlGraphAxisControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGraphAxisControl.Location = New System.Drawing.Point(0, 483)
        Me.pnlGraphAxisControl.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlGraphAxisControl.Name = "pnlGraphAxisControl"
        Me.pnlGraphAxisControl.Size = New System.Drawing.Size(1275, 51)
        Me.pnlGraphAxisControl.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.142858!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(5, 10)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 10, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 28)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Y axis max:"
        '
        'numAxisYMax
        '
        Me.numAxisYMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numAxisYMax.Location = New System.Drawing.Point(133, 7)
        Me.numAxisYMax.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.numAxisYMax.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numAxisYMax.Name = "numAxisYMax"
        Me.numAxisYMax.Size = New System.Drawing.Size(124, 35)
        Me.numAxisYMax.TabIndex = 6
        '
        'lblAxisY
        '
        Me.lblAxisY.AutoSize = True
        Me.lblAxisY.Font = New System.Drawing.Font("Segoe UI", 8.142858!)
        Me.lblAxisY.Location = New System.Drawing.Point(267, 10)
        Me.lblAxisY.Margin = New System.Windows.Forms.Padding(5, 10, 5, 0)
        Me.lblAxisY.Name = "lblAxisY"
        Me.lblAxisY.Size = New System.Drawing.Size(64, 28)
        Me.lblAxisY.TabIndex = 8
        Me.lblAxisY.Text = "(auto)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.142858!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(348, 10)
        Me.Label5.Margin = New System.Windows.Forms.Padding(12, 10, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 28)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Y axis min:"
        '
        'numAxisYMin
        '
        Me.numAxisYMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numAxisYMin.Location = New System.Drawing.Point(472, 7)
        Me.numAxisYMin.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.numAxisYMin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numAxisYMin.Name = "numAxisYMin"
        Me.numAxisYMin.Size = New System.Drawing.Size(124, 35)
        Me.numAxisYMin.TabIndex = 9
        '
        'lblAxisYMin
        '
        Me.lblAxisYMin.AutoSize = True
        Me.lblAxisYMin.Font = New System.Drawing.Font("Segoe UI", 8.142858!)
        Me.lblAxisYMin.Location = New System.Drawing.Point(606, 10)
        Me.lblAxisYMin.Margin = New System.Windows.Forms.Padding(5, 10, 5, 0)
        Me.lblAxisYMin.Name = "lblAxisYMin"
        Me.lblAxisYMin.Size = New System.Drawing.Size(64, 28)
        Me.lblAxisYMin.TabIndex = 11
        Me.lblAxisYMin.Text = "(auto)"
        '
        'chkGraphZeroBased
        '
        Me.chkGraphZeroBased.AutoSize = True
        Me.chkGraphZeroBased.Font = New System.Drawing.Font("Segoe UI", 8.142858!, System.Drawing.FontStyle.Bold)
        Me.chkGraphZeroBased.Location = New System.Drawing.Point(680, 10)
        Me.chkGraphZeroBased.Margin = New System.Windows.Forms.Padding(5, 10, 5, 7)
        Me.chkGraphZeroBased.Name = "chkGraphZeroBased"
        Me.chkGraphZeroBased.Size = New System.Drawing.Size(174, 32)
        Me.chkGraphZeroBased.TabIndex = 13
        Me.chkGraphZeroBased.Text = "0-based Y axis"
        Me.chkGraphZeroBased.UseVisualStyleBackColor = True
        '
        'butGraphAxisAuto
        '
        Me.butGraphAxisAuto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butGraphAxisAuto.Font = New System.Drawing.Font("Segoe UI", 8.142858!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butGraphAxisAuto.Location = New System.Drawing.Point(864, 7)
        Me.butGraphAxisAuto.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.butGraphAxisAuto.Name = "butGraphAxisAuto"
        Me.butGraphAxisAuto.Size = New System.Drawing.Size(121, 37)
        Me.butGraphAxisAuto.TabIndex = 12
        Me.butGraphAxisAuto.Text = "Auto"
        Me.butGraphAxisAuto.UseVisualStyleBackColor = True
        '
        'pnlGraphFilters
        '
        Me.pnlGraphFilters.AutoSize = True
        Me.pnlGraphFilters.BackColor = System.Drawing.SystemColors.Menu
        Me.pnlGraphFilters.Controls.Add(Me.Label1)
        Me.pnlGraphFilters.Controls.Add(Me.txtGraphIPFilter)
        Me.pnlGraphFilters.Controls.Add(Me.Label2)
        Me.pnlGraphFilters.Controls.Add(Me.txtGraphExcludeIPFilter)
        Me.pnlGraphFilters.Controls.Add(Me.cmdClearFilters)
        Me.pnlGraphFilters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGraphFilters.Location = New System.Drawing.Point(0, 0)
        Me.pnlGraphFilters.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlGraphFilters.Name = "pnlGraphFilters"
        Me.pnlGraphFilters.Size = New System.Drawing.Size(1275, 51)
        Me.pnlGraphFilters.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.142858!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(5, 10)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 10, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 28)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Filter by:"
        '
        'txtGraphIPFilter
        '
        Me.txtGraphIPFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGraphIPFilter.Location = New System.Drawing.Point(110, 7)
        Me.txtGraphIPFilter.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.txtGraphIPFilter.MaxLength = 255
        Me.txtGraphIPFilter.Name = "txtGraphIPFilter"
        Me.txtGraphIPFilter.Size = New System.Drawing.Size(340, 35)
        Me.txtGraphIPFilter.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.142858!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(460, 10)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 10, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 28)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Exclude by:"
        '
        'txtGraphExcludeIPFilter
        '
        Me.txtGraphExcludeIPFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGraphExcludeIPFilter.Location = New System.Drawing.Point(589, 7)
        Me.txtGraphExcludeIPFilter.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.txtGraphExcludeIPFilter.MaxLength = 255
        Me.txtGraphExcludeIPFilter.Name = "txtGraphExcludeIPFilter"
        Me.txtGraphExcludeIPFilter.Size = New System.Drawing.Size(340, 35)
        Me.txtGraphExcludeIPFilter.TabIndex = 4
        '
        'cmdClearFilters
        '
        Me.cmdClearFilters.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdClearFilters.Font = New System.Drawing.Font("Segoe UI", 8.142858!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearFilters.Location = New System.Drawing.Point(939, 7)
        Me.cmdClearFilters.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.cmdClearFilters.Name = "cmdClearFilters"
        Me.cmdClearFilters.Size = New System.Drawing.Size(121, 37)
        Me.cmdClearFilters.TabIndex = 5
        Me.cmdClearFilters.Text = "Clear"
        Me.cmdClearFilters.UseVisualStyleBackColor = True
        '
        'lstEvents
        '
        Me.lstEvents.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstEvents.ContextMenuStrip = Me.mnuEventsContext
        Me.lstEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstEvents.FullRowSelect = True
        Me.lstEvents.Location = New System.Drawing.Point(0, 0)
        Me.lstEvents.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.lstEvents.MultiSelect = False
        Me.lstEvents.Name = "lstEvents"
        Me.lstEvents.Size = New System.Drawing.Size(228, 240)
        Me.lstEvents.SmallImageList = Me.imlEventIcons
        Me.lstEvents.TabIndex = 0
        Me.lstEvents.UseCompatibleStateImageBehavior = False
        Me.lstEvents.View = System.Windows.Forms.View.Details
        '
        'mnuEventsContext
        '
        Me.mnuEventsContext.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.mnuEventsContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEventsContextRemove, Me.ToolStripSeparator1, Me.mnuEventsContextRemoveAll})
        Me.mnuEventsContext.Name = "mnuHostsContext"
        Me.mnuEventsContext.Size = New System.Drawing.Size(266, 82)
        '
        'mnuEventsContextRemove
        '
        Me.mnuEventsContextRemove.Image = CType(resources.GetObject("mnuEventsContextRemove.Image"), System.Drawing.Image)
        Me.mnuEventsContextRemove.Name = "mnuEventsContextRemove"
        Me.mnuEventsContextRemove.Size = New System.Drawing.Size(265, 36)
        Me.mnuEventsContextRemove.Text = "Remove event"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(262, 6)
        '
        'mnuEventsContextRemoveAll
        '
        Me.mnuEventsContextRemoveAll.Image = CType(resources.GetObject("mnuEventsContextRemoveAll.Image"), System.Drawing.Image)
        Me.mnuEventsContextRemoveAll.Name = "mnuEventsContextRemoveAll"
        Me.mnuEventsContextRemoveAll.Size = New System.Drawing.Size(265, 36)
        Me.mnuEventsContextRemoveAll.Text = "Remove all events"
        '
        'imlEventIcons
        '
        Me.imlEventIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imlEventIcons.ImageStream = CType(resources.GetObject("imlEventIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlEventIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlEventIcons.Images.SetKeyName(0, "info16.png")
        Me.imlEventIcons.Images.SetKeyName(1, "warn16.png")
        Me.imlEventIcons.Images.SetKeyName(2, "error16.png")
        '
        'bgwCheckHosts
        '
        Me.bgwCheckHosts.WorkerReportsProgress = True
        '
        'timCheck
        '
        Me.timCheck.Interval = 1000
        '
        'sysTray
        '
        Me.sysTray.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.sysTray.Icon = CType(resources.GetObject("sysTray.Icon"), System.Drawing.Icon)
        Me.sysTray.Text = "Server Sonar"
        Me.sysTray.Visible = True
        '
        'bgwProcessEmailQueue
        '
        Me.bgwProcessEmailQueue.WorkerReportsProgress = True
        '
        'bgwNICMonitor
        '
        Me.bgwNICMonitor.WorkerReportsProgress = True
        Me.bgwNICMonitor.WorkerSupportsCancellation = True
        '
        'pnlTab2
        '
        Me.pnlTab2.Controls.Add(Me.lstEvents)
        Me.pnlTab2.Location = New System.Drawing.Point(136, 527)
        Me.pnlTab2.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.Size = New System.Drawing.Size(228, 240)
        Me.pnlTab2.TabIndex = 4
        Me.pnlTab2.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(168.0!, 168.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1283, 928)
        Me.Controls.Add(Me.pnlTab2)
        Me.Controls.Add(Me.pnlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.Name = "frmMain"
        Me.Text = "Server Sonar"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.mnuToolbar.ResumeLayout(False)
        Me.mnuToolbar.PerformLayout()
        Me.stsStatusbar.ResumeLayout(False)
        Me.stsStatusbar.PerformLayout()
        Me.pnlTab.ResumeLayout(False)
        Me.pnlTabTabs.ResumeLayout(False)
        Me.pnlTab1.ResumeLayout(False)
        Me.pnlSplit.Panel1.ResumeLayout(False)
        Me.pnlSplit.Panel2.ResumeLayout(False)
        CType(Me.pnlSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSplit.ResumeLayout(False)
        Me.mnuHostsContext.ResumeLayout(False)
        Me.pnlGraph.ResumeLayout(False)
        Me.pnlGraph.PerformLayout()
        CType(Me.chtGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuGraph.ResumeLayout(False)
        Me.pnlGraphAxisControl.ResumeLayout(False)
        Me.pnlGraphAxisControl.PerformLayout()
        CType(Me.numAxisYMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAxisYMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGraphFilters.ResumeLayout(False)
        Me.pnlGraphFilters.PerformLayout()
        Me.mnuEventsContext.ResumeLayout(False)
        Me.pnlTab2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
