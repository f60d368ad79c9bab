Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' The latency graph and the host list, drawn from stored logs by the program's own queries.
''' </summary>
Public Class GraphTests

    Private ReadOnly _frmMain As New frmMain()
    Private ReadOnly _lngAlpha As Long
    Private ReadOnly _lngBeta As Long

    Public Sub New()
        ColourGrading.colourScalePrepColours()
        NewDatabase()
        _lngAlpha = AddHost("Alpha", "127.0.0.1")
        _lngBeta = AddHost("Beta", "127.0.0.2")
        For intMinute As Integer = 3 To 1 Step -1
            AddLog(_lngAlpha, Now.AddMinutes(-intMinute), intMinute * 10, True)
        Next
        AddLog(_lngAlpha, Now.AddMinutes(-20), 50, True)
        AddLog(_lngBeta, Now.AddMinutes(-2), 8, True)
        AddLog(_lngBeta, Now.AddMinutes(-1), 9, True)
        AddLog(_lngBeta, Now.AddMinutes(-1), Settings.PingTimeOut, False)
    End Sub

    Private Function PlottedSeries(intView As Integer, Optional strIPFilter As String = "", Optional strIPExclude As String = "") As String()
        logsDB.PlotChart(_frmMain.chtGraph, intView, False, strIPFilter, strIPExclude)
        Return _frmMain.chtGraph.Series.Cast(Of Series).Select(Function(s) s.Name & "=" & s.Points.Count).ToArray()
    End Function

    <Fact>
    Public Sub GraphHasOneSeriesPerHostAndTheTimeouts()
        Assert.Equal({"Alpha=4", "Beta=2", "Timeout=1"}, PlottedSeries(3))
    End Sub

    <Fact>
    Public Sub ViewAndAddressFiltersLimitTheSeries()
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
        Assert.Equal({"Beta", "127.0.0.2", "1,000", "8", "9", "8.5", "1", "33.3%"}, itmBeta.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(8).Select(Function(s) s.Text).ToArray())
        Assert.Equal(_lngAlpha, CLng(_frmMain.lstHosts.Items(0).Tag))
    End Sub

End Class
