Imports System.Net.NetworkInformation
Public Class frmResolve

    ''' <summary>
    ''' A trace stops at the destination or after this many hops.
    ''' </summary>
    Const MaximumHops As Int32 = 30

    ''' <summary>
    ''' These are copied from the controls when a trace starts, so the worker thread never reads
    ''' controls and changes made during a trace only apply to the next one.
    ''' </summary>
    Dim strTraceAddress As String = ""
    Dim intTraceTimeout As Int32 = 1000
    Dim bolTraceResolve As Boolean = False

    ''' <summary>
    ''' Does nothing while a trace is still running.
    ''' </summary>
    Public Sub InitiateTrace()

        If bkwTrace.IsBusy Then Exit Sub

        strTraceAddress = Trim(txtTraceIP.Text)

        If strTraceAddress = "" Then
            MsgBox("Please enter a host name or IP address to trace.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        intTraceTimeout = numTraceTimeout.Value
        bolTraceResolve = chkTraceResolve.Checked

        lstTrace.Items.Clear()
        butTrace.Enabled = False
        butTrace.Text = "Tracing..."

        ' Run the trace in the background
        bkwTrace.RunWorkerAsync()

    End Sub

    Private Sub butTrace_Click(sender As Object, e As System.EventArgs) Handles butTrace.Click
        InitiateTrace()
    End Sub

    ''' <summary>
    ''' Each hop is a ping whose TTL is one more than the last. A router that drops it answers
    ''' TtlExpired with its own address; the destination answers Success, which ends the trace. An
    ''' address that cannot be resolved makes Send throw, which reaches RunWorkerCompleted as
    ''' e.Error.
    ''' </summary>
    Private Sub bkwTrace_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkwTrace.DoWork

        Dim bytBuffer() As Byte = System.Text.Encoding.ASCII.GetBytes("abcdefghijklmnopqrstuvwabcdefghi")

        Using objPing As New Ping()
            For intHop As Int32 = 1 To MaximumHops

                If bkwTrace.CancellationPending Then
                    e.Cancel = True
                    Exit For
                End If

                Dim objTimer As Stopwatch = Stopwatch.StartNew()
                Dim objReply As PingReply = objPing.Send(strTraceAddress, intTraceTimeout, bytBuffer, New PingOptions(intHop, True))
                objTimer.Stop()

                Dim strAddress As String
                Dim strTime As String
                Dim strHost As String = ""

                If objReply.Status = IPStatus.Success Or objReply.Status = IPStatus.TtlExpired Then
                    strAddress = objReply.Address.ToString()

                    ' A TtlExpired reply carries no round-trip time of its own, so the time the
                    ' call took stands in for it.
                    If objReply.Status = IPStatus.Success Then
                        strTime = objReply.RoundtripTime.ToString()
                    Else
                        strTime = objTimer.ElapsedMilliseconds.ToString()
                    End If

                    If bolTraceResolve Then
                        strHost = GetHostNameFromIP(strAddress)
                    End If
                Else
                    strAddress = "*"
                    strTime = "*"
                    If objReply.Status = IPStatus.TimedOut Then
                        strHost = "Request timed out"
                    Else
                        strHost = objReply.Status.ToString()
                    End If
                End If

                bkwTrace.ReportProgress(CInt(intHop / MaximumHops * 100), New String() {intHop.ToString(), strAddress, strTime, strHost})

                If objReply.Status = IPStatus.Success Then Exit For
            Next
        End Using

    End Sub

    Private Sub bkwTrace_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bkwTrace.ProgressChanged

        ' A report can still arrive after the form was closed and disposed.
        If Me.IsDisposed Then Exit Sub

        Dim arrHop() As String = e.UserState
        Dim objItem As New ListViewItem(arrHop(0))
        objItem.SubItems.Add(arrHop(1))
        objItem.SubItems.Add(arrHop(2))
        objItem.SubItems.Add(arrHop(3))
        lstTrace.Items.Add(objItem)

    End Sub

    Private Sub bkwTrace_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkwTrace.RunWorkerCompleted

        If Me.IsDisposed Then Exit Sub

        butTrace.Text = "Trace"
        butTrace.Enabled = True

        If e.Error IsNot Nothing Then
            ' Ping wraps the cause (e.g. a name that does not resolve) in a PingException.
            MsgBox("Error tracing the route to '" & strTraceAddress & "': " & e.Error.GetBaseException().Message, MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub frmResolve_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        ' The worker stops before its next hop.
        If bkwTrace.IsBusy Then bkwTrace.CancelAsync()

    End Sub

    Private Sub frmResolve_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        Me.Dispose()

    End Sub
End Class
