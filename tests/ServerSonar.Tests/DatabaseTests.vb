''' <summary>
''' Tests the SQLite layer behind logsDB and the windows that change it. Each test starts with
''' NewDatabase, which returns the path of a fresh database file, builds rows with AddHost, AddLog
''' and logsDB.AddEvent, and reads the outcome back with Query. Menu items and buttons of frmMain
''' and frmSettings are pressed through PerformClick, each after an AnswerDialogs call. Cases cover
''' table creation, migration with a backup, adding and removing events, the clear buttons, schema
''' helpers and compacting.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub NewDatabaseGetsItsTablesAndKeepsAHost()
        Dim strFile As String = NewDatabase()

        Assert.True(IO.File.Exists(strFile))
        ' sqlite_master lists the schema; sorted by name, exactly these three tables are expected.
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

        ' Migration writes a copy named with Migration Backup into the database's folder before
        ' emptying logs and events; Single requires exactly one such file.
        CopyHostsOverToNewDB()

        Dim strBackup As String = IO.Directory.GetFiles(IO.Path.GetDirectoryName(strFile), "*Migration Backup*.db").Single()
        ' The backup holds what was written just before it, still in the live database's log.
        Dim dbBackup As New SUTMDatabase With {.DatabasePath = strBackup}
        Assert.True(dbBackup.ConnectToDatabase())
        Dim dtsBackup As New DataSet
        Assert.True(dbBackup.OpenRecordSet(dtsBackup, "SELECT logID FROM tblLogs", "logs", False))
        Assert.True(dbBackup.OpenRecordSet(dtsBackup, "SELECT evtID FROM tblEvents", "events", False))
        Assert.Equal(1, dtsBackup.Tables("logs").Rows.Count)
        Assert.Equal(1, dtsBackup.Tables("events").Rows.Count)
        dbBackup.DisconnectFromDatabase()
        IO.File.Delete(strBackup)
        Assert.Equal(1, Query("SELECT * FROM tblHosts").Rows.Count)
        Assert.Equal(0, Query("SELECT * FROM tblLogs").Rows.Count)
        Assert.Equal(0, Query("SELECT * FROM tblEvents").Rows.Count)
    End Sub

    <Fact>
    Public Sub CustomEventIsAddedAndEventsAreRemovedOneThenAll()
        NewDatabase()
        logsDB.AddEvent(Now.AddMinutes(-2), "Started")
        Dim frmMain As New frmMain()
        ' Both sides go through SQLDateTime, so the stored time and the typed one compare in the
        ' same text form.
        Dim strTime As String = SQLDateTime(Now.AddMinutes(-1))
        Dim fnEvents As Func(Of String()) = Function() Query("SELECT evtTimeDate, evtDetail FROM tblEvents ORDER BY evtID").Rows.Cast(Of DataRow).Select(Function(r) SQLDateTime(CDate(r(0))) & " " & CStr(r(1))).ToArray()

        AnswerDialogs(2, strTime, "Router rebooted")
        frmMain.mnuToolbarEventAdd.PerformClick()
        Assert.Equal(2, fnEvents().Length)
        Assert.Equal(strTime & " Router rebooted", fnEvents()(1))

        ' Under Mono a list keeps a selection only once its window exists, as it does on screen.
        Assert.NotEqual(IntPtr.Zero, frmMain.lstEvents.Handle)
        frmMain.lstEvents.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = "Started").Selected = True
        AnswerDialogs(1)
        frmMain.mnuEventsContextRemove.PerformClick()
        Assert.Equal({strTime & " Router rebooted"}, fnEvents())

        AnswerDialogs(2)
        frmMain.mnuEventsContextRemoveAll.PerformClick()
        Assert.Empty(fnEvents())
    End Sub

    <Fact>
    Public Sub SettingsClearButtonsEmptyTheirTables()
        NewDatabase()
        Dim lngHost As Long = AddHost("Loopback", "127.0.0.1")
        Dim frmOptions As New frmSettings()
        frmOptions.Show()
        ' Button.PerformClick does nothing unless the button can be selected, which needs the form
        ' shown and the button's tab page in front.
        frmOptions.TabControl1.SelectedTab = frmOptions.TabControl1.TabPages.Cast(Of TabPage).Single(Function(p) p.Contains(frmOptions.butClearLogs))

        ' Before each button a log and an event are added; then the hosts, logs and events left.
        For Each tplCase In {(frmOptions.butClearLogs, {1, 0, 1}), (frmOptions.butClearEvents, {1, 1, 0}),
                             (frmOptions.butClearDatabase, {1, 0, 0}), (frmOptions.butClearHosts, {0, 0, 1})}
            ' butClearHosts comes last because it deletes lngHost, which each round's AddLog
            ' writes for.
            AddLog(lngHost, Now, 5, True)
            logsDB.AddEvent(Now, "Checked")
            AnswerDialogs(2)
            tplCase.Item1.PerformClick()
            ' Worked counts: clearing logs keeps the event (1,0,1); the next round adds a log and
            ' a second event, and clearing events leaves (1,1,0); the database button then clears
            ' a second log and an event to (1,0,0); last, clearing hosts also takes the host's
            ' log.
            Assert.Equal(tplCase.Item2, {"tblHosts", "tblLogs", "tblEvents"}.Select(Function(t) Query("SELECT * FROM " & t).Rows.Count).ToArray())
        Next
        frmOptions.Close()
    End Sub

    <Fact>
    Public Sub TableAndFieldHelpersChangeTheSchemaAndListsLoad()
        NewDatabase()
        AddHost("Loopback", "127.0.0.1")

        Assert.True(logsDB.AddTable("tblNotes", False))
        Assert.True(logsDB.AddField("tblNotes", "ntsCount", "TEXT", False, False))
        Assert.True(logsDB.ExecuteSQL("INSERT INTO tblNotes (ntsCount) VALUES ('42')"))
        Assert.True(logsDB.EditFieldDataType("tblNotes", "ntsCount", "INTEGER", False))
        ' typeof gives integer only if the stored '42' was converted when the column changed type:
        ' SQLite keeps text as text under TEXT affinity and turns numeric text into an integer
        ' under INTEGER affinity.
        Assert.Equal("integer", CStr(Query("SELECT typeof(ntsCount) FROM tblNotes").Rows(0)(0)))
        Assert.Equal(42L, CLng(Query("SELECT ntsCount FROM tblNotes").Rows(0)(0)))

        Dim cboHosts As New ComboBox()
        Assert.True(logsDB.LoadDataIntoList(cboHosts, "SELECT hstHostName FROM tblHosts", False))
        Assert.Equal({"127.0.0.1"}, cboHosts.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
    End Sub

    <Fact>
    Public Sub CompactShrinksTheFileAfterTheLogsAreCleared()
        Dim strFile As String = NewDatabase()
        Dim lngHost As Long = AddHost("Loopback", "127.0.0.1")
        ' A recursive CTE writes 50000 log rows and all are deleted; SQLite keeps the freed pages
        ' in the file, so its size stays large until a VACUUM.
        Assert.True(logsDB.ExecuteSQL("WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 50000) INSERT INTO tblLogs (logHstID, logTimeDate, logLatency, logSuccess) SELECT " & lngHost & ", '2024-01-01 00:00:00', i, 1 FROM n"))
        Assert.True(logsDB.ExecuteSQL("DELETE FROM tblLogs"))
        Dim lngBefore As Long = New IO.FileInfo(strFile).Length
        Dim frmOptions As New frmSettings()
        frmOptions.Show()
        frmOptions.TabControl1.SelectedTab = frmOptions.TabControl1.TabPages.Cast(Of TabPage).Single(Function(p) p.Contains(frmOptions.butCompact))

        AnswerDialogs(1)
        frmOptions.butCompact.PerformClick()

        Dim lngAfter As Long = New IO.FileInfo(strFile).Length
        ' Compacting must bring the file under a tenth of its earlier size.
        Assert.True(lngAfter < lngBefore * 0.1, lngBefore & " -> " & lngAfter)
        Assert.Equal("Current database size: " & logsDB.convertBytes(CStr(lngAfter)), frmOptions.lblDBSize.Text)
        ' While a check's transaction is open VACUUM cannot run, and the compact says it failed.
        Assert.True(logsDB.ExecuteSQL("BEGIN TRANSACTION"))
        Assert.False(logsDB.CompactDatabase(False))
        Assert.True(logsDB.ExecuteSQL("COMMIT TRANSACTION"))
        Assert.True(logsDB.CompactDatabase(False))
        frmOptions.Close()
        logsDB.DisconnectFromDatabase(False)
        IO.File.Delete(strFile)
    End Sub

End Class
