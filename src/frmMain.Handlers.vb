Imports System.ComponentModel
Imports System.Net
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmMain
    Inherits Form

#Region "Background process"

#Region "Host check"

    ''' <summary>
    ''' This runs once per async ping. e.UserState carries the host ID that is spliced into the
    ''' insert and passed to BuildNotification. Each reply writes one tblLogs row and builds one
    ''' notification.
    ''' </summary>
    Private Sub PingResult(sender As Object, e As PingCompletedEventArgs)
        Try

            Dim strSQL As String

            Dim lngLogID As Long = -1

            ' This is declared above the LogInsert label, so the GoTo retry keeps the count
            ' instead of resetting it. The insert gets five retries, which makes six attempts
            ' in all.
            Dim intCounter As Integer = 0

            ' This sits above the label, so a host counts once towards progress however many
            ' retries its insert needs. Completions arrive on several threads, hence Interlocked.
            Interlocked.Increment(_intPingProgress)

            ' The ID is predicted as the last log ID plus one before the insert runs, and
            ' BuildNotification receives that prediction: it reads only this host's logs below it.
            lngLogID = logsDB.GetLastLogID() + 1

            'First insert the log data
            If IsNothing(e.Reply) Then
                ' A missing reply is logged the same way as a failed status: a failure with
                ' PingTimeOut as its latency.
                strSQL = "INSERT INTO tblLogs (logHstID, logTimeDate, logLatency, logSuccess)VALUES ( " & e.UserState & ", '" & SQLDateTime(_dtePingTime) & "', " & My.Settings.PingTimeOut & ", 0 );"
                'Flag To update status
                BuildNotification(CLng(e.UserState), lngLogID, False, My.Settings.PingTimeOut, _dtePingTime)
            ElseIf e.Reply.Status = IPStatus.Success Then
                ' A zero round trip is stored as 1 ms, so a successful reply never logs zero
                ' latency, a value a logarithmic Y axis cannot plot.
                If e.Reply.RoundtripTime = 0 Then
                    strSQL = "INSERT INTO tblLogs (logHstID, logTimeDate, logLatency, logSuccess)VALUES ( " & e.UserState & ", '" & SQLDateTime(_dtePingTime) & "', " & 1 & ", 1 );"
                    'Flag To update status
                    BuildNotification(CLng(e.UserState), lngLogID, True, 1, _dtePingTime)
                Else
                    strSQL = "INSERT INTO tblLogs (logHstID, logTimeDate, logLatency, logSuccess)VALUES ( " & e.UserState & ", '" & SQLDateTime(_dtePingTime) & "', " & e.Reply.RoundtripTime & ", 1 );"
                    'Flag To update status
                    BuildNotification(CLng(e.UserState), lngLogID, True, e.Reply.RoundtripTime, _dtePingTime)
                End If
            Else

                strSQL = "INSERT INTO tblLogs (logHstID, logTimeDate, logLatency, logSuccess)VALUES ( " & e.UserState & ", '" & SQLDateTime(_dtePingTime) & "', " & My.Settings.PingTimeOut & ", 0 );"

                'Flag To update status
                BuildNotification(CLng(e.UserState), lngLogID, False, My.Settings.PingTimeOut, _dtePingTime)
            End If

LogInsert:
            ' A retry jumps back here, so the notification above is built only once.
            'Execute the SQL without warning of failure.
            If Not logsDB.ExecuteSQL(strSQL, False) Then

                'Try to reinsert the log value a couple of times.
                If intCounter < 5 Then
                    'Wait 250ms - 300ms
                    Thread.Sleep(250 + Rnd(50))
                    'Increment counter
                    intCounter += 1
                    'Inform user of attempt
                    bgwCheckHosts.ReportProgress(_intPingProgress / _intPingTotal * 100, intCounter)
                    'Retry insert
                    GoTo LogInsert
                Else

                    logsDB.AddEvent(Now, "Error logging ping result for " & logsDB.GetRecordStringFromID("tblHosts", "hstID", e.UserState, "hstDescription", True) & ": SQL statement failed to execute. logID=" & lngLogID, SUTMDatabase.EventType.TypeError, False)

                End If

            End If

            'Report progress
            bgwCheckHosts.ReportProgress(_intPingProgress / _intPingTotal * 100)

            ' This line is reached only when the handler ran without an exception; the Catch
            ' path leaves the count unchanged. It uses Interlocked because completions can
            ' arrive on several threads.
            Interlocked.Increment(_intThreadCount)

        Catch ex As Exception

            'report error
            logsDB.AddEvent(Now, "Error logging ping result for " & logsDB.GetRecordStringFromID("tblHosts", "hstID", e.UserState, "hstDescription", True) & ": " & ex.Message, SUTMDatabase.EventType.TypeError, False)

        Finally

            'End handler
            With DirectCast(sender, Ping)
                ' The handler is detached and the Ping disposed in Finally, so each Ping
                ' object serves exactly one completion, even when logging threw. DirectCast
                ' requires that the sender is a Ping.
                RemoveHandler .PingCompleted, AddressOf PingResult
                .Dispose()
            End With
        End Try
    End Sub

    Private Sub bgwCheckHosts_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwCheckHosts.ProgressChanged
        Try

            ' Retry reports pass the attempt number as UserState. The plain progress report
            ' passes none, which does not compare above zero, so it shows the percentage. The
            ' percentage is done divided by total, times 100: 3 of 8 hosts gives 37.5, passed
            ' on as 38.
            If e.UserState > 0 Then
                SetStatusText("Retrying database store... Try: " & e.UserState, False)
            Else
                SetStatusText("Checking status...(" & e.ProgressPercentage & "%)", False)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' RunWorkerAsync throws if the worker is already running, so a click during a check does
    ''' nothing.
    ''' </summary>
    Private Sub mnuToolbarCheckNow_Click(sender As Object, e As EventArgs) Handles mnuToolbarCheckNow.Click
        'If checks are not running, start running the checks
        If Not bgwCheckHosts.IsBusy Then
            bgwCheckHosts.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' The order matters here: notifications are queued first, then the queue worker is started
    ''' to send them, and only then does the countdown restart.
    ''' </summary>
    Private Sub bgwCheckHosts_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwCheckHosts.RunWorkerCompleted

        'Now execute any outstanding email events
        SetStatusText("Performing notifications...", False)

        'Execute notifications
        PerformNotifications()

        'Start processing the queue
        If Not bgwProcessEmailQueue.IsBusy Then
            bgwProcessEmailQueue.RunWorkerAsync()
        End If

        'If checks are done and auto-check is still enabled, restart the timer.
        If My.Settings.CheckEnabled Then
            ' The check left gblSecondsCountCheck at -1. IsBusy is already false here, so this
            ' call brings the count to 0 and redraws the countdown before the timer resumes.
            TimerTick()
            timCheck.Enabled = True
        End If

        SetStatusText("Refreshing data...", False)

        'Update data
        LoadData(True)

        ' The images are taken after LoadData so they show the refreshed graph and host list.
        SaveGraphToPicture(chtGraph, My.Settings.ScreenshotFileGraph)
        SaveDashboardToPicture(lstHosts, My.Settings.ScreenshotFileDash)

        'Report finished action
        SetStatusText("Check completed. Data refreshed in " & Math.Round(stpWatch.Elapsed.TotalSeconds, 2) & " secs.", False)

    End Sub

#End Region

#Region "Event trigger listeners"

#Region "UI"

    Private Sub mnuToolbarView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles mnuToolbarView.SelectedIndexChanged

        ' bolFormIsLoaded keeps these handlers from saving and reloading while controls are
        ' being filled during load.
        If bolFormIsLoaded Then
            'Save settings
            SaveSettings()

            'Update data
            LoadData(False)
        End If

    End Sub

    Private Sub mnuGraphLogarithmic_Click(sender As Object, e As EventArgs) Handles mnuGraphLogarithmic.Click

        'Invert the toggle
        If bolFormIsLoaded Then
            ' The setting, the menu tick and the axis are kept in step, and the setting is
            ' saved before the reload.
            If mnuGraphLogarithmic.Checked Then
                My.Settings.GraphLogarithmic = False
                mnuGraphLogarithmic.Checked = False
                chtGraph.ChartAreas(0).AxisY.IsLogarithmic = False
            Else
                My.Settings.GraphLogarithmic = True
                mnuGraphLogarithmic.Checked = True
                chtGraph.ChartAreas(0).AxisY.IsLogarithmic = True
            End If

            My.Settings.Save()
            LoadData(False)
        End If
    End Sub

    Private Sub mnuGraphType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles mnuGraphType.SelectedIndexChanged

        If bolFormIsLoaded Then
            'Save the new chart value
            _saveChartType()

            'Update data
            LoadData(False)
        End If

    End Sub

    Private Sub mnuToolbarAutoCheck_Click(sender As Object, e As EventArgs) Handles mnuToolbarAutoCheck.Click
        If bolFormIsLoaded Then
            _invertAutoCheck()
        End If
    End Sub

    ''' <summary>
    ''' Each call adds one to gblSecondsCountCheck and starts a check once the count reaches
    ''' CheckInterval. With CheckInterval at 60, the 60th call after a reset starts the worker.
    ''' No count happens while a check is running.
    ''' </summary>
    Private Sub TimerTick()
        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        'Check if timer is currently running
        If My.Settings.CheckEnabled Then

            'Only perform this action if none of the asyncronous tasks are currently executing.
            If bgwCheckHosts.IsBusy = False Then

                'Increment second counter according to the tick amount
                gblSecondsCountCheck += 1

                'Output the time to next update
                stsStatusbarAutoCheck.Text = monitorIntervalUntilNextUpdate(My.Settings.CheckInterval, gblSecondsCountCheck)

                'Compute difference between seconds count and amount of seconds in a minute.
                Dim diffcheck As Long = My.Settings.CheckInterval - gblSecondsCountCheck

                'Check if the internal seconds count has run out
                If diffcheck <= 0 Then

                    'Disable timer so that no events tick will be fired.
                    timCheck.Enabled = False

                    'Output message while processing
                    stsStatusbarAutoCheck.Text = "Checking..."

                    'Reset the seconds count
                    gblSecondsCountCheck = -1

                    'Run the process to retrieve the data
                    bgwCheckHosts.RunWorkerAsync()
                End If
            End If

        Else
            stsStatusbarAutoCheck.Text = "Auto-check off"

        End If

    End Sub

    Private Sub timCheck_Tick(sender As Object, e As EventArgs) Handles timCheck.Tick
        TimerTick()
    End Sub

