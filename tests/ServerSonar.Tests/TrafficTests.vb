Imports System.Threading

''' <summary>
''' The main window's NIC monitor, reading the loopback interface while the test sends traffic over it.
''' </summary>
Public Class TrafficTests

    <Fact>
    Public Sub SustainedDownloadOverTheThresholdLogsOneEvent()
        NewDatabase()
        Dim frmMain As New frmMain()
        Dim objSaved As Dictionary(Of String, Object) = {"NIC", "NICScale", "NICDLEvent", "NICDLEventThresh", "NICULEvent", "NICULEventThresh", "NICColourGrade", "NICMonitor"}.ToDictionary(Function(n) n, Function(n) Settings(n))
        Dim udpSink As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Loopback, 0))
        Dim bolSending As Boolean = True
        ' About 6 MB/s (some 45 MBits/s) over lo, far above the threshold of 1 MBit/s, until the test ends.
        Dim thdTraffic As New Thread(
            Sub()
                Using udpSend As New Net.Sockets.UdpClient()
                    Dim bytBlock(59999) As Byte
                    Do While bolSending
                        udpSend.Send(bytBlock, bytBlock.Length, CType(udpSink.Client.LocalEndPoint, Net.IPEndPoint))
                        Thread.Sleep(10)
                    Loop
                End Using
            End Sub)
        thdTraffic.Start()
        Dim ctxTest As SynchronizationContext = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Settings.NIC = "lo"
        Settings.NICScale = 0
        Settings.NICDLEvent = True
        Settings.NICDLEventThresh = 1
        ' The same traffic is the upload, far under its threshold.
        Settings.NICULEvent = True
        Settings.NICULEventThresh = 1000
        Settings.NICColourGrade = True
        Settings.NICMonitor = True
        ' As under a debugger, where a worker that touches the shown window's status bar throws.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Dim intReadings As Integer = 0
            AddHandler frmMain.bgwNICMonitor.ProgressChanged, Sub(s, e) If e.ProgressPercentage = 0 Then intReadings += 1
            ' As at start-up, the window's load connects the database and starts the monitor.
            logsDB.DisconnectFromDatabase(False)
            frmMain.Show()
            PumpUntil(Function() intReadings >= 5)
            frmMain.bgwNICMonitor.CancelAsync()
            PumpUntil(Function() Not frmMain.bgwNICMonitor.IsBusy)

            Assert.Equal(1, Query("SELECT evtID FROM tblEvents WHERE evtDetail LIKE 'NIC download = % MBits'").Rows.Count)
            ' Each reading leaves the labels graded: red over the threshold, the grade of the reading under it.
            Assert.Equal(ColourGrading.colRed, frmMain.stsBarDown.ForeColor)
            Assert.Equal(logsDB.GetNICColour(CInt(bytesUL), Settings.NICULEventThresh), frmMain.stsBarUp.ForeColor)
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
            frmMain.Close()
            bolSending = False
            thdTraffic.Join()
            udpSink.Close()
            SynchronizationContext.SetSynchronizationContext(ctxTest)
            For Each kvpSaved As KeyValuePair(Of String, Object) In objSaved
                Settings(kvpSaved.Key) = kvpSaved.Value
            Next
        End Try
    End Sub

End Class
