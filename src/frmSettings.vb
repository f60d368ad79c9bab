' Settings dialog that copies the stored application settings into its controls when it opens and
' writes them back when the user saves. It also holds buttons for database and e-mail queue
' upkeep. The load handler fills the network adapter list before loadSettings runs, so the saved
' adapter can be selected. saveSettings writes My.Settings, updates the per-user Run registry
' value, saves, starts or cancels frmMain's NIC worker and reconnects the database. Only when all
' of that succeeds does butSave_Click reload frmMain and close the dialog. Chart types are kept as
' combo positions 0 to 6, mapped in the same order in both directions.
Imports Microsoft.Win32

Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the running executable's full path under the current user's Run key, so Windows
    ''' starts the program at logon; SetValue overwrites an existing value of that name, so calling
    ''' this again only refreshes the path.
    ''' </summary>
    Private Sub StartupShortcutCreate()
        Using myShortcut As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
            myShortcut.SetValue("ServerSonar", Application.ExecutablePath.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' The existence check comes first because DeleteValue raises an exception for a missing name;
    ''' with it, unticking the startup box when no entry exists does nothing.
    ''' </summary>
    Private Sub StartupShortcutDelete()
        If StartupShortcutExists() Then
            Using myShortcut As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
                myShortcut.DeleteValue("ServerSonar")
            End Using
        End If
    End Sub

    ''' <summary>
    ''' loadSettings uses this to tick the startup box, and StartupShortcutDelete uses it as its
    ''' guard before deleting.
    ''' </summary>
    Private Function StartupShortcutExists() As Boolean
        Using myShortcut As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
            ' GetValue returns Nothing for a missing name, and Visual Basic compares Nothing as
            ' equal to an empty string, so an absent value and an empty value both give False.
            If myShortcut.GetValue("ServerSonar") <> "" Then
                Return True
            Else
                Return False
            End If
        End Using
    End Function

    ''' <summary>
    ''' Copies each stored setting into its control in order; the first exception stops the copy
    ''' there and shows one message, leaving the remaining controls at their designer values.
    ''' </summary>
    Private Sub loadSettings()
        Try

            'General Checks Tab
            txtDatabase.Text = My.Settings.Database
            chkOptimiseOnClose.Checked = My.Settings.OptimiseOnClose
            chkCheckEnabled.Checked = My.Settings.CheckEnabled
            ' NumericUpDown.Value throws for numbers outside the control's Minimum to Maximum
            ' range, so an out-of-range stored value ends loading at that control.
            numCheckInterval.Value = My.Settings.CheckInterval
            numPingTimeout.Value = My.Settings.PingTimeOut
            numDownCount.Value = My.Settings.PingDownCount

            'Notifications Tab
            chkNotifyBalloon.Checked = My.Settings.NotifyByBalloon
            chkNotifyEmail.Checked = My.Settings.NotifyByEmail
            chkNotifyByDiscord.Checked = My.Settings.DiscordSend

            txtDiscordWebhookURL.Text = My.Settings.DiscordURL

            'E-mail Settings Tab
            txtEmailSMTP.Text = My.Settings.EmailSMTPServer
            txtEmailFrom.Text = My.Settings.EmailAddressFrom
            txtEmailTo.Text = My.Settings.EmailAddressTo
            txtEmailCC.Text = My.Settings.EmailAddressCC
            numEmailPort.Value = My.Settings.EmailPort
            numEmailQueueMax.Value = My.Settings.EmailQueueMax
            chkEmailSSL.Checked = My.Settings.EmailSSL
            txtEmailUserName.Text = My.Settings.EmailUserName
            txtEmailPassword.Text = My.Settings.EmailPassword

            'Graphs Tab
            chkAutoRefreshGraph.Checked = My.Settings.ViewGraphAutoRefresh
            chkGraphLogarithmic.Checked = My.Settings.GraphLogarithmic
            chkDontShowTimeouts.Checked = My.Settings.DontShowTimeouts
            chkColourGrade.Checked = My.Settings.ColourGradeLatency
            chkGraphShowEvents.Checked = My.Settings.GraphShowEvents

            'Dashboard Tab - Transfer Monitor
            chkNICMonitor.Checked = My.Settings.NICMonitor
            ' The stored number is a position in cboNICDisplay, so reordering that combo's items
            ' changes what saved values mean.
            cboNICDisplay.SelectedIndex = My.Settings.NICScale
            ' SelectedItem only takes effect if the name is among the adapters added by
            ' PopulateComboboxWithNICs; setting Text afterwards still shows the stored name when
            ' that adapter is no longer listed.
            cboNIC.SelectedItem = My.Settings.NIC
            cboNIC.Text = My.Settings.NIC

            'Dashboard Tab - Events
            chkNICDLEvent.Checked = My.Settings.NICDLEvent
            chkNICULEvent.Checked = My.Settings.NICULEvent
            numNICDLEventThresh.Value = My.Settings.NICDLEventThresh
            numNICULEventThresh.Value = My.Settings.NICULEventThresh

            chkNICColourGrade.Checked = My.Settings.NICColourGrade

            'Graphs Tab
            cboGraphType.Items.Clear()
            cboGraphType.Items.Add("Line")
            cboGraphType.Items.Add("Stepped Line")
            cboGraphType.Items.Add("Point")
            cboGraphType.Items.Add("Column")
            cboGraphType.Items.Add("Fast Point")
            cboGraphType.Items.Add("Fast Line")
            cboGraphType.Items.Add("Area")
            ' For example, a stored StepLine selects index 1, "Stepped Line", and saveSettings
            ' maps index 1 back to StepLine.
            Select Case My.Settings.GraphType
                Case DataVisualization.Charting.SeriesChartType.Line
                    cboGraphType.SelectedIndex = 0
                Case DataVisualization.Charting.SeriesChartType.StepLine
                    cboGraphType.SelectedIndex = 1
                Case DataVisualization.Charting.SeriesChartType.Point
                    cboGraphType.SelectedIndex = 2
                Case DataVisualization.Charting.SeriesChartType.Column
                    cboGraphType.SelectedIndex = 3
                Case DataVisualization.Charting.SeriesChartType.FastPoint
                    cboGraphType.SelectedIndex = 4
                Case DataVisualization.Charting.SeriesChartType.FastLine
                    cboGraphType.SelectedIndex = 5
                Case DataVisualization.Charting.SeriesChartType.Area
                    cboGraphType.SelectedIndex = 6
            End Select

            ' Palette entries are filled and selected by a shared helper, and
            ' SaveGraphColourPalette reads the choice back on save.
            LoadGraphColourPalette(cboPalette)

            chkGraphTimeoutMix.Checked = My.Settings.GraphTimeoutMix
            chkShowJitter.Checked = My.Settings.ShowJitter
            chkScaleBreakGraph.Checked = My.Settings.GraphScaleBreak
            chkGraphTrendLine.Checked = My.Settings.GraphTrendLine
            ' Like NICScale, the trend line type is stored as the combo index, so item order
            ' matters.
            cboTrendlineType.SelectedIndex = My.Settings.GraphTrendLineType
            chkGraphAvgSeriesOrder.Checked = My.Settings.GraphSeriesOrderByAvg
            chkScreenshotDash.Checked = My.Settings.ScreenshotDash
            txtScreenshotFileDash.Text = My.Settings.ScreenshotFileDash
            chkScreenshotGraph.Checked = My.Settings.ScreenshotGraph
            txtScreenshotFileGraph.Text = My.Settings.ScreenshotFileGraph
            ' The two fixed entries encode the Boolean GraphOnDash: index 0 stands for False,
            ' index 1 for True.
            cboGraphEventsLocation.Items.Clear()
            cboGraphEventsLocation.Items.Add("Events on dashboard")
            cboGraphEventsLocation.Items.Add("Graph on dashboard")
            If My.Settings.GraphOnDash = False Then
                cboGraphEventsLocation.SelectedIndex = 0
            Else
                cboGraphEventsLocation.SelectedIndex = 1
            End If
            ' The event colour lives in the picture box's background, which
            ' picGraphEventColour_Click changes and saveSettings reads back.
            picGraphEventColour.BackColor = My.Settings.GraphEventColour
            numGraphLineWidth.Value = My.Settings.GraphLineWidth
            numGraphPointSize.Value = My.Settings.GraphPointSize
            numGraphTrans.Value = My.Settings.GraphAreaTrans

            'Window Appearance
            chkAlwaysMinimise.Checked = My.Settings.AlwaysMinimise

            'Windows startup
            chkRunWithWindows.Checked = StartupShortcutExists()

            numResendInterval.Value = My.Settings.ResendInterval

            'Fonts
            Dim objFont As New FontConverter()
            ' FontConverter turns the stored Font into editable text such as family and size;
            ' butFontBrowse_Click rewrites this text and saveSettings parses it back into a Font.
            txtDashFont.Text = objFont.ConvertToString(My.Settings.DashFont)

        Catch ex As Exception
            MsgBox("Error loading settings: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every step runs and the database reconnects; on any exception the
    ''' message is shown and the initial False is returned, so butSave_Click keeps the dialog open.
    ''' </summary>
    Private Function saveSettings() As Boolean

        saveSettings = False

        Try

            saveSettings = False

            My.Settings.Database = txtDatabase.Text
            My.Settings.OptimiseOnClose = chkOptimiseOnClose.Checked
            My.Settings.CheckEnabled = chkCheckEnabled.Checked
            My.Settings.CheckInterval = numCheckInterval.Value
            My.Settings.PingTimeOut = numPingTimeout.Value
            My.Settings.PingDownCount = numDownCount.Value

            My.Settings.NotifyByBalloon = chkNotifyBalloon.Checked
            My.Settings.NotifyByEmail = chkNotifyEmail.Checked
            My.Settings.DiscordSend = chkNotifyByDiscord.Checked

            My.Settings.DiscordURL = txtDiscordWebhookURL.Text

            My.Settings.EmailSMTPServer = txtEmailSMTP.Text
            My.Settings.EmailAddressFrom = txtEmailFrom.Text
            My.Settings.EmailAddressTo = txtEmailTo.Text
            My.Settings.EmailAddressCC = txtEmailCC.Text
            My.Settings.EmailPort = numEmailPort.Value
            My.Settings.EmailQueueMax = numEmailQueueMax.Value
            My.Settings.EmailSSL = chkEmailSSL.Checked
            My.Settings.EmailUserName = txtEmailUserName.Text
            My.Settings.EmailPassword = txtEmailPassword.Text

            My.Settings.NICMonitor = chkNICMonitor.Checked
            My.Settings.NICScale = cboNICDisplay.SelectedIndex
            ' The second assignment replaces the first, so the stored name is whatever text the
            ' combo shows, including a name the user typed.
            My.Settings.NIC = cboNIC.SelectedItem
            My.Settings.NIC = cboNIC.Text

            My.Settings.NICDLEvent = chkNICDLEvent.Checked
            My.Settings.NICULEvent = chkNICULEvent.Checked
            My.Settings.NICDLEventThresh = numNICDLEventThresh.Value
            My.Settings.NICULEventThresh = numNICULEventThresh.Value

            My.Settings.NICColourGrade = chkNICColourGrade.Checked

            My.Settings.ViewGraphAutoRefresh = chkAutoRefreshGraph.Checked
            My.Settings.GraphLogarithmic = chkGraphLogarithmic.Checked
            My.Settings.DontShowTimeouts = chkDontShowTimeouts.Checked
            My.Settings.GraphShowEvents = chkGraphShowEvents.Checked
            My.Settings.GraphEventColour = picGraphEventColour.BackColor

            My.Settings.GraphTrendLine = chkGraphTrendLine.Checked
            My.Settings.GraphTrendLineType = cboTrendlineType.SelectedIndex
            My.Settings.GraphSeriesOrderByAvg = chkGraphAvgSeriesOrder.Checked

            'Graph Type
            Select Case cboGraphType.SelectedIndex
                Case 0
                    My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.Line
                Case 1
                    My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.StepLine
                Case 2
                    My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.Point
                Case 3
                    My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.Column
                Case 4
                    My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.FastPoint
                Case 5
                    My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.FastLine
                Case 6
                    My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.Area
            End Select

            'Graph Palette
            SaveGraphColourPalette(cboPalette)

            My.Settings.GraphTimeoutMix = chkGraphTimeoutMix.Checked
            My.Settings.ShowJitter = chkShowJitter.Checked
            My.Settings.GraphScaleBreak = chkScaleBreakGraph.Checked

            My.Settings.GraphLineWidth = numGraphLineWidth.Value
            My.Settings.GraphPointSize = numGraphPointSize.Value
            My.Settings.GraphAreaTrans = numGraphTrans.Value

            My.Settings.ScreenshotDash = chkScreenshotDash.Checked
            My.Settings.ScreenshotFileDash = txtScreenshotFileDash.Text

            My.Settings.ScreenshotGraph = chkScreenshotGraph.Checked
            My.Settings.ScreenshotFileGraph = txtScreenshotFileGraph.Text

            My.Settings.AlwaysMinimise = chkAlwaysMinimise.Checked

            My.Settings.ResendInterval = numResendInterval.Value

            My.Settings.ColourGradeLatency = chkColourGrade.Checked

            'Startup entry in the Windows registry Run key
            If chkRunWithWindows.Checked = True Then
                StartupShortcutCreate()
            Else
                StartupShortcutDelete()
            End If

            'Graphs on dash?
            If cboGraphEventsLocation.SelectedIndex = 0 Then
                My.Settings.GraphOnDash = False
                With frmMain
                    .PanelSwitchEventsToDashboard()
                End With
            Else
                My.Settings.GraphOnDash = True
                With frmMain
                    .PanelSwitchEventsToDashboard()
                End With
            End If

            'Save the settings
            My.Settings.Save()

            'Start or Stop the NIC monitor
            If My.Settings.NICMonitor = True Then
                If frmMain.bgwNICMonitor.IsBusy = False Then
                    frmMain.bgwNICMonitor.RunWorkerAsync()
                End If
            Else
                If frmMain.bgwNICMonitor.IsBusy = True Then
                    frmMain.bgwNICMonitor.CancelAsync()
                End If
            End If

            'Fonts for dash
            Dim objFont As New FontConverter()
            ' ConvertFromString throws on text it cannot parse, which jumps to the Catch and makes
            ' the save return False.
            My.Settings.DashFont = objFont.ConvertFromString(txtDashFont.Text)

            'Re-connect to the database - connection may have changed
            logsDB.DisconnectFromDatabase(True)
            Return appConnectToDatabase()

        Catch ex As Exception
            MsgBox("Error saving settings: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Function

    Private Sub frmSettings_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the form and its controls as soon as it closes.
        Me.Dispose()
    End Sub

    Private Sub frmSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Adapters must be listed before loadSettings runs so the saved adapter can be matched as
        ' SelectedItem.
        PopulateComboboxWithNICs(cboNIC)
        loadSettings()

        'Technical information
        lblProgramArchitectureMode.Text &= programArchitectureMode() & " mode. Dark Mode: " & ColourGrading.gblSystemIsDarkMode


        ' Shows the queued e-mail count reported by frmMain; butClearEmailQueue_Click refreshes it
        ' after clearing.
        lblEmailQueue.Text = frmMain.EmailQueueCount()
        ' DatabaseFileSize is passed as a string to convertBytes for a readable size; the same
        ' line follows each button that changes the database.
        lblDBSize.Text = "Current database size: " & logsDB.convertBytes(CStr(logsDB.DatabaseFileSize()))

    End Sub

    Private Sub butBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBrowse.Click
        dlgBrowse.Title = "Select the location of the database"
        dlgBrowse.Filter = "Database File *.db|*.db|All Files *.*|*.*"
        ' The dialog opens at the current path; the text box changes only on OK, and nothing takes
        ' effect until saveSettings reconnects.
        dlgBrowse.FileName = txtDatabase.Text

        If dlgBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtDatabase.Text = dlgBrowse.FileName
        End If

    End Sub

    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        ' bolFormIsLoaded is cleared while frmMain reloads its settings and set again before its
        ' data is reloaded; the dialog closes only when the save succeeded, so a failure leaves
        ' the user's edits on screen.
        If saveSettings() = True Then
            With frmMain
                .bolFormIsLoaded = False
                .LoadSettings()
                .bolFormIsLoaded = True
                .LoadData(False)
            End With
            Me.Close()
        End If
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

    Private Sub butBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBackup.Click
        ' Runs a backup through logsDB marked as the manual kind.
        logsDB.Backup(AccessDatabase.dbBackupType.backupManual)
    End Sub

    Private Sub butCompact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCompact.Click
        ' Compacting can change the file size, so the label is refreshed right after.
        logsDB.CompactDatabase(True)
        lblDBSize.Text = "Current database size: " & logsDB.convertBytes(CStr(logsDB.DatabaseFileSize()))
    End Sub

    Private Sub butClearDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClearDatabase.Click

        Try

            'Are you sure?
            Dim answer As Integer
            ' DefaultButton2 makes No the default, so pressing Enter cancels the delete.
            answer = MsgBox("This will remove all logs and events from the database." & vbNewLine & vbNewLine & "Are you sure you want to do this?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Are you sure?")

            If answer = MsgBoxResult.Yes Then
                'Clear events and logs
                logsDB.ExecuteSQL("DELETE FROM tblLogs", False)
                logsDB.ExecuteSQL("DELETE FROM tblEvents", False)

                lblDBSize.Text = "Current database size: " & logsDB.convertBytes(CStr(logsDB.DatabaseFileSize()))

                ' Reloads frmMain's data so it stops showing the removed rows.
                frmMain.LoadData(False)

                MsgBox("All logs and events removed.", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MsgBox("Error clearing all data: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub butClearEmailQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClearEmailQueue.Click

        Try
            'Clear the e-mail queue
            frmMain.ClearEmailQueue()

            ' Refreshes the count after frmMain empties the queue; an exception from either call
            ' is shown as a warning.
            lblEmailQueue.Text = frmMain.EmailQueueCount()

        Catch ex As Exception
            MsgBox("Error clearing e-mail queue: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub butClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClean.Click

        ' All work happens in reduceDBAccuracy.
        reduceDBAccuracy()

    End Sub

    Private Sub butClearEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClearEvents.Click
        ' Events are removed through logsDB and the size label is refreshed.
        logsDB.eventsDeleteAll()
        lblDBSize.Text = "Current database size: " & logsDB.convertBytes(CStr(logsDB.DatabaseFileSize()))
    End Sub

    Private Sub butClearHosts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClearHosts.Click
        ' Hosts are removed through logsDB and the size label is refreshed.
        logsDB.HostsDeleteAll()
        lblDBSize.Text = "Current database size: " & logsDB.convertBytes(CStr(logsDB.DatabaseFileSize()))
    End Sub

    Private Sub butSSDashBrowse_Click(sender As System.Object, e As System.EventArgs) Handles butSSDashBrowse.Click
        ' With On Error Resume Next, any failing statement is skipped; a path that
        ' GetDirectoryName cannot handle leaves InitialDirectory unchanged and the dialog still
        ' opens.
        On Error Resume Next
        dlgSaveFile.Title = "Select save location and filename"
        dlgSaveFile.Filter = "Image File *.jpg|*.jpg"
        dlgSaveFile.InitialDirectory = System.IO.Path.GetDirectoryName(txtScreenshotFileDash.Text)
        dlgSaveFile.FileName = System.IO.Path.GetFileName(txtScreenshotFileDash.Text)
        If dlgSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The comparison is case-sensitive: "shot" becomes "shot.jpg", and "shot.JPG" also
            ' differs from ".jpg" and becomes "shot.JPG.jpg".
            If System.IO.Path.GetExtension(dlgSaveFile.FileName) <> ".jpg" Then
                txtScreenshotFileDash.Text = dlgSaveFile.FileName & ".jpg"
            Else
                txtScreenshotFileDash.Text = dlgSaveFile.FileName
            End If
        End If
    End Sub

    Private Sub butScreenshotGraphBrowse_Click(sender As System.Object, e As System.EventArgs) Handles butScreenshotGraphBrowse.Click
        On Error Resume Next
        dlgSaveFile.Title = "Select save location and filename"
        dlgSaveFile.Filter = "Image File *.jpg|*.jpg"
        dlgSaveFile.InitialDirectory = System.IO.Path.GetDirectoryName(txtScreenshotFileGraph.Text)
        dlgSaveFile.FileName = System.IO.Path.GetFileName(txtScreenshotFileGraph.Text)
        If dlgSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Same extension rule as the dashboard screenshot path: a name not ending in exactly
            ' ".jpg" gets ".jpg" appended.
            If System.IO.Path.GetExtension(dlgSaveFile.FileName) <> ".jpg" Then
                txtScreenshotFileGraph.Text = dlgSaveFile.FileName & ".jpg"
            Else
                txtScreenshotFileGraph.Text = dlgSaveFile.FileName
            End If
        End If
    End Sub

    Private Sub picGraphEventColour_Click(sender As System.Object, e As System.EventArgs) Handles picGraphEventColour.Click
        With ColorDialog1
            ' The dialog starts at the current colour, and the choice is kept only on OK.
            .Color = picGraphEventColour.BackColor
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                picGraphEventColour.BackColor = .Color
            End If
        End With
    End Sub

    Private Sub butMigrateDB_Click(sender As Object, e As EventArgs) Handles butMigrateDB.Click
        Try
            'Are you sure?
            Dim answer As Integer
            ' No is the default button, as in butClearDatabase_Click.
            answer = MsgBox("This will backup the current database and then remove all logs and events from the current database." & vbNewLine & vbNewLine & "Are you sure you want to do this?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Are you sure?")

            If answer = MsgBoxResult.Yes Then
                'Make the changes to the database
                CopyHostsOverToNewDB()

                'Update DB size display
                lblDBSize.Text = "Current database size: " & logsDB.convertBytes(CStr(logsDB.DatabaseFileSize()))

                MsgBox("Database has been migrated.", MsgBoxStyle.Information)

            End If

        Catch ex As Exception
            MsgBox("Error migrating data: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub butFontBrowse_Click(sender As System.Object, e As System.EventArgs) Handles butFontBrowse.Click
        ' With On Error Resume Next, text that cannot be parsed leaves the dialog's previous font,
        ' and the dialog still opens.
        On Error Resume Next
        Dim objFont As New FontConverter()
        FontDialog1.Font = objFont.ConvertFromString(txtDashFont.Text)
        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' This text is replaced at once; the box ends up with the FontConverter form that
            ' saveSettings and loadSettings use.
            txtDashFont.Text = FontDialog1.Font.ToString()
            txtDashFont.Text = objFont.ConvertToString(FontDialog1.Font)
        End If
    End Sub

End Class
