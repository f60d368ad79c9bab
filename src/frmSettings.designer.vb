<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSettings
  Inherits System.Windows.Forms.Form

  Public Sub New()
    InitializeComponent()
  End Sub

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

  Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
  Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
  Friend WithEvents Label2 As Label
  Friend WithEvents butClose As Button
  Friend WithEvents butSave As Button
  Friend WithEvents Panel1 As Panel
  Friend WithEvents butCompact As Button
  Friend WithEvents butBackup As Button
  Friend WithEvents txtDatabase As TextBox
  Friend WithEvents butBrowse As Button
  Friend WithEvents Label1 As Label
  Friend WithEvents dlgBrowse As OpenFileDialog
  Friend WithEvents chkRunWithWindows As CheckBox
  Friend WithEvents chkCheckEnabled As CheckBox
  Friend WithEvents chkAlwaysMinimise As CheckBox
  Friend WithEvents butClearDatabase As Button
  Friend WithEvents Label10 As Label
  Friend WithEvents TabControl1 As TabControl
  Friend WithEvents TabPage1 As TabPage
  Friend WithEvents TabPage2 As TabPage
  Friend WithEvents TabPage4 As TabPage
  Friend WithEvents TabPage3 As TabPage
  Friend WithEvents chkAutoRefreshGraph As CheckBox
  Friend WithEvents numCheckInterval As NumericUpDown
  Friend WithEvents numPingTimeout As NumericUpDown
  Friend WithEvents Label8 As Label
  Friend WithEvents TabPage5 As TabPage
  Friend WithEvents Label7 As Label
  Friend WithEvents chkNotifyEmail As CheckBox
  Friend WithEvents chkNotifyBalloon As CheckBox
  Friend WithEvents Label13 As Label
  Friend WithEvents txtEmailCC As TextBox
  Friend WithEvents txtEmailTo As TextBox
  Friend WithEvents Label12 As Label
  Friend WithEvents Label4 As Label
  Friend WithEvents cboGraphType As ComboBox
  Friend WithEvents chkGraphLogarithmic As CheckBox
  Friend WithEvents TabPage6 As TabPage
  Friend WithEvents txtEmailFrom As TextBox
  Friend WithEvents Label6 As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents Label5 As Label
  Friend WithEvents txtEmailPassword As MaskedTextBox
  Friend WithEvents txtEmailUserName As TextBox
  Friend WithEvents chkEmailSSL As CheckBox
  Friend WithEvents lblEmailQueue As Label
  Friend WithEvents Label11 As Label
  Friend WithEvents butClearEmailQueue As Button
  Friend WithEvents Label9 As Label
  Friend WithEvents numEmailQueueMax As NumericUpDown
  Friend WithEvents Label14 As Label
  Friend WithEvents Label15 As Label
  Friend WithEvents numEmailPort As NumericUpDown
  Friend WithEvents txtEmailSMTP As TextBox
  Friend WithEvents Label16 As Label
  Friend WithEvents Label18 As Label
  Friend WithEvents numDownCount As NumericUpDown
  Friend WithEvents Label17 As Label
  Friend WithEvents pgrClean As ProgressBar
  Friend WithEvents Label19 As Label
  Friend WithEvents butClean As Button
  Friend WithEvents lblHost As Label
  Friend WithEvents butClearEvents As Button
  Friend WithEvents butClearHosts As Button
  Friend WithEvents Label21 As Label
  Friend WithEvents chkDontShowTimeouts As CheckBox
  Friend WithEvents TabPage7 As TabPage
  Friend WithEvents chkNotifyByDiscord As CheckBox
  Friend WithEvents txtDiscordWebhookURL As TextBox
  Friend WithEvents Label22 As Label
  Friend WithEvents Label24 As Label
  Friend WithEvents Label23 As Label
  Friend WithEvents numResendInterval As NumericUpDown
  Friend WithEvents Label25 As Label
  Friend WithEvents Label26 As Label
  Friend WithEvents Label28 As Label
  Friend WithEvents Label29 As Label
  Friend WithEvents chkColourGrade As CheckBox
  Friend WithEvents chkOptimiseOnClose As CheckBox
  Friend WithEvents Label30 As Label
  Friend WithEvents Label31 As Label
  Friend WithEvents chkGraphTimeoutMix As CheckBox
  Friend WithEvents Label32 As Label
  Friend WithEvents chkShowJitter As CheckBox
  Friend WithEvents TabPage8 As TabPage
  Friend WithEvents chkScaleBreakGraph As CheckBox
  Friend WithEvents Label33 As Label
  Friend WithEvents lblDBSize As Label
  Friend WithEvents Label27 As Label
  Friend WithEvents cboGraphEventsLocation As ComboBox
  Friend WithEvents Label34 As Label
  Friend WithEvents butSSDashBrowse As Button
  Friend WithEvents txtScreenshotFileDash As TextBox
  Friend WithEvents dlgSaveFile As SaveFileDialog
  Friend WithEvents chkScreenshotDash As CheckBox
  Friend WithEvents chkScreenshotGraph As CheckBox
  Friend WithEvents butScreenshotGraphBrowse As Button
  Friend WithEvents txtScreenshotFileGraph As TextBox
  Friend WithEvents Label37 As Label
  Friend WithEvents Label36 As Label
  Friend WithEvents cboNICDisplay As ComboBox
  Friend WithEvents cboNIC As ComboBox
  Friend WithEvents chkNICMonitor As CheckBox
  Friend WithEvents numNICULEventThresh As NumericUpDown
  Friend WithEvents chkNICULEvent As CheckBox
  Friend WithEvents numNICDLEventThresh As NumericUpDown
  Friend WithEvents chkNICDLEvent As CheckBox
  Friend WithEvents Label38 As Label
  Friend WithEvents chkGraphShowEvents As CheckBox
  Friend WithEvents Label39 As Label
  Friend WithEvents picGraphEventColour As PictureBox
  Friend WithEvents ColorDialog1 As ColorDialog
  Friend WithEvents Label41 As Label
  Friend WithEvents Label20 As Label
  Friend WithEvents butMigrateDB As Button
  Friend WithEvents Label40 As Label
  Friend WithEvents cboPalette As ComboBox
  Friend WithEvents butFontBrowse As Button
  Friend WithEvents txtDashFont As TextBox
  Friend WithEvents Label42 As Label
  Friend WithEvents FontDialog1 As FontDialog
  Friend WithEvents butClearLogs As Button
  Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
  Friend WithEvents Label43 As Label
  Friend WithEvents numGraphPointSize As NumericUpDown
  Friend WithEvents Label44 As Label
  Friend WithEvents numGraphLineWidth As NumericUpDown
  Friend WithEvents lblGraphTrans As Label
  Friend WithEvents numGraphTrans As NumericUpDown
  Friend WithEvents chkGraphTrendLine As CheckBox
  Friend WithEvents cboTrendlineType As ComboBox
  Friend WithEvents chkGraphAvgSeriesOrder As CheckBox
  Friend WithEvents Label45 As Label
  Friend WithEvents Label46 As Label
  Friend WithEvents chkGraphShowMinMax As CheckBox
  Friend WithEvents chkNICColourGrade As CheckBox
  Friend WithEvents lblProgramArchitectureMode As Label
End Class
