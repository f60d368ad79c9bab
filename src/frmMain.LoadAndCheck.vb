#Disable Warning IDE1006 'Module or namespace names should not contain underscores
Imports System
Imports System.Collections.Queue
Imports System.Configuration
Imports System.Data
Imports System.Data.SQLite
Imports System.Diagnostics.Process
Imports System.IO
Imports System.Math
Imports System.Net.Dns
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Threading.Thread
Imports System.Windows.Forms.DataVisualization

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses the elapsed time of the last LoadData. Over 6 s gives a recommendation, over 3 s a tip,
    ''' and 3 s or less says nothing.
    ''' </summary>
    Private Sub LoadTimeCheck()
        'Advise user if logs have not loaded recently
        If stpWatch.Elapsed.TotalSeconds > 6 Then
            If My.Settings.ShowJitter = True Then
                SetStatusText(" Recommended: Disable jitter calculations to decrease load time.", True)
            Else
                SetStatusText(" Recommended: Clear logs (settings > database) to decrease load time.", True)
            End If
        ElseIf stpWatch.Elapsed.TotalSeconds > 3 Then
            If My.Settings.ShowJitter = True Then
                SetStatusText(" Tip: Disable jitter calculations to decrease load time.", True)
            Else
                SetStatusText(" Tip: Clear logs and reduce view to decrease load time.", True)
            End If
        End If
    End Sub

    Public Sub LoadData(Optional ByVal bolAutomatic As Boolean = False)
        'Load logs into listview (main window)
        If Not Me.bolFormIsLoaded Then
            ' Calls made before frmMain_Load has finished are ignored.
            Exit Sub
        End If

        ' The timing covers both log and event loading; LoadTimeCheck reads the same stopwatch.
        stpWatch.Reset()
        stpWatch.Start()
        SetStatusText("Loading logs...", False)
        ' Repaints the status bar now so the message shows before the load runs.
        Me.stsStatusbar.Refresh()

        logsDB.LoadLogData(Me.lstHosts, My.Settings.ViewMode, False, Me.chtGraph, bolAutomatic, My.Settings.DontShowTimeouts, Me.txtGraphIPFilter.Text, Me.txtGraphExcludeIPFilter.Text)
        LoadEventData()

        stpWatch.Stop()
        SetStatusText("Data refreshed in " & Round(stpWatch.Elapsed.TotalSeconds, 2) & " secs.", False)
    End Sub

    Public Sub LoadEventData()
        Dim intCount As Integer = 0

        SetStatusText("Loading events...", False)
        intCount = logsDB.LoadEventLogData(Me.lstEvents, My.Settings.ViewMode, -1, False)

        ' The count appears on the events tab button only when GraphOnDash is set; otherwise the
        ' caption is left alone.
        If My.Settings.GraphOnDash Then
            If intCount > 0 Then
                Me.butTab2.Text = "Events (" + CStr(intCount) + ")"
            Else
                Me.butTab2.Text = "Events"
            End If
        End If

        SetStatusText("Events loaded.", False)
    End Sub

    Private Sub mnuToolbarSettings_Click(sender As Object, e As EventArgs) Handles mnuToolbarSettings.Click
        ' 19/11/2024 - Changed to modal form with .SHowDialog
        On Error Resume Next

        frmSettings.ShowDialog()
    End Sub

    Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' detect function keys and perform whatever needs to be done
        Select Case e.KeyCode.ToString
            Case "F5" ' refresh
                LoadData()
        End Select
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Sever Sonar v" + ProgVersion(False)
        ' Lets the form receive F5 in KeyUp even when a child control has focus.
        Me.KeyPreview = True
        progSettingsUpgrade()

        'Matches graph settings to system dark mode setting (on start-up)
        ColourGrading.SystemIsDarkMode()
        ColourGrading.SetColourMode()

        ' scale icons for different font sizes and dpi
        ScaleIcons()
        Me._FormWindowSettings.LoadSettings(True)

        ColourGrading.colourScalePrepColours()

        'Load settings on form
        LoadSettings()

        'Fetch remote IP address in background
        bgwGetWANIP.RunWorkerAsync()

        'Save old DB in memory and blank it in the settings to avoid loading database twice
        If DoesDBRequireConversion() = True Then
            ' The old path is kept only in oldDB. Saving the blank at once stops the conversion
            ' prompt from reappearing on every start.
            oldDB = My.Settings.Database
            My.Settings.Database = "" ' this value will be saved to the settings on exit of the app
            My.Settings.Save() ' save settings to prevent an issue where the conversion dialog appears at every run
        End If

        ' False means the user closed the database prompt. The app closes only if no database is
        ' open by now.
        If appInitialise() = False Then
            ' this means that the user clicked the Close button rather than selecting a DB file/changing DB
            ' selection cancel is a preferebnce now so we do not want reminder popups
            ' if the database fails to connect by the time we are here, we will just close the app and let the user try again if they want to
            If logsDB.DatabaseState <> ConnectionState.Open Then
                Me.Close()
                Exit Sub
            End If
        End If

        If oldDB <> "" Then
            ' do nothing, config dialog still shown at start
        End If

        ' Set last. LoadData does nothing until here, so Shown and F5 cannot load logs into a
        ' half-initialised form, and an early Close leaves it False.
        Me.bolFormIsLoaded = True
    End Sub

    Private Sub frmMain_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Me._FormWindowSettings.SaveSettings(True)
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next

        ' Minimizing hides the window so it is reached only through the tray icon.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        LoadData()
    End Sub

    Private Sub frmMain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Dim sglFinalWidth As Integer

        ' Saved before On Error Resume Next, so errors from saving still surface.
        Me._FormWindowSettings.SaveSettings(True)

        On Error Resume Next

        'Position controls on data tab
        Dim sglfilterLabelTotalWidth As Integer = 3 +
            Label1.Width + Label1.Margin.Horizontal + Label1.Padding.Horizontal +
            Label2.Width + Label2.Margin.Horizontal + Label2.Padding.Horizontal +
            cmdClearFilters.Width + cmdClearFilters.Margin.Horizontal + cmdClearFilters.Padding.Horizontal +
            txtGraphExcludeIPFilter.Margin.Horizontal + txtGraphExcludeIPFilter.Padding.Horizontal +
            txtGraphIPFilter.Margin.Horizontal + txtGraphIPFilter.Padding.Horizontal

        ' The two filter boxes split the width left after labels, button and margins. Example:
        ' panel 600, padding 6 and fixed parts 200 give (600-6-200)/2 = 197 each.
        sglFinalWidth = CInt((pnlGraphFilters.Width - pnlGraphFilters.Padding.Horizontal - sglfilterLabelTotalWidth) / 2)
        txtGraphExcludeIPFilter.Width = sglFinalWidth
        txtGraphIPFilter.Width = sglFinalWidth

        'Position controls on data tab
        Dim sglYAxisLabelTotalWidth As Integer = (Label3.Width + Label3.Margin.Right + Label3.Padding.Horizontal) +
            (Label5.Width + Label5.Margin.Horizontal + Label5.Padding.Horizontal) +
            (lblAxisY.Width + lblAxisY.Margin.Horizontal + lblAxisY.Padding.Horizontal) +
            (lblAxisYMin.Width + lblAxisYMin.Margin.Horizontal + lblAxisYMin.Padding.Horizontal) +
            (chkGraphZeroBased.Width + chkGraphZeroBased.Margin.Horizontal + chkGraphZeroBased.Padding.Horizontal) +
            (butGraphAxisAuto.Width + butGraphAxisAuto.Margin.Horizontal + butGraphAxisAuto.Padding.Horizontal) +
            (numAxisYMax.Width + numAxisYMax.Margin.Horizontal + numAxisYMax.Padding.Horizontal) +
            (numAxisYMin.Width + numAxisYMin.Margin.Horizontal + numAxisYMin.Padding.Horizontal)

        ' Half of the spare width becomes Label3's left margin, centring the axis controls. It is
        ' floored at 3 so a narrow panel never gives a negative margin.
        sglFinalWidth = CInt((pnlGraphAxisControl.Width - pnlGraphAxisControl.Padding.Horizontal - sglYAxisLabelTotalWidth) / 2)

        If sglFinalWidth < 3 Then
            sglFinalWidth = 3
        End If

        Label3.Margin = New System.Windows.Forms.Padding(sglFinalWidth, Label3.Margin.Top, Label3.Margin.Right, Label3.Margin.Bottom)

    End Sub

    Private Sub mnuToolbarRefresh_Click(sender As Object, e As EventArgs) Handles mnuToolbarRefresh.Click
        LoadData()
    End Sub

    Private Sub bgwCheckHosts_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwCheckHosts.DoWork
        Dim SQL As String
        Dim Hosts As New DataSet
        Dim lngHost As Long = 0
        Dim intInternalThreadCounter As Short = 0

        Dim stpSinglePingWait As New Stopwatch
        Dim lngTOms As Integer = My.Settings.PingTimeOut


        Try

            ' Cleared per run. BuildNotification appends one line per changed host, and
            ' PerformNotifications sends whatever has gathered.
            _strNotificationBalloon = ""
            _strNotificationEmail = ""

            '2. query DB for list of hosts that are enabled
            '3. foreach host, ping and write result (in ping code)

            SQL = "SELECT * FROM tblHosts WHERE hstEnabled=1 ORDER BY hstDescription;"
            If logsDB.OpenRecordSet(Hosts, SQL, "theData", False) = False Then
                Exit Sub
            End If

            _intPingTotal = Hosts.Tables("theData").Rows.Count
            _intPingProgress = 0
            ' One timestamp for the whole run, used as the change time in every notification it
            ' produces.
            _dtePingTime = Now
            ' All log writes of this run share one transaction. The Finally commits it even when
            ' the loop throws.
            logsDB.ExecuteSQL("BEGIN TRANSACTION", False)
            Do While lngHost < _intPingTotal
                ' Reset per batch, so the wait below counts only this batch's completions.
                _intThreadCount = 0
                intInternalThreadCounter = 0

                ' Hosts go out in batches of gblMaxAsyncThreads. Example: with 10 and 25 enabled
                ' hosts the batches are 10, 10 and 5, and the last batch waits for 5 completions.
                Do While intInternalThreadCounter < gblMaxAsyncThreads And lngHost < _intPingTotal
                    ' run each request on a separate thread
                    If Hosts.Tables("theData").Rows(lngHost).Item("hstHostName").ToString <> "" Then
                        Try
                            Dim PingClient As New Ping
                            AddHandler PingClient.PingCompleted, AddressOf PingResult
                            ' hstID travels as the user token so PingResult can tie the reply to
                            ' its host. The timeout is in milliseconds.
                            PingClient.SendAsync(Hosts.Tables("theData").Rows(lngHost).Item("hstHostName").ToString, lngTOms, Hosts.Tables("theData").Rows(lngHost).Item("hstID"))
                        Catch ex As Exception
                            ' A ping that could not start (a name that does not resolve) never
                            ' completes, so it counts as finished here, as a skipped host does.
                            Interlocked.Increment(_intThreadCount)
                            logsDB.AddEvent(Now(), "Error performing host check for '" + Hosts.Tables("theData").Rows(lngHost).Item("hstHostName").ToString + "': " & ex.Message, logsDB.EventType.TypeError, False)
                        End Try
                    Else
                        ' A skipped host counts as finished, so the batch wait can still reach
                        ' intInternalThreadCounter.
                        Interlocked.Increment(_intThreadCount)
                        logsDB.AddEvent(Now(), "Skipped checking '" + Hosts.Tables("theData").Rows(lngHost).Item("hstDescription").ToString + "': No hostname or IP address defined", logsDB.EventType.TypeError, False)
                    End If

                    intInternalThreadCounter = intInternalThreadCounter + 1
                    lngHost = lngHost + 1
                Loop

                stpSinglePingWait.Reset()
                stpSinglePingWait.Start()
                ' Waits until the completions counted in _intThreadCount reach the number started
                ' in this batch. It gives up after 60 s so a callback that never arrives cannot
                ' stall the run, polling every 250 ms.
                Do While _intThreadCount < gblMaxAsyncThreads And _intThreadCount < _intPingTotal And _intThreadCount < intInternalThreadCounter
                    'Time out after 60 seconds in case the ping count does not progress
                    Application.DoEvents()
                    Thread.Sleep(250)

                    If stpSinglePingWait.ElapsedMilliseconds >= 60000 Then
                        logsDB.AddEvent(Now(), "Timeout performing host check. _intThreadCount=" & _intThreadCount & ", gblMaxAsyncThreads=" & gblMaxAsyncThreads & ", _intPingTotal=" & _intPingTotal & ", intInternalThreadCounter=" & intInternalThreadCounter & "", logsDB.EventType.TypeError, False)
                        Exit Do
                    End If
                Loop
                stpSinglePingWait.Reset()

            Loop

        Catch ex As Exception
            logsDB.AddEvent(Now(), "Error performing host check: " & ex.Message, logsDB.EventType.TypeError, False)
        Finally
            logsDB.ExecuteSQL("COMMIT TRANSACTION", False)
        End Try
    End Sub

    Private Sub PerformNotifications()
        Dim SMTP As New SmtpClient
        Dim msg As New MailMessage
        Dim msgDiscord As New Discord.DiscordMessage

        Try
            If (My.Settings.NotifyByBalloon = True And _strNotificationBalloon <> "") Then
                sysTray.BalloonTipTitle = "Information"
                sysTray.BalloonTipIcon = ToolTipIcon.Info
                sysTray.BalloonTipText = _strNotificationBalloon
                ' Timeout in milliseconds.
                sysTray.ShowBalloonTip(5000)
            End If

            If My.Settings.DiscordSend = True And _strNotificationEmail <> "" Then
                ' The whole text is wrapped in ** for bold, so asterisks inside it become > to
                ' keep the bold markup intact. Line breaks become the two-character \n already
                ' used after the origin line.
                Dim MsgTemp As String = Replace(Replace(_strNotificationEmail, "*", ">"), vbNewLine, "\n")
                With msgDiscord
                    .WebHookURL = My.Settings.DiscordURL
                    .Message = "Origin: " + CStr(_dtePingTime) + " - " + _cpuHostName + " (" + _cpuIPAddress + ")" + "\n" + "**" + MsgTemp + "**"
                    Discord.DiscordSend(msgDiscord)
                End With
                logsDB.AddEvent(Now(), "Discord notification sent", logsDB.EventType.TypeInfo, False)
            End If

        Catch ex As Exception

            'Add Discord messages to queue to be tried again when network/Internet available again
            If (msgDiscord.Message <> "" And My.Settings.DiscordSend = True) Then
                ' Only a Discord message that was built and failed to send is queued; the e-mail
                ' below has its own Try. Discord and e-mail items share one queue.
                msgDiscord.Message &= "\n*This message was queued at " + CStr(Now) + " due to initial failure to send*"
                ' The queue is capped at EmailQueueMax. At the cap the oldest item is dropped
                ' before the new one is added.
                If _emailQueue.Count >= My.Settings.EmailQueueMax Then
                    _emailQueue.Dequeue()
                End If
                _emailQueue.Enqueue(msgDiscord)
                SetStatusText("Error sending Discord notification (will be queued and sent later): " & ex.Message, False)
                logsDB.AddEvent(Now(), "Error sending Discord notification (will be queued and sent later): " & ex.Message, logsDB.EventType.TypeError, False)
            Else
                SetStatusText("Error generating notification: " & ex.Message, False)
                logsDB.AddEvent(Now(), "Error generating notification: " & ex.Message, logsDB.EventType.TypeError, False)
            End If
        End Try

        Try
            If My.Settings.NotifyByEmail = True And _strNotificationEmail <> "" Then
                SMTP.Host = My.Settings.EmailSMTPServer
                SMTP.Port = My.Settings.EmailPort
                SMTP.EnableSsl = My.Settings.EmailSSL
                If My.Settings.EmailUserName <> "" Or My.Settings.EmailPassword <> "" Then
                    SMTP.Credentials = New Net.NetworkCredential(My.Settings.EmailUserName, My.Settings.EmailPassword)
                End If

                With msg
                    .Subject = "Server Sonar status change information from " + _cpuHostName
                    .Body = "This is an automated message from Server Sonar to inform you that the status of one or more of the hosts has altered. Details follow:" + vbCrLf + vbCrLf +
                        "Originating CPU hostname: " + _cpuHostName + vbCrLf +
                        "Originating CPU IP address: " + _cpuIPAddress + vbCrLf +
                        "Time/date of change: " + CStr(_dtePingTime) + " (" + "e-mail generated at " + CStr(Now) + ")" + vbCrLf + vbCrLf +
                        "Details:" + vbCrLf + vbCrLf
                    .From = New MailAddress(My.Settings.EmailAddressFrom)
                    .To.Add(My.Settings.EmailAddressTo)
                    ' CC is optional; an empty setting adds nobody.
                    If My.Settings.EmailAddressCC <> "" Then
                        .CC.Add(My.Settings.EmailAddressCC)
                    End If
                    .Body &= _strNotificationEmail
                    SMTP.Send(msg)
                End With
                logsDB.AddEvent(Now(), "Notification e-mail sent", logsDB.EventType.TypeInfo, False)
            End If

        Catch ex As Exception

            'Add emails to queue to be tried again when network/Internet available again. Only a failed
            'send is queued: a message whose address was refused could never be sent.
            If (TypeOf ex Is SmtpException And My.Settings.NotifyByEmail = True) Then
                msg.Body &= vbCrLf & vbCrLf & "[This message was queued at " + CStr(Now) + " due to initial failure to send]"
                If _emailQueue.Count >= My.Settings.EmailQueueMax Then
                    _emailQueue.Dequeue()
                End If
                _emailQueue.Enqueue(msg)
                SetStatusText("Error sending e-mail (will be queued and sent later): " & ex.Message, False)
                logsDB.AddEvent(Now(), "Error sending e-mail (will be queued and sent later): " & ex.Message, logsDB.EventType.TypeError, False)
            Else
                SetStatusText("Error generating notification: " & ex.Message, False)
                logsDB.AddEvent(Now(), "Error generating notification: " & ex.Message, logsDB.EventType.TypeError, False)
            End If

        Finally
            msg = Nothing
            SMTP.Dispose()
            SMTP = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' True maps to "succeeded" and False to "failed"; both up and down wording come from here.
    ''' </summary>
    Private Function GetNotificationChangeText(bolCurrent As Boolean) As String
        On Error Resume Next
        ' up means being in a failure state and now going to a success state
        If bolCurrent = True Then
            GetNotificationChangeText = "succeeded"
        Else ' down means going from success to a failure
            GetNotificationChangeText = "failed"
        End If
    End Function

    Private Sub BuildNotification(lngHostID As Long, lngLogID As Long, bolSuccess As Boolean, lngLatency As Long, dteTimeDate As DateTime)
        'this function is very limited if the notification and ping intervals are not the same due to the fact that
        'it only compares one past record to the current one
        'The changes are FORCED in order to identify strings like "ok ok ok notice warn warn warn error error warn warn warn warn warn ok ok"
        Dim bolLastStatus As Boolean
        Dim lngLastLatency As Long
        Dim dteLastTime As DateTime
        Dim strPreviousHostname As String
        Dim strPreviousHostDescription As String
        Dim PastRecords As New DataSet
        Dim lngUpDownCount As Long = 0
        Dim strSQL As String

        Try
            '1. get last two records (current, and previous) for this host ID
            '2. if more than the max PingDownCount have failed, add "down" notification and send notification (note: no email if success and no initial failure unless config change)
            '3. if there were less than PingDownCount failures and now a success, add "up" notification and send notification

            strSQL = "SELECT logID, logHstID, logTimeDate, logLatency, logSuccess, hstDescription, hstHostName FROM " &
            "tblHosts INNER JOIN tblLogs ON tblHosts.hstID = tblLogs.logHstID WHERE(((logHstID) = " & lngHostID &
            ") And ((logID) < " & lngLogID & ")) GROUP BY logID, logHstID, logTimeDate, logLatency, logSuccess, hstDescription, hstHostName " &
            "ORDER BY logID DESC LIMIT " & My.Settings.PingDownCount & ";"
            ' Only logs older than the current one are read, newest first and at most
            ' PingDownCount rows. So Rows(0) is the previous result, and the failure run can never
            ' exceed PingDownCount.
            logsDB.OpenRecordSet(PastRecords, strSQL, "theData", False)

            ' Walks from oldest to newest. A failure (0) adds one and a success (1) resets the
            ' count to zero, so the result is the run of failures just before the
            ' current log. Example: with PingDownCount 3 and earlier logs ok, fail, fail, the
            ' count ends at 2.
            For p = PastRecords.Tables("theData").Rows.Count - 1 To 0 Step -1
                If PastRecords.Tables("theData").Rows(p).Item("logSuccess") = 0 Then
                    lngUpDownCount += 1
                End If
                If PastRecords.Tables("theData").Rows(p).Item("logSuccess") = 1 Then
                    lngUpDownCount = 0
                End If
            Next p

            ' With no earlier logs the host counts as previously down, with latency at the
            ' timeout, and names come from tblHosts. A first failure then notifies only when
            ' PingDownCount is 1.
            If PastRecords.Tables("theData").Rows.Count = 0 Then
                bolLastStatus = False
                lngLastLatency = My.Settings.PingTimeOut '&&  set at a default response in case we have no logs
                dteLastTime = Now
                strPreviousHostname = logsDB.GetRecordStringFromID("tblHosts", "hstID", lngHostID, "hstHostName", True)
                strPreviousHostDescription = logsDB.GetRecordStringFromID("tblHosts", "hstID", lngHostID, "hstDescription", True)
            Else
                bolLastStatus = PastRecords.Tables(0).Rows(0).Item("logSuccess")
                lngLastLatency = PastRecords.Tables(0).Rows(0).Item("logLatency")
                dteLastTime = PastRecords.Tables(0).Rows(0).Item("logTimeDate")
                strPreviousHostname = PastRecords.Tables(0).Rows(0).Item("hstHostName")
                strPreviousHostDescription = PastRecords.Tables(0).Rows(0).Item("hstDescription")
            End If

            ' The current failure joins the run. A current success adds nothing, so the up test
            ' sees only the earlier failures.
            If bolSuccess = False Then
                lngUpDownCount = lngUpDownCount + 1
            End If

            Dim strChangeText As String = GetNotificationChangeText(bolSuccess)


            'Handle UP/DOWN changes only if status has changed and they are not set to show only errors and/or warnings
            'Up/down count logic:
            '(1) if the last status was up and the current status is also up, do nothing
            '(2) if the last status was down and the current status is down, up/down count is incremented
            '(3) if the last status was up and this one is down, the up/down count is reset...
            '(4) ...unless the up/down count was already being counted (i.e. lngUpDownCount > 1)
            If bolSuccess <> bolLastStatus And bolSuccess And
                lngUpDownCount >= My.Settings.PingDownCount Then

                ' Reached only when the previous log failed, this one succeeded, and the failures
                ' before it had reached PingDownCount, so a shorter outage recovers silently.
                ' Because the run is capped at PingDownCount, the >= test acts as equality.
                logsDB.AddEvent(Now(), "Connection to " +
                                strPreviousHostDescription + " " + strChangeText + " (" + CStr(lngLatency) + "ms)", logsDB.EventType.TypeInfo, False)

                If _strNotificationBalloon <> "" Then
                    _strNotificationBalloon &= vbCrLf
                End If
                _strNotificationBalloon &= strPreviousHostDescription & ": " & "Connection " + strChangeText + " (" & CStr(lngLatency) & "ms)"

                If _strNotificationEmail <> "" Then
                    _strNotificationEmail &= vbCrLf
                End If

                _strNotificationEmail &= strPreviousHostDescription & " (" & strPreviousHostname & "): " & "Connection " + strChangeText + " (" & CStr(lngLatency) & "ms)"

            ElseIf lngUpDownCount = My.Settings.PingDownCount And bolSuccess = False Then

                'add extra text if more than one change (if ping down count > 1) so can test easier if it returns up/down/up/down
                If My.Settings.PingDownCount > 1 Then
                    ' With PingDownCount above 1 the count is appended, e.g. "failed 3 times in a
                    ' row".
                    strChangeText = strChangeText + " " + CStr(lngUpDownCount) + " times in a row"
                End If

                ' Reached only when this failure makes the run exactly PingDownCount long, so a
                ' down notice fires once per outage. With PingDownCount 3, the third failure in a
                ' row gives 2+1=3 and notifies; the fourth gives 3+1=4 and stays silent.
                logsDB.AddEvent(Now(), "Connection to " +
                                strPreviousHostDescription + " " + strChangeText + " (" + CStr(lngLatency) + "ms)", logsDB.EventType.TypeWarn, False)

                If _strNotificationBalloon <> "" Then
                    _strNotificationBalloon &= vbCrLf
                End If
                _strNotificationBalloon &= strPreviousHostDescription & ": " & "Connection " + strChangeText + " (" & CStr(lngLatency) & "ms)"

                If _strNotificationEmail <> "" Then
                    _strNotificationEmail &= vbCrLf
                End If

                _strNotificationEmail &= strPreviousHostDescription & " (" & strPreviousHostname & "): " & "Connection " + strChangeText + " (" & CStr(lngLatency) & "ms)"

            End If

            PastRecords.Dispose()

        Catch ex As Exception
            logsDB.AddEvent(Now(), "Error building notification for " + logsDB.GetRecordStringFromID("tblHosts", "hstID", lngHostID, "hstDescription", True) + ": " + ex.Message, logsDB.EventType.TypeError, False)
        Finally
            PastRecords = Nothing
        End Try

    End Sub

End Class
