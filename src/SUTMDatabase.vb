' Stores, summarises and charts timed reachability results for a list of hosts in a SQLite file,
' on top of the AccessDatabase base class. GetSQLFilterString turns a view index (0 to 15) into a
' time-window predicate. PlotChart, LoadLogData and LoadEventLogData all build their SQL from that
' predicate, so every view shows the same period. LoadLogData passes the predicate to
' LoadLogDataIntoListView, which fills the per-host summary list and then calls PlotChart.
' Maintenance routines thin out repeated log rows, delete hosts, logs or events, and create the
' file and schema. The host description doubles as the chart series name, and two shared names
' mark the timeout and event series.
Option Explicit On
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.SQLite

Partial Public Class SUTMDatabase
    Inherits AccessDatabase

    ''' <summary>
    ''' Chooses the timestamp column and prefix that GetSQLFilterString uses. filterWHERE and
    ''' filterEVENT start with "WHERE " and use the tblLogs and tblEvents timestamps. filterDUPE
    ''' starts with a space and qualifies logTimeDate with the alias Dupe1, so callers can rename
    ''' the alias with Replace and wrap the predicate in their own WHERE or AND.
    ''' </summary>
    Public Enum sqlFilterType
        filterWHERE
        filterDUPE
        filterEVENT
    End Enum

    ''' <summary>
    ''' Stored as an integer in evtType by AddEvent: TypeInfo is 0, TypeWarn is 1 and TypeError is
    ''' 2, because the members take default enum values. LoadEventLogDataIntoListView maps these
    ''' same three values to image indexes 0, 1 and 2, so a new member shows no icon until that
    ''' Select Case gets a matching case.
    ''' </summary>
    Public Enum EventType
        TypeInfo
        TypeWarn
        TypeError
    End Enum

    'used for monitoring database file size
    Public intPrevSize As Integer = 0
    ''' <summary>
    ''' Holds the most recent logsDB.DatabaseFileSize reading. dbSizeTest copies it into intPrevSize
    ''' only when it differs, so unchanged sizes end the test early.
    ''' </summary>
    Public intCurSize As Integer = 0
    ''' <summary>
    ''' dbSizeTest subtracts this from the current file size before dividing by the number of log
    ''' rows. Example: 811008 bytes with 10000 rows gives (811008 - 73728) / 10000 = 73.728, which
    ''' is stored in an Integer as 74.
    ''' </summary>
    Public intInitialSize As Integer = 73728

    'used for chart series names for assigning marker styles
    Public Shared strTimeoutName As String = "Timeout"
    ''' <summary>
    ''' PlotChart's SQL writes these two strings into the hstDescription column for timeout and
    ''' event rows. DataBindCrossTable therefore creates series with exactly these names, and the
    ''' styling loops find them by comparing s.Name. A real host whose description equals either
    ''' string would be styled as that special series.
    ''' </summary>
    Public Shared strEventName As String = "Event"

    ''' <summary>
    ''' GetLastLogID, GetLastHostID and GetLastEventID differ only in the table and key column they
    ''' pass to GetLastPrimaryKeyValue. Each uses the same False third argument.
    ''' </summary>
    Function GetLastLogID() As Long
        GetLastLogID = GetLastPrimaryKeyValue("tblLogs", "logID", False)
    End Function

    ''' <summary>
    ''' hostAdd adds one to this value before inserting, to know which hstID to open in frmHost.
    ''' </summary>
    Function GetLastHostID() As Long
        GetLastHostID = GetLastPrimaryKeyValue("tblHosts", "hstID", False)
    End Function

    Function GetLastEventID() As Long
        GetLastEventID = GetLastPrimaryKeyValue("tblEvents", "evtID", False)
    End Function

    ''' <summary>
    ''' Builds a time-window predicate for a view index that follows the same 0 to 15 numbering as
    ''' the chart axis cases in PlotChart. Example: index 3 with filterWHERE gives "WHERE
    ''' (((logTimeDate) &gt;= datetime('Now', 'localtime', '-1 hour'))) ". Every non-empty result
    ''' ends in a space, so callers can append more SQL directly. Callers test for an empty result
    ''' to decide whether their own clause must begin with WHERE.
    ''' </summary>
    Function GetSQLFilterString(intViewType As Integer, sqlType As sqlFilterType) As String
        Dim strSQL As String
        Dim strPrefixSql As String = ""
        Dim strDate As String = ""

        ' The prefix and the column are set independently of the window below. An unknown sqlType
        ' would leave the prefix empty and the column blank, producing an unusable predicate for
        ' any valid view index.
        Select Case sqlType
            Case sqlFilterType.filterWHERE
                strPrefixSql = "WHERE "
                strDate = "[logTimeDate]"
            Case sqlFilterType.filterDUPE
                strPrefixSql = " "
                strDate = "[Dupe1].[logTimeDate]"
            Case sqlFilterType.filterEVENT
                strPrefixSql = "WHERE "
                strDate = "[evtTimeDate]"
        End Select

        ' Indexes 0 to 4 compare against datetime(), which includes the current time of day.
        ' Indexes 6 to 15 compare against date(), which has no time part, so the window starts at
        ' the beginning of that day. For example, option 6 chosen at 3 pm reaches back to the
        ' start of yesterday, not to 3 pm yesterday.
        Select Case intViewType
            Case 0 'last 5 minutes
                strSQL = strPrefixSql & "((" & strDate & ") >= datetime('Now', 'localtime', '-5 minute')) "
            Case 1 'last 15 minutes
                strSQL = strPrefixSql & "((" & strDate & ") >= datetime('Now', 'localtime', '-15 minute')) "
            Case 2 'last 30 minutes
                strSQL = strPrefixSql & "(((" & strDate & ") >= datetime('Now', 'localtime', '-30 minute'))) "
            Case 3 'last 1 hour
                strSQL = strPrefixSql & "(((" & strDate & ") >= datetime('Now', 'localtime', '-1 hour'))) "
            Case 4 'last 2 hours
                strSQL = strPrefixSql & "(((" & strDate & ") >= datetime('Now', 'localtime', '-2 hour'))) "
            ' Only this case applies date() to the stored value as well. It therefore keeps just
            ' the rows whose calendar day equals today's local day, while case 6 also includes all
            ' of yesterday.
            Case 5 'Today
                strSQL = strPrefixSql & "(((date(" & strDate & ")) = date('Now', 'localtime'))) "
            Case 6 'Last 1 Day
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-1 day'))) "
            Case 7 'Last 2 Days
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-2 day'))) "
            Case 8 'Last 3 Days
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-3 day'))) "
            Case 9 'Last 5 Days
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-5 day'))) "
            Case 10 'Last 7 Days
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-7 day'))) "
            Case 11 'Last 14 Days
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-14 day'))) "
            Case 12 'Last 1 Month
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-1 month'))) "
            Case 13 'Last 2 Months
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-2 month'))) "
            Case 14 'Last 3 Months
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-3 month'))) "
            Case 15 'Last 1 Year
                strSQL = strPrefixSql & "(((" & strDate & ") >= Date('Now', 'localtime', '-1 year'))) "
            ' Any index outside 0 to 15 means no time restriction. Callers then fall back to their
            ' WHERE-prefixed fragments, or to no filter at all.
            Case Else
                strSQL = ""
        End Select
        Return strSQL
    End Function

    ''' <summary>
    ''' Thins each host's log history. Rows are walked in time order, and a row is deleted when its
    ''' latency, success flag and calendar day all match the last row that was kept. As a result
    ''' only the first row of each change survives, plus at least one row per host per day.
    ''' Deletions for a host are written back by the data adapter before the next host is loaded.
    ''' The method reports how many rows were removed in total.
    ''' </summary>
    Public Sub cleanDatabaseRecords()

        Dim dtsLogs As New DataSet
        Dim dtsHosts As New DataSet
        Dim strSQL As String
        Dim bolFirst As Boolean
        Dim lngRecordTotal As Long = 0

        Dim lngTotal As Long
        Dim lngX As Long
        Dim lngY As Long

        ' Distance from the current row back to the last kept row. Delete only marks a DataRow, so
        ' indexes do not shift, but a deleted row's values can no longer be read through Item. The
        ' gap therefore grows past every deleted row. Example: latencies 20, 20, 20, 25. Row 1
        ' matches row 0 and is deleted (gap 2). Row 2 compares with row 0 and is deleted (gap 3).
        ' Row 3 compares with row 0, differs and is kept (gap 1).
        Dim lngGap As Long = 1

        Dim cmdUpdate As SQLiteCommand

        Dim adpMain As SQLiteDataAdapter
        Dim cmb As SQLiteCommandBuilder

        Try

            ' vbDefaultButton2 makes No the default answer, so pressing Enter cancels before
            ' anything is loaded or changed.
            If MsgBox("WARNING: This process will remove 'duplicate / unnecessary' records from the database. In addition, it can take some time with large amounts of data." & vbNewLine & vbNewLine & "Are you sure you wish to proceed?", vbYesNo + vbQuestion + vbDefaultButton2, "Proceed?") = vbNo Then
                Exit Sub
            End If

            ' The progress bar and host label are shown here, and the Finally block hides them on
            ' every exit path, including errors.
            frmSettings.pgrClean.Visible = True
            frmSettings.lblHost.Visible = True

            strSQL = "SELECT * FROM tblHosts;"
            OpenRecordSet(dtsHosts, strSQL, "theData", True)

            For lngY = 0 To dtsHosts.Tables(0).Rows.Count - 1
                frmSettings.lblHost.Text = "Host " & lngY + 1 & " of " & dtsHosts.Tables(0).Rows.Count
                frmSettings.lblHost.Refresh()

                'get a full list of logs for the selected host
                strSQL = "SELECT tblLogs.*, logTimeDate, logID " &
                        "FROM (tblLogs) " &
                        "WHERE logHstID=" & dtsHosts.Tables(0).Rows(lngY).Item("hstID") & " " &
                        "ORDER BY logTimeDate, tblLogs.logID;"

                ' Ordering by logTimeDate and then logID fixes the sequence that the comparison
                ' loop walks. Rows with equal timestamps are compared in insertion-key order. The
                ' host ID is taken from the loaded host row and concatenated directly into the
                ' SQL.
                cmdUpdate = New SQLiteCommand(strSQL, dbCon)
                adpMain = New SQLiteDataAdapter
                adpMain.SelectCommand = cmdUpdate
                ' The command builder derives a DELETE statement from this single-table SELECT,
                ' which is what lets adpMain.Update remove the rows marked below. The SELECT
                ' includes the key logID, which the builder needs.
                cmb = New SQLiteCommandBuilder(adpMain)
                ' dtsLogs is reused for every host. Because its rows are cleared after each
                ' Update, Tables(0) holds only the current host's logs, starting again at index 0.
                adpMain.Fill(dtsLogs, "tblLogs")

                ' Loop through logs and mark duplicate rows for deletion
                lngTotal = dtsLogs.Tables(0).Rows.Count - 1
                ' Starts at 1 because row 0 is always kept as the first comparison base. With zero
                ' rows lngTotal is -1, and with one row it is 0, so the loop body never runs and
                ' the progress division is never reached.
                For lngX = 1 To lngTotal
                    bolFirst = False

                    'Cannot change this as we need its at this value for about three steps
                    'Any variations from this value would count as a HIT
                    If dtsLogs.Tables(0).Rows(lngX).Item("logLatency") <> dtsLogs.Tables(0).Rows(lngX - lngGap).Item("logLatency") Then
                        bolFirst = True
                    End If

                    'Cannot change this as we need its at this value for about three steps
                    'Any variations from this value would count as a SKIP
                    If dtsLogs.Tables(0).Rows(lngX).Item("logSuccess") <> dtsLogs.Tables(0).Rows(lngX - lngGap).Item("logSuccess") Then
                        bolFirst = True
                    End If

                    'Change this to the resolution you want to show (days by default, but you can make it hours, minutes, etc)
                    'Any variations from this value would also count as a HIT
                    If Format(dtsLogs.Tables(0).Rows(lngX).Item("logTimeDate"), "yyyy-MM-dd") <> Format(dtsLogs.Tables(0).Rows(lngX - lngGap).Item("logTimeDate"), "yyyy-MM-dd") Then
                        bolFirst = True
                    End If

                    ' Gives a whole-number percentage for the progress bar. Example: row 50 of a
                    ' last index of 200 gives 50 / 200 * 100 = 25.
                    frmSettings.pgrClean.Value = lngX / lngTotal * 100
                    frmSettings.pgrClean.Refresh()

                    ' bolFirst stays False only when all three checks matched the kept row.
                    If bolFirst = False Then
                        dtsLogs.Tables(0).Rows(lngX).Delete()
                        lngRecordTotal = lngRecordTotal + 1
                        ' Counts every marked row across all hosts. The total is shown at the end,
                        ' although the rows are only removed from the file when Update runs for
                        ' that host.
                        lngGap = lngGap + 1

                    Else
                        lngGap = 1 ' Reset the gap
                    End If

                Next

                ' Without this reset, the next host's row 1 would look back by the gap left over
                ' from the previous host's trailing deletions, which can reach before row 0.
                lngGap = 1 ' Reset the gap jump between the hosts


                ' Sends this host's marked deletions before the rows are cleared. If Update
                ' throws, control jumps to the Catch block: hosts already processed stay cleaned,
                ' and the current one is left unchanged.
                adpMain.Update(dtsLogs, "tblLogs")
                dtsLogs.Clear()
                cmb.Dispose()
                adpMain.Dispose()
                cmdUpdate.Dispose()

            Next

            dtsHosts.Dispose()
            dtsLogs.Dispose()

            ' Only reached when every host finished without an exception. The count includes rows
            ' from all hosts.
            MsgBox("Clean completed successfully! " & lngRecordTotal & " records removed.", vbInformation + vbOKOnly)

        Catch ex As Exception
            MsgBox("Error cleaning records: " & ex.ToString, vbExclamation + vbOKOnly)
        Finally
            ' Runs after both success and failure, so the progress controls never stay visible
            ' after the method returns.
            frmSettings.pgrClean.Visible = False
            frmSettings.lblHost.Visible = False

            dtsHosts = Nothing
            dtsLogs = Nothing

            ' A host whose clean failed part-way still has its builder, adapter and command open
            cmb?.Dispose()
            adpMain?.Dispose()
            cmdUpdate?.Dispose()
            cmb = Nothing
            adpMain = Nothing
            cmdUpdate = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Flips the hstEnabled column of one host. The current value is read through
    ''' GetRecordBooleanFromID, and the host ID is concatenated directly into the UPDATE statement.
    ''' </summary>
    Sub ToggleState(lngHostID As Long)
        Try
            Dim strSQL As String
            Dim intNewVal As Integer

            ' -1 is VB's numeric True, so a true value is written back as 0. Any other value
            ' becomes 1, so the stored form of "enabled" after a toggle is 1, not -1.
            intNewVal = GetRecordBooleanFromID("tblHosts", "hstID", lngHostID, "hstEnabled", False)
            Select Case intNewVal
                Case -1 'if it is true, make it false
                    intNewVal = 0
                Case Else 'else, not true, so make it true
                    intNewVal = 1
            End Select

            strSQL = "UPDATE tblHosts SET hstEnabled = " & intNewVal & " WHERE (((hstID)=" & lngHostID & "))"
            ExecuteSQL(strSQL, False)

        Catch ex As Exception
            MsgBox("Error toggling state: " & ex.Message, vbOKOnly + vbExclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Looks for an exact hstHostName match. Any exception is swallowed and leaves the result
    ''' False, so a failed query reads the same as "host not present".
    ''' </summary>
    Function DoesHostExistInDatabase(strHostName As String) As Boolean
        Dim strSQL As String
        Dim adoData As New DataSet
        DoesHostExistInDatabase = False
        Try
            ' Doubling single quotes keeps a name such as a'b inside the literal, which becomes
            ' 'a''b'.
            strSQL = "SELECT * FROM tblHosts WHERE hstHostName='" & Replace(strHostName, "'", "''") & "';"
            OpenRecordSet(adoData, strSQL, False, True)
            If adoData.Tables(0).Rows.Count > 0 Then
                adoData.Dispose()
                DoesHostExistInDatabase = True
            End If
        Catch ex As Exception
        Finally
            adoData = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts a placeholder host ('Unknown', an empty host name, disabled) and opens frmHost on it
    ''' through gblSQL. It also marks the form as adding a record and ticks Active. SQLite gives a
    ''' new INTEGER PRIMARY KEY row the current maximum key plus one when no key is supplied, which
    ''' is the value lngNewID predicts.
    ''' </summary>
    Sub hostAdd()
        Try
            Dim lngNewID As Long
            Dim strSQL As String

            'get the last id and add a record

            lngNewID = GetLastHostID() + 1
            ' hstEnabled is stored as 0 here even though the form's Active box is ticked below.
            ' The enabled state in the table therefore depends on what frmHost saves.
            strSQL = "INSERT INTO tblHosts ( hstDescription, hstHostName, hstEnabled ) " & _
                     "VALUES ( 'Unknown', '', 0 ) ;"
            ExecuteSQL(strSQL, True)

            'now load it for editing

            gblSQL = "SELECT * FROM tblHosts WHERE hstID=" & lngNewID & ";"
            frmHost.Show()
            frmHost.Focus()
            frmHost.addRecord = True
            frmHost.lblTitle.Text = frmHost.lblTitle.Text & " (Add New Record)"

            frmHost.chkActive.Checked = True

        Catch ex As Exception
            MsgBox("Error adding host: " & ex.Message, vbOKOnly + vbExclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every log row and then every host row, after a confirmation whose default answer is
    ''' No. Both statements go through the logsDB object rather than this instance's ExecuteSQL.
    ''' frmMain.LoadData(False) then refreshes the views.
    ''' </summary>
    Sub HostsDeleteAll()
        Try
            If MsgBox("This will remove all hosts (and their subsequent logs) from the database." & vbNewLine & vbNewLine & "Are you sure you want to do this?", vbYesNo + vbQuestion + vbDefaultButton2, "Are you sure?") = vbYes Then
                ' Logs are removed first. If the second statement fails, no log rows are left
                ' pointing at hosts, and the Catch block reports the error.
                logsDB.ExecuteSQL("DELETE FROM tblLogs", False)
                logsDB.ExecuteSQL("DELETE FROM tblHosts", False)

                frmMain.LoadData(False)
                MsgBox("All hosts and log data removed.", vbOKOnly + vbInformation)
            End If
        Catch ex As Exception
            MsgBox("Error clearing all hosts and log data: " & ex.Message, vbOKOnly + vbExclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every event row after a confirmation whose default answer is No, then reloads
    ''' frmMain so lists and charts no longer show events.
    ''' </summary>
    Sub eventsDeleteAll()
        Try
            If MsgBox("This will remove all events from the database." & vbNewLine & vbNewLine & "Are you sure you want to do this?", vbYesNo + vbQuestion + vbDefaultButton2, "Are you sure?") = vbYes Then
                logsDB.ExecuteSQL("DELETE FROM tblEvents", False)

                frmMain.LoadData(False)
                MsgBox("All event data removed.", vbOKOnly + vbInformation)
            End If
        Catch ex As Exception
            MsgBox("Error clearing all events: " & ex.Message, vbOKOnly + vbExclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one event by evtID after showing its detail text in the confirmation. The detail is
    ''' fetched before the Try, so an exception from GetRecordStringFromID is not handled by this
    ''' method's Catch block.
    ''' </summary>
    Sub eventDelete(theEventID As Long)
        Dim strSQL As String
        Dim strTitle As String
        strTitle = GetRecordStringFromID("tblEvents", "evtID", theEventID, "evtDetail", True)
        If MsgBox("Are you sure you want to delete the selected event '" & strTitle & "'?", vbYesNo + vbQuestion + vbDefaultButton2, "Are you sure?") = vbNo Then
            Exit Sub
        End If
        Try

            strSQL = "DELETE FROM tblEvents WHERE evtID=" & theEventID & ";"
            ExecuteSQL(strSQL, False)

            'reload
            frmMain.LoadData(False)

        Catch ex As Exception
            MsgBox("Error deleting event: " & ex.Message, vbOKOnly + vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Removes all log rows for one host but keeps the host row itself, so the host stays in the
    ''' list with empty statistics.
    ''' </summary>
    Sub hostDeleteLogs(theHostID As Long)
        Dim strSQL As String
        Dim strTitle As String
        strTitle = GetRecordStringFromID("tblHosts", "hstID", theHostID, "hstDescription", True)
        If MsgBox("Are you sure you want to delete all logs for the selected host '" & strTitle & "'?", vbYesNo + vbQuestion + vbDefaultButton2, "Are you sure?") = vbNo Then
            Exit Sub
        End If
        Try

            strSQL = "DELETE FROM tblLogs WHERE logHstID=" & theHostID & ";"
            ExecuteSQL(strSQL, False)

            'reload
            frmMain.LoadData(False)

        Catch ex As Exception
            MsgBox("Error deleting logs: " & ex.Message, vbOKOnly + vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one host and all of its logs after a confirmation naming the host's description. The
    ''' schema declares no foreign key, so the logs are removed explicitly.
    ''' </summary>
    Sub hostDelete(theHostID As Long)
        Dim strSQL As String
        Dim strTitle As String
        strTitle = GetRecordStringFromID("tblHosts", "hstID", theHostID, "hstDescription", True)
        If MsgBox("Are you sure you want to delete the selected host '" & strTitle & "'?", vbYesNo + vbQuestion + vbDefaultButton2, "Are you sure?") = vbNo Then
            Exit Sub
        End If
        Try

            'delete all associated logs with hostID
            strSQL = "DELETE FROM tblLogs WHERE logHstID=" & theHostID & ";"
            ' Logs are deleted before the host. If this statement throws, the host delete is
            ' skipped and the host stays in place.
            ExecuteSQL(strSQL, False)

            strSQL = "DELETE FROM tblHosts WHERE hstID=" & theHostID & ";"
            ExecuteSQL(strSQL, False)

            'reload
            frmMain.LoadData(False)

        Catch ex As Exception
            MsgBox("Error deleting host: " & ex.Message, vbOKOnly + vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Records one event row. The time goes through SQLDateTime, the detail goes through sqlString,
    ''' and the type is stored as the enum's integer. bolShowError is passed to ExecuteSQL, and any
    ''' exception that reaches this method is swallowed, so a failed insert never interrupts the
    ''' caller.
    ''' </summary>
    Sub AddEvent(dteTimeDate As Date, strDetail As String, Optional eventType As EventType = EventType.TypeInfo, Optional bolShowError As Boolean = False)
        Dim strSQL As String
        Try
            strSQL = "INSERT INTO tblEvents (evtTimeDate, evtDetail, evtType) " &
            "VALUES ( '" & SQLDateTime(dteTimeDate) & "', '" & sqlString(strDetail) & "', " & eventType & " );"
            ExecuteSQL(strSQL, bolShowError)
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds one SQL statement whose rows carry a series name (hstDescription), an X value
    ''' (logTimeDate), a Y value (logLatency), legend text (theAverage) and tooltip text (theTag).
    ''' It binds those rows to the chart, then styles each series, adds optional trend series and
    ''' sets the axis ranges. Any exception is swallowed, so a failed query leaves the chart as far
    ''' as it got.
    ''' </summary>
    Sub PlotChart(ByRef chtChart As Chart,
                  intViewType As Integer,
                  Optional bolDontShowTimeouts As Boolean = False,
                  Optional strIPFilter As String = "",
                  Optional strIPExcludeFilter As String = "")

        Dim strSQL As String
        Dim dtsData As New DataSet
        Dim strTimeoutSuccessSQL As String = ""
        Dim strTimeoutWhereSQL As String = ""
        Dim strTimeFilterSQL As String = ""
        Dim strIPFilterSQL As String = ""
        Dim strIPFilterWhere As String = ""
        Dim arrIPs() As String
        Dim strIPExcludeFilterSQL = ""
        Dim strIPExcludeFilterWhere = ""
        Dim arrIPsExclude() As String
        ' Read once, so the event series and its styling below use the same colour.
        Dim theEventColor As Color = My.Settings.GraphEventColour

        'get selected option
        Try
            ' Each filter is built twice: an "AND" form for when a WHERE already exists, and a
            ' "WHERE" form for when it starts the clause. The chaining below picks one form
            ' depending on whether anything came before.
            If bolDontShowTimeouts = True Then
                strTimeoutSuccessSQL = " AND ([logSuccess] <> 0) "
                strTimeoutWhereSQL = " WHERE ([logSuccess] <> 0) "
            End If

            ' Splits the comma list, trims each term, doubles its quotes and joins the terms with
            ' OR, so a host matching any one pattern is kept. Example: "web%, db1" gives " AND (
            ' ([hstHostName] LIKE 'web%') OR ([hstHostName] LIKE 'db1'))". Terms are LIKE
            ' patterns, so % and _ act as wildcards, and SQLite's LIKE ignores ASCII case.
            If strIPFilter <> "" Then
                arrIPs = Split(strIPFilter, ",")
                strIPFilterSQL = " AND ("
                strIPFilterWhere = " WHERE ("
                For intX = 0 To UBound(arrIPs)
                    If intX = 0 Then
                        strIPFilterSQL = strIPFilterSQL & " ([hstHostName] LIKE '" & Replace(Trim(arrIPs(intX)), "'", "''") & "')"
                        strIPFilterWhere = strIPFilterWhere & " ([hstHostName] LIKE '" & Replace(Trim(arrIPs(intX)), "'", "''") & "')"

                    Else
                        strIPFilterSQL = strIPFilterSQL & " OR ([hstHostName] LIKE '" & Replace(Trim(arrIPs(intX)), "'", "''") & "')"
                        strIPFilterWhere = strIPFilterWhere & " OR ([hstHostName] LIKE '" & Replace(Trim(arrIPs(intX)), "'", "''") & "')"
                    End If
                Next
                strIPFilterSQL = strIPFilterSQL & ")"
                strIPFilterWhere = strIPFilterWhere & ")"
            End If

            ' Excluded patterns are joined with AND, so a host is dropped if it matches any of
            ' them.
            If strIPExcludeFilter <> "" Then
                arrIPsExclude = Split(strIPExcludeFilter, ",")
                strIPExcludeFilterSQL = " AND ("
                strIPExcludeFilterWhere = " WHERE ("
                For intX = 0 To UBound(arrIPsExclude)
                    If intX = 0 Then
                        strIPExcludeFilterSQL = strIPExcludeFilterSQL & " ([hstHostName] NOT LIKE '" & Replace(Trim(arrIPsExclude(intX)), "'", "''") & "')"
                        strIPExcludeFilterWhere = strIPExcludeFilterWhere & " ([hstHostName] NOT LIKE '" & Replace(Trim(arrIPsExclude(intX)), "'", "''") & "')"

                    Else
                        strIPExcludeFilterSQL = strIPExcludeFilterSQL & " AND ([hstHostName] NOT LIKE '" & Replace(Trim(arrIPsExclude(intX)), "'", "''") & "')"
                        strIPExcludeFilterWhere = strIPExcludeFilterWhere & " AND ([hstHostName] NOT LIKE '" & Replace(Trim(arrIPsExclude(intX)), "'", "''") & "')"
                    End If
                Next
                strIPExcludeFilterSQL = strIPExcludeFilterSQL & ")"
                strIPExcludeFilterWhere = strIPExcludeFilterWhere & ")"
            End If

            ' The time window comes first. Each later fragment checks whether the text is still
            ' empty to choose its WHERE or AND form. Example: an out-of-range view, hidden
            ' timeouts and an include list give " WHERE ([logSuccess] <> 0) " followed by " AND (
            ' ... )".
            strTimeFilterSQL = GetSQLFilterString(intViewType, sqlFilterType.filterWHERE)

            ' When neither the time window nor the timeout option applies, the text stays empty
            ' here and the include filter supplies the WHERE.
            If strTimeFilterSQL = "" Then
                strTimeFilterSQL = strTimeFilterSQL & strTimeoutWhereSQL
            Else
                strTimeFilterSQL = strTimeFilterSQL & strTimeoutSuccessSQL
            End If

            If strTimeFilterSQL = "" Then
                strTimeFilterSQL = strTimeFilterSQL & strIPFilterWhere
            Else
                strTimeFilterSQL = strTimeFilterSQL & strIPFilterSQL
            End If

            If strTimeFilterSQL = "" Then
                strTimeFilterSQL = strTimeFilterSQL & strIPExcludeFilterWhere
            Else
                strTimeFilterSQL = strTimeFilterSQL & strIPExcludeFilterSQL
            End If

            Dim strEventSQL As String = ""
            ' Adds each event as a row with latency 1 named strEventName. The event detail becomes
            ' its tooltip, and seriesOrder is 0. Event rows are filtered by the same window on
            ' evtTimeDate but ignore the host and timeout filters. The six columns must match the
            ' other SELECTs in the UNION in number and order.
            If My.Settings.GraphShowEvents = True Then
                strEventSQL = "UNION SELECT 1 AS logLatency, " &
                       "       evtTimeDate AS logTimeDate, " &
                       "       '" & strEventName & "' AS hstDescription, " &
                       "       evtDetail AS theTag, " &
                       "       0 AS theAverage, " &
                       "   0 AS seriesOrder FROM tblEvents " & GetSQLFilterString(intViewType, sqlFilterType.filterEVENT)
            End If

            'get series order
            Dim strOrderBy As String = ""
            ' By default every row has an average of 0, and rows sort by seriesOrder, so event
            ' rows (0) come before host rows (5) and timeout rows (10). Within a series, rows are
            ' ordered by time.
            Dim strAverageText As String = "0 AS theAverage, "
            Dim strAverageOrderText As String = " ORDER BY seriesOrder, hstDescription, logTimeDate "
            ' The window function repeats each host's average successful latency on every one of
            ' its rows. The legend text then shows it, and sorting it descending lists slower
            ' hosts first.
            If My.Settings.GraphSeriesOrderByAvg = True Then
                strAverageText = "Avg(logLatency) FILTER (WHERE logSuccess=1) OVER (partition by logHstID) AS theAverage, "
                strAverageOrderText = " ORDER BY seriesOrder, theAverage DESC, hstDescription, logTimeDate "
            Else
                If My.Settings.GraphTrendLine = True Then
                    ' Trend type 4 draws its flat line at the legend text of each series' first
                    ' point. That text is theAverage, so the average is also needed when series
                    ' are not ordered by it.
                    If My.Settings.GraphTrendLineType = 4 Then 'custom
                        'This is an average for the custom one.
                        strAverageText = "Avg(logLatency) FILTER (WHERE logSuccess=1) OVER (partition by logHstID) AS theAverage, "
                    End If
                End If
            End If

            'handle timeouts mix checking here
            Dim strLatenciesOnly As String
            Dim strTimeoutsOnly As String
            ' With timeout mixing on, successful rows keep their host series. Failed rows from all
            ' hosts are grouped by exact logTimeDate into one timeout row with latency 1, and its
            ' tooltip lists the failing host descriptions. Example: two hosts failing at the same
            ' timestamp give one timeout bar with tooltip "A, B".
            If My.Settings.GraphTimeoutMix Then
                'need to make 2 statements
                If strTimeFilterSQL = "" Then
                    ' The success condition has to start the WHERE clause only when no earlier
                    ' filter produced one.
                    strLatenciesOnly = " WHERE logSuccess=1 "
                    strTimeoutsOnly = " WHERE logSuccess=0 "
                Else
                    strLatenciesOnly = " AND logSuccess=1 "
                    strTimeoutsOnly = " AND logSuccess=0 "
                End If

                ' Both halves of the UNION use the same strTimeFilterSQL. The timeout half adds
                ' GROUP BY, so hosts failing at different timestamps produce separate timeout
                ' rows.
                strSQL = "SELECT logLatency, " &
                    vbTab & "logTimeDate, " &
                    vbTab & "hstDescription, " &
                    vbTab & "'' AS theTag, " &
                    strAverageText &
                    "   5 AS seriesOrder " &
                    "FROM tblHosts INNER JOIN tblLogs AS MainTable ON hstID = logHstID " & strTimeFilterSQL & strLatenciesOnly &
                    "UNION SELECT 1 AS logLatency, " &
                    vbTab & "logTimeDate, " &
                    vbTab & "'" & strTimeoutName & "' AS hstDescription, " &
                    "   GROUP_CONCAT(hstDescription, ', ') AS theTag, " &
                    "   0.0 AS theAverage, " &
                    "   10 AS seriesOrder " &
                    "FROM tblHosts INNER JOIN tblLogs ON hstID = logHstID " & strTimeFilterSQL & strTimeoutsOnly &
                    "GROUP BY logTimeDate " &
                    strEventSQL & strOrderBy & strAverageOrderText

            Else
                ' Without mixing, failed rows stay in their host's own series at their stored
                ' latency, unless bolDontShowTimeouts filtered them out above.
                strSQL = "SELECT logLatency, " &
                    vbTab & "logTimeDate, " &
                    vbTab & "hstDescription, " &
                    vbTab & "'' AS theTag, " &
                    strAverageText &
                    "   5 AS seriesOrder " &
                    "FROM tblHosts INNER JOIN tblLogs AS MainTable ON hstID = logHstID " & strTimeFilterSQL &
                    strEventSQL & strOrderBy & strAverageOrderText
            End If

            ' The table name "theData" is the one read back on the next call.
            OpenRecordSet(dtsData, strSQL, "theData", True)

            With chtChart
                .Series.Clear()
                ' One series is created per distinct hstDescription, so two hosts with the same
                ' description are merged into one series. Each point also takes its LegendText
                ' from theAverage and its ToolTip from theTag.
                .DataBindCrossTable(dtsData.Tables("theData").Rows,
                                        "hstDescription",
                                        "logTimeDate",
                                        "logLatency",
                                        "LegendText=theAverage, Tooltip=theTag")

            End With

            ' intHigh ends as the largest point count of any series, including the timeout and
            ' event series.
            Dim intHigh As Integer = 0
            For Each s As Series In chtChart.Series
                If s.Points.Count > intHigh Then intHigh = s.Points.Count

                'make the timeout series red
                If s.Name = strTimeoutName Then
                    s.Color = Color.Red
                End If

                'make the event series the event colour
                If s.Name = strEventName Then
                    s.Color = theEventColor
                End If

            Next

            ' When no series has at least two points, the "Waiting" title is added only if the
            ' chart has no titles yet, all series are removed, and axis setup is skipped.
            ' Otherwise every title is removed.
            If intHigh < 2 Then 'need more than one data point to plot
                Dim ttlWaiting As New Title
                ttlWaiting.ForeColor = colBlack
                ttlWaiting.Text = "Waiting for more data..."
                If chtChart.Titles.Count = 0 Then
                    chtChart.Titles.Add(ttlWaiting)
                End If
                chtChart.Series.Clear()
                Exit Sub
            Else
                chtChart.Titles.Clear()
            End If

            'Set the chart properties
            With chtChart.ChartAreas(0)
                ' The X-axis spacing follows the toolbar's selected view, not the intViewType
                ' argument. Interval, label interval and grid interval together control tick
                ' density.
                Select Case frmMain.mnuToolbarView.SelectedIndex
                    Case 0
                        .AxisX.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.Interval = 1
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.LabelStyle.Interval = 1
                        .AxisX.LabelStyle.Angle = 0
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MajorGrid.Interval = 1
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MinorGrid.Interval = 1
                        .AxisX.LabelStyle.Format = "h:mm tt"
                    Case 1
                        .AxisX.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.Interval = 1
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.LabelStyle.Interval = 2
                        .AxisX.LabelStyle.Angle = 0
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MajorGrid.Interval = 2
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MinorGrid.Interval = 2
                        .AxisX.LabelStyle.Format = "h:mm tt"
                    Case 2
                        .AxisX.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.Interval = 1
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.LabelStyle.Interval = 5
                        .AxisX.LabelStyle.Angle = 0
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MajorGrid.Interval = 10
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MinorGrid.Interval = 5
                        .AxisX.LabelStyle.Format = "h:mm tt"
                    Case 3 ' 1 hr
                        .AxisX.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.Interval = 5
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.LabelStyle.Interval = 10
                        .AxisX.LabelStyle.Angle = 0
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MajorGrid.Interval = 30
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MinorGrid.Interval = 10
                        .AxisX.LabelStyle.Format = "h:mm tt"
                    Case 4 ' 2 hr+
                        .AxisX.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.Interval = 15
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.LabelStyle.Interval = 15
                        .AxisX.LabelStyle.Angle = 0
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.MajorGrid.Interval = 1
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Minutes
                        .AxisX.MinorGrid.Interval = 15
                        .AxisX.LabelStyle.Format = "h:mm tt"
                    Case 5 ' Today
                        .AxisX.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.Interval = 1
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.LabelStyle.Interval = 1
                        .AxisX.LabelStyle.Angle = 0
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.MajorGrid.Interval = 1
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.MinorGrid.Interval = 0.5
                        .AxisX.LabelStyle.Format = "h:mm tt"
                    Case 6 'Last 1 Day
                        .AxisX.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.Interval = 6
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.LabelStyle.Interval = 6
                        .AxisX.LabelStyle.Angle = 0
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.MajorGrid.Interval = 6
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Hours
                        .AxisX.MinorGrid.Interval = 3
                        .AxisX.LabelStyle.Format = "d MMM h:mm tt"
                    ' Views of 2 to 5 days label each day. The 0.5 minor interval adds a half-day
                    ' grid line.
                    Case 7, 8, 9 'Last 2 days, Last 3 days, Last 5 days
                        .AxisX.IntervalType = DateTimeIntervalType.Days
                        .AxisX.Interval = 1
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Days
                        .AxisX.LabelStyle.Interval = 1
                        .AxisX.LabelStyle.Angle = 0
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Days
                        .AxisX.MajorGrid.Interval = 1
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Days
                        .AxisX.MinorGrid.Interval = 0.5
                        .AxisX.LabelStyle.Format = "d MMM"
                    ' Views of 7 days, 14 days and one month label every second day at -45 degrees
                    ' so the longer labels do not overlap.
                    Case 10, 11, 12
                        .AxisX.IntervalType = DateTimeIntervalType.Days
                        .AxisX.Interval = 2
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Days
                        .AxisX.LabelStyle.Interval = 2
                        .AxisX.LabelStyle.Angle = -45
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Days
                        .AxisX.MajorGrid.Interval = 2
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Days
                        .AxisX.MinorGrid.Interval = 2
                        .AxisX.LabelStyle.Format = "d MMM"
                    Case 13, 14
                        .AxisX.IntervalType = DateTimeIntervalType.Days
                        .AxisX.Interval = 10
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Days
                        .AxisX.LabelStyle.Interval = 10
                        .AxisX.LabelStyle.Angle = -45
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Days
                        .AxisX.MajorGrid.Interval = 10
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Days
                        .AxisX.MinorGrid.Interval = 10
                        .AxisX.LabelStyle.Format = "d MMM"
                    Case 15
                        .AxisX.IntervalType = DateTimeIntervalType.Months
                        .AxisX.Interval = 1
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Months
                        .AxisX.LabelStyle.Interval = 1
                        .AxisX.LabelStyle.Angle = -45
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Months
                        .AxisX.MajorGrid.Interval = 1
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Months
                        .AxisX.MinorGrid.Interval = 1
                        .AxisX.LabelStyle.Format = "d MMM"
                    ' An interval of 0 with the Auto type lets the chart pick spacing, and the
                    ' label format includes the year because the range is unknown.
                    Case Else
                        .AxisX.IntervalType = DateTimeIntervalType.Auto
                        .AxisX.Interval = 0
                        .AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Auto
                        .AxisX.LabelStyle.Interval = 0
                        .AxisX.LabelStyle.Angle = -45
                        .AxisX.MajorGrid.IntervalType = DateTimeIntervalType.Auto
                        .AxisX.MajorGrid.Interval = 0
                        .AxisX.MinorGrid.IntervalType = DateTimeIntervalType.Auto
                        .AxisX.MinorGrid.Interval = 0
                        .AxisX.LabelStyle.Format = "d MMM yy h:mm tt"

                End Select

                .AxisX.MinorGrid.Enabled = True
                ' A scale break lets one outlying series be drawn without flattening the others,
                ' when GraphScaleBreak allows it.
                .AxisY.ScaleBreakStyle.Enabled = My.Settings.GraphScaleBreak

            End With

            'force it to apply chart palettes
            chtChart.ApplyPaletteColors()

            ' F0 rounds to whole numbers and the text adds a unit, so 23.6 is labelled "24ms".
            chtChart.ChartAreas(0).AxisY.LabelStyle.Format = "{F0}ms"
            ' Removes padding at both ends of the X axis, so the first and last points sit on the
            ' chart edges.
            chtChart.ChartAreas(0).AxisX.IsMarginVisible = False

            'set series properties
            Dim intMaxLatency As Integer = 0
            ' Starting at Integer.MaxValue means the first latency series always lowers it. If no
            ' latency series exists, both limits keep their starting values, which the range code
            ' below tests for.
            Dim intMinLatency As Integer = Integer.MaxValue
            Dim intSeriesLatency As Integer = 0
            Dim listLookups As New List(Of Series)
            ' Counts points from every series, timeouts and events included. The legend title
            ' shows this total.
            Dim lngTotalPoints As Long = 0

            For Each s As Series In chtChart.Series

                ' s.Color here is the palette colour assigned by ApplyPaletteColors above. Without
                ' that call it would still be empty, and the darker markers and semi-transparent
                ' area colours derived from it would be wrong.
                lngTotalPoints = lngTotalPoints + s.Points.Count

                ' Timeout bars go on the secondary Y axis, whose maximum is set to 1 below, so
                ' each bar of height 1 spans the full chart height. The 5-minute view treats X
                ' values as times of day, and the other views treat them as full dates and times.
                If s.Name = strTimeoutName Then
                    s.YAxisType = AxisType.Secondary
                    s.XValueMember = "logTimeDate"
                    s.YValueMembers = "logLatency"
                    s.ChartType = SeriesChartType.Column
                    s.CustomProperties = "PixelPointWidth=2, DrawSideBySide=False"
                    s.Color = Color.Red
                    If frmMain.mnuToolbarView.SelectedIndex = 0 Then
                        s.XValueType = ChartValueType.Time
                    Else
                        s.XValueType = ChartValueType.DateTime
                    End If

                Else
                    ' Event markers are styled like timeouts but in the event colour from
                    ' settings, and also use the secondary axis.
                    If s.Name = strEventName Then
                        s.YAxisType = AxisType.Secondary
                        s.XValueMember = "logTimeDate"
                        s.YValueMembers = "logLatency"
                        s.ChartType = SeriesChartType.Column
                        s.CustomProperties = "PixelPointWidth=2, DrawSideBySide=False"
                        s.Color = theEventColor
                        If frmMain.mnuToolbarView.SelectedIndex = 0 Then
                            s.XValueType = ChartValueType.Time
                        Else
                            s.XValueType = ChartValueType.DateTime
                        End If
                    Else
                        ' intSeriesLatency holds each latency series'
                        ' highest Y and then its lowest Y. The running maximum is rounded up and
                        ' the minimum rounded down to multiples of 5. Example: a maximum of 47
                        ' becomes 50 and a minimum of 12 becomes 10. Timeout and event series skip
                        ' this branch, so their height of 1 never sets the primary axis.
                        intSeriesLatency = s.Points.FindMaxByValue.YValues(0)
                        If intSeriesLatency > intMaxLatency Then intMaxLatency = Math.Ceiling(intSeriesLatency / 5) * 5 ' round up to the nearest 5.

                        intSeriesLatency = s.Points.FindMinByValue.YValues(0)
                        If intSeriesLatency < intMinLatency Then intMinLatency = Math.Floor(intSeriesLatency / 5) * 5 ' round down to the nearest 5.

                        ' Host series use the primary axis whose range was just accumulated,
                        ' together with the chart type, line width and point size from settings.
                        s.YAxisType = AxisType.Primary
                        s.XValueMember = "logTimeDate"
                        s.YValueMembers = "logLatency"
                        s.ChartType = My.Settings.GraphType
                        s.CustomProperties = "PointWidth=1, DrawSideBySide=False"
                        ' Alpha is taken from GraphAreaTrans while the colour channels stay the
                        ' palette colour. For example, 128 gives a half-transparent fill, so
                        ' overlapping areas stay visible.
                        If My.Settings.GraphType = SeriesChartType.Area Then
                            'can't display different colors when using area for whatever reason
                            'it just defaults to black.
                            'unless you force a semi transparent colour to apply to it
                            s.Color = Color.FromArgb(My.Settings.GraphAreaTrans, s.Color)  ' alpha, r, g, b (0-255)
                            s.MarkerStyle = MarkerStyle.Circle
                            s.MarkerColor = ControlPaint.Dark(s.Color, 0.1)  '0.3 to 0
                            s.MarkerSize = My.Settings.GraphPointSize
                        Else
                            ' Point and FastPoint already draw each value as a marker, and
                            ' FastLine is also excluded, so circle markers are added only for the
                            ' other chart types.
                            If My.Settings.GraphType <> SeriesChartType.Point And
                               My.Settings.GraphType <> SeriesChartType.FastPoint And
                               My.Settings.GraphType <> SeriesChartType.FastLine Then
                                s.MarkerStyle = MarkerStyle.Circle
                                s.MarkerColor = ControlPaint.Dark(s.Color, 0.1)  '0.3 to 0
                                s.MarkerSize = My.Settings.GraphPointSize
                            End If
                        End If
                        ' Border width is the line thickness for line-type charts.
                        s.BorderWidth = My.Settings.GraphLineWidth
                        If frmMain.mnuToolbarView.SelectedIndex = 0 Then
                            s.XValueType = ChartValueType.Time
                        Else
                            s.XValueType = ChartValueType.DateTime
                        End If
                    End If
                End If

            Next


            ' The For bound is evaluated once, before any trend series is added. The new "<name>
            ' Trend" series are therefore never given trend lines of their own.
            If My.Settings.GraphTrendLine = True Then
                For i = 0 To chtChart.Series.Count - 1
                    Dim tempSeries As Series = chtChart.Series(i)
                    If Not tempSeries.Name = strEventName And Not tempSeries.Name = strTimeoutName Then
                        If My.Settings.GraphTrendLine = True Then
                            Dim tempTrendSeries As New Series

                            'if trend is on and not an event or a timeout

                            tempTrendSeries = chtChart.Series.Add(tempSeries.Name & " Trend")

                            ' A spline with LineTension 0.2 keeps curves close to the straight
                            ' segments between points.
                            tempTrendSeries.ChartType = DataVisualization.Charting.SeriesChartType.Spline
                            tempTrendSeries.SetCustomProperty("LineTension", "0.2")
                            tempTrendSeries.BorderWidth = 3
                            ' The trend colour is the series colour moved 75 percent toward white
                            ' in dark mode, or toward black otherwise. Alpha 80 of 255 makes it
                            ' about one third opaque.
                            Dim colGrade As Decimal = 0.75

                            If gblSystemIsDarkMode = True Then
                                tempTrendSeries.Color = Color.FromArgb(80, ControlPaint.Light(tempSeries.Color, Convert.ToSingle(colGrade)))
                            Else
                                tempTrendSeries.Color = Color.FromArgb(80, ControlPaint.Dark(tempSeries.Color, Convert.ToSingle(colGrade)))
                            End If

                            tempTrendSeries.BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                            tempTrendSeries.IsVisibleInLegend = False

                            tempTrendSeries.MarkerSize = 0
                            tempTrendSeries.MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                            ' Moving-average periods are 2, 5 and 10 percent of the series' point
                            ' count, with minimums of 2, 3 and 4. Example: 300 points give 6, 15
                            ' and 30. With 50 points, 2.5 rounds to even as 2 and is raised to 3.
                            Dim tempLogLatencyPointCount = chtChart.Series(i).Points.Count
                            Dim cusPeriodLiner As Integer = tempLogLatencyPointCount * 0.02
                            Dim cusPeriodRapid As Integer = tempLogLatencyPointCount * 0.05
                            Dim cusPeriodSlow As Integer = tempLogLatencyPointCount * 0.1

                            'Make sure there will at least be 2 data points
                            If cusPeriodLiner < 2 Then
                                cusPeriodLiner = 2
                            End If

                            'Make sure there will at least be 3 data points
                            If cusPeriodRapid < 3 Then
                                cusPeriodRapid = 3
                            End If

                            'Make sure there will at least be 4 data points
                            If cusPeriodSlow < 4 Then
                                cusPeriodSlow = 4
                            End If

                            ' Forecasting with "Linear, 0, false, false" fits a straight
                            ' regression line over the existing X range only: a forecast period of
                            ' 0, with no error bands.
                            Select Case My.Settings.GraphTrendLineType
                                Case 0
                                    'generate a simple trend (straight line)
                                    chtChart.DataManipulator.FinancialFormula(FinancialFormula.Forecasting, "Linear, 0, false, false", chtChart.Series(i), tempTrendSeries)
                                Case 1
                                    ' A moving average needs more points than its period. Its
                                    ' output only starts once a full period of points is
                                    ' available.
                                    If tempLogLatencyPointCount > cusPeriodLiner Then
                                        chtChart.DataManipulator.FinancialFormula(FinancialFormula.MovingAverage, cusPeriodLiner, chtChart.Series(i), tempTrendSeries)
                                    End If
                                Case 2
                                    If tempLogLatencyPointCount > cusPeriodRapid Then
                                        chtChart.DataManipulator.FinancialFormula(FinancialFormula.MovingAverage, cusPeriodRapid, chtChart.Series(i), tempTrendSeries)
                                    End If
                                Case 3
                                    If tempLogLatencyPointCount > cusPeriodSlow Then
                                        chtChart.DataManipulator.FinancialFormula(FinancialFormula.MovingAverage, cusPeriodSlow, chtChart.Series(i), tempTrendSeries)
                                    End If
                                ' Draws a flat two-point line from the series' earliest X to its
                                ' latest X, at the value in the first point's legend text. That
                                ' text is the theAverage column bound by DataBindCrossTable.
                                Case 4
                                    'generate custom trend line total average for graph

                                    'these are our min/max x values:
                                    Dim minDataPoint As New DataPoint
                                    Dim maxDatapoint As New DataPoint

                                    'this is the average set in the legend,
                                    Dim avgValue As Double = CType(chtChart.Series(i).Points(0).LegendText, Double)

                                    'filter min x of chart
                                    minDataPoint.XValue = chtChart.Series(i).Points.Select(Function(v) v.XValue).Min

                                    'set average
                                    minDataPoint.YValues(0) = avgValue
                                    'add min
                                    tempTrendSeries.Points.Add(minDataPoint)


                                    'filter max x of chart
                                    maxDatapoint.XValue = chtChart.Series(i).Points.Select(Function(v) v.XValue).Max
                                    'set average
                                    maxDatapoint.YValues(0) = avgValue
                                    'add max to list
                                    tempTrendSeries.Points.Add(maxDatapoint)


                            End Select

                        End If
                    End If
                Next
            End If


            'set the loglatency axis to the smallest highest latency and above the smallest highest latency.
            With chtChart.chartareAs(0)
                Dim Ymin As Integer
                ' A setting of 0 for either limit means automatic: use the rounded minimum or
                ' maximum from the latency series.
                If My.Settings.AxisYMin = 0 Then
                    Ymin = intMinLatency
                Else
                    Ymin = My.Settings.AxisYMin
                End If

                Dim Ymax As Integer
                If My.Settings.AxisYMax = 0 Then
                    Ymax = intMaxLatency
                Else
                    Ymax = My.Settings.AxisYMax
                End If

                ' Zero-based charts start at 0. A logarithmic axis cannot include 0, so 1 is used
                ' instead.
                If My.Settings.GraphZeroBased Then Ymin = 0
                If My.Settings.GraphLogarithmic And Ymin = 0 Then
                    Ymin = 1
                End If
                'Determine the relevant Ymax and Ymin series point values and assign them here
                'Default to 0 as the min for now
                If intMaxLatency = 0 And intMinLatency = Integer.MaxValue Then
                    'if none of the above failed then we just have one point on the graph really.
                    If Not My.Settings.GraphLogarithmic Then
                        Ymin = 0

                    End If
                    Ymax = intMaxLatency
                Else
                    ' When the minimum is not below the maximum (for example settings of 100 and
                    ' 50), the range falls back to 0 (or the logarithmic floor) and the automatic
                    ' maximum. The two numeric boxes on frmMain turn Tomato to flag the conflict,
                    ' and a valid pair restores the normal window colour.
                    If Ymin >= Ymax Then
                        If Not My.Settings.GraphLogarithmic Then
                            Ymin = 0
                        End If
                        Ymax = intMaxLatency
                        frmMain.numAxisYMin.BackColor = Color.Tomato
                        frmMain.numAxisYMax.BackColor = Color.Tomato
                    Else
                        frmMain.numAxisYMin.BackColor = System.Drawing.SystemColors.Window
                        frmMain.numAxisYMax.BackColor = System.Drawing.SystemColors.Window

                    End If
                End If

                .AxisY.Minimum = Ymin
                .AxisY.Maximum = Ymax
                ' Timeout and event rows all have latency 1, so a secondary maximum of 1 makes
                ' their bars reach the top.
                .AxisY2.Maximum = 1  'this is for timeouts

            End With

            'set legend title
            Dim strTitle As String = "Data: " & Format(lngTotalPoints, "##,##0")
            ' Example: 12345 points give the legend title "Data: 12,345".
            chtChart.Legends(0).Title = strTitle

            'release objects
            dtsData = Nothing
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Loads events within the chosen window, newest first, into a list view.
    ''' LoadEventLogDataIntoListView shows all but the last two columns, reads column 2 as the icon
    ''' type and column 3 as the tag. The alias order here therefore shows time and detail, while
    ''' Event Type and Event ID stay hidden.
    ''' </summary>
    Function LoadEventLogData(ByRef theListView As Windows.Forms.ListView,
                         intViewType As Integer,
                         ByRef lngListviewMaxItemsToDisplay As Long,
                         bolAuto As Boolean) As Long
        ' Returns the index count of the last item in the datasource.
        Dim strSQL As String
        Dim returnValue As Long = -1
        Dim strTimeFilterSQL As String = ""
        Try
            strTimeFilterSQL = GetSQLFilterString(intViewType, sqlFilterType.filterEVENT)
            ' The window predicate ends in a space, so it joins "ORDER BY" correctly. When there
            ' is no window, the text becomes "FROM(tblEvents) ORDER BY".
            strSQL = "SELECT evtTimeDate AS [Event Time], " &
                        "evtDetail AS [Event Detail], " &
                        "evtType AS [Event Type], " &
                        "evtID AS [Event ID] " &
                        "FROM(tblEvents) " & strTimeFilterSQL &
                        "ORDER BY evtTimeDate DESC;"
            ' Headers are generated only when the list has no columns yet, so existing column
            ' widths and order survive a refresh.
            If theListView.Columns.Count > 0 Then
                returnValue = LoadEventLogDataIntoListView(theListView,
                                             strSQL, bolAuto, False, True, True, lngListviewMaxItemsToDisplay)
            Else
                returnValue = LoadEventLogDataIntoListView(theListView,
                                             strSQL, bolAuto, True, True, True, lngListviewMaxItemsToDisplay)
            End If
        Catch ex As Exception
            MsgBox("Error loading event logs: " & ex.Message, vbOKOnly + vbCritical)
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Combines the Dupe1-qualified time window with the optional "successful only" test into a
    ''' bare predicate without WHERE. LoadLogDataIntoListView renames the alias for each subquery
    ''' and adds its own WHERE or AND. Headers are rebuilt only when the list has no columns.
    ''' </summary>
    Function LoadLogData(ByRef theListView As Windows.Forms.ListView,
                         intViewType As Integer,
                         bolAuto As Boolean,
                         ByRef chtChart As Chart,
                         Optional bolAutomatic As Boolean = False,
                         Optional bolDontShowTimeouts As Boolean = False,
                         Optional strIPFilter As String = "",
                         Optional strIPExFilter As String = "") As Long
        ' Returns the index count of the last item in the datasource.
        Dim returnValue As Long = -1
        Dim strTimeFilterSQL As String = ""
        Dim strTimeoutSQL As String = ""
        ' Qualified with Dupe1 so the same alias replacement used for the time window also applies
        ' to this test.
        If bolDontShowTimeouts = True Then
            strTimeoutSQL = " ([Dupe1].[logSuccess] <> 0) "
        End If

        Try
            strTimeFilterSQL = GetSQLFilterString(intViewType, sqlFilterType.filterDUPE)

            ' Example: view 0 with hidden timeouts gives "((([Dupe1].[logTimeDate]) >=
            ' datetime('Now', 'localtime', '-5 minute')))  AND  ([Dupe1].[logSuccess] <> 0) ".
            ' Without a window, only the timeout test remains.
            If strTimeFilterSQL <> "" Then
                If strTimeoutSQL <> "" Then
                    strTimeFilterSQL = strTimeFilterSQL & " AND " & strTimeoutSQL
                End If
            Else
                If strTimeoutSQL <> "" Then
                    strTimeFilterSQL = strTimeoutSQL
                End If
            End If

            If theListView.Columns.Count > 0 Then
                returnValue = LoadLogDataIntoListView(theListView,
                                             strTimeFilterSQL,
                                             chtChart,
                                             bolAuto, False, True, True, intViewType, bolAutomatic, bolDontShowTimeouts, strIPFilter, strIPExFilter)
            Else
                returnValue = LoadLogDataIntoListView(theListView,
                                                      strTimeFilterSQL,
                                                      chtChart, bolAuto, True, True, True, intViewType, bolAutomatic, bolDontShowTimeouts, strIPFilter, strIPExFilter)
            End If
        Catch ex As Exception
            MsgBox("Error loading logs: " & ex.Message, vbOKOnly + vbCritical)
        End Try
        Return returnValue
    End Function


    ''' <summary>
    ''' Packet-loss percentages map to five colours, with each bound inclusive. Example: 0.3 is
    ''' above 0.25 but not above 0.5, so it returns colBlue. Anything above 1 returns colRed.
    ''' </summary>
    Private Function GetPcktLossPctColour(thePacketLossPct As Double) As Color
        If thePacketLossPct <= 0.25 Then
            Return colGreen
        ElseIf thePacketLossPct <= 0.5 Then
            Return colBlue
        ElseIf thePacketLossPct <= 0.75 Then
            Return colBlack
        ElseIf thePacketLossPct <= 1 Then
            Return colOrange
        Else
            Return colRed
        End If
    End Function

    ''' <summary>
    ''' Jitter in the same units as latency, banded at 15, 20, 30 and 40, with each bound inclusive.
    ''' Example: 18 returns colBlue.
    ''' </summary>
    Private Function GetJitterColour(theJitter As Double) As Color
        If theJitter <= 15 Then
            Return colGreen
        ElseIf theJitter <= 20 Then
            Return colBlue
        ElseIf theJitter <= 30 Then
            Return colBlack
        ElseIf theJitter <= 40 Then
            Return colOrange
        Else
            Return colRed
        End If
    End Function

    ''' <summary>
    ''' Jitter as a percentage of average latency, banded at 60, 80, 120 and 140, with each bound
    ''' inclusive. Example: 20 returns colGreen.
    ''' </summary>
    Private Function GetJitterPctColour(theJitterPct As Double) As Color
        If theJitterPct <= 60 Then
            Return colGreen
        ElseIf theJitterPct <= 80 Then
            Return colBlue
        ElseIf theJitterPct <= 120 Then
            Return colBlack
        ElseIf theJitterPct <= 140 Then
            Return colOrange
        Else
            Return colRed
        End If
    End Function

    ''' <summary>
    ''' MOS bands run the other way: higher is better. Example: 4.24 meets 4.2 but not 4.3, so it
    ''' returns colBlue, and anything below 4 returns colRed.
    ''' </summary>
    Private Function GetMOSColour(theMOS As Double) As Color
        If theMOS >= 4.3 Then
            Return colGreen
        ElseIf theMOS >= 4.2 Then
            Return colBlue
        ElseIf theMOS >= 4.1 Then
            Return colBlack
        ElseIf theMOS >= 4 Then
            Return colOrange
        Else
            Return colRed
        End If
    End Function

    ''' <summary>
    ''' Expresses latency as a percentage of the PingTimeOut setting before passing it to getColor.
    ''' Example: 250 with a timeout of 1000 gives 25.
    ''' </summary>
    Private Function GetLatencyColour(theLatency As Integer) As Color
        Return getColor(theLatency / My.Settings.PingTimeOut * 100)
    End Function

    ''' <summary>
    ''' Returns colBlack when grading is off or on any exception. It returns colGreen when maxSpeed
    ''' is 0 or less, without dividing, and colRed at or above maxSpeed. Otherwise it passes a whole
    ''' percentage to getColor. Example: 30 of 200 gives 15.
    ''' </summary>
    Function GetNICColour(theSpeed As Integer, maxSpeed As Integer) As Color
        Dim colGradePercent As Integer

        Try
            If My.Settings.NICColourGrade = False Then
                Return colBlack
            End If
            'work out the colour percent
            If maxSpeed <= 0 Then Return colGreen
            ' Speeds at or above the maximum would give 100 percent or more, so they are fixed to
            ' red.
            If theSpeed >= maxSpeed Then Return colRed
            colGradePercent = theSpeed / maxSpeed * 100
            Return getColor(colGradePercent)
        Catch ex As Exception
            Return colBlack
        End Try
    End Function

    ''' <summary>
    ''' Appends one line of "file size, log row count, bytes per row" to Debug.txt in ProgPath, but
    ''' only when the file size has changed since the previous call.
    ''' </summary>
    Sub dbSizeTest()
        Dim lngCount As Integer = 0
        Dim strSQL As String
        Dim lngSizeDifference As Integer = 0
        Dim adoDataSet As DataSet

        ' The early exit after this read means repeated calls with an unchanged file cost one size
        ' check and no query.
        intCurSize = logsDB.DatabaseFileSize()
        If intCurSize = intPrevSize Then Exit Sub ' No need to go any further
        intPrevSize = intCurSize

        lngCount = 0
        strSQL = "SELECT Count(logID) AS theCount FROM tblLogs"
        lngSizeDifference = 0
        adoDataSet = New DataSet
        ' The command and adapter are late-bound Objects whose members are called by name after
        ' _connectDBObjects has run.
        Dim cmdMain As Object = -1, adpMain As Object = -1
        _connectDBObjects(cmdMain, adpMain)

        cmdMain.CommandText = strSQL
        adpMain.SelectCommand = cmdMain
        adpMain.Fill(adoDataSet, "theData")
        If adoDataSet.Tables("theData").Rows.Count = 1 Then
            lngCount = adoDataSet.Tables("theData").Rows(0).Item("theCount")
        End If
        If (lngCount > 0) Then
            ' Integer division result is stored in an Integer, so it is rounded. With no rows the
            ' difference stays 0, so an empty table never divides by zero.
            lngSizeDifference = (intCurSize - intInitialSize) / lngCount
        End If
        ' Written with the file size first, then the count, then the per-row estimate, separated
        ' by commas.
        addToLog(intCurSize & ", " & lngCount & ", " & lngSizeDifference, ProgPath & "Debug.txt", "", True)
    End Sub

    ''' <summary>
    ''' Fills the per-host summary list. One query lists all hosts by description, and a second
    ''' query returns one aggregate row per host that has successful logs in range. The two are
    ''' matched in memory on hstID, and each host gets a status icon and its statistics. Optionally
    ''' the chart is then replotted with the same filters.
    ''' </summary>
    Function LoadLogDataIntoListView(ByRef theListView As Windows.Forms.ListView,
                                strFilterSQL As String,
                                ByRef chtChart As Chart,
                                bolAuto As Boolean,
                                Optional generateHeaders As Boolean = True,
                                Optional autoSizeColumns As Boolean = True,
                                Optional displayErrorMessage As Boolean = True,
                                Optional intViewMode As Integer = 3,
                                Optional bolAutomatic As Boolean = False,
                                Optional bolDontShowTimeouts As Boolean = False,
                                Optional strIPFilter As String = "",
                                Optional strIPExFilter As String = "") As Long

        ' Returns the index count of the last item in the datasource.
        Dim adoData As New DataSet
        Dim adoLast As New DataSet

        Dim theData() As DataRow
        Dim lngX As Long
        Dim strNumberFormat As String = "N0"
        Dim strNumberFormat2 As String = "N1" 'used for average to make it one number after the dec point
        Dim strNumberFormat3 As String = "N2" 'used for MOS to make it two numbers after the dec point

        Dim cmdMain As Object = -1, adpMain As Object = -1
        Dim varLastSelectedIndex As Integer = -1

        Dim strSQL As String = ""
        Dim intMaxItems As Long

        Dim lngReturn As Long = -1
        Dim dteLastFail As Date
        Dim bolRedraw As Boolean = False
        Dim bolColourGrade As Boolean = My.Settings.ColourGradeLatency

        Dim intSuccessCount As Integer
        Dim intFailCount As Integer
        Dim intTotal As Integer
        Dim dblJitter As Double
        Dim dblAvgLatency As Double
        Dim dblR As Double
        Dim dblMOS As Double
        Dim bolhasJitter As Boolean = My.Settings.ShowJitter
        ' intMOSLossPenalty is the number of MOS rating points taken per percent of packet loss.
        ' intMOSLatencyBound is the effective latency in ms where the penalty slope changes.
        Dim intMOSLossPenalty As Integer = 2
        Dim intMOSLatencyBound As Integer = 160
        Dim dblPacketLossPct As Double

        ' Remembers the selected row by position. The Finally block reselects that position if it
        ' still exists, so after hosts are added or removed a different host may be selected.
        If theListView.Items.Count > 0 Then
            If theListView.SelectedItems.Count = 1 Then
                varLastSelectedIndex = theListView.SelectedItems(0).Index
            End If
        End If

        _connectDBObjects(cmdMain, adpMain)

        Try
            lngReturn = 0

            ' The incoming predicate uses the alias Dupe1, which each subquery renames to its own
            ' alias. Example: "[Dupe1].[logTimeDate]" becomes "[LastTable].[logTimeDate]" inside "
            ' WHERE ( ... )" for the last-row subquery and "[FailureTable].[logTimeDate]" inside "
            ' And ( ... )" for the failure subquery.
            Dim strLastSuccessFilterSQL As String = Replace(strFilterSQL, "Dupe1", "tblLogs")
            If strLastSuccessFilterSQL <> "" Then
                strLastSuccessFilterSQL = " WHERE (" & strLastSuccessFilterSQL & ")"
            End If

            ' The failure subquery already has its own WHERE, so its copy of the filter starts
            ' with And.
            If strFilterSQL <> "" Then
                strFilterSQL = " And (" & strFilterSQL & ")"
            End If

            Dim strFailureOnlyFilterSQL As String = Replace(strFilterSQL, "Dupe1", "SuccessTable")
            Dim strFailureFilterSQL As String = Replace(strFilterSQL, "Dupe1", "FailureTable")

            Dim strLastFilterSQL As String = Replace(strLastSuccessFilterSQL, "tblLogs", "LastTable")
            Dim strMainFilterSQL As String = Replace(strLastSuccessFilterSQL, "tblLogs", "MainTable")
            ' The main aggregate always keeps only successful rows, so Min, Max, Avg and
            ' SuccessCount describe successful pings only. A host with no success in range gets no
            ' summary row.
            If strMainFilterSQL = "" Then
                strMainFilterSQL = " WHERE logSuccess=1 "
            Else
                strMainFilterSQL = strMainFilterSQL & " And logSuccess=1 "
            End If


            'get hosts
            strSQL = "Select tblHosts.* FROM(tblHosts) ORDER BY tblHosts.hstDescription;"

            cmdMain.CommandText = strSQL
            adpMain.SelectCommand = cmdMain
            adpMain.Fill(adoData, "theData")

            theListView.BeginUpdate()
            theListView.Items.Clear()
            ' With jitter the list has 12 columns (Name, Host, Last, Min, Max, Avg, Rng, Jit, Jit
            ' %, Pkt Loss, MOS, Last Fail), and without it 9. A count belonging to the other mode
            ' forces the headers to be rebuilt even when generateHeaders is False.
            If bolhasJitter = True And theListView.Columns.Count = 9 Then
                bolRedraw = True
            Else
                If bolhasJitter = False And theListView.Columns.Count = 12 Then
                    bolRedraw = True
                End If
            End If

            If generateHeaders = True Or bolRedraw = True Then
                theListView.Columns.Clear()
                theListView.Columns.Add("Name")
                theListView.Columns.Add("Host")
                theListView.Columns.Add("Last")
                theListView.Columns.Add("Min")
                theListView.Columns.Add("Max")
                theListView.Columns.Add("Avg")
                theListView.Columns.Add("Rng")
                If bolhasJitter = True Then theListView.Columns.Add("Jit")
                If bolhasJitter = True Then theListView.Columns.Add("Jit %")
                theListView.Columns.Add("Pkt Loss")
                If bolhasJitter = True Then theListView.Columns.Add("MOS")
                theListView.Columns.Add("Last Fail")
            End If

            ' Last host index. The item array is sized so that there is exactly one element per
            ' host. With no hosts it is -1, giving an empty array and no loop passes.
            intMaxItems = adoData.Tables("theData").Rows.Count - 1

            If bolhasJitter Then
                ' TheJitter is the absolute difference between a row's latency and the previous
                ' one for the same host and success value, ordered by logID. The Jitter column
                ' averages those differences. Example: 20, 25, 22 give differences 5 and 3, so (5
                ' + 3) / (3 - 1) = 4. With one row, SQLite divides by zero and returns NULL, which
                ' shows as a blank. LastTable relies on SQLite taking bare columns from the row
                ' holding Max(logID).
                strSQL = "Select " &
                                "TheLastLatency As [Last], " &
                                "       Min(MainTable.logLatency) As MIN, " &
                                "       Max(MainTable.logLatency) As MAX, " &
                                "       Avg(MainTable.logLatency) As AVG, " &
                                "       Max(MainTable.logTimeDate) As [Last Checked], " &
                                "       TheLastSuccess As [Last Success], " &
                                "       Count(MainTable.logID) As [SuccessCount], " &
                                "       MainTable.logHstID, " &
                                "       TheFailureCount As [FailCount], " &
                                "       TheFailureLast As [Last Fail], " &
                                "       Sum(TheJitter) / (Count(MainTable.logID)-1) As Jitter " &
                            "FROM " &
                            "(Select *, Abs(Abs(Lag(logLatency) OVER (PARTITION BY logHstID, logSuccess ORDER BY logID)) - Abs(logLatency)) As TheJitter FROM tblLogs) As MainTable " &
                            "LEFT JOIN  " &
                            " (Select FailureTable.logHstID, " &
                            "          Max(FailureTable.logTimeDate) As TheFailureLast, " &
                            "          Count(FailureTable.logID) As TheFailureCount " &
                            "   FROM tblLogs As FailureTable " &
                            "   WHERE (FailureTable.logSuccess=0) " & strFailureFilterSQL &
                            "   GROUP BY FailureTable.logHstID) As FailureTable On MainTable.logHstID = FailureTable.logHstID" & " " &
                            "LEFT JOIN  " &
                            " (Select LastTable.logHstID, " &
                            "          Max(LastTable.logID) As TheLastLogID, " &
                            "          LastTable.logTimeDate As TheLastTimeDate, " &
                            "          LastTable.logLatency As TheLastLatency, " &
                            "          LastTable.logSuccess As TheLastSuccess " &
                            "   FROM tblLogs As LastTable " & strLastFilterSQL &
                            "   GROUP BY LastTable.logHstID " &
                            "   ORDER BY TheLastLogID DESC) As LastTable On MainTable.logHstID = LastTable.logHstID" & " " & strMainFilterSQL &
                            "GROUP BY MainTable.logHstID; "

            Else
                ' Same joins as the jitter query without the jitter subquery. Last Success and
                ' Last come from each host's newest row in range, including failed ones. FailCount
                ' and Last Fail count only failures.
                strSQL = "Select " &
                            " TheLastLatency As [Last], " &
                            "Min(MainTable.logLatency) As Min, " &
                            " Max(MainTable.logLatency) As Max, " &
                            "Avg(MainTable.logLatency) As Avg, " &
                            "Max(MainTable.logTimeDate) As [Last Checked], " &
                            " TheLastSuccess As [Last Success], " &
                            "MainTable.logHstID, " &
                            "Count(MainTable.logID) As [SuccessCount], " &
                            " TheFailureLast As [Last Fail], " &
                            "TheFailureCount As [FailCount] " &
                            "FROM tblLogs As MainTable" & " " &
                            "LEFT JOIN (Select FailureTable.logHstID, " &
                            "Max(FailureTable.logTimeDate) As TheFailureLast, " &
                            "Count(FailureTable.logID) As TheFailureCount " &
                            "FROM tblLogs As FailureTable " &
                            "WHERE (FailureTable.logSuccess=0) " & strFailureFilterSQL &
                            "GROUP BY FailureTable.logHstID) As FailureTable " &
                            "On MainTable.logHstID = FailureTable.logHstID  " &
                            "LEFT JOIN " &
                            "(Select LastTable.logHstID, " &
                            "Max(LastTable.logID) As TheLastLogID, " &
                            "LastTable.logTimeDate As TheLastTimeDate, " &
                            "LastTable.logLatency As TheLastLatency, " &
                            "LastTable.logSuccess As TheLastSuccess " &
                            "FROM tblLogs As LastTable " & strLastFilterSQL &
                            "GROUP BY LastTable.logHstID " &
                            "ORDER BY TheLastLogID DESC) As LastTable " &
                            "On MainTable.logHstID = LastTable.logHstID " & strMainFilterSQL &
                            "GROUP BY MainTable.logHstID;"
            End If

            cmdMain.CommandText = strSQL
            adpMain.SelectCommand = cmdMain
            adpMain.Fill(adoLast, "theData")

            ' Items are collected first and added in one AddRange, so the list is not redrawn item
            ' by item.
            Dim itmItems(intMaxItems) As ListViewItem

            For lngX = 0 To intMaxItems
                ' The match yields one summary row for a host with successful logs in range, and
                ' none otherwise.
                theData = adoLast.Tables(0).Select("logHstID=" & adoData.Tables("theData").Rows(lngX).Item("hstID"))
                itmItems(lngX) = New ListViewItem
                itmItems(lngX).Tag = adoData.Tables("theData").Rows(lngX).Item("hstID")
                If theData.Count = 1 Then
                    ' Icon 0 is used for a disabled host. Otherwise icon 3 is used when no last
                    ' result exists, 2 when the newest row failed and 1 when it succeeded.
                    If adoData.Tables("theData").Rows(lngX).Item("hstEnabled") = 0 Then
                        itmItems(lngX).ImageIndex = 0
                    Else
                        If IsDBNull(theData(0)("Last Success")) Then
                            itmItems(lngX).ImageIndex = 3
                        Else
                            If theData(0)("Last Success") = 0 Then
                                itmItems(lngX).ImageIndex = 2
                            Else
                                itmItems(lngX).ImageIndex = 1
                            End If
                        End If
                    End If
                Else
                    If adoData.Tables("theData").Rows(lngX).Item("hstEnabled") = 0 Then
                        itmItems(lngX).ImageIndex = 0
                    Else
                        itmItems(lngX).ImageIndex = 3
                    End If
                End If
                If IsDBNull(adoData.Tables("theData").Rows(lngX).Item("hstDescription")) Then
                    itmItems(lngX).Text = ""
                Else
                    itmItems(lngX).Text = adoData.Tables("theData").Rows(lngX).Item("hstDescription").ToString
                End If
                ' SubItems(0) is the item text, so each ForeColor index (2 for Last and so on)
                ' refers to the subitem just added. The adds must stay in column order. Turning
                ' off UseItemStyleForSubItems is what lets the individual colours show.
                If bolhasJitter Then
                    With itmItems(lngX).SubItems
                        If bolColourGrade Then
                            itmItems(lngX).UseItemStyleForSubItems = False
                        End If
                        .Add(adoData.Tables("theData").Rows(lngX).Item("hstHostName").ToString)
                        If theData.Count = 1 Then
                            If IsDBNull(theData(0)("Last")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Last"), strNumberFormat))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(2).ForeColor = GetLatencyColour(theData(0)("Last"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Min")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Min"), strNumberFormat))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(3).ForeColor = GetLatencyColour(theData(0)("Min"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Max")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Max"), strNumberFormat))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(4).ForeColor = GetLatencyColour(theData(0)("Max"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Avg")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Avg"), strNumberFormat2))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(5).ForeColor = GetLatencyColour(theData(0)("Avg"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Min")) Or IsDBNull(theData(0)("Max")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Max") - theData(0)("Min"), strNumberFormat))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(6).ForeColor = GetLatencyColour(theData(0)("Max") - theData(0)("Min"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Jitter")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Jitter"), strNumberFormat2))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(7).ForeColor = GetJitterColour(theData(0)("Jitter"))
                                End If
                            End If

                            If IsDBNull(theData(0)("Jitter")) Then
                                .Add("")
                            Else
                                ' Jitter as a percentage of average latency. Example: jitter 4
                                ' with an average of 20 gives 20.0%.
                                dblJitter = theData(0)("Jitter") / theData(0)("Avg") * 100
                                .Add(Format(dblJitter, strNumberFormat2) & "%")
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(8).ForeColor = GetJitterPctColour(dblJitter)
                                End If
                            End If

                            'get values for success/fail/latency
                            If Not IsDBNull(theData(0)("SuccessCount")) Then
                                intSuccessCount = theData(0)("SuccessCount")
                            Else
                                intSuccessCount = 0
                            End If
                            If Not IsDBNull(theData(0)("FailCount")) Then
                                intFailCount = theData(0)("FailCount")
                            Else
                                intFailCount = 0
                            End If
                            If Not IsDBNull(theData(0)("Avg")) Then
                                dblAvgLatency = theData(0)("Avg")
                            Else
                                dblAvgLatency = 0
                            End If
                            If Not IsDBNull(theData(0)("Jitter")) Then
                                dblJitter = theData(0)("Jitter")
                            Else
                                dblJitter = 0
                            End If

                            'get the % packet loss value
                            dblR = dblAvgLatency + (dblJitter * 2) + 10

                            ' dblR above is an effective latency: the average plus twice the
                            ' jitter plus 10 (for example 20 + 8 + 10 = 38). Loss is failures over
                            ' all rows. This branch only runs when the host has a summary row, so
                            ' SuccessCount is at least 1 and the total is never 0. Example: 3
                            ' failures and 97 successes give 3.0%.
                            intTotal = intSuccessCount + intFailCount
                            dblPacketLossPct = (intFailCount / intTotal) * 100

                            'get the MOS value
                            If dblR < intMOSLatencyBound Then
                                dblMOS = 93.2 - (dblR / 40)
                            Else
                                dblMOS = 93.2 - ((dblR - 120) / 10)
                            End If

                            ' Each percent of loss costs intMOSLossPenalty rating points. Example:
                            ' dblR 38 gives 93.2 - 38 / 40 = 92.25, and 3% loss then leaves 92.25
                            ' - 6 = 86.25.
                            dblMOS = dblMOS - (dblPacketLossPct * intMOSLossPenalty)

                            ' Maps the rating to a score between roughly 1 and 4.5. Example: 86.25
                            ' gives 1 + 3.019 + 0.000007 * 86.25 * 26.25 * 13.75, about 4.24,
                            ' which GetMOSColour shows as blue. A rating of 100 gives exactly 4.5.
                            dblMOS = 1 + (0.035 * dblMOS) + (0.000007 * dblMOS * (dblMOS - 60) * (100 - dblMOS))
                            dblMOS = Math.Round(dblMOS, 2) ' Shorten it to two decimal places

                            If IsDBNull(theData(0)("SuccessCount")) And IsDBNull(theData(0)("FailCount")) Then
                                .Add("")
                            Else
                                .Add(Format(dblPacketLossPct, strNumberFormat2) & "%")
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(9).ForeColor = GetPcktLossPctColour(dblPacketLossPct)
                                End If
                            End If

                            .Add(Format(dblMOS, strNumberFormat3))
                            If bolColourGrade Then
                                itmItems(lngX).SubItems(10).ForeColor = GetMOSColour(dblMOS)
                            End If

                            If IsDBNull(theData(0)("Last Fail")) Then
                                .Add("")
                            Else
                                dteLastFail = CType(theData(0)("Last Fail"), Date)
                                ' Failures from today show only the time with seconds. Older ones
                                ' show day, month and time.
                                If dteLastFail.Date = Now.Date Then
                                    .Add(Format(dteLastFail, "h:mm:ss tt"))
                                Else
                                    .Add(Format(dteLastFail, "d MMM h:mm tt"))
                                End If
                            End If
                        Else
                            'do nothing
                        End If
                    End With
                Else
                    ' Without the jitter columns, Pkt Loss sits at SubItems(7), and no jitter or
                    ' MOS values are computed.
                    With itmItems(lngX).SubItems
                        If bolColourGrade Then
                            itmItems(lngX).UseItemStyleForSubItems = False
                        End If
                        .Add(adoData.Tables("theData").Rows(lngX).Item("hstHostName").ToString)
                        If theData.Count = 1 Then
                            If IsDBNull(theData(0)("Last")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Last"), strNumberFormat))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(2).ForeColor = GetLatencyColour(theData(0)("Last"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Min")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Min"), strNumberFormat))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(3).ForeColor = GetLatencyColour(theData(0)("Min"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Max")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Max"), strNumberFormat))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(4).ForeColor = GetLatencyColour(theData(0)("Max"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Avg")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Avg"), strNumberFormat2))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(5).ForeColor = GetLatencyColour(theData(0)("Avg"))
                                End If
                            End If
                            If IsDBNull(theData(0)("Min")) Or IsDBNull(theData(0)("Max")) Then
                                .Add("")
                            Else
                                .Add(Format(theData(0)("Max") - theData(0)("Min"), strNumberFormat))
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(6).ForeColor = GetLatencyColour(theData(0)("Max") - theData(0)("Min"))
                                End If
                            End If

                            'get values for success/fail/latency for packet loss
                            If Not IsDBNull(theData(0)("SuccessCount")) Then
                                intSuccessCount = theData(0)("SuccessCount")
                            Else
                                intSuccessCount = 0
                            End If
                            If Not IsDBNull(theData(0)("FailCount")) Then
                                intFailCount = theData(0)("FailCount")
                            Else
                                intFailCount = 0
                            End If

                            intTotal = intSuccessCount + intFailCount

                            If IsDBNull(theData(0)("SuccessCount")) And IsDBNull(theData(0)("FailCount")) Then
                                .Add("")
                            Else
                                ' Example: 1 failure and 9 successes give 10.0%.
                                dblPacketLossPct = (intFailCount / intTotal) * 100
                                .Add(Format(dblPacketLossPct, strNumberFormat2) & "%")
                                If bolColourGrade Then
                                    itmItems(lngX).SubItems(7).ForeColor = GetPcktLossPctColour(dblPacketLossPct)
                                End If
                            End If

                            If IsDBNull(theData(0)("Last Fail")) Then
                                .Add("")
                            Else
                                dteLastFail = CType(theData(0)("Last Fail"), Date)
                                If dteLastFail.Date = Now.Date Then
                                    .Add(Format(dteLastFail, "h:mm:ss tt"))
                                Else
                                    .Add(Format(dteLastFail, "d MMM h:mm tt"))
                                End If
                            End If
                        Else
                            'do nothing
                        End If
                    End With
                End If
            Next

            ' After the loop, lngX is one past the last index, so the return value equals the
            ' number of hosts listed. Example: 5 hosts give 5. An exception before this point
            ' leaves it at 0.
            theListView.Items.AddRange(itmItems.ToArray)
            lngReturn = lngX
            itmItems = Nothing

            If autoSizeColumns = True Then
                For Each cl As ColumnHeader In theListView.Columns
                    ' A width of -2 sizes each column to fit both its header and its widest
                    ' content.
                    cl.Width = -2
                Next cl
            End If

            'plot the graph
            If (My.Settings.ViewGraphAutoRefresh And bolAutomatic) Or bolAutomatic = False Then
                ' The chart is replotted on every manual load. Automatic loads replot only when
                ' ViewGraphAutoRefresh is on.
                PlotChart(chtChart, intViewMode, bolDontShowTimeouts, strIPFilter, strIPExFilter)
            End If

        Catch ex As Exception
            If displayErrorMessage = True Then
                MsgBox("An error occurred loading summary data: " & ex.ToString, vbOKOnly + vbExclamation)
            End If
        Finally
            adpMain = Nothing
            cmdMain = Nothing
            adoData.Dispose()
            adoLast.Dispose()
            ' The bound check stops a stale index from pointing past a list that has become
            ' shorter.
            If varLastSelectedIndex > -1 And theListView.Items.Count > 0 And varLastSelectedIndex < theListView.Items.Count Then
                theListView.Items(varLastSelectedIndex).Selected = True
                theListView.Items(varLastSelectedIndex).Focused = True
                theListView.Items(varLastSelectedIndex).EnsureVisible()
            End If
            theListView.EndUpdate()
        End Try

        Return lngReturn

    End Function


    ''' <summary>
    ''' Builds the same summary with a different query plan. With ShowJitter off, one LEFT JOIN
    ''' query returns a row for every host. Then, for each host, one query fetches failure data and
    ''' one fetches the newest log, so n hosts cost 2n + 1 queries. The status icons, columns and
    ''' colours follow LoadLogDataIntoListView's non-jitter layout.
    ''' </summary>
    Function LoadLogDataIntoListView2(ByRef theListView As Windows.Forms.ListView,
                                strFilterSQL As String,
                                ByRef chtChart As Chart,
                                bolAuto As Boolean,
                                Optional generateHeaders As Boolean = True,
                                Optional autoSizeColumns As Boolean = True,
                                Optional displayErrorMessage As Boolean = True,
                                Optional intViewMode As Integer = 3,
                                Optional bolAutomatic As Boolean = False,
                                Optional bolDontShowTimeouts As Boolean = False,
                                Optional strIPFilter As String = "",
                                Optional strIPExFilter As String = "") As Long
        ' Returns the index count of the last item in the datasource.
        Dim adoData As New DataSet
        Dim adoLast As New DataSet
        Dim adoFail As New DataSet

        Dim lngX As Long
        Dim strNumberFormat As String = "N0"
        Dim strNumberFormat2 As String = "N1" 'used for average to make it one number after the dec point

        Dim cmdMain As Object = -1, adpMain As Object = -1
        Dim cmdLast As Object = -1, adpLast As Object = -1
        Dim cmdFail As Object = -1, adpFail As Object = -1
        Dim varLastSelectedIndex As Integer = -1

        Dim strSQL As String = ""
        Dim strSQLLast As String = ""
        Dim strSQLFail As String = ""


        Dim lngReturn As Long = -1
        Dim dteLastFail As Date
        Dim bolRedraw As Boolean = False
        Dim bolColourGrade As Boolean = My.Settings.ColourGradeLatency

        Dim intSuccessCount As Integer
        Dim intFailCount As Integer
        Dim intTotal As Integer
        Dim dblPacketLoss As Double

        Dim bolhasJitter As Boolean = My.Settings.ShowJitter

        If theListView.Items.Count > 0 Then
            If theListView.SelectedItems.Count = 1 Then
                varLastSelectedIndex = theListView.SelectedItems(0).Index
            End If
        End If

        _connectDBObjects(cmdMain, adpMain)
        _connectDBObjects(cmdLast, adpLast)
        _connectDBObjects(cmdFail, adpFail)

        Try
            lngReturn = 0

            ' Here the renamed filter is used with And by every query, because each already has a
            ' WHERE clause or an ON condition.
            Dim strLastFilterSQL As String = Replace(strFilterSQL, "Dupe1", "tblLogs")
            Dim strLastOnlyFilterSQL As String = strLastFilterSQL

            If strLastOnlyFilterSQL <> "" Then
                strLastOnlyFilterSQL = " And (" & strLastOnlyFilterSQL & ")"
            End If

            theListView.BeginUpdate()
            theListView.Items.Clear()
            If bolhasJitter = True And theListView.Columns.Count = 9 Then
                bolRedraw = True
            Else
                If bolhasJitter = False And theListView.Columns.Count = 12 Then
                    bolRedraw = True
                End If
            End If

            If generateHeaders = True Or bolRedraw = True Then
                theListView.Columns.Clear()
                theListView.Columns.Add("Name")
                theListView.Columns.Add("Host")
                theListView.Columns.Add("Last")
                theListView.Columns.Add("Min")
                theListView.Columns.Add("Max")
                theListView.Columns.Add("Avg")
                theListView.Columns.Add("Rng")
                If bolhasJitter = True Then theListView.Columns.Add("Jit")
                If bolhasJitter = True Then theListView.Columns.Add("Jit %")
                theListView.Columns.Add("Pkt Loss")
                If bolhasJitter = True Then theListView.Columns.Add("MOS")
                theListView.Columns.Add("Last Fail")
            End If

            If Not bolhasJitter Then
                ' The success and time conditions sit in the LEFT JOIN's ON clause, so hosts with
                ' no matching logs still get a row with NULL statistics and a SuccessCount of 0.
                ' Rows are ordered by description to match the other summary.
                strSQL = "SELECT hstID, hstDescription, hstHostName, hstEnabled, Min(MainTable.logLatency) As Min, Max(MainTable.logLatency) As Max, Avg(MainTable.logLatency) As Avg, Count(MainTable.logID) As [SuccessCount] FROM tblHosts LEFT JOIN tblLogs AS MainTable ON tblHosts.hstID = MainTable.logHstID AND MainTable.logSuccess=1 " & Replace(strLastOnlyFilterSQL, "tblLogs", "MainTable") & " GROUP BY tblHosts.hstID ORDER BY hstDescription"
            End If

            cmdMain.CommandText = strSQL
            adpMain.SelectCommand = cmdMain
            adpMain.Fill(adoData, "theData")

            ' One element per host row. With no hosts the upper bound is -1 and the array is
            ' empty.
            Dim itmItems(adoData.Tables("theData").Rows.Count - 1) As ListViewItem

            For lngX = 0 To adoData.Tables("theData").Rows.Count - 1
                With adoData.Tables("theData").Rows(lngX)
                    ' Failure count and latest failure time for one host within the filter. With no
                    ' GROUP BY there is always one row, a count of 0 when the host has no failures.
                    strSQLFail = "SELECT logHstID, Max(logTimeDate) As [Last Fail], Count(logID) As [FailCount] " &
                                        "FROM tblLogs WHERE (logHstID=" & .Item("hstID") & ") AND (logSuccess=0) " & strLastOnlyFilterSQL
                    cmdFail.CommandText = strSQLFail
                    adpFail.SelectCommand = cmdFail
                    ' Cleared before each Fill so that Rows(0) is the current host's result, not
                    ' an earlier host's.
                    adoFail.Clear()
                    adpFail.Fill(adoFail, "theData")

                    ' As in the summary query, Max(logID) being the only aggregate makes Last and
                    ' Last Success come from the host's newest log in range (NULL with no log).
                    strSQLLast = "SELECT logHstID, " &
                                                "    Max(logID) As TheLastLogID, " &
                                                "    logTimeDate As TheLastTimeDate, " &
                                                "    logLatency As [Last], " &
                                                "    logSuccess As [Last Success] " &
                                    "FROM tblLogs WHERE (logHstID=" & .Item("hstID") & ") " & strLastOnlyFilterSQL

                    cmdLast.CommandText = strSQLLast
                    adpLast.SelectCommand = cmdLast
                    ' Cleared for the same reason. The aggregate has no GROUP BY, so Rows(0)
                    ' always exists and a host without logs reads NULL.
                    adoLast.Clear()
                    adpLast.Fill(adoLast, "theData")

                    itmItems(lngX) = New ListViewItem
                    itmItems(lngX).Tag = .Item("hstID")
                    If .Item("hstEnabled") = 0 Then
                        itmItems(lngX).ImageIndex = 0
                    Else
                        ' A NULL Last Success means the host has no log in range, and it gets icon
                        ' 3 like in the other summary.
                        If IsDBNull(adoLast.Tables("theData").Rows(0)("Last Success")) Then
                            itmItems(lngX).ImageIndex = 3
                        Else
                            If adoLast.Tables("theData").Rows(0)("Last Success") = 0 Then
                                itmItems(lngX).ImageIndex = 2
                            Else
                                itmItems(lngX).ImageIndex = 1
                            End If
                        End If
                    End If
                    If IsDBNull(.Item("hstDescription")) Then
                        itmItems(lngX).Text = ""
                    Else
                        itmItems(lngX).Text = .Item("hstDescription").ToString
                    End If
                    If Not bolhasJitter Then
                        If bolColourGrade Then
                            itmItems(lngX).UseItemStyleForSubItems = False
                        End If
                        itmItems(lngX).SubItems.Add(.Item("hstHostName").ToString)
                        If IsDBNull(adoLast.Tables("theData").Rows(0)("Last")) Then
                            itmItems(lngX).SubItems.Add("")
                        Else
                            itmItems(lngX).SubItems.Add(Format(adoLast.Tables("theData").Rows(0)("Last"), strNumberFormat))
                            If bolColourGrade Then itmItems(lngX).SubItems(2).ForeColor = GetLatencyColour(adoLast.Tables("theData").Rows(0)("Last"))
                        End If
                        If IsDBNull(.Item("Min")) Then
                            itmItems(lngX).SubItems.Add("")
                        Else
                            itmItems(lngX).SubItems.Add(Format(.Item("Min"), strNumberFormat))
                            If bolColourGrade Then itmItems(lngX).SubItems(3).ForeColor = GetLatencyColour(.Item("Min"))
                        End If
                        If IsDBNull(.Item("Max")) Then
                            itmItems(lngX).SubItems.Add("")
                        Else
                            itmItems(lngX).SubItems.Add(Format(.Item("Max"), strNumberFormat))
                            If bolColourGrade Then itmItems(lngX).SubItems(4).ForeColor = GetLatencyColour(.Item("Max"))
                        End If
                        If IsDBNull(.Item("Avg")) Then
                            itmItems(lngX).SubItems.Add("")
                        Else
                            itmItems(lngX).SubItems.Add(Format(.Item("Avg"), strNumberFormat2))
                            If bolColourGrade Then itmItems(lngX).SubItems(5).ForeColor = GetLatencyColour(.Item("Avg"))
                        End If
                        If IsDBNull(.Item("Min")) Or IsDBNull(.Item("Max")) Then
                            itmItems(lngX).SubItems.Add("")
                        Else
                            itmItems(lngX).SubItems.Add(Format(.Item("Max") - .Item("Min"), strNumberFormat))
                        End If

                        'get values for success/fail/latency for packet loss
                        If Not IsDBNull(.Item("SuccessCount")) Then
                            intSuccessCount = .Item("SuccessCount")
                        Else
                            intSuccessCount = 0
                        End If
                        ' FailCount comes from Count(), so it is 0 rather than NULL when a host
                        ' has no failures in range.
                        If Not IsDBNull(adoFail.Tables("theData").Rows(0)("FailCount")) Then
                            intFailCount = adoFail.Tables("theData").Rows(0)("FailCount")
                        Else
                            intFailCount = 0
                        End If

                        intTotal = intSuccessCount + intFailCount

                        ' A host with no rows in range at all has a total of 0, and its loss cell
                        ' is left blank instead of being divided.
                        If intTotal = 0 Then
                            itmItems(lngX).SubItems.Add("")
                        Else
                            dblPacketLoss = (intFailCount / intTotal) * 100
                            itmItems(lngX).SubItems.Add(Format(dblPacketLoss, strNumberFormat2) & "%")

                            If bolColourGrade Then itmItems(lngX).SubItems(7).ForeColor = GetPcktLossPctColour(dblPacketLoss)
                        End If

                        If IsDBNull(adoFail.Tables("theData").Rows(0)("Last Fail")) Then
                            itmItems(lngX).SubItems.Add("")
                        Else
                            dteLastFail = CType(adoFail.Tables("theData").Rows(0)("Last Fail"), Date)
                            If dteLastFail.Date = Now.Date Then
                                itmItems(lngX).SubItems.Add(Format(dteLastFail, "h:mm:ss tt"))
                            Else
                                itmItems(lngX).SubItems.Add(Format(dteLastFail, "d MMM h:mm tt"))
                            End If
                        End If
                    End If

                End With
            Next
            theListView.Items.AddRange(itmItems.ToArray)
            ' As in the other summary, the returned value equals the number of hosts listed.
            lngReturn = lngX
            itmItems = Nothing

            If autoSizeColumns = True Then
                For Each cl As ColumnHeader In theListView.Columns
                    cl.Width = -2
                Next cl
            End If

            'plot the graph
            If (My.Settings.ViewGraphAutoRefresh And bolAutomatic) Or bolAutomatic = False Then
                PlotChart(chtChart, intViewMode, bolDontShowTimeouts, strIPFilter, strIPExFilter)
            End If

        Catch ex As Exception
            If displayErrorMessage = True Then
                MsgBox("An error occurred loading summary data: " & ex.ToString, vbOKOnly + vbExclamation)
            End If
        Finally
            adpMain = Nothing
            cmdMain = Nothing
            adoData.Dispose()
            adpLast = Nothing
            cmdLast = Nothing
            adoLast.Dispose()
            adpFail = Nothing
            cmdFail = Nothing
            adoFail.Dispose()
            If varLastSelectedIndex > -1 And theListView.Items.Count > 0 And varLastSelectedIndex < theListView.Items.Count Then
                theListView.Items(varLastSelectedIndex).Selected = True
                theListView.Items(varLastSelectedIndex).Focused = True
                theListView.Items(varLastSelectedIndex).EnsureVisible()
            End If
            theListView.EndUpdate()
        End Try

        Return lngReturn

    End Function

    ''' <summary>
    ''' Shows any query result in a list view. Column 0 becomes the item text and columns 1 up to
    ''' the last shown become subitems, while the final intHideLastColumns columns are not
    ''' displayed. Column intImageIndexColumn picks the icon and column intStartColumn becomes the
    ''' tag, so the caller's column order decides what appears.
    ''' </summary>
    Function LoadEventLogDataIntoListView(ByRef theListView As Windows.Forms.ListView,
                                strSQL As String,
                                bolAuto As Boolean,
                                Optional generateHeaders As Boolean = True,
                                Optional autoSizeColumns As Boolean = True,
                                Optional displayErrorMessage As Boolean = True,
                                Optional ByRef lngListviewMaxItemsToDisplay As Long = -1) As Long

        ' Returns the index count of the last item in the datasource.
        Dim adoData As New DataSet
        Dim lngX As Long
        Dim strDataType As String
        Dim theHeader As ColumnHeader
        Dim returnValue As Long = -1

        Dim cmdMain As Object = -1, adpMain As Object = -1
        Dim varLastSelectedIndex As Integer = -1

        ' These positions match LoadEventLogData's column order: Event Type is at index 2 and
        ' Event ID at index 3, and both are the hidden last two columns.
        Dim intStartColumn As Integer = 3
        Dim intImageIndexColumn = 2
        Dim intHideLastColumns = 2

        If theListView.Items.Count > 0 Then
            If theListView.SelectedItems.Count = 1 Then
                varLastSelectedIndex = theListView.SelectedItems(0).Index
            End If
        End If
        _connectDBObjects(cmdMain, adpMain)
        Try
            returnValue = 0

            cmdMain.CommandText = strSQL
            adpMain.SelectCommand = cmdMain
            adpMain.Fill(adoData, "theData")

            theListView.BeginUpdate()
            theListView.Items.Clear()

            If generateHeaders = True Then
                theListView.Columns.Clear()
                ' With LoadEventLogData's four columns, this makes headers only for Event Time and
                ' Event Detail.
                For lngX = 0 To adoData.Tables("theData").Columns.Count - 1 - intHideLastColumns
                    theHeader = New ColumnHeader
                    theHeader.Text = Convert.ToString(adoData.Tables("theData").Columns(CInt(lngX)))
                    theListView.Columns.Add(theHeader)
                Next lngX
                theHeader = Nothing
            End If

            Dim lngMaxCount As Long
            ' -1 shows every row. Otherwise the count is capped: 500 rows with a limit of 100 give
            ' indexes 0 to 99, and 0 rows give an empty array.
            If lngListviewMaxItemsToDisplay = -1 Then
                lngMaxCount = adoData.Tables("theData").Rows.Count - 1
            Else
                If adoData.Tables("theData").Rows.Count < lngListviewMaxItemsToDisplay Then
                    lngMaxCount = adoData.Tables("theData").Rows.Count - 1
                Else
                    lngMaxCount = lngListviewMaxItemsToDisplay - 1
                End If
            End If

            Dim itmItems(lngMaxCount) As ListViewItem

            For lngX = 0 To lngMaxCount
                itmItems(lngX) = New ListViewItem
                itmItems(lngX).Tag = adoData.Tables("theData").Rows(lngX).Item(intStartColumn)
                ' Any value without a matching case leaves ImageIndex at its default of -1, so no
                ' icon is shown.
                Select Case adoData.Tables("theData").Rows(lngX).Item(intImageIndexColumn)
                    Case EventType.TypeInfo
                        itmItems(lngX).ImageIndex = 0
                    Case EventType.TypeWarn
                        itmItems(lngX).ImageIndex = 1
                    Case EventType.TypeError
                        itmItems(lngX).ImageIndex = 2
                End Select

                If IsDBNull(adoData.Tables("theData").Rows(lngX).Item(0)) Then
                    itmItems(lngX).Text = ""
                Else
                    ' Formatting follows the column's .NET type. DateTime values show day, month
                    ' and time. Double and Decimal values are rounded with thousands separators,
                    ' for example 1234.6 as "1,235". Anything else uses ToString.
                    strDataType = adoData.Tables("theData").Columns(0).DataType.ToString
                    Select Case strDataType
                        Case "System.DateTime"
                            itmItems(lngX).Text = Format(adoData.Tables("theData").Rows(lngX).Item(0), "d MMM h:mm:ss tt")

                        Case "System.Double", "System.Decimal"
                            itmItems(lngX).Text = Format(adoData.Tables("theData").Rows(lngX).Item(0), "##,##0")

                        Case Else
                            itmItems(lngX).Text = adoData.Tables("theData").Rows(lngX).Item(0).ToString
                    End Select
                End If

                Dim intX As Int16
                For intX = 1 To adoData.Tables("theData").Columns.Count - 1 - intHideLastColumns
                    If IsDBNull(adoData.Tables("theData").Rows(lngX).Item(intX)) Then
                        itmItems(lngX).SubItems.Add("")
                    Else
                        strDataType = adoData.Tables("theData").Columns(intX).DataType.ToString
                        Select Case strDataType
                            Case "System.DateTime"
                                itmItems(lngX).SubItems.Add(Format(adoData.Tables("theData").Rows(lngX).Item(intX), "d MMM h:mm:ss tt"))
                            Case "System.Double", "System.Decimal"
                                itmItems(lngX).SubItems.Add(Format(adoData.Tables("theData").Rows(lngX).Item(intX), "##,##0"))
                            Case Else
                                itmItems(lngX).SubItems.Add(adoData.Tables("theData").Rows(lngX).Item(intX).ToString)
                        End Select
                    End If
                Next
            Next

            theListView.Items.AddRange(itmItems.ToArray)
            ' One past the last index, so this equals the number of items shown, which is at most
            ' the display limit.
            returnValue = lngX
            itmItems = Nothing

            If autoSizeColumns = True Then
                For Each cl As ColumnHeader In theListView.Columns
                    cl.Width = -2
                Next cl
            End If

        Catch ex As Exception
            If displayErrorMessage = True Then
                MsgBox("An error occurred loading listview '" & theListView.Name &
                       "' with data from the following SQL statement:" & vbNewLine & vbNewLine &
                       strSQL & vbNewLine & vbNewLine & ex.Message,
                       vbOKOnly + vbExclamation)
            End If
        Finally
            adpMain = Nothing
            cmdMain = Nothing
            adoData.Dispose()
            If varLastSelectedIndex > -1 And theListView.Items.Count > 0 And varLastSelectedIndex < theListView.Items.Count Then
                theListView.Items(varLastSelectedIndex).Selected = True
                theListView.Items(varLastSelectedIndex).Focused = True
                theListView.Items(varLastSelectedIndex).EnsureVisible()
            End If
            theListView.EndUpdate()
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Returns True without touching an existing file. Otherwise it creates an empty file for
    ''' CreateDatabaseTables to fill, and any exception gives False.
    ''' </summary>
    Function CreateDatabase(Filename As String) As Boolean
        Try
            If IO.File.Exists(Filename) = True Then
                Return (True)
            End If
            ' CreateFile only makes an empty file. Tables and settings come later from
            ' CreateDatabaseTables.
            SQLiteConnection.CreateFile(Filename)
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Applies connection and file settings, then creates the events, hosts and logs tables with
    ''' their indexes in a single batch. The result reflects only exceptions that reach this method.
    ''' </summary>
    Function CreateDatabaseTables() As Boolean
        Dim strSQL As String
        strSQL = ""
        Try

            ' page_size only takes effect before the first table exists and cannot change once WAL
            ' is active, so it must come first, before journal_mode and the CREATE statements. WAL
            ' mode is stored in the file, while cache size, synchronous and temp_store apply to
            ' the connection.
            ExecuteSQL("PRAGMA page_size=4096; " &
                            "PRAGMA cache_size=10000; " &
                            "PRAGMA locking_mode=NORMAL; " &
                            "PRAGMA synchronous=NORMAL; " &
                            "PRAGMA journal_mode=WAL; " &
                            "PRAGMA temp_store=MEMORY;", False)

            ' Every timestamp column is indexed because all window filters compare on it. logHstID
            ' links logs to hstID without a declared foreign key, which is why the delete routines
            ' remove logs explicitly.
            strSQL = "CREATE TABLE [tblEvents] (" &
                            "   [evtID] INTEGER UNIQUE PRIMARY KEY NOT NULL, " &
                            "   [evtTimeDate] DATETIME, " &
                            "   [evtDetail] TEXT, " &
                            "   [evtType] INTEGER); " &
                            " CREATE INDEX [evtID_index] ON [tblEvents] ([evtID]); " &
                            " CREATE INDEX [evtTimeDate_index] ON [tblEvents] ([evtTimeDate]); " &
                            "  CREATE TABLE [tblHosts] (" &
                            "   [hstID] INTEGER UNIQUE PRIMARY KEY NOT NULL, " &
                            "   [hstDescription] TEXT, " &
                            "   [hstHostName] TEXT, " &
                            "   [hstEnabled] INTEGER); " &
                            "  CREATE INDEX [hstEnabled_index] ON [tblHosts] ([hstEnabled]); " &
                            " CREATE INDEX [hstID_index] ON [tblHosts] ([hstID]); " &
                            "  CREATE TABLE [tblLogs] (" &
                            "   [logID] INTEGER UNIQUE PRIMARY KEY NOT NULL, " &
                            "   [logHstID] INTEGER, " &
                            "   [logTimeDate] DATETIME, " &
                            "   [logLatency] FLOAT, " &
                            "   [logSuccess] INTEGER); " &
                            " CREATE INDEX [logHstID_index] ON [tblLogs] ([logHstID]); " &
                            " CREATE INDEX [logID_index] ON [tblLogs] ([logID]); " &
                            " CREATE INDEX [logTimeDate_index] ON [tblLogs] ([logTimeDate]); " &
                            "CREATE INDEX [logSuccess_index] ON [tblLogs] ([logSuccess]);"
            ExecuteSQL(strSQL, False)
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try
    End Function

End Class
