<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test works on a new database file, connected the way the program connects at start.
''' </summary>
Friend Module TestDatabase

    Friend ReadOnly Property Settings As ServerSonar.My.MySettings
        Get
            Return ServerSonar.My.MySettings.Default
        End Get
    End Property

    Friend Function NewDatabase() As String
        logsDB.DisconnectFromDatabase(False)
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "sonar-" & Guid.NewGuid().ToString("N") & ".db")
        Settings.Database = strFile
        Assert.True(appConnectToDatabase())
        Return strFile
    End Function

    Friend Function AddHost(strDescription As String, strHostName As String, Optional bolEnabled As Boolean = True) As Long
        Assert.True(logsDB.ExecuteSQL("INSERT INTO tblHosts (hstDescription, hstHostName, hstEnabled) VALUES ('" & strDescription & "', '" & strHostName & "', " & If(bolEnabled, 1, 0) & ")"))
        Return logsDB.GetLastHostID()
    End Function

    Friend Sub AddLog(lngHostID As Long, dteTime As Date, intLatency As Integer, bolSuccess As Boolean)
        Assert.True(logsDB.ExecuteSQL("INSERT INTO tblLogs (logHstID, logTimeDate, logLatency, logSuccess) VALUES (" & lngHostID & ", '" & SQLDateTime(dteTime) & "', " & intLatency & ", " & If(bolSuccess, 1, 0) & ")"))
    End Sub

    ''' <summary>
    ''' Runs the message loop, as the program's UI thread does, until fnDone holds (30 s at most).
    ''' </summary>
    Friend Sub PumpUntil(fnDone As Func(Of Boolean))
        Dim stpWait As Stopwatch = Stopwatch.StartNew()
        Do Until fnDone() OrElse stpWait.Elapsed.TotalSeconds > 30
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(fnDone())
    End Sub

    Friend Function Query(strSQL As String) As DataTable
        Dim dtsData As New DataSet
        Assert.True(logsDB.OpenRecordSet(dtsData, strSQL, "theData", False))
        Return dtsData.Tables("theData")
    End Function

End Module
