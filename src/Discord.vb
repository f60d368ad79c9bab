Imports System.Net

''' <summary>
''' Posts notifications to a Discord webhook.
''' </summary>
Module Discord

    Public Class DiscordMessage
        Public WebHookURL As String
        ''' <summary>
        ''' Embedded in the JSON as it is, so its \n sequences stay line breaks; only quotes are
        ''' escaped.
        ''' </summary>
        Public Message As String
    End Class

    ''' <summary>
    ''' Throws when the post fails, so callers can queue the message.
    ''' </summary>
    Public Sub DiscordSend(msgDiscord As DiscordMessage)
        Using client As New WebClient
            client.Encoding = System.Text.Encoding.UTF8
            client.Headers(HttpRequestHeader.ContentType) = "application/json"
            client.UploadString(msgDiscord.WebHookURL, "POST", "{""content"":""" & Replace(msgDiscord.Message, """", "\""") & """}")
        End Using
    End Sub

End Module
