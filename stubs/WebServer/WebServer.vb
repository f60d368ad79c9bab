' Stand-in web server for the outside web services the program calls and that cannot be had
' here: the website's latest-version check (UpdateCheckURL), the external-IP lookup
' (ExternalIPURL) and a Discord webhook (DiscordURL). It listens on 127.0.0.1 only.
'   GET  /version     the version given on the command line
'   GET  /ip          the caller's address
'   POST (any path)   the body is printed and appended to the post log, answered 204
' Usage: mono WebServer.exe VERSION [PORT=8089] [POSTLOG=webhook-posts.log]
Imports System.IO
Imports System.Net

Module WebServer

    Sub Main(args As String())
        If args.Length = 0 Then
            Console.WriteLine("Usage: WebServer.exe VERSION [PORT] [POSTLOG]")
            Environment.Exit(2)
        End If
        Dim strVersion As String = args(0)
        Dim intPort As Integer = If(args.Length > 1, CInt(args(1)), 8089)
        Dim strPostLog As String = If(args.Length > 2, args(2), "webhook-posts.log")

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & intPort & "/")
        listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:" & intPort & "/ serving version " & strVersion)

        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim strPath As String = context.Request.Url.AbsolutePath
            Dim strReply As String = ""

            If context.Request.HttpMethod = "POST" Then
                Using reader As New StreamReader(context.Request.InputStream, context.Request.ContentEncoding)
                    Dim strBody As String = reader.ReadToEnd()
                    Console.WriteLine("POST " & strPath & ": " & strBody)
                    File.AppendAllText(strPostLog, strBody & Environment.NewLine)
                End Using
                context.Response.StatusCode = 204
            ElseIf strPath = "/version" Then
                strReply = strVersion
            ElseIf strPath = "/ip" Then
                strReply = context.Request.RemoteEndPoint.Address.ToString()
            Else
                context.Response.StatusCode = 404
            End If

            Dim bytReply As Byte() = Text.Encoding.UTF8.GetBytes(strReply)
            context.Response.ContentLength64 = bytReply.Length
            context.Response.OutputStream.Write(bytReply, 0, bytReply.Length)
            context.Response.Close()
        Loop
    End Sub

End Module
