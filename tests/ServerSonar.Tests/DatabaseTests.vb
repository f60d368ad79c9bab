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

End Class
