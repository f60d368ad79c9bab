' Pings all 256 addresses a.b.c.0 to a.b.c.255 of a base taken from three numeric fields, and lets
' the user keep the hosts that reply. butScan_Click builds the base and starts bkwIPScan. DoWork
' sends asynchronous pings in batches and waits for PingResult to count each batch's completions.
' PingResult adds replying hosts to the shared dsHosts table and passes progress and new rows to
' the UI through ReportProgress. When the worker ends, the list is rebuilt from dsHosts, which can
' then be saved to a tab-separated text file or inserted into tblHosts through logsDB.
' SetupDataset must run before any scan, and Load calls it first.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Threading
Public Class frmPingSweep

    ''' <summary>
    ''' Set to True only at the end of Load, after the saved octets have been restored into the
    ''' numeric fields.
    ''' </summary>
    Public bolFormIsLoaded As Boolean = False
    ''' <summary>
    ''' Holds the base address with its trailing dot, such as "10.0.0.". It is built on each Scan
    ''' click, and DoWork appends 0 to 255 to it.
    ''' </summary>
    Dim strIPAddress As String = ""
    ''' <summary>
    ''' Set by the Cancel click and cleared on each new scan. DoWork polls it during each batch wait
    ''' and again after each batch.
    ''' </summary>
    Dim bolCancel As Boolean = False
    ''' <summary>
    ''' Counts the replying hosts in the current scan. DoWork resets it, PingResult increments it
    ''' with Interlocked, and the label and final message show it.
    ''' </summary>
    Dim _intCount As Int32 = 0

    ''' <summary>
    ''' Holds table "Hosts" with the columns "IP Address" then "Hostname", built by SetupDataset.
    ''' Ping callbacks write to it under SyncLock, and the save routines and the list reload read
    ''' it.
    ''' </summary>
    Dim dsHosts As New DataSet

    ''' <summary>
    ''' This counts the pings of the current batch that have completed. It is reset at the start of
    ''' every batch. Completions arrive on several threads, so it is counted with Interlocked.
    ''' </summary>
    Dim _intThreadCount As Int32 = 0
    ''' <summary>
    ''' The progress is counted with Interlocked, as completions arrive on several threads. VB's /
    ''' does not truncate the progress division.
    ''' </summary>
    Dim _intPingProgress As Int32 = 0
    ''' <summary>
    ''' Number of addresses in the sweep, which is 256. Being a Double, it makes the progress ratio
    ''' fractional, so 64 completions give 64 / 256 * 100 = 25 percent.
    ''' </summary>
    Dim _intPingTotal As Double = 0

    ''' <summary>
    ''' Batch size for DoWork. The 256 addresses go out as 12 batches of 20 and a final batch of 16.
    ''' </summary>
    Const MaximumThreads As Int16 = 20

    ''' <summary>
    ''' Copied from chkResolve when a scan starts, so changing the box during a scan has no effect
    ''' until the next one.
    ''' </summary>
    Dim bolResolve As Boolean = True
    ''' <summary>
    ''' Builds one line per collected row, as hostname, tab, IP address, CRLF, before showing the
    ''' dialog. It returns True only when the user confirms and the write succeeds. If the user
    ''' cancels, it returns False with no message.
    ''' </summary>
    Private Function _saveHostsToTextFile() As Boolean

        Dim sb As String = ""
        Dim dlg As New SaveFileDialog

        _saveHostsToTextFile = False

        Try
            For i As Int32 = 0 To dsHosts.Tables("Hosts").Rows.Count - 1
                sb &= dsHosts.Tables("Hosts").Rows(i)("Hostname") & vbTab & dsHosts.Tables("Hosts").Rows(i)("IP Address") & vbCrLf
            Next

            dlg.Title = "Save as..."
            dlg.Filter = "Text file *.txt|*.txt|All files *.*|*.*"

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                System.IO.File.WriteAllText(dlg.FileName, sb)
                _saveHostsToTextFile = True
                MsgBox("File saved successfully.", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MsgBox("Error saving hosts to file: " & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            ' Disposing in Finally covers the saved, cancelled and error paths alike.
            dlg.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Inserts the found hosts into tblHosts inside one transaction, with Hostname as
    ''' hstDescription and IP address as hstHostName. It skips rows with an empty Hostname and
    ''' addresses that DoesHostExistInDatabase already reports. A failed insert is counted and
    ''' listed rather than stopping the loop. The function returns True once the loop finishes, even
    ''' if some inserts failed.
    ''' </summary>
    Private Function _addHostsToDB() As Boolean
        Dim strSql As String
        Dim strInsert As String = 0
        Dim intErrors As Int32 = 0
        Dim strFailures As String = ""

        _addHostsToDB = False

        Try

            ' The answer becomes the unquoted literal 1 or 0 written into hstEnabled.
            If MsgBox("Do you wish to enable the hosts when adding them?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Enable the hosts?") = MsgBoxResult.Yes Then
                strInsert = "1"
            Else
                strInsert = "0"
            End If

            ' Start transaction
            logsDB.ExecuteSQL("BEGIN TRANSACTION", False)

            For i As Int32 = 0 To dsHosts.Tables("Hosts").Rows.Count - 1
                If dsHosts.Tables("Hosts").Rows(i)("Hostname") <> "" Then
                    ' We want to check on whether the host exists already
                    If logsDB.DoesHostExistInDatabase(dsHosts.Tables("Hosts").Rows(i)("IP Address")) = False Then
                        ' Single quotes are doubled so that a name containing an apostrophe stays
                        ' inside its SQL string literal.
                        strSql = "INSERT INTO tblHosts (hstDescription, hstHostName, hstEnabled) VALUES ('" & Replace(CStr(dsHosts.Tables("Hosts").Rows(i)("Hostname")), "'", "''") & "', '" & Replace(CStr(dsHosts.Tables("Hosts").Rows(i)("IP Address")), "'", "''") & "', " & strInsert & ")"
                        Try
                            If logsDB.ExecuteSQL(strSql, False) = False Then
                                intErrors += 1
                                If strFailures <> "" Then strFailures = strFailures & vbCrLf
                                strFailures = strFailures & dsHosts.Tables("Hosts").Rows(i)("IP Address")
                            End If
                        Catch ex As Exception
                            intErrors += 1
                            If strFailures <> "" Then strFailures = strFailures & vbCrLf
                            strFailures = strFailures & dsHosts.Tables("Hosts").Rows(i)("IP Address")
                        End Try

                    End If
                End If
            Next

            _addHostsToDB = True

            If intErrors > 0 Then
                MsgBox(intErrors & " error(s) occurred attempting to add the hosts to the database. Hosts that were not added are:" & vbCrLf & vbCrLf & strFailures, MsgBoxStyle.Exclamation)
            Else
                MsgBox("Hosts added successfully.", MsgBoxStyle.Information)
            End If

            ' Exit Function inside Try still runs Finally, so COMMIT is sent after success and
            ' also after a caught error.
            Exit Function

        Catch ex As Exception
            MsgBox("Error adding hosts to database: " & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            ' End transaction
            logsDB.ExecuteSQL("COMMIT TRANSACTION", False)
        End Try


    End Function
    ''' <summary>
    ''' Shows the first table of dsData in theListView: column 0 becomes each item's text and later
    ''' columns become subitems. Items are always cleared, while columns are rebuilt from the
    ''' table's column names only when generateHeaders is set. A row that throws keeps whatever text
    ''' it had been given before the failure.
    ''' </summary>
    Public Function LoadDataSetIntoListView(ByRef theListView As System.Windows.Forms.ListView, ByRef dsData As DataSet, Optional ByVal generateHeaders As Boolean = True, Optional ByVal autoSizeColumns As Boolean = True, Optional ByVal displayErrorMessage As Boolean = True, Optional ByRef lngListviewMaxItemsToDisplay As Long = -1) As Long

        Dim lngX As Long
        Dim X As Int16
        Dim strDataType As String
        Dim arrLVData() As System.Windows.Forms.ListViewItem
        Dim objColumnHeader As System.Windows.Forms.ColumnHeader

        '   Function returns:
        '       0   successfully loaded, no items in dataset
        '       >0  success, returns count of how many items added to listview
        '       -1  failed

        LoadDataSetIntoListView = -1

        Try

            LoadDataSetIntoListView = 0

            ' Begin updating
            theListView.BeginUpdate()

            '   Clear out the listview
            theListView.Items.Clear()

            If generateHeaders = True Then
                '   Clear out the columns
                theListView.Columns.Clear()

                ' Put in the headers
                For X = 0 To dsData.Tables(0).Columns.Count - 1
                    objColumnHeader = New System.Windows.Forms.ColumnHeader
                    objColumnHeader.Text = Convert.ToString(dsData.Tables(0).Columns(X))

                    ' Add the headers
                    theListView.Columns.Add(objColumnHeader)
                Next

                objColumnHeader = Nothing
            End If

            Dim lngMaxIterations As Long

            ' A value of -1 means all rows. With 50 rows, a limit of 20 builds indices 0 to 19,
            ' and a limit of 100 builds 0 to 49. An empty table gives -1, so ReDim makes an empty
            ' array and the loop never runs.
            If lngListviewMaxItemsToDisplay = -1 Then
                lngMaxIterations = dsData.Tables(0).Rows.Count - 1
            Else
                If dsData.Tables(0).Rows.Count < lngListviewMaxItemsToDisplay Then
                    lngMaxIterations = dsData.Tables(0).Rows.Count - 1
                Else
                    lngMaxIterations = lngListviewMaxItemsToDisplay - 1
                End If
            End If

            ' Items are collected in an array and added with a single AddRange, which together
            ' with BeginUpdate avoids a redraw for every row.
            ReDim arrLVData(lngMaxIterations)

            ' Loop through each row in the first column
            For lngX = 0 To lngMaxIterations
                Try
                    arrLVData(lngX) = New System.Windows.Forms.ListViewItem

                    ' Check whether this dataset item is dbnull; if so, don't call .tostring because it'll generate an error
                    If IsDBNull(dsData.Tables(0).Rows(lngX).Item(0)) = True Then
                        arrLVData(lngX).Text = ""
                    Else
                        strDataType = dsData.Tables(0).Columns(0).DataType.ToString
                        Select Case strDataType
                            Case Is = "System.DateTime"
                                ' Dates show day-first with a 12-hour clock. Doubles and decimals
                                ' are rounded to whole numbers with thousands separators, so
                                ' 1234.6 shows as "1,235".
                                arrLVData(lngX).Text = Format(dsData.Tables(0).Rows(lngX).Item(0), "dd/MM/yyyy hh:mm:ss tt")
                            Case Is = "System.Double", "System.Decimal"
                                arrLVData(lngX).Text = Format(dsData.Tables(0).Rows(lngX).Item(0), "##,##0")
                            Case Else
                                arrLVData(lngX).Text = dsData.Tables(0).Rows(lngX).Item(0).ToString
                        End Select
                    End If

                    ' Add the columns
                    For X = 1 To dsData.Tables(0).Columns.Count - 1

                        ' Check whether this dataset item is dbnull; if so, don't call .tostring because it'll generate an error
                        If IsDBNull(dsData.Tables(0).Rows(lngX).Item(X)) = True Then
                            arrLVData(lngX).SubItems.Add("")
                        Else
                            strDataType = dsData.Tables(0).Columns(X).DataType.ToString
                            Select Case strDataType
                                Case Is = "System.DateTime"
                                    arrLVData(lngX).SubItems.Add(Format(dsData.Tables(0).Rows(lngX).Item(X), "dd/MM/yyyy hh:mm:ss tt"))
                                Case Is = "System.Double", "System.Decimal"
                                    arrLVData(lngX).SubItems.Add(Format(dsData.Tables(0).Rows(lngX).Item(X), "##,##0"))
                                Case Else
                                    arrLVData(lngX).SubItems.Add(dsData.Tables(0).Rows(lngX).Item(X).ToString)
                            End Select
                        End If

                    Next
                Catch ex As Exception
                    '   Just continue on - if duplicate primary keys come in from the database it might fall over with a display problem
                End Try
            Next

            theListView.Items.AddRange(arrLVData)
            ' After the For loop, lngX is one past the last index, which is the number of items
            ' built: 50 for 50 rows and 0 for an empty table.
            LoadDataSetIntoListView = lngX

            arrLVData = Nothing

            If autoSizeColumns Then
                ' Autosize the columns
                For Each col As System.Windows.Forms.ColumnHeader In theListView.Columns
                    ' -2 is the ListView's auto-size value for a column width, applied after the
                    ' items are in place.
                    col.Width = -2
                Next
            End If

            Exit Function

        Catch ex As Exception
            If displayErrorMessage Then
                MsgBox("An error occurred loading listview '" & theListView.Name & "' with dataset:" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            End If
            Exit Function
        Finally
            ' End updating
            theListView.EndUpdate()
        End Try

    End Function
    ''' <summary>
    ''' Must run once before a scan, because DoWork reaches the table by index 0 and PingResult
    ''' reaches it by the name "Hosts". A second call would fail on the duplicate table name and
    ''' show the message.
    ''' </summary>
    Public Sub SetupDataset()

        Try
            dsHosts.Tables.Add("Hosts")
            dsHosts.Tables("Hosts").Columns.Add("IP Address", System.Type.GetType("System.String"))
            dsHosts.Tables("Hosts").Columns.Add("Hostname", System.Type.GetType("System.String"))
        Catch ex As Exception
            MsgBox("Error setting up hosts dataset: " & ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub
    ''' <summary>
    ''' Handles PingCompleted for each Ping on threads other than the UI thread. Every completion,
    ''' whether reply, timeout or failure, advances the progress count. A successful reply adds a
    ''' row, using the resolved name or the address when resolving is off or the lookup returns "",
    ''' and sends "ip||host" for ProgressChanged to display. The batch counter that DoWork waits on
    ''' is incremented last.
    ''' </summary>
    Private Sub PingResult(sender As Object, e As System.Net.NetworkInformation.PingCompletedEventArgs)
        Try

            ' Update the progress by incrementing progress by 1
            Interlocked.Increment(_intPingProgress)

            If IsNothing(e.Reply) = False Then
                If e.Reply.Status = System.Net.NetworkInformation.IPStatus.Success Then
                    ' UserState is the address string passed as the third argument of SendAsync.
                    If e.UserState <> "" Then
                        Dim strHost As String

                        If bolResolve Then
                            strHost = GetHostNameFromIP(e.UserState)
                            If strHost = "" Then
                                strHost = e.UserState
                            End If
                        Else
                            strHost = e.UserState
                        End If

                        ' A DataTable is not safe for writes from several threads at once.
                        SyncLock dsHosts
                            dsHosts.Tables("Hosts").Rows.Add(New Object() {e.UserState, strHost})
                        End SyncLock

                        Interlocked.Increment(_intCount)

                        ' The Double result is converted to the Integer percentage here, so 1 of
                        ' 256 gives about 0.39, which becomes 0.
                        bkwIPScan.ReportProgress((_intPingProgress / _intPingTotal) * 100, e.UserState & "||" & strHost)

                    End If
                End If
            End If

            ' An empty UserState tells ProgressChanged to update only the bar and the label.
            bkwIPScan.ReportProgress((_intPingProgress / _intPingTotal) * 100, "")

            ' Return the thread
            Interlocked.Increment(_intThreadCount)
        Catch ex As Exception

        Finally
            ' Each Ping serves one address, so the Ping that raised this event is detached and
            ' disposed once its reply has been handled.
            Dim ping As Ping
            ping = sender
            RemoveHandler ping.PingCompleted, AddressOf PingResult
            ping.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the UI thread, so the controls can be updated here.
    ''' Splitting on "||" yields the address at index 0 and the name at index 1.
    ''' </summary>
    Private Sub bkwIPScan_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bkwIPScan.ProgressChanged


        pgrBar.Value = e.ProgressPercentage

        lblFound.Text = "Found " & _intCount & " hosts"

        If e.UserState <> "" Then
            Dim arrResults() As String = Split(e.UserState, "||")
            Dim objItem As New ListViewItem
            objItem.Text = arrResults(0)
            objItem.SubItems.Add(arrResults(1))
            lstIPAddresses.Items.Add(objItem)

        End If

    End Sub

    ''' <summary>
    ''' Runs after DoWork returns, whether finished or cancelled. It restores the caption so the
    ''' next click starts a scan, and replaces the rows added live with a reload from dsHosts.
    ''' Headers are generated only when the list has no columns yet, and existing columns are kept
    ''' on later loads.
    ''' </summary>
    Private Sub bkwIPScan_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkwIPScan.RunWorkerCompleted

        pgrBar.Value = 0

        butScan.Text = "Scan"

        lstIPAddresses.Items.Clear()

        If lstIPAddresses.Columns.Count > 0 Then
            LoadDataSetIntoListView(lstIPAddresses, dsHosts, False, True, True)
        Else
            LoadDataSetIntoListView(lstIPAddresses, dsHosts)
        End If

        MsgBox("Ping sweep completed. Found " & _intCount & " hosts.", MsgBoxStyle.Information)

    End Sub

    Private Sub frmPingSweep_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        Me.Dispose()

    End Sub

    Private Sub frmPingSweep_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Resume Next lets the form close even if reading a field or saving the settings fails.
        On Error Resume Next
        My.Settings.SweepIP01 = numIP01.Value
        My.Settings.SweepIP02 = numIP02.Value
        My.Settings.SweepIP03 = numIP03.Value
        My.Settings.Save()
    End Sub

    Private Sub frmPingSweep_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        SetupDataset()

        numIP01.Value = My.Settings.SweepIP01
        numIP02.Value = My.Settings.SweepIP02
        numIP03.Value = My.Settings.SweepIP03

        bolFormIsLoaded = True

    End Sub

    ''' <summary>
    ''' The button caption holds the scan state. "Scan" starts a scan, "Cancel" asks for a stop, and
    ''' "Cancelling..." ignores clicks until RunWorkerCompleted restores "Scan".
    ''' </summary>
    Private Sub butScan_Click(sender As Object, e As System.EventArgs) Handles butScan.Click

        Select Case butScan.Text
            Case "Scan"
                lstIPAddresses.Items.Clear()
                lblFound.Text = "-"

                butScan.Text = "Cancel"
                bolCancel = False

                bolResolve = chkResolve.Checked

                ' Build up the IP base address
                strIPAddress = numIP01.Value & "." & numIP02.Value & "." & numIP03.Value & "."

                ' Run the scanner in the background
                bkwIPScan.RunWorkerAsync()

            Case "Cancel"

                butScan.Text = "Cancelling..."
                bolCancel = True

            Case Else
                ' Do nothing whilst we're cancelling the operation
        End Select

    End Sub

    ''' <summary>
    ''' Clears the previous results, lists the 256 addresses, and sends pings until all have gone
    ''' out. After each batch it sleeps in 100 ms steps until PingResult has counted as many
    ''' completions as pings were sent, so at most MaximumThreads pings are outstanding. In the last
    ''' batch of 16, the wait ends when _intThreadCount reaches 16.
    ''' </summary>
    Private Sub bkwIPScan_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkwIPScan.DoWork

        Dim intProcessed As Long = 0
        Dim intThreadCount As Int16 = 0

        Try

            ' Passed to SendAsync as the timeout in milliseconds.
            Dim intPingTimeout As Int32 = My.Settings.PingTimeOut

            ' Clear the hosts dataset
            dsHosts.Tables(0).Clear()

            _intCount = 0

            Dim lstIPs As New List(Of String)

            ' Get all the IP addresses to ping
            For i As Int32 = 0 To 255
                lstIPs.Add(strIPAddress & i)
            Next

            _intPingTotal = lstIPs.Count
            _intPingProgress = 0

            Do While intProcessed < _intPingTotal
                ' Reset the thread count on this batch
                _intThreadCount = 0
                intThreadCount = 0

                ' Spin up a new batch of pings
                Do While intThreadCount < MaximumThreads And intProcessed < _intPingTotal

                    Try
                        ' Create the ping options
                        Dim pingsender As New Ping()
                        AddHandler pingsender.PingCompleted, AddressOf PingResult
                        ' Start the work and mark it for return
                        pingsender.SendAsync(lstIPs(intProcessed), intPingTimeout, lstIPs(intProcessed))
                    Catch ex As Exception

                    End Try

                    intThreadCount += 1
                    intProcessed += 1
                Loop

                ' Make sure we return all the pings to the pool before sending through again
                Do While _intThreadCount < MaximumThreads And _intThreadCount < _intPingTotal And _intThreadCount < intThreadCount
                    Thread.Sleep(100)

                    ' Cancellation is signalled through bolCancel, which butScan_Click sets
                    ' with the caption "Cancelling...". Returning here ends DoWork, and
                    ' RunWorkerCompleted then puts the caption back to "Scan".
                    If bolCancel Then Exit Sub

                Loop


                ' This check also catches a cancel when the batch finished before the wait loop
                ' slept even once.
                If bolCancel Then Exit Sub

            Loop

        Catch ex As Exception
            MsgBox("Error performing ping sweep: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' The frmMain reload runs whether or not the inserts succeeded. _addHostsToDB reports its own
    ''' errors.
    ''' </summary>
    Private Sub butSave_Click(sender As Object, e As System.EventArgs) Handles butSave.Click
        On Error Resume Next

        _addHostsToDB()

        frmMain.LoadData(False)

    End Sub

    Private Sub butClose_Click(sender As Object, e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

    Private Sub butSaveToFile_Click(sender As Object, e As System.EventArgs) Handles butSaveToFile.Click
        ' _saveHostsToTextFile shows its own messages, so any further error is ignored here.
        On Error Resume Next

        _saveHostsToTextFile()

    End Sub

End Class
