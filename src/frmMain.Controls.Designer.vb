Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlMain As TableLayoutPanel
    Friend WithEvents mnuToolbar As ToolStrip
    Friend WithEvents stsStatusbar As StatusStrip
    Friend WithEvents stsStatusbarStatus As ToolStripStatusLabel
    Friend WithEvents stsStatusbarAutoCheck As ToolStripStatusLabel
    Friend WithEvents lstHosts As ListViewFlickerFree
    Friend WithEvents lstEvents As ListViewFlickerFree
    Friend WithEvents mnuToolbarSettings As ToolStripButton
    Friend WithEvents mnuToolbarViewText As ToolStripLabel
    Friend WithEvents mnuToolbarView As ToolStripComboBox
    Friend WithEvents mnuToolbarHostAdd As ToolStripButton
    Friend WithEvents mnuToolbarHostEdit As ToolStripButton
    Friend WithEvents mnuToolbarHostDelete As ToolStripButton
    Friend WithEvents mnuToolbarSep1 As ToolStripSeparator
    Friend WithEvents mnuToolbarSep2 As ToolStripSeparator
    Friend WithEvents bgwCheckHosts As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuToolbarRefresh As ToolStripButton
    Friend WithEvents chtGraph As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents mnuToolbarCheckNow As ToolStripButton
    Friend WithEvents imlHostIcons As ImageList
    Friend WithEvents mnuGraph As ContextMenuStrip
    Friend WithEvents mnuGraphTypeLabel As ToolStripMenuItem
    Friend WithEvents mnuGraphType As ToolStripComboBox
    Friend WithEvents mnuGraphLogarithmic As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuGraphSave As ToolStripMenuItem
    Friend WithEvents imlEventIcons As ImageList
    Friend WithEvents mnuToolbarAutoCheck As ToolStripButton
    Friend WithEvents mnuToolbarSep3 As ToolStripSeparator
    Friend WithEvents timCheck As System.Windows.Forms.Timer
    Friend WithEvents mnuHostsContext As ContextMenuStrip
    Friend WithEvents mnuHostsContextAdd As ToolStripMenuItem
    Friend WithEvents mnuHostsContextEdit As ToolStripMenuItem
    Friend WithEvents mnuHostsContextDelete As ToolStripMenuItem
    Friend WithEvents mnuEventsContext As ContextMenuStrip
    Friend WithEvents mnuEventsContextRemove As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuEventsContextRemoveAll As ToolStripMenuItem
    Friend WithEvents sysTray As NotifyIcon
    Friend WithEvents bgwProcessEmailQueue As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuHostsContextDeleteAll As ToolStripMenuItem
    Friend WithEvents mnuToolbarPingSweep As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
End Class