#End Region

#Region "Host list add and delete"

    Private Sub mnuToolbarHostAdd_Click(sender As Object, e As EventArgs) Handles mnuToolbarHostAdd.Click
        logsDB.hostAdd()
    End Sub

    Private Sub mnuHostsContextAdd_Click(sender As Object, e As EventArgs) Handles mnuHostsContextAdd.Click
        logsDB.hostAdd()
    End Sub

    Private Sub mnuHostsContextEdit_Click(sender As Object, e As EventArgs) Handles mnuHostsContextEdit.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then

            ' The Tag goes through CLng, so only a numeric host ID is placed in the query.
            ' Only the first selected host is used.
            gblSQL = "SELECT * FROM tblHosts WHERE tblHosts.hstID=" & CStr(CLng(lstHosts.SelectedItems.Item(0).Tag)) & ""
            frmHost.ShowDialog()
        End If

    End Sub

    Private Sub mnuToolbarHostEdit_Click(sender As Object, e As EventArgs) Handles mnuToolbarHostEdit.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then

            gblSQL = "SELECT * FROM tblHosts WHERE tblHosts.hstID=" & CStr(CLng(lstHosts.SelectedItems.Item(0).Tag)) & ""

            frmHost.ShowDialog()
        End If

    End Sub

    Private Sub mnuToolbarHostDelete_Click(sender As Object, e As EventArgs) Handles mnuToolbarHostDelete.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            ' Only the first selected host is deleted, even when several are selected.
            logsDB.hostDelete(CLng(lstHosts.SelectedItems.Item(0).Tag))
        End If

    End Sub

    Private Sub mnuHostsContextDelete_Click(sender As Object, e As EventArgs) Handles mnuHostsContextDelete.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            logsDB.hostDelete(CLng(lstHosts.SelectedItems.Item(0).Tag))
        End If

    End Sub

