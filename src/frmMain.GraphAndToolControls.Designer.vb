Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuHostsContextToggleState As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolbarResolve As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuHostsContextCopyIP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolbarAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuToolbarDontShowTimeouts As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtGraphIPFilter As System.Windows.Forms.TextBox
    Friend WithEvents mnuHostsFilterIP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHostsTraceRoute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHostsTraceRouteDetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHostsContextDeleteLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwGetWANIP As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtGraphExcludeIPFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdClearFilters As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHostsFilterExIP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents numAxisYMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAxisY As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mnuGraphTimeoutMix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGraphScaleBreak As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblAxisYMin As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numAxisYMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents butGraphAxisAuto As System.Windows.Forms.Button
    Friend WithEvents mnuToolBarJitter As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlSplit As ServerSonar.SplitContainerEx
    Friend WithEvents chkGraphZeroBased As System.Windows.Forms.CheckBox
    Friend WithEvents pnlGraph As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlGraphAxisControl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlGraphFilters As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolbarGraphOnDash As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuToolbarGraphOnDashEvent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolbarGraphOnDashGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolbarEventAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents bgwNICMonitor As System.ComponentModel.BackgroundWorker
    Friend WithEvents stsBarDown As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsBarUp As System.Windows.Forms.ToolStripStatusLabel
End Class
