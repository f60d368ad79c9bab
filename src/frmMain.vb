' Partial form class that declares the main window's menu, toolbar and tab-panel controls along
' with its runtime state: ping progress counters, host and IP strings defaulting to "Unknown", a
' queue for email notifications and a stopwatch. The constructor builds the controls and then
' restores saved window state, and Dispose releases the component container.
Imports System.ComponentModel
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.Net.NetworkInformation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents mnuGraphShowEvents As ToolStripMenuItem
    Friend WithEvents mnuToolbarNIC As ToolStripButton
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents mnuGraphPalette As ToolStripComboBox
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents mnuGraphTrendLine As ToolStripMenuItem
    Friend WithEvents mnuGraphShowMinMaxLines As ToolStripMenuItem
    Friend WithEvents pnlTab As TableLayoutPanel
    Friend WithEvents pnlTabTabs As FlowLayoutPanel
    Friend WithEvents butTab1 As Button
    Friend WithEvents butTab2 As Button
    Friend WithEvents pnlTab1 As Panel
    Friend WithEvents pnlTab2 As Panel

    Public bolFormIsLoaded As Boolean = False
    ''' <summary>
    ''' As a field initializer, this object is created before the constructor body runs.
    ''' </summary>
    Private _FormWindowSettings As New PersistForm(Me)
    Private _intThreadCount As Integer = 0
    Private _intPingProgress As Integer = 0
    Private _intPingTotal As Double = 0
    Private _dtePingTime As Date
    Private _cpuHostName As String = "Unknown"
    Private _cpuIPAddress As String = "Unknown"
    Private _cpuExternalIPAddress As String = "Unknown"
    Private _emailQueue As New Queue
    Private _strNotificationEmail As String
    Private _strNotificationBalloon As String
    Private stpWatch As New Stopwatch()
    Private intWANChecks As Integer = 0
    Public oldDB As String = ""

    Public Sub New()
        InitializeComponent()
        ' This runs after InitializeComponent so that the controls exist when the saved state and
        ' the AlwaysMinimise setting are applied.
        _FormWindowSettings.LoadStateSetting(My.Settings.AlwaysMinimise)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