#End Region

#Region "Event log"

    Private Sub mnuEventsContextRemove_Click(sender As Object, e As EventArgs) Handles mnuEventsContextRemove.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstEvents.SelectedItems.Count <> 0 Then
            logsDB.eventDelete(CLng(lstEvents.SelectedItems.Item(0).Tag))
        End If

    End Sub

    Private Sub mnuEventsContextRemoveAll_Click(sender As Object, e As EventArgs) Handles mnuEventsContextRemoveAll.Click
        logsDB.eventsDeleteAll()
    End Sub

    Private Sub bgwProcessEmailQueue_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwProcessEmailQueue.DoWork

        Dim mail As New SmtpClient

        ' ResendInterval is in seconds: 30 gives a 30000 ms pause after each failed send.
        Dim intSleepTime As Integer = My.Settings.ResendInterval * 1000

        ' A failed item stays at the head of the queue and is retried after the wait. The loop
        ' ends only once every queued item has been sent.
        While _emailQueue.Count > 0

            'Update statusbar
            bgwProcessEmailQueue.ReportProgress(Nothing, "Processing notifications in queue (" & _emailQueue.Count & " in queue)...")

            ' Queue items are either Discord.DiscordMessage or MailMessage. Anything that is
            ' not a Discord message is cast to MailMessage, and a failed cast lands in the
            ' send error handler.
            'Send the notification. If queued item is an e-mail continue processing, otherwise send the discord message
            If TypeOf _emailQueue(0) Is Discord.DiscordMessage Then

                Try

                    'Send the message
                    Discord.DiscordSend(CType(_emailQueue(0), Discord.DiscordMessage))

                    'Item sent successfully: Remove it from the queue
                    _emailQueue.Dequeue()

                Catch ex As Exception
                    'Report error
                    logsDB.AddEvent(Now, "Error sending Discord notification (" & _emailQueue.Count & " in queue): " & ex.Message, SUTMDatabase.EventType.TypeError, False)

                    'Update statusbar
                    bgwProcessEmailQueue.ReportProgress(Nothing, "Error sending Discord notification (" & _emailQueue.Count & " in queue): " & ex.Message)

                    'Wait X seconds
                    Thread.Sleep(intSleepTime)
                End Try

            Else

                ''Work with the queue item
                mail.Host = My.Settings.EmailSMTPServer
                ' Server settings are read again for every item, so a change made while the
                ' queue drains applies to the next send.
                mail.Port = My.Settings.EmailPort
                mail.EnableSsl = My.Settings.EmailSSL

                'Set email credentials
                If My.Settings.EmailUserName <> "" Or My.Settings.EmailPassword <> "" Then
                    ' Credentials are attached when either the user name or the password is
                    ' filled in. With both empty, the client keeps whatever credentials it
                    ' already had.
                    Dim netCredential As New Net.NetworkCredential(My.Settings.EmailUserName, My.Settings.EmailPassword)
                    Try
                        mail.Credentials = netCredential
                    Catch ex As Exception

                    Finally
                        netCredential = Nothing
                    End Try
                End If

                'Try to send the e-mail
                With mail
                    Try
                        'Try to send item
                        .Send(CType(_emailQueue(0), MailMessage))

                        'Item sent successfully: Remove it from the queue
                        _emailQueue.Dequeue()

                        'Report it in events log only
                        logsDB.AddEvent(Now, "Notification e-mail sent", SUTMDatabase.EventType.TypeInfo, False)

                        'Report it to the user
                        bgwProcessEmailQueue.ReportProgress(Nothing, "Notification e-mail sent")
                    Catch ex As Exception
                        'Report error
                        logsDB.AddEvent(Now, "Error sending notification e-mail (" & _emailQueue.Count & " in queue): " & ex.Message, SUTMDatabase.EventType.TypeError, False)

                        'Update statusbar
                        bgwProcessEmailQueue.ReportProgress(Nothing, "Error sending notification e-mail (" & _emailQueue.Count & " in queue): " & ex.Message)

                        'Wait X seconds
                        Thread.Sleep(intSleepTime)
                    End Try
                End With

            End If
        End While

        mail.Dispose()
        mail = Nothing

    End Sub

    Private Sub lstHosts_DoubleClick(sender As Object, e As EventArgs) Handles lstHosts.DoubleClick

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            gblSQL = "SELECT * FROM tblHosts WHERE tblHosts.hstID=" & CStr(CLng(lstHosts.SelectedItems.Item(0).Tag)) & ""
            frmHost.ShowDialog()
        End If

    End Sub

    Private Sub bgwProcessEmailQueue_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwProcessEmailQueue.ProgressChanged

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        ' Sends and failures write events from the worker, so the event list is reloaded on
        ' each report to show them.
        logsDB.LoadEventLogData(lstEvents, My.Settings.ViewMode, -1, False)
        SetStatusText(e.UserState, False)

    End Sub

    Private Sub bgwProcessEmailQueue_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwProcessEmailQueue.RunWorkerCompleted

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        logsDB.LoadEventLogData(lstEvents, My.Settings.ViewMode, -1, False)

    End Sub

