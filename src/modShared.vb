Imports System.Drawing.Imaging
Imports System.Net
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Program-wide state and helpers shared by the forms and the database class.
''' </summary>
Module modShared

    ''' <summary>
    ''' The one database the program works on; appConnectToDatabase points it at My.Settings.Database.
    ''' </summary>
    Public logsDB As New SUTMDatabase
    ''' <summary>
    ''' The SELECT naming the tblHosts row that frmHost loads.
    ''' </summary>
    Public gblSQL As String = ""
    ''' <summary>
    ''' Seconds counted by TimerTick since the last check.
    ''' </summary>
    Public gblSecondsCountCheck As Integer = 0
    ''' <summary>
    ''' How many pings one batch of a host check sends at once.
    ''' </summary>
    Public gblMaxAsyncThreads As Integer = 20

    ''' <summary>
    ''' Makes sure a database is chosen and open at start. A blank setting or a missing file shows the
    ''' settings dialog, whose Save connects; False means no database is open afterwards.
    ''' </summary>
    Public Function appInitialise() As Boolean
        If My.Settings.Database = "" OrElse Not IO.File.Exists(My.Settings.Database) Then
            frmSettings.ShowDialog()
            Return logsDB.DatabaseState = ConnectionState.Open
        End If

        Return appConnectToDatabase()
    End Function

    ''' <summary>
    ''' Connects logsDB to My.Settings.Database, creating the file and its tables when it is new.
    ''' </summary>
    Public Function appConnectToDatabase() As Boolean
        Dim bolNewDatabase As Boolean = Not IO.File.Exists(My.Settings.Database)

        If Not logsDB.CreateDatabase(My.Settings.Database) Then
            MsgBox("Unable to create the database '" & My.Settings.Database & "'.", MsgBoxStyle.Exclamation)
            Return False
        End If

        logsDB.DatabasePath = My.Settings.Database
        If Not logsDB.ConnectToDatabase() Then
            Return False
        End If

        If bolNewDatabase Then
            logsDB.CreateDatabaseTables()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Backs up the current database, then removes all logs and events and keeps the hosts.
    ''' </summary>
    Public Sub CopyHostsOverToNewDB()
        logsDB.Backup(AccessDatabase.dbBackupType.backupMigration)
        logsDB.ExecuteSQL("DELETE FROM tblLogs", True)
        logsDB.ExecuteSQL("DELETE FROM tblEvents", True)
    End Sub

    ''' <summary>
    ''' Carries the user settings of an earlier version forward, once.
    ''' </summary>
    Public Sub progSettingsUpgrade()
        If My.Settings.UpgradeRequired Then
            My.Settings.Upgrade()
            My.Settings.UpgradeRequired = False
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' The program's version: all four parts when bolFull is True, else major.minor.build.
    ''' </summary>
    Public Function ProgVersion(bolFull As Boolean) As String
        If bolFull Then
            Return My.Application.Info.Version.ToString()
        End If
        Return My.Application.Info.Version.ToString(3)
    End Function

    Public ReadOnly Property ProgPath As String
        Get
            Return My.Application.Info.DirectoryPath & "\"
        End Get
    End Property

    Public Sub addToLog(strText As String, strFile As String, strPrefix As String, bolAppend As Boolean)
        My.Computer.FileSystem.WriteAllText(strFile, strPrefix & strText & vbCrLf, bolAppend)
    End Sub

    ''' <summary>
    ''' The text form the DATETIME columns hold, which SQLite's datetime() and date() compare.
    ''' </summary>
    Public Function SQLDateTime(dteDate As Date) As String
        Return Format(dteDate, "yyyy-MM-dd HH:mm:ss")
    End Function

    ''' <summary>
    ''' Status bar text for the time left until the next check.
    ''' </summary>
    Public Function monitorIntervalUntilNextUpdate(intInterval As Integer, intCount As Integer) As String
        Return "Next check in " & TimeSpan.FromSeconds(Math.Max(intInterval - intCount, 0)).ToString()
    End Function

    Public Function programArchitectureMode() As String
        If Environment.Is64BitProcess Then
            Return "64-bit"
        End If
        Return "32-bit"
    End Function

    ''' <summary>
    ''' Reverse lookup of an address; "" when it has no name.
    ''' </summary>
    Public Function GetHostNameFromIP(strIP As String) As String
        Try
            Return Dns.GetHostEntry(strIP).HostName
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The WAN address as the ExternalIPURL service sees this machine, "Unknown" on failure.
    ''' </summary>
    Public Function GetExternalIp() As String
        Try
            Using client As New WebClient
                Return client.DownloadString(My.Settings.ExternalIPURL).Trim()
            End Using
        Catch ex As Exception
            Return "Unknown"
        End Try
    End Function

    Public Sub SaveGraphToPicture(chtChart As Chart, strFile As String)
        If Not My.Settings.ScreenshotGraph Or strFile = "" Then Exit Sub
        Try
            chtChart.SaveImage(strFile, ImageFormat.Jpeg)
        Catch ex As Exception
            logsDB.AddEvent(Now, "Error saving graph picture: " & ex.Message, SUTMDatabase.EventType.TypeError, False)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the host list's area of the screen, as DrawToBitmap gives a blank ListView under Mono.
    ''' Pending paints run first (Mono's Refresh does not repaint the list's items), so the copy
    ''' shows the figures just loaded.
    ''' </summary>
    Public Sub SaveDashboardToPicture(lstList As ListView, strFile As String)
        If Not My.Settings.ScreenshotDash Or strFile = "" Then Exit Sub
        Try
            Application.DoEvents()
            Using bmpDash As New Bitmap(lstList.Width, lstList.Height)
                Using g As Graphics = Graphics.FromImage(bmpDash)
                    g.CopyFromScreen(lstList.PointToScreen(Point.Empty), Point.Empty, lstList.Size)
                End Using
                bmpDash.Save(strFile, ImageFormat.Jpeg)
            End Using
        Catch ex As Exception
            logsDB.AddEvent(Now, "Error saving dashboard picture: " & ex.Message, SUTMDatabase.EventType.TypeError, False)
        End Try
    End Sub

    ''' <summary>
    ''' The palette lists hold the ChartColorPalette names from Bright (1) on, so an item's index is
    ''' the palette value less one.
    ''' </summary>
    Public Sub LoadGraphColourPalette(cboPalette As ComboBox)
        cboPalette.SelectedIndex = My.Settings.GraphPalette - 1
    End Sub

    Public Sub SaveGraphColourPalette(cboPalette As ComboBox)
        My.Settings.GraphPalette = cboPalette.SelectedIndex + 1
    End Sub

    Public Sub LoadGraphColourPaletteMenu(mnuPalette As ToolStripComboBox)
        mnuPalette.SelectedIndex = My.Settings.GraphPalette - 1
        frmMain.chtGraph.Palette = CType(My.Settings.GraphPalette, ChartColorPalette)
    End Sub

    Public Sub SaveGraphColourPaletteMenu(mnuPalette As ToolStripComboBox)
        My.Settings.GraphPalette = mnuPalette.SelectedIndex + 1
    End Sub

End Module
