' Fills in an About form: the load handler appends the architecture mode, shows the program
' version, and starts a background version check. The worker stores the website version and an
' upgrade flag on UpdateChecker. Its completion handler reads those values to fill in the update
' text and to decide whether the download link shows.
Imports System.ComponentModel

Public Class frmAbout


    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any failing step is skipped, so the version check still starts even if a label update
        ' fails.
        On Error Resume Next

        lblProgramArchitectureMode.Text &= modShared.programArchitectureMode() & " mode."

        lblVersion.Text = "Version " & ProgVersion(False)
        ' The check runs on a background worker, so the form does not wait on GetWebsiteVersion.
        bgwVersionCheck.RunWorkerAsync()

    End Sub

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        On Error Resume Next

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub lblWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblWebsite.LinkClicked
        On Error Resume Next

        System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(lblWebsite.Text) With {.UseShellExecute = True})
    End Sub

    Private Sub bgwVersionCheck_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwVersionCheck.DoWork
        UpdateChecker.WebsiteVersion = UpdateChecker.GetWebsiteVersion()
        ' Results go into UpdateChecker members because RunWorkerCompleted reads them only after
        ' DoWork finishes.
        UpdateChecker.WebsiteUpgradeAvailable = UpdateChecker.IsUpdateAvailable(UpdateChecker.GetWebsiteVersion())
    End Sub

    Private Sub bgwVersionCheck_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwVersionCheck.RunWorkerCompleted
        'Run when completed
        lblUpdate01.Text = UpdateChecker.GetVersionInfoText(UpdateChecker.WebsiteVersion)
        ' A version string starting with "Error:" hides the download link even if
        ' WebsiteUpgradeAvailable is True.
        If UpdateChecker.WebsiteVersion.StartsWith("Error:") Then
            lblUpdate02.Visible = False
        ElseIf UpdateChecker.WebsiteUpgradeAvailable = True Then
            lblUpdate02.Visible = True
        Else
            lblUpdate02.Visible = False
        End If
    End Sub

    Private Sub lblUpdate02_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblUpdate02.LinkClicked
        UpdateChecker.DownloadUpdate()
    End Sub
End Class