#End Region

#Region "Context menu"

    Private Sub sysTray_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles sysTray.MouseDoubleClick

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        Show()
        WindowState = FormWindowState.Normal
        BringToFront()
    End Sub

    Private Sub mnuGraphSave_Click(sender As Object, e As EventArgs) Handles mnuGraphSave.Click
        _saveGraphToPicture(chtGraph, Format(Now, "yyyy-MM-dd HH-mm") & " Server Sonar Ping Chart.jpg")
    End Sub

    Private Sub mnuHostsContextDeleteAll_Click(sender As Object, e As EventArgs) Handles mnuHostsContextDeleteAll.Click
        logsDB.HostsDeleteAll()
    End Sub

    Private Sub mnuToolbarPingSweep_Click(sender As Object, e As EventArgs) Handles mnuToolbarPingSweep.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        ' Both the menu state and the setting are checked, so a sweep is refused if either one
        ' still shows auto-check on.
        If mnuToolbarAutoCheck.Checked Or My.Settings.CheckEnabled Then
            MsgBox("Please disable auto-check before running a ping sweep.", MsgBoxStyle.Exclamation)
        Else
            frmPingSweep.ShowDialog()
        End If

    End Sub

    Private Sub mnuHostsContextToggleState_Click(sender As Object, e As EventArgs) Handles mnuHostsContextToggleState.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            logsDB.ToggleState(CLng(lstHosts.SelectedItems.Item(0).Tag))
            LoadData(False)
        End If

    End Sub

    Private Sub mnuToolbarResolve_Click(sender As Object, e As EventArgs) Handles mnuToolbarResolve.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        frmResolve.Show()
    End Sub

    Private Sub mnuHostsContextCopyIP_Click(sender As Object, e As EventArgs) Handles mnuHostsContextCopyIP.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            ' Column 1 of the host list is read as the address here and in the filter and
            ' trace handlers.
            Clipboard.SetText(lstHosts.SelectedItems(0).SubItems(1).Text)
        End If

    End Sub

    Private Sub mnuToolbarAbout_Click(sender As Object, e As EventArgs) Handles mnuToolbarAbout.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        frmAbout.ShowDialog()
    End Sub

    Private Sub mnuToolbarDontShowTimeouts_Click(sender As Object, e As EventArgs) Handles mnuToolbarDontShowTimeouts.Click
        _invertTimeoutCheck()
        LoadData(False)
    End Sub

