Imports System.Threading

''' <summary>
''' The host dialog, the trace route and the settings dialog's reduce-accuracy, driven as a user
''' drives them.
''' </summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' The test runner's own context, captured before the constructor replaces it, so Dispose can
    ''' put it back. xUnit builds a new instance of the class for each test, so each test sets the
    ''' context and restores it.
    ''' </summary>
    Private ReadOnly _ctxTest As SynchronizationContext = SynchronizationContext.Current

    Public Sub New()
        ' As on the program's UI thread, background work reports through the message loop.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' Each test starts on a new, empty database file, so no host or log row from another test
        ' can change the counts asserted below.
        NewDatabase()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Restoring the runner's context keeps the Windows Forms context from reaching tests in
        ' other classes that run on the same thread.
        SynchronizationContext.SetSynchronizationContext(_ctxTest)
    End Sub

    <Fact>
    Public Sub SavedHostIsTheRowTheCheckReads()
        ' The dialog is then reached through the project's default frmHost instance, which is the
        ' instance whose Save click writes the row.
        logsDB.hostAdd()
        Dim frmHost As frmHost = ServerSonar.My.MyProject.Forms.frmHost
        frmHost.txtDescription.Text = "Loopback"
        frmHost.txtHostName.Text = "127.0.0.1"
        frmHost.butSave.PerformClick()

        ' This reads the rows the way the check reads them, enabled hosts ordered by description.
        ' Exactly one row shows that Save inserted the host once and marked it enabled.
        Dim tblChecked As DataTable = Query("SELECT * FROM tblHosts WHERE hstEnabled=1 ORDER BY hstDescription;")
        Assert.Equal(1, tblChecked.Rows.Count)
        Assert.Equal("Loopback", tblChecked.Rows(0)("hstDescription"))
        Assert.Equal("127.0.0.1", tblChecked.Rows(0)("hstHostName"))
    End Sub

    <Fact>
    Public Sub CancelledNewHostLeavesNoRow()
        logsDB.hostAdd()
        ' With no rows left after Cancel, nothing was inserted before Save was pressed.
        ServerSonar.My.MyProject.Forms.frmHost.butCancel.PerformClick()

        Assert.Equal(0, Query("SELECT * FROM tblHosts").Rows.Count)
    End Sub

    <Fact>
    Public Sub TraceToLoopbackEndsOnTheFirstHop()
        Dim frmTrace As New frmResolve()
        frmTrace.Show()
        frmTrace.txtTraceIP.Text = "127.0.0.1"
        ' The trace runs in the background. PumpUntil keeps the message loop turning until the
        ' Trace button is enabled again, which the test takes as the end of the trace.
        frmTrace.InitiateTrace()
        PumpUntil(Function() frmTrace.butTrace.Enabled)

        ' Loopback is reached in a single hop, so there is one list item, and its second column
        ' holds the hop's address.
        Assert.Equal(1, frmTrace.lstTrace.Items.Count)
        Assert.Equal("127.0.0.1", frmTrace.lstTrace.Items(0).SubItems(1).Text)
        frmTrace.Close()
    End Sub

    <Fact>
    Public Sub SweepFindsTheLoopbackRangeAndAddsOnlyNewHosts()
        ' A host stored before the scan lets the Save step show that an address already in the
        ' table is not added again.
        AddHost("Loopback", "127.0.0.1")
        Dim frmSweep As New frmPingSweep()
        frmSweep.Show()
        frmSweep.chkResolve.Checked = False
        ' The answering thread must be started before the click, because the click blocks while a
        ' modal box is open. It answers "Yes" or "OK" to each of the next three dialogs.
        AnswerDialogs(3)
        frmSweep.butScan.PerformClick()
        ' The scan is taken as finished once the button caption changes back to "Scan".
        PumpUntil(Function() frmSweep.butScan.Text = "Scan")
        Dim strFound As String() = frmSweep.lstIPAddresses.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).Distinct().ToArray()
        Assert.Equal(256, strFound.Length)
        Assert.Equal("Found 256 hosts", frmSweep.lblFound.Text)

        frmSweep.butSave.PerformClick()
        Assert.Equal(strFound.Union({"127.0.0.1"}).OrderBy(Function(a) a).ToArray(), Query("SELECT hstHostName FROM tblHosts").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).OrderBy(Function(a) a).ToArray())
        frmSweep.Close()
    End Sub

    <Fact>
    Public Sub ReduceAccuracyAveragesPairsOfLogs()
        Dim lngHost As Long = AddHost("Loopback", "127.0.0.1")
        ' The loop adds five logs, 10 s apart, with latencies 10, 20, 30, 40 and 50. Averaging
        ' them in pairs in time order gives (10+20)/2=15 and (30+40)/2=35, and the unpaired 50 is
        ' kept as it is.
        For intLatency As Integer = 10 To 50 Step 10
            AddLog(lngHost, Now.AddSeconds(intLatency), intLatency, True)
        Next

        Dim frmOptions As New frmSettings()
        frmOptions.Show()
        AnswerDialogs(2)
        Dim ctlPage As Control = frmOptions.butClean
        ' The loop walks up from the button to its tab page so that page can be shown.
        ' PerformClick raises Click only on a control that can be selected, which a button on a
        ' hidden page cannot.
        Do Until TypeOf ctlPage Is TabPage
            ctlPage = ctlPage.Parent
        Loop
        frmOptions.TabControl1.SelectedTab = ctlPage
        frmOptions.butClean.PerformClick()
        ' The reduction runs on BackgroundWorker1. The database is read only after the worker has
        ' finished.
        PumpUntil(Function() Not frmOptions.BackgroundWorker1.IsBusy)

        Assert.Equal({15.0, 35.0, 50.0}, Query("SELECT logLatency FROM tblLogs ORDER BY logTimeDate").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))).ToArray())
        frmOptions.Close()
    End Sub

    <Fact>
    Public Sub EditedHostIsTheRowTheNextCheckReads()
        Dim lngHost As Long = AddHost("Web server", "127.0.0.1")
        Dim frmMonitor As New frmMain()
        logsDB.LoadLogData(frmMonitor.lstHosts, 3, False, frmMonitor.chtGraph)
        ' Under Mono a list item can be selected only once the list has its handle.
        Assert.NotEqual(IntPtr.Zero, frmMonitor.lstHosts.Handle)
        frmMonitor.lstHosts.Items(0).Selected = True

        ' The edit dialog is modal: the user's edit is made from another thread once it shows.
        Dim thdEdit As New Thread(
            Sub()
                Dim frmEdit As frmHost = Nothing
                Dim stpWait As Stopwatch = Stopwatch.StartNew()
                Do Until (frmEdit IsNot Nothing AndAlso frmEdit.Visible) Or stpWait.Elapsed.TotalSeconds > 30
                    Thread.Sleep(100)
                    frmEdit = Application.OpenForms.OfType(Of frmHost).FirstOrDefault()
                Loop
                frmEdit.Invoke(Sub()
                                   frmEdit.txtHostName.Text = "127.0.0.2"
                                   frmEdit.chkActive.Checked = False
                                   frmEdit.butSave.PerformClick()
                               End Sub)
            End Sub)
        thdEdit.IsBackground = True
        thdEdit.Start()
        ' The private menu handler is called through reflection. It shows the edit dialog modally
        ' and returns only after the other thread's Save has closed it, so the asserts see the
        ' saved edit.
        GetType(frmMain).GetMethod("mnuHostsContextEdit_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmMonitor, {Nothing, EventArgs.Empty})

        ' Clearing Active saves the host with hstEnabled 0, so no enabled row is left. The new
        ' address is read back by the host's ID.
        Assert.Equal(0, Query("SELECT * FROM tblHosts WHERE hstEnabled=1").Rows.Count)
        Assert.Equal("127.0.0.2", logsDB.GetRecordStringFromID("tblHosts", "hstID", lngHost, "hstHostName", False))
    End Sub

    <Fact>
    Public Sub SavedSettingIsTheOneTheProgramReads()
        Dim frmOptions As New frmSettings()
        frmOptions.Show()
        Try
            frmOptions.numCheckInterval.Value = 45
            frmOptions.butSave.PerformClick()

            ' The saved value is read back through the same settings object the program reads. The
            ' Finally block puts the interval back to 60 because these settings are shared with
            ' later tests.
            Assert.Equal(45, Settings.CheckInterval)
            Assert.False(frmOptions.Visible)
            Assert.Equal(ConnectionState.Open, logsDB.DatabaseState)
        Finally
            Settings.CheckInterval = 60
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseThatCannotBeCreatedKeepsTheSettingsOpen()
        Dim strDatabase As String = Settings.Database
        Dim frmOptions As New frmSettings()
        frmOptions.Show()
        ' The folder does not exist, so the database file cannot be created there. The three
        ' dialogs this raises are answered before the click blocks on them.
        frmOptions.txtDatabase.Text = IO.Path.Combine(IO.Path.GetTempPath(), "no-such-folder", "sonar.db")
        AnswerDialogs(3)
        frmOptions.butSave.PerformClick()

        ' A failed connection keeps the settings window open and leaves the database closed. The
        ' previous database path is then put back for the tests that follow.
        Assert.True(frmOptions.Visible)
        Assert.NotEqual(ConnectionState.Open, logsDB.DatabaseState)
        frmOptions.Close()
        Settings.Database = strDatabase
    End Sub

    <Fact>
    Public Sub MainWindowStartsMinimisedOrInItsSavedState()
        Try
            Settings.AlwaysMinimise = True
            ' WindowState is read straight after construction, without Show, so the saved state or
            ' the minimise setting must already be applied by then.
            Assert.Equal(FormWindowState.Minimized, New frmMain().WindowState)

            Settings.AlwaysMinimise = False
            Settings.frmMain_WindowState = FormWindowState.Maximized
            Assert.Equal(FormWindowState.Maximized, New frmMain().WindowState)
        Finally
            Settings.AlwaysMinimise = False
            Settings.frmMain_WindowState = FormWindowState.Normal
        End Try
    End Sub

End Class
