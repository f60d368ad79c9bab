Imports System.Reflection

''' <summary>
''' The host check and its notifications, through the main window's own code.
''' </summary>
Public Class CheckTests

    ''' <summary>
    ''' xUnit builds a new CheckTests for each test, so each test works on its own form, and the
    ''' fields reached below by reflection start fresh.
    ''' </summary>
    Private ReadOnly _frmMain As New frmMain()

    ''' <summary>
    ''' Finds a non-public instance method of frmMain by name and runs it on this test's form; a
    ''' name that matches no method makes GetMethod return Nothing and the call fail.
    ''' </summary>
    Private Function CallPrivate(strName As String, ParamArray args As Object()) As Object
        Return GetType(frmMain).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_frmMain, args)
    End Function

    Private Property NotificationEmail As String
        Get
            Return CStr(GetType(frmMain).GetField("_strNotificationEmail", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(_frmMain))
        End Get
        Set(value As String)
            GetType(frmMain).GetField("_strNotificationEmail", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(_frmMain, value)
        End Set
    End Property

    Private ReadOnly Property EmailQueue As Collections.Queue
        Get
            Return GetType(frmMain).GetField("_emailQueue", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(_frmMain)
        End Get
    End Property

    ''' <summary>
    ''' One ping result as PingResult handles it: the notification is built before the log is stored.
    ''' Returns the notification text it produced.
    ''' </summary>
    Private Function PingResult(lngHostID As Long, bolSuccess As Boolean) As String
        NotificationEmail = ""
        Dim intLatency As Integer = If(bolSuccess, 5, Settings.PingTimeOut)
        ' The log ID handed over is one past the last, the ID the AddLog below is expected to get,
        ' so the notification belongs to the log written after it.
        CallPrivate("BuildNotification", lngHostID, logsDB.GetLastLogID() + 1, bolSuccess, CLng(intLatency), Now)
        AddLog(lngHostID, Now, intLatency, bolSuccess)
        Return NotificationEmail
    End Function

    ''' <summary>
    ''' Starts a check with actStart and waits until the program's completion handler has run.
    ''' As on the program's UI thread, the check's completion is handled through the message loop.
    ''' </summary>
    Private Sub RunCheck(actStart As Action)
        ' BackgroundWorker posts RunWorkerCompleted to the SynchronizationContext that is current
        ' when RunWorkerAsync is called; with a Windows Forms context installed, it goes through
        ' this thread's message loop instead of a thread-pool thread.
        Dim ctxTest As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim bolDone As Boolean = False
        ' Subscribed after the form was built, so it runs after handlers the form attached
        ' earlier, and a set bolDone means those have finished; it is attached before actStart so
        ' a quick completion is not missed.
        Dim hdlDone As ComponentModel.RunWorkerCompletedEventHandler = Sub() bolDone = True
        AddHandler _frmMain.bgwCheckHosts.RunWorkerCompleted, hdlDone
        Try
            actStart()
            PumpUntil(Function() bolDone)
        Finally
            RemoveHandler _frmMain.bgwCheckHosts.RunWorkerCompleted, hdlDone
            ' The completion restarts the auto-check timer; it must not tick into later tests.
            _frmMain.timCheck.Enabled = False
            Threading.SynchronizationContext.SetSynchronizationContext(ctxTest)
        End Try
    End Sub

    <Fact>
    Public Sub CheckPingsEnabledHostsAndSkipsNamelessOnes()
        NewDatabase()
        Dim lngLoopback As Long = AddHost("Loopback", "127.0.0.1")
        Dim lngDisabled As Long = AddHost("Disabled", "127.0.0.2", False)
        AddHost("Nameless", "")
        ' A name that does not resolve fails at once; the batch must not wait out its 60 s for it.
        AddHost("Unresolvable", "no-such-host.invalid")

        RunCheck(AddressOf _frmMain.bgwCheckHosts.RunWorkerAsync)

        ' Exactly one log row: only the loopback host was pinged and it answered, while the
        ' disabled, nameless and unresolvable hosts leave only the events checked next.
        Dim tblLogs As DataTable = Query("SELECT logHstID, logSuccess FROM tblLogs")
        Assert.Equal(1, tblLogs.Rows.Count)
        Assert.Equal(lngLoopback, CLng(tblLogs.Rows(0)("logHstID")))
        Assert.Equal(1L, CLng(tblLogs.Rows(0)("logSuccess")))
        Assert.Equal(1, Query("SELECT evtID FROM tblEvents WHERE evtDetail LIKE 'Skipped checking ''Nameless''%'").Rows.Count)
        Assert.Equal(1, Query("SELECT evtID FROM tblEvents WHERE evtDetail LIKE 'Error performing host check for ''no-such-host.invalid''%'").Rows.Count)
        Assert.Equal(0, Query("SELECT evtID FROM tblEvents WHERE evtDetail LIKE 'Timeout performing host check%'").Rows.Count)
    End Sub

    <Fact>
    Public Sub DownIsNotifiedOnceWhenTheFailureRunReachesPingDownCount()
        NewDatabase()
        Dim lngHost As Long = AddHost("Web server", "127.0.0.1")

        ' Worked run: a success, then failures one and two stay silent, the third reaches the down
        ' count and is notified, a fourth adds nothing, and the next success reports the recovery.
        Assert.Equal("", PingResult(lngHost, True))
        Assert.Equal("", PingResult(lngHost, False))
        Assert.Equal("", PingResult(lngHost, False))
        Assert.Equal("Web server (127.0.0.1): Connection failed 3 times in a row (" & Settings.PingTimeOut & "ms)", PingResult(lngHost, False))
        Assert.Equal("", PingResult(lngHost, False))
        Assert.Equal("Web server (127.0.0.1): Connection succeeded (5ms)", PingResult(lngHost, True))
    End Sub

    <Fact>
    Public Sub ShortOutageRecoversSilentlyAndTheNextRunCountsAfresh()
        NewDatabase()
        Dim lngHost As Long = AddHost("Web server", "127.0.0.1")

        ' The failure runs here are one and two long, so neither reaches three; the three failures
        ' in all never add up because each success restarts the count, and a recovery from an
        ' unnotified outage stays silent.
        For Each bolSuccess As Boolean In {True, False, True, False, False, True}
            Assert.Equal("", PingResult(lngHost, bolSuccess))
        Next
    End Sub

    <Fact>
    Public Sub FailedDiscordSendIsQueuedAloneAndTheEmailStillGoes()
        NewDatabase()
        ' Binding port 0 lets the system pick a free port; the listener stops at once so the SMTP
        ' server started next can take it.
        Dim lsnFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lsnFree.Start()
        Dim intPort As Integer = CType(lsnFree.LocalEndpoint, Net.IPEndPoint).Port
        lsnFree.Stop()
        Dim prcSmtp As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:" & intPort) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Settings.NotifyByEmail = True
        Settings.EmailSMTPServer = "127.0.0.1"
        Settings.EmailPort = intPort
        Settings.EmailAddressFrom = "sonar@example.com"
        Settings.EmailAddressTo = "admin@example.com"
        Settings.DiscordSend = True
        Settings.DiscordURL = "http://127.0.0.1:9/webhook"
        Try
            Dim stpWait As Stopwatch = Stopwatch.StartNew()
            ' Waits up to 10 s for the SMTP server to accept a connection, probing every 100 ms; a
            ' refused probe throws SocketException and is retried.
            Do Until stpWait.Elapsed.TotalSeconds > 10
                Try
                    Using tcpProbe As New Net.Sockets.TcpClient("127.0.0.1", intPort)
                    End Using
                    Exit Do
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Loop
            ' The notification text is planted directly and PerformNotifications sends it by
            ' e-mail and Discord, both turned on above.
            NotificationEmail = "Web server (127.0.0.1): Connection failed"
            CallPrivate("PerformNotifications")

            ' Single fails unless the queue holds exactly one item: the Discord message, the
            ' e-mail being absent because it was delivered.
            Assert.IsType(Of Discord.DiscordMessage)(EmailQueue.Cast(Of Object).Single())
            Assert.Equal(1, Query("SELECT evtID FROM tblEvents WHERE evtDetail LIKE 'Error sending Discord notification (will be queued%'").Rows.Count)
            Assert.Equal(1, Query("SELECT evtID FROM tblEvents WHERE evtDetail = 'Notification e-mail sent'").Rows.Count)
        Finally
            prcSmtp.Kill()
            prcSmtp.WaitForExit()
            Settings.NotifyByEmail = False
            Settings.EmailPort = 25
            Settings.DiscordSend = False
            Settings.DiscordURL = ""
        End Try
    End Sub

    <Fact>
    Public Sub EmailWithARefusedAddressIsReportedAndNotQueued()
        NewDatabase()
        Settings.NotifyByEmail = True
        Settings.EmailSMTPServer = "127.0.0.1"
        ' Two addresses run together, which no send can ever deliver.
        Settings.EmailAddressFrom = "sonar@example.comadmin@example.com"
        Settings.EmailAddressTo = "admin@example.com"
        Try
            NotificationEmail = "Web server (127.0.0.1): Connection failed"
            CallPrivate("PerformNotifications")

            ' The refused address is reported as an error event and nothing is queued for a
            ' resend, unlike the failed Discord send above.
            Assert.Empty(EmailQueue)
            Assert.Equal(1, Query("SELECT evtID FROM tblEvents WHERE evtDetail LIKE 'Error generating notification%'").Rows.Count)
        Finally
            Settings.NotifyByEmail = False
            Settings.EmailAddressFrom = ""
        End Try
    End Sub

    <Fact>
    Public Sub ToggledOffHostIsSkippedByTheCheckAndToggledOnAgainIsChecked()
        NewDatabase()
        Dim lngLoopback As Long = AddHost("Loopback", "127.0.0.1")
        Dim lngToggled As Long = AddHost("Toggled", "127.0.0.2")
        ' As on screen, the list has its window: Mono keeps no selection in a list without one.
        Assert.NotEqual(IntPtr.Zero, _frmMain.lstHosts.Handle)
        logsDB.LoadLogData(_frmMain.lstHosts, Settings.ViewMode, False, _frmMain.chtGraph)
        _frmMain.lstHosts.Items.Cast(Of ListViewItem).Single(Function(i) CLng(i.Tag) = lngToggled).Selected = True

        ' The toggle acts on the selected host; the first click turns it off, so this check logs
        ' only the loopback host.
        _frmMain.mnuHostsContextToggleState.PerformClick()
        RunCheck(AddressOf _frmMain.bgwCheckHosts.RunWorkerAsync)
        Assert.Equal({lngLoopback}, Query("SELECT logHstID FROM tblLogs").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))).ToArray())

        _frmMain.mnuHostsContextToggleState.PerformClick()
        RunCheck(AddressOf _frmMain.bgwCheckHosts.RunWorkerAsync)
        ' The second click turns it back on; one log for it shows the first check skipped it and
        ' this one checked it.
        Assert.Equal(1, Query("SELECT logID FROM tblLogs WHERE logHstID = " & lngToggled).Rows.Count)
    End Sub

    <Fact>
    Public Sub TimerStartsTheCheckOnceCheckIntervalSecondsHavePassed()
        NewDatabase()
        AddHost("Loopback", "127.0.0.1")
        Settings.CheckInterval = 2
        ' Worked case: with CheckInterval 2 and the counter at 0, the first tick must leave the
        ' worker idle and the second must start the check that logs the one host.
        gblSecondsCountCheck = 0
        Try
            CallPrivate("timCheck_Tick", _frmMain.timCheck, EventArgs.Empty)
            Assert.False(_frmMain.bgwCheckHosts.IsBusy)

            RunCheck(Sub() CallPrivate("timCheck_Tick", _frmMain.timCheck, EventArgs.Empty))
            Assert.Equal(1, Query("SELECT logID FROM tblLogs").Rows.Count)
        Finally
            Settings.CheckInterval = 60
            gblSecondsCountCheck = 0
        End Try
    End Sub

    <Fact>
    Public Sub CompletedCheckSavesTheGraphPicture()
        NewDatabase()
        AddHost("Loopback", "127.0.0.1")
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "sonar-graph-" & Guid.NewGuid().ToString("N") & ".jpg")
        Settings.ScreenshotGraph = True
        Settings.ScreenshotFileGraph = strFile
        Try
            RunCheck(AddressOf _frmMain.bgwCheckHosts.RunWorkerAsync)

            ' Image.FromFile keeps the file open until the image is disposed, so the Using ends
            ' before the Finally deletes it; the file must exist and decode as JPEG.
            Using imgGraph As Image = Image.FromFile(strFile)
                Assert.Equal(Drawing.Imaging.ImageFormat.Jpeg.Guid, imgGraph.RawFormat.Guid)
            End Using
        Finally
            Settings.ScreenshotGraph = False
            Settings.ScreenshotFileGraph = ""
            ' File.Delete throws nothing for a file never written, so a failed check still cleans
            ' up.
            IO.File.Delete(strFile)
        End Try
    End Sub

End Class