#End Region

#Region "Graph"

#Region "Graph filtering"

    Private Sub txtGraphIPFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtGraphIPFilter.KeyUp

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            'Suppress keypad noise
            e.SuppressKeyPress = True

            'reload graph data without scanning hosts
            LoadData(False)
        End If

    End Sub

    Private Sub txtGraphIPFilter_TextChanged(sender As Object, e As EventArgs) Handles txtGraphIPFilter.TextChanged

        ' We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If bolFormIsLoaded Then
            ' This only updates the setting in memory. The graph reloads when Enter is pressed
            ' in the filter box.
            My.Settings.GraphIPFilter = txtGraphIPFilter.Text
        End If

    End Sub

    Private Sub mnuHostsFilterIP_Click(sender As Object, e As EventArgs) Handles mnuHostsFilterIP.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            If txtGraphIPFilter.Text <> "" Then
                ' Addresses are kept as a comma-separated list. The same address can be
                ' appended more than once.
                txtGraphIPFilter.Text += "," & lstHosts.SelectedItems(0).SubItems(1).Text
            Else
                txtGraphIPFilter.Text = lstHosts.SelectedItems(0).SubItems(1).Text

            End If
        End If

    End Sub

    Private Sub mnuHostsTraceRoute_Click(sender As Object, e As EventArgs) Handles mnuHostsTraceRoute.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            frmResolve.Show()
            frmResolve.txtTraceIP.Text = lstHosts.SelectedItems(0).SubItems(1).Text
            ' The quick trace uses a 1000 ms timeout without name resolution. The detailed
            ' trace uses 2000 ms with resolution.
            frmResolve.numTraceTimeout.Value = 1000
            frmResolve.chkTraceResolve.Checked = False
            frmResolve.TabControl1.SelectedTab = frmResolve.TabPage5

            'Run the trace
            frmResolve.InitiateTrace()

        End If
    End Sub

    Private Sub mnuHostsTraceRouteDetail_Click(sender As Object, e As EventArgs) Handles mnuHostsTraceRouteDetail.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            frmResolve.Show()
            frmResolve.txtTraceIP.Text = lstHosts.SelectedItems(0).SubItems(1).Text
            frmResolve.numTraceTimeout.Value = 2000
            frmResolve.chkTraceResolve.Checked = True
            frmResolve.TabControl1.SelectedTab = frmResolve.TabPage5

            'Run the trace
            frmResolve.InitiateTrace()
        End If

    End Sub

    Private Sub chtGraph_MouseWheel(sender As Object, e As MouseEventArgs) Handles chtGraph.MouseWheel

    End Sub

