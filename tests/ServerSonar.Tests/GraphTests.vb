Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' The latency graph and the host list, drawn from stored logs by the program's own queries, and
''' what the host list's and the graph's menus do with them.
''' </summary>
Public Class GraphTests
    Implements IDisposable

    ''' <summary>
    ''' This window is private to the test instance and is disposed with it. It is separate from the
    ''' project's default frmMain that LoadedMain uses.
    ''' </summary>
    Private ReadOnly _frmMain As New frmMain()
    Private ReadOnly _lngAlpha As Long
    Private ReadOnly _lngBeta As Long

    Public Sub New()
        ' The colour scale is prepared before any list or graph is drawn.
        ColourGrading.colourScalePrepColours()
        NewDatabase()
        _lngAlpha = AddHost("Alpha", "127.0.0.1")
        _lngBeta = AddHost("Beta", "127.0.0.2")
        ' Alpha gets logs at 3, 2 and 1 minutes ago with latencies 30, 20 and 10, and one more 20
        ' minutes ago. Beta gets two successes (8 and 9) and one failed log at the timeout value.
        For intMinute As Integer = 3 To 1 Step -1
            AddLog(_lngAlpha, Now.AddMinutes(-intMinute), intMinute * 10, True)
        Next
        AddLog(_lngAlpha, Now.AddMinutes(-20), 50, True)
        AddLog(_lngBeta, Now.AddMinutes(-2), 8, True)
        AddLog(_lngBeta, Now.AddMinutes(-1), 9, True)
        AddLog(_lngBeta, Now.AddMinutes(-1), Settings.PingTimeOut, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The main window the program's own reloads reach, when a test used it.
        ServerSonar.My.MyProject.Forms.frmMain = Nothing
        _frmMain.Dispose()
    End Sub

    ''' <summary>
    ''' The program's main window (the one SUTMDatabase reloads after a change) with the hosts
    ''' loaded, as after its Load.
    ''' </summary>
    Private Function LoadedMain() As frmMain
        Dim frmDefault As frmMain = ServerSonar.My.MyProject.Forms.frmMain
        ' The flag is set as the window's Load would set it, so LoadData and the menu handlers act
        ' on a loaded window.
        frmDefault.bolFormIsLoaded = True
        frmDefault.LoadData()
        Return frmDefault
    End Function

    ''' <summary>
    ''' Selects one host as a click in the list does. Mono keeps a list's selection only once the
    ''' list's window exists, as it does on screen.
    ''' </summary>
    Private Sub SelectHost(frmShown As frmMain, intIndex As Integer)
        Assert.NotEqual(IntPtr.Zero, frmShown.lstHosts.Handle)
        For Each itmHost As ListViewItem In frmShown.lstHosts.Items
            ' Only the row at intIndex ends up selected; every other row is cleared.
            itmHost.Selected = (itmHost.Index = intIndex)
        Next
    End Sub

    Private Function HostNames(frmShown As frmMain) As String()
        Return frmShown.lstHosts.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    Private Function PlottedSeries(intView As Integer, Optional strIPFilter As String = "", Optional strIPExclude As String = "") As String()
        logsDB.PlotChart(_frmMain.chtGraph, intView, False, strIPFilter, strIPExclude)
        ' Each series is reported as "name=point count", in the chart's series order.
        Return _frmMain.chtGraph.Series.Cast(Of Series).Select(Function(s) s.Name & "=" & s.Points.Count).ToArray()
    End Function

    <Fact>
    Public Sub GraphHasOneSeriesPerHostAndTheTimeouts()
        Assert.Equal({"Alpha=4", "Beta=2", "Timeout=1"}, PlottedSeries(3))
    End Sub

    <Fact>
    Public Sub ViewAndAddressFiltersLimitTheSeries()
        ' View 0 shows Alpha with 3 points while view 3 showed 4, so view 0 leaves out Alpha's log
        ' from 20 minutes ago. The address filter keeps only the matching host. The exclude filter
        ' drops that host but keeps Beta's timeout series.
        Assert.Equal({"Alpha=3", "Beta=2", "Timeout=1"}, PlottedSeries(0))
        Assert.Equal({"Alpha=4"}, PlottedSeries(3, "127.0.0.1"))
        Assert.Equal({"Beta=2", "Timeout=1"}, PlottedSeries(3, "", "127.0.0.1"))
    End Sub

    <Fact>
    Public Sub FewerThanTwoPointsWaitsForMoreData()
        PlottedSeries(3, "127.0.0.9")
        Assert.Empty(_frmMain.chtGraph.Series)
        Assert.Equal("Waiting for more data...", _frmMain.chtGraph.Titles(0).Text)
    End Sub

    <Fact>
    Public Sub HostListSummarisesTheLogsInView()
        logsDB.LoadLogData(_frmMain.lstHosts, 3, False, _frmMain.chtGraph)

        Dim itmBeta As ListViewItem = _frmMain.lstHosts.Items(1)
        ' For Beta, 8.5 is the average of 8 and 9, and 33.3% is its one failed log out of three.
        Assert.Equal({"Beta", "127.0.0.2", "1,000", "8", "9", "8.5", "1", "33.3%"}, itmBeta.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(8).Select(Function(s) s.Text).ToArray())
        ' Each row's Tag holds the host's ID.
        Assert.Equal(_lngAlpha, CLng(_frmMain.lstHosts.Items(0).Tag))
    End Sub

    <Fact>
    Public Sub PerHostSummaryGivesEachHostItsOwnFigures()
        AddHost("Gamma", "127.0.0.3")
        Dim fnRows As Func(Of String()) = Function() _frmMain.lstHosts.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
        logsDB.LoadLogData(_frmMain.lstHosts, 3, False, _frmMain.chtGraph)
        Dim strSummary As String() = fnRows()

        ' The per-host loader must give the first two hosts the same figures as the summary above.
        ' Gamma has no logs, so only its description and address are filled and its other columns
        ' are empty.
        logsDB.LoadLogDataIntoListView2(_frmMain.lstHosts, logsDB.GetSQLFilterString(3, SUTMDatabase.sqlFilterType.filterDUPE), _frmMain.chtGraph, False, displayErrorMessage:=False)

        Assert.Equal(strSummary.Take(2), fnRows().Take(2))
        Assert.Equal("Gamma|127.0.0.3|||||||", fnRows()(2))
    End Sub

    <Fact>
    Public Sub GetFileExtTakesTheExtensionOfTheFileNameOnly()
        ' Only a dot in the last path segment counts. The dot in the folder name "my.pictures"
        ' gives no extension.
        Assert.Equal({"jpg", "", ""}, {"/tmp/graph.jpg", "/tmp/graph", "/tmp/my.pictures/graph"}.Select(AddressOf _frmMain.GetFileExt).ToArray())
    End Sub

    <Fact>
    Public Sub DeletingLogsThenAHostAsksAndRemovesTheirRows()
        Dim frmShown As frmMain = LoadedMain()
        SelectHost(frmShown, 1)
        ' The one confirmation is answered with "Yes". Beta's logs are deleted, Alpha's four logs
        ' stay, and Beta's row keeps only its name and address.
        AnswerDialogs(1)
        frmShown.mnuHostsContextDeleteLogs.PerformClick()

        Assert.Equal({_lngAlpha, _lngAlpha, _lngAlpha, _lngAlpha}, Query("SELECT logHstID FROM tblLogs").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))).ToArray())
        Assert.Equal({"Beta", "127.0.0.2"}, frmShown.lstHosts.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray())

        SelectHost(frmShown, 0)
        AnswerDialogs(1)
        ' Deleting Alpha removes its host row and its four logs, and the list is reloaded to show
        ' Beta alone.
        frmShown.mnuHostsContextDelete.PerformClick()

        Assert.Equal({_lngBeta}, Query("SELECT hstID FROM tblHosts").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))).ToArray())
        Assert.Equal(0, Query("SELECT logID FROM tblLogs").Rows.Count)
        Assert.Equal({"Beta"}, HostNames(frmShown))
    End Sub

    <Fact>
    Public Sub DeletingAllHostsAsksAndEmptiesHostsAndLogs()
        Dim frmShown As frmMain = LoadedMain()
        Assert.Equal({"Alpha", "Beta"}, HostNames(frmShown))
        AnswerDialogs(2)
        frmShown.mnuHostsContextDeleteAll.PerformClick()

        Assert.Equal(0, Query("SELECT hstID FROM tblHosts").Rows.Count)
        Assert.Equal(0, Query("SELECT logID FROM tblLogs").Rows.Count)
        Assert.Empty(HostNames(frmShown))
    End Sub

    <Fact>
    Public Sub HostMenuCopiesAndFiltersTheSelectedAddress()
        logsDB.LoadLogData(_frmMain.lstHosts, 3, False, _frmMain.chtGraph)
        ' Seeding the clipboard keeps leftover text from an earlier copy from passing the assert.
        Clipboard.SetText("nothing copied")
        SelectHost(_frmMain, 1)
        _frmMain.mnuHostsContextCopyIP.PerformClick()
        _frmMain.mnuHostsFilterIP.PerformClick()
        Assert.Equal("127.0.0.2", Clipboard.GetText())

        SelectHost(_frmMain, 0)
        _frmMain.mnuHostsFilterIP.PerformClick()
        _frmMain.mnuHostsFilterExIP.PerformClick()
        ' Each filter click appends the selected address to the box, comma-separated, in the order
        ' the clicks were made.
        Assert.Equal("127.0.0.2,127.0.0.1", _frmMain.txtGraphIPFilter.Text)
        Assert.Equal("127.0.0.1", _frmMain.txtGraphExcludeIPFilter.Text)
    End Sub

    <Fact>
    Public Sub SavedGraphIsAJpegOfTheChart()
        PlottedSeries(3)
        ' A unique name keeps this file apart from any other run, and the Finally block deletes
        ' it.
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "sonar-graph-" & Guid.NewGuid().ToString("N") & ".jpg")
        Try
            ' The file name is typed into the save dialog, which is then answered with "Save".
            AnswerDialogs(2, strFile)
            _frmMain.mnuGraphSave.PerformClick()

            ' FF D8 is the JPEG start-of-image marker. The image must also have the chart's size.
            Assert.Equal(New Byte() {&HFF, &HD8}, IO.File.ReadAllBytes(strFile).Take(2).ToArray())
            Using imgSaved As Image = Image.FromFile(strFile)
                Assert.Equal(_frmMain.chtGraph.Size, imgSaved.Size)
            End Using
        Finally
            IO.File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub DashboardTakesTheEventsOrTheGraph()
        _frmMain.PanelSwitchEventsToDashboard()
        ' The two switches swap where the event list and the graph sit, and the tab button's
        ' caption names the view that is now off the dashboard.
        Assert.Same(_frmMain.pnlSplit.Panel2, _frmMain.lstEvents.Parent)
        Assert.True(_frmMain.pnlTab2.Contains(_frmMain.chtGraph))
        Assert.Equal("Graph", _frmMain.butTab2.Text)

        _frmMain.PanelSwitchGraphToDashboard()
        Assert.Same(_frmMain.pnlTab2, _frmMain.lstEvents.Parent)
        Assert.True(_frmMain.pnlSplit.Panel2.Contains(_frmMain.chtGraph))
        Assert.Equal("Events", _frmMain.butTab2.Text)
    End Sub

    <Fact>
    Public Sub TypedYAxisMaximumIsTheStoredOne()
        ' The window is marked as loaded so that text typed into the box is stored in the
        ' settings. The Finally block resets the stored maximum to 0 for later tests.
        _frmMain.bolFormIsLoaded = True
        Try
            ' Typed one character at a time and left by Tab, which commits nothing under Mono.
            For Each strTyped In {"6", "60", "600"}
                _frmMain.numAxisYMax.Text = strTyped
            Next

            Assert.Equal(600, Settings.AxisYMax)
        Finally
            Settings.AxisYMax = 0
        End Try
    End Sub

End Class
