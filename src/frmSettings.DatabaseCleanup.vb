Imports System.ComponentModel

Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks first with No as the default button, then deletes every row of tblLogs for all hosts
    ''' and refreshes the size label and the main form.
    ''' </summary>
    Private Sub butClearLogs_Click(sender As Object, e As EventArgs) Handles butClearLogs.Click

        ' clear all logs from the database

        Try
            ' ask the question
            If MsgBox("This will remove all logs from the database." & vbNewLine & vbNewLine & "Are you sure you want to do this?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Are you sure?") = MsgBoxResult.Yes Then

                ' do the delete
                logsDB.ExecuteSQL("DELETE FROM tblLogs", False)

                ' get updated DB size
                lblDBSize.Text = "Current database size: " & logsDB.convertBytes(logsDB.DatabaseFileSize)

                ' refresh
                frmMain.LoadData(False)

                ' done
                MsgBox("All logs removed.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Shows the error text only; nothing is retried and the form is not refreshed.
            MsgBox("Error clearing all logs: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' One button both starts and cancels the cleaning: if the worker is busy this only asks it to
    ''' stop, otherwise it shows the progress controls and starts it.
    ''' </summary>
    Private Sub reduceDBAccuracy()

        ' reduce the accuracy of data for all hosts, to keep the database size down

        ' if we are in the middle of running a background cleaning, abort
        If BackgroundWorker1.IsBusy Then
            ' CancelAsync only sets CancellationPending; DoWork stops at its next check, and
            ' RunWorkerCompleted then resets this text.
            butClean.Text = "Cancelling..."
            BackgroundWorker1.CancelAsync()
            Exit Sub
        End If

        ' start the background worker
        butClean.Text = "Cancel"
        pgrClean.Visible = True
        lblHost.Visible = True
        BackgroundWorker1.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' For each host, successful logs are paired in time order: the earlier row takes the pair's
    ''' whole-number average latency and the later row is deleted. Failed logs just lose every
    ''' second row. Latencies 10, 20, 30, 40, 50 become 15, 35, 50.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim oldResults As New DataSet       ' our recordset
        Dim strSQL As String                    ' query
        Dim newValue As Integer                 ' average value
        Dim recsRemoved As Long = 0             ' count how many records we remove
        Dim cmd As SQLite.SQLiteCommand     ' db command
        Dim adp As SQLite.SQLiteDataAdapter ' the data adapter
        Dim cb As SQLite.SQLiteCommandBuilder ' command builder
        Dim i As Long                           ' generic counter
        Dim recsToProcess As Long               ' how many records we are reducing
        Dim hosts As New DataSet                ' recordset for hosts
        Dim index As Long                       ' the current host we are working on
        ' With halfNum at 1, Rows(i - halfNum) is the row just before odd index i.
        Dim halfNum As Integer = 1              ' a little weird, but it will keep the maths easier with a for loop

        ' Every Exit Sub in here still runs the Finally block, which sends END TRANSACTION. Edits
        ' of an interrupted pass live only in the DataSet, so none of them are written.
        Try

            ' confirm we really want to do this
            If MsgBox("WARNING: This process will remove records from the database - and in doing so lose accuracy. In addition, it can take some time with large amounts of data." & vbNewLine & vbNewLine & "Are you sure you wish to proceed?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Proceed?") = MsgBoxResult.No Then
                ' cancel
                Exit Sub
            End If

            ' get the host list
            strSQL = "SELECT * FROM tblHosts;"
            ' The host list is read once; hosts added during the run are not cleaned.
            logsDB.OpenRecordSet(hosts, strSQL, "theData", True)

            ' go through the hosts
            For index = 0 To hosts.Tables(0).Rows.Count - 1

                ' if we are cleaning up, get out
                If BackgroundWorker1.CancellationPending = True Then
                    Exit Sub
                End If

                ' remove good records
                BackgroundWorker1.ReportProgress(0, "Initialising host " & index + 1 & " of " & hosts.Tables(0).Rows.Count)
                ' The command builder derives the UPDATE and DELETE for adp.Update from this
                ' SELECT, so it has to stay a query on tblLogs alone. Ordering by time then logID
                ' keeps pairs adjacent and fixed when times tie.
                strSQL = "SELECT tblLogs.*, logTimeDate, logID FROM (tblLogs) " &
                     "WHERE logSuccess=1 AND logHstID=@hstID " &
                     "ORDER BY logTimeDate, tblLogs.logID;"
                cmd = New SQLite.SQLiteCommand(strSQL, logsDB.dbCon)
                cmd.Parameters.AddWithValue("@hstID", hosts.Tables(0).Rows(index)("hstID"))
                adp = New SQLite.SQLiteDataAdapter()
                adp.SelectCommand = cmd
                cb = New SQLite.SQLiteCommandBuilder(adp)
                ' The DataSet is reused across passes; clearing it stops Fill from adding to the
                ' previous pass's rows.
                oldResults.Clear()          ' data-set
                adp.Fill(oldResults, "tblLogs")

                ' how many records are we processing
                recsToProcess = oldResults.Tables(0).Rows.Count - 1

                ' process the recordset, pulling the next row in, then deleting the record
                logsDB.ExecuteSQL("BEGIN TRANSACTION", False)
                ' Visits odd indices only, pairing each with the row before it. With 0 or 1 rows
                ' the loop does not run; with an odd count the last row has no partner and is kept
                ' as is.
                For i = 1 To recsToProcess Step 2

                    ' if we are cleaning up, get out
                    If BackgroundWorker1.CancellationPending = True Then
                        Exit Sub
                    End If

                    ' update the screen display
                    BackgroundWorker1.ReportProgress(((i / recsToProcess) * 100) / 2, "Host " & index + 1 & " of " & hosts.Tables(0).Rows.Count)

                    ' get the average between the two records and update the previous with that average value
                    newValue = (oldResults.Tables(0).Rows(i).Item("logLatency") + oldResults.Tables(0).Rows(i - halfNum).Item("logLatency")) / 2
                    ' The average reads row i, so it has to be taken before row i is deleted.
                    oldResults.Tables(0).Rows(i - halfNum).Item("logLatency") = newValue

                    ' delete this record from the data set only (we will perform an update afterwards)
                    oldResults.Tables(0).Rows(i).Delete()

                    ' Counts rows marked for deletion over both passes and all hosts.
                    recsRemoved += 1

                Next

                ' if we are cleaning up, get out
                If BackgroundWorker1.CancellationPending = True Then
                    Exit Sub
                End If

                ' delete all the rows that are marked for deletion in the recordset
                BackgroundWorker1.ReportProgress(50, "Host " & index + 1 & " of " & hosts.Tables(0).Rows.Count & " ... update phase 1")
                ' Each row is accepted once its command succeeds, so deleted rows leave the table.
                adp.AcceptChangesDuringUpdate = True
                ' Sends one UPDATE per averaged row and one DELETE per removed row inside the open
                ' transaction.
                adp.Update(oldResults, "tblLogs")

                ' commit everything
                logsDB.ExecuteSQL("END TRANSACTION", False)

                ' release resources
                BackgroundWorker1.ReportProgress(0, "Host " & index + 1 & " of " & hosts.Tables(0).Rows.Count & " complete")
                ' A new command, adapter and builder are made for each query, so these are
                ' released after every pass.
                cb.Dispose()
                adp.Dispose()
                cmd.Dispose()

                ' if we are cleaning up, get out
                If BackgroundWorker1.CancellationPending = True Then
                    Exit Sub
                End If

                ' remove bad records
                BackgroundWorker1.ReportProgress(0, "Initialising host " & index + 1 & " of " & hosts.Tables(0).Rows.Count)
                ' Failed rows carry no latency worth averaging, so this pass only deletes.
                strSQL = "SELECT tblLogs.*, logTimeDate, logID FROM (tblLogs) " &
                         "WHERE logSuccess=0 AND logHstID=@hstID " &
                         "ORDER BY logTimeDate, tblLogs.logID;"
                cmd = New SQLite.SQLiteCommand(strSQL, logsDB.dbCon)
                cmd.Parameters.AddWithValue("@hstID", hosts.Tables(0).Rows(index)("hstID"))
                adp = New SQLite.SQLiteDataAdapter()
                adp.SelectCommand = cmd
                cb = New SQLite.SQLiteCommandBuilder(adp)
                oldResults.Clear()          ' data-set
                adp.Fill(oldResults, "tblLogs")

                ' how many records are we processing
                recsToProcess = oldResults.Tables(0).Rows.Count - 1

                ' process the recordset, pulling the next row, then deleting the record
                logsDB.ExecuteSQL("BEGIN TRANSACTION", False)
                ' Odd indices are deleted and even ones kept: of 4 failed rows, indices 0 and 2
                ' remain.
                For i = 1 To recsToProcess Step 2

                    ' if we are cleaning up, get out
                    If BackgroundWorker1.CancellationPending = True Then
                        Exit Sub
                    End If

                    ' update the screen display
                    BackgroundWorker1.ReportProgress(((i / recsToProcess) * 100) / 2 + 50, "Host " & index + 1 & " of " & hosts.Tables(0).Rows.Count)

                    ' delete this row from the data set, only, we will perform an update afterwards
                    oldResults.Tables(0).Rows(i).Delete()
                    recsRemoved += 1

                Next

                ' if we are cleaning up, get out
                If BackgroundWorker1.CancellationPending = True Then
                    Exit Sub
                End If

                ' delete all the marked rows from the recordset
                BackgroundWorker1.ReportProgress(100, "Host " & index + 1 & " of " & hosts.Tables(0).Rows.Count & " ... update phase 2")
                adp.AcceptChangesDuringUpdate = True
                adp.Update(oldResults, "tblLogs")

                ' commit everything
                logsDB.ExecuteSQL("END TRANSACTION", False)

                ' release resources
                BackgroundWorker1.ReportProgress(0, "Host " & index + 1 & " of " & hosts.Tables(0).Rows.Count & " complete")
                cb.Dispose()
                adp.Dispose()
                cmd.Dispose()

            Next

            hosts.Dispose()
            oldResults.Dispose()

            ' done
            MsgBox("Operation completed successfully!" & " " & Format(recsRemoved, "##,##0") & " records removed.", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox("Error cleaning records: " & ex.ToString, MsgBoxStyle.Exclamation)
        Finally
            ' just in case something went wrong with the transaction
            logsDB.ExecuteSQL("END TRANSACTION", False)
            ' release resources
            hosts = Nothing
            oldResults = Nothing
            cb = Nothing
            adp = Nothing
            cmd = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs after DoWork returns, whether it finished, was cancelled or caught an error, and makes
    ''' the button ready for a new run.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        ' the backgound worker has finished running
        pgrClean.Visible = False
        lblHost.Visible = False
        butClean.Text = "Reduce accuracy"

    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so the controls can be updated here.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

        Dim objState As Object = e.UserState       ' state of this tread

        ' Values sent stay within 0 to 100: the first pass maps to 0 to 50 and the second to 50 to
        ' 100.
        pgrClean.Value = e.ProgressPercentage                       ' update progress bar
        ' Skips the assignment when the text is unchanged, so repeated reports do not repaint the
        ' label.
        If lblHost.Text <> objState Then
            lblHost.Text = objState
        End If

    End Sub

    Private Sub chkRunWithWindows_CheckedChanged(sender As Object, e As EventArgs) Handles chkRunWithWindows.CheckedChanged

    End Sub
End Class