#End Region

#End Region

#End Region

#End Region

#Region "Form activity"

    ''' <summary>
    ''' The NIC monitor is cancelled first. The optional optimise and vacuum still need the
    ''' connection, so the disconnect comes last.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'Stop the NIC monitor thread
        bgwNICMonitor.CancelAsync()

        'Only optimise on close if specified by the user (only on manually exiting the program, not when upgrading or killed by system)
        If My.Settings.OptimiseOnClose Then
            'Update statusbar
            SetStatusText("Optimising database...", False)
            ' The UI thread stays busy until closing finishes, so the status bar is repainted
            ' by hand or the message would never show.
            stsStatusbar.Refresh()

            logsDB.ExecuteSQL("PRAGMA analysis_limit=400; PRAGMA optimize;", False)
            logsDB.ExecuteSQL("VACUUM;", False)
        End If

        'UpdateSettings status bar.
        SetStatusText("Closing database connection...", False)
        stsStatusbar.Refresh()

        logsDB.DisconnectFromDatabase(True)

        'Remove the tray icon now: Mono's NotifyIcon does not join the form's components, and left
        'to its finalizer it can keep the process from ending
        sysTray.Dispose()

    End Sub

#End Region

#Region "Hosts list"

    Private Sub mnuHostsContextDeleteLogs_Click(sender As Object, e As EventArgs) Handles mnuHostsContextDeleteLogs.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            logsDB.hostDeleteLogs(CLng(lstHosts.SelectedItems(0).Tag))
        End If

    End Sub

#End Region

#Region "Get WAN IP in background"

    Private Sub bgwGetWANIP_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwGetWANIP.DoWork

        _cpuHostName = Dns.GetHostName()

        _cpuIPAddress = GetIP4Address()

        _cpuExternalIPAddress = GetExternalIp()

    End Sub

    Private Sub bgwGetWANIP_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGetWANIP.RunWorkerCompleted

        'Retry if failed
        intWANChecks += 1

        ' "Unknown" marks a failed external lookup. intWANChecks counts every completion, so
        ' the lookup runs at most three times. After the third failure the caption gets only
        ' the host name and local address.
        If _cpuExternalIPAddress = "Unknown" Then

            If intWANChecks < 3 Then
                bgwGetWANIP.RunWorkerAsync()
            Else
                ' Text is appended to, not replaced. It runs only once, on the final attempt.
                Text += " (" & _cpuHostName & ", " & _cpuIPAddress & ")"
            End If

        Else
            'Update form caption
            Text += " (" & _cpuHostName & ", " & _cpuIPAddress & ", " & _cpuExternalIPAddress & ")"

        End If

    End Sub

#End Region


#Region "Graph filtering"

    Private Sub txtGraphExcludeIPFilter_TextChanged(sender As Object, e As EventArgs) Handles txtGraphExcludeIPFilter.TextChanged
        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If bolFormIsLoaded Then
            My.Settings.GraphIPExcludeFilter = txtGraphExcludeIPFilter.Text
        End If

    End Sub

    ''' <summary>
    ''' Setting Text raises the TextChanged handlers, which store the empty filters in settings.
    ''' The graph is not reloaded here.
    ''' </summary>
    Private Sub cmdClearFilters_Click(sender As Object, e As EventArgs) Handles cmdClearFilters.Click
        txtGraphExcludeIPFilter.Text = ""
        txtGraphIPFilter.Text = ""
    End Sub

    Private Sub mnuHostsFilterExIP_Click(sender As Object, e As EventArgs) Handles mnuHostsFilterExIP.Click

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        If lstHosts.SelectedItems.Count <> 0 Then
            If txtGraphExcludeIPFilter.Text <> "" Then
                txtGraphExcludeIPFilter.Text += "," & lstHosts.SelectedItems(0).SubItems(1).Text
            Else
                txtGraphExcludeIPFilter.Text = lstHosts.SelectedItems(0).SubItems(1).Text

            End If
        End If

    End Sub

#End Region

#Region "Save chart image"

    Private Sub chtGraph_GetToolTipText(sender As Object, e As ToolTipEventArgs) Handles chtGraph.GetToolTipText

        'Only show tooltips when not viewing the uptime graph
        If My.Settings.GraphType <> SeriesChartType.FastLine Then

            Select Case e.HitTestResult.ChartElementType

                Case ChartElementType.DataPoint

                    Dim mousePt As DataPoint = e.HitTestResult.Series.Points().Item(e.HitTestResult.PointIndex)

                    Select Case e.HitTestResult.Series.Name
                        ' Timeout and event points carry their own ToolTip text. Other series
                        ' build theirs from the series name, the X value as an OLE date and
                        ' the ping rounded to one decimal.
                        Case SUTMDatabase.strTimeoutName, SUTMDatabase.strEventName
                            e.Text = mousePt.ToolTip & vbNewLine & "Date/time: " & Format(DateTime.FromOADate(mousePt.XValue), "d MMM h:mm:ss tt")

                        Case Else
                            e.Text = e.HitTestResult.Series.Name & vbNewLine & "Date/time: " & Format(DateTime.FromOADate(mousePt.XValue), "d MMM h:mm:ss tt") & vbNewLine & "Ping: " & Math.Round(mousePt.YValues(0), 1).ToString()
                    End Select


            End Select

        End If

    End Sub

    ''' <summary>
    ''' Handles the selection of a new maximum y value. Enables manual/automatic axis maximum.
    ''' </summary>
    ''' <param name="sender">Standard Click Sender</param>
    ''' <param name="e">Standard Click EventArgs</param>
    Private Sub numAxisYMax_TextChanged(sender As Object, e As EventArgs) Handles numAxisYMax.TextChanged

        'We ignore errors because sometimes when e.g. the hamachi adapter is uninstalled it will throw an error.
        On Error Resume Next

        'Ignore if form is not loaded
        If Not bolFormIsLoaded Then
            ' A value of 0 means the Y axis maximum is automatic, and the label shows that.
            Exit Sub
        End If

        'Get the new value from the text the box shows, as Mono commits typed text to Value only now and then
        Dim intAxisYMax As Integer = Math.Max(numAxisYMax.Minimum, Math.Min(numAxisYMax.Maximum, Val(numAxisYMax.Text)))
        My.Settings.AxisYMax = intAxisYMax

        'Update the axis label
        If intAxisYMax = 0 Then
            lblAxisY.Text = "(auto)"
        Else
            lblAxisY.Text = "ms"
        End If

        'Update settings
        My.Settings.Save()

    End Sub

#End Region

End Class
