Imports System.Net

''' <summary>
''' Compares the program's version with the latest one that UpdateCheckURL names.
''' </summary>
Module UpdateChecker

    Public WebsiteVersion As String = ""
    Public WebsiteUpgradeAvailable As Boolean = False

    ''' <summary>
    ''' The latest version, or a text beginning "Error:" when it cannot be read.
    ''' </summary>
    Public Function GetWebsiteVersion() As String
        Try
            Using client As New WebClient
                Return client.DownloadString(My.Settings.UpdateCheckURL).Trim()
            End Using
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    Public Function IsUpdateAvailable(strVersion As String) As Boolean
        Dim verWebsite As Version = Nothing
        If Not Version.TryParse(strVersion, verWebsite) Then
            Return False
        End If
        Return verWebsite > New Version(ProgVersion(True))
    End Function

    Public Function GetVersionInfoText(strVersion As String) As String
        If strVersion.StartsWith("Error:") Then
            Return "Unable to check for updates. " & strVersion
        ElseIf IsUpdateAvailable(strVersion) Then
            Return "A newer version is available: " & strVersion
        End If
        Return "You have the latest version (" & strVersion & ")."
    End Function

    ''' <summary>
    ''' Opens the download site, as the About box's website link does.
    ''' </summary>
    Public Sub DownloadUpdate()
        On Error Resume Next
        Process.Start(New ProcessStartInfo(frmAbout.lblWebsite.Text) With {.UseShellExecute = True})
    End Sub

End Module
