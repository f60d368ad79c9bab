Imports System.Data.SQLite
Public Class frmHost

    ''' <summary>
    ''' True while the form edits the placeholder row that hostAdd inserted. Closing without a
    ''' save then removes that row again.
    ''' </summary>
    Public addRecord As Boolean = False

    ''' <summary>
    ''' The hstID of the row loaded from gblSQL; Save and the removal of the placeholder use it.
    ''' </summary>
    Dim lngHostID As Long = -1

    Private Sub frmHost_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim dsHost As New DataSet

        Try
            If logsDB.OpenRecordSet(dsHost, gblSQL, "theData", True) Then
                If dsHost.Tables("theData").Rows.Count > 0 Then
                    With dsHost.Tables("theData").Rows(0)
                        lngHostID = .Item("hstID")

                        If IsDBNull(.Item("hstDescription")) = False Then txtDescription.Text = .Item("hstDescription")
                        If IsDBNull(.Item("hstHostName")) = False Then txtHostName.Text = .Item("hstHostName")

                        ' hstEnabled holds 1 or 0.
                        If IsDBNull(.Item("hstEnabled")) = False Then
                            chkActive.Checked = (.Item("hstEnabled") <> 0)
                        End If
                    End With
                Else
                    MsgBox("The host could not be found in the database.", MsgBoxStyle.Exclamation)
                End If
            End If
        Catch ex As Exception
            MsgBox("Error loading host: " & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            dsHost.Dispose()
        End Try

    End Sub

    Private Sub butSave_Click(sender As Object, e As System.EventArgs) Handles butSave.Click

        Try
            Using objCommand As New SQLiteCommand("UPDATE tblHosts SET hstDescription = @description, hstHostName = @hostname, hstEnabled = @enabled WHERE hstID = @id", logsDB.dbCon)
                objCommand.Parameters.AddWithValue("@description", txtDescription.Text)
                objCommand.Parameters.AddWithValue("@hostname", txtHostName.Text)
                objCommand.Parameters.AddWithValue("@enabled", If(chkActive.Checked, 1, 0))
                objCommand.Parameters.AddWithValue("@id", lngHostID)
                objCommand.ExecuteNonQuery()
            End Using

            ' The row is now a real host, so closing must not remove it.
            addRecord = False

            frmMain.LoadData(False)

            Me.Close()
        Catch ex As Exception
            MsgBox("Error saving host: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub butCancel_Click(sender As Object, e As System.EventArgs) Handles butCancel.Click

        ' FormClosed removes the placeholder row of a new record.
        Me.Close()

    End Sub

    Private Sub frmHost_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        ' A new record that was not saved leaves no 'Unknown' row behind.
        If addRecord And lngHostID <> -1 Then
            logsDB.DeleteRecord("tblHosts", "hstID", lngHostID, False)
        End If

        addRecord = False

        Me.Dispose()

    End Sub
End Class
