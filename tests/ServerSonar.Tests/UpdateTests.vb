Imports System.Threading

Public Class UpdateTests

    <Fact>
    Public Sub OnlyANewerVersionIsAnUpdate()
        ' ProgVersion(True) must parse as a System.Version to serve as the base for the
        ' comparisons below.
        Dim verProgram As New Version(ProgVersion(True))

        ' Only a version above the program's version counts as an update. An equal version, a
        ' lower one, and text that is not a version all give False.
        Assert.True(UpdateChecker.IsUpdateAvailable(New Version(verProgram.Major + 1, 0, 0, 0).ToString()))
        Assert.False(UpdateChecker.IsUpdateAvailable(verProgram.ToString()))
        Assert.False(UpdateChecker.IsUpdateAvailable("0.9.0.0"))
        Assert.False(UpdateChecker.IsUpdateAvailable("Error: unable to connect"))
    End Sub

    <Fact>
    Public Sub AboutOffersTheDownloadOnlyForANewerWebsiteVersion()
        ' Binding to port 0 lets the system pick a free port. The listener is stopped at once so
        ' the HTTP listener can take that port.
        Dim lsnFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lsnFree.Start()
        Dim intPort As Integer = CType(lsnFree.LocalEndpoint, Net.IPEndPoint).Port
        lsnFree.Stop()
        Dim lsnWeb As New Net.HttpListener()
        lsnWeb.Prefixes.Add("http://127.0.0.1:" & intPort & "/")
        lsnWeb.Start()
        Dim strServed As String = ""
        ' The server answers every request with the current value of strServed followed by a line
        ' feed. GetContext throws once the listener is stopped, which ends the loop.
        Dim thdServe As New Thread(
            Sub()
                Try
                    Do
                        Using rspVersion As Net.HttpListenerResponse = lsnWeb.GetContext().Response
                            Dim bytVersion As Byte() = Text.Encoding.ASCII.GetBytes(strServed & vbLf)
                            rspVersion.OutputStream.Write(bytVersion, 0, bytVersion.Length)
                        End Using
                    Loop
                Catch ex As Exception
                    ' The listener was stopped.
                End Try
            End Sub)
        thdServe.IsBackground = True
        thdServe.Start()
        Dim strURL As String = Settings.UpdateCheckURL
        Dim ctxTest As SynchronizationContext = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' The update URL is pointed at the local server. The Finally block restores the original
        ' URL and the runner's context.
        Settings.Item("UpdateCheckURL") = "http://127.0.0.1:" & intPort & "/version"
        Try
            Dim strNewer As String = New Version(New Version(ProgVersion(True)).Major + 1, 0, 0, 0).ToString()
            ' Each case holds the version to serve, the text the About box should show, and
            ' whether the download label should be visible.
            For Each tplCase In {(strNewer, "A newer version is available: " & strNewer, True),
                                 (ProgVersion(True), "You have the latest version (" & ProgVersion(True) & ").", False)}
                strServed = tplCase.Item1
                Dim frmInfo As New frmAbout()
                frmInfo.Show()
                ' The check runs in the background, so the message loop is pumped until the status
                ' label stops reading "Checking for updates...".
                PumpUntil(Function() frmInfo.lblUpdate01.Text <> "Checking for updates...")

                Assert.Equal("Version " & ProgVersion(False), frmInfo.lblVersion.Text)
                Assert.Equal(tplCase.Item2, frmInfo.lblUpdate01.Text)
                Assert.Equal(tplCase.Item3, frmInfo.lblUpdate02.Visible)
                frmInfo.Close()
            Next
        Finally
            Settings.Item("UpdateCheckURL") = strURL
            SynchronizationContext.SetSynchronizationContext(ctxTest)
            lsnWeb.Stop()
        End Try
    End Sub

End Class
