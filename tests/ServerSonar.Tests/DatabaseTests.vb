Public Class DatabaseTests

    <Fact>
    Public Sub NewDatabaseGetsItsTablesAndKeepsAHost()
        Dim strFile As String = NewDatabase()

        Assert.True(IO.File.Exists(strFile))
        Dim tblNames As DataTable = Query("SELECT name FROM sqlite_master WHERE type='table' ORDER BY name")
        Assert.Equal({"tblEvents", "tblHosts", "tblLogs"}, tblNames.Rows.Cast(Of DataRow).Select(Function(r) r("name").ToString()).ToArray())

        Dim lngID As Long = AddHost("Loopback", "127.0.0.1")
        Assert.Equal("127.0.0.1", logsDB.GetRecordStringFromID("tblHosts", "hstID", lngID, "hstHostName", False))
    End Sub

    <Fact>
    Public Sub MigrationBacksUpThenKeepsOnlyTheHosts()
        Dim strFile As String = NewDatabase()
        Dim lngID As Long = AddHost("Loopback", "127.0.0.1")
        AddLog(lngID, Now, 5, True)
        logsDB.AddEvent(Now, "Started")

        CopyHostsOverToNewDB()

        Dim strBackup As String = IO.Directory.GetFiles(IO.Path.GetDirectoryName(strFile), "*Migration Backup*.db").Single()
        Assert.True(New IO.FileInfo(strBackup).LastWriteTime >= Now.AddMinutes(-1))
        IO.File.Delete(strBackup)
        Assert.Equal(1, Query("SELECT * FROM tblHosts").Rows.Count)
        Assert.Equal(0, Query("SELECT * FROM tblLogs").Rows.Count)
        Assert.Equal(0, Query("SELECT * FROM tblEvents").Rows.Count)
    End Sub

End Class
