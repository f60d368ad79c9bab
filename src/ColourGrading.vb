''' <summary>
''' The grade colours of the dashboard, NIC labels and graph, readable on the light or dark
''' background, and the green-to-red scale that getColor reads.
''' </summary>
Module ColourGrading

    Public colRed As Color = Color.Red
    Public colGreen As Color = Color.Green
    Public colBlue As Color = Color.Blue
    Public colBlack As Color = Color.Black
    Public colOrange As Color = Color.DarkOrange
    Public gblSystemIsDarkMode As Boolean = False

    ''' <summary>
    ''' Index n holds the colour for n percent.
    ''' </summary>
    Private _colScale(100) As Color

    ''' <summary>
    ''' Reads the system's app theme; where the system gives no answer the program is in light mode.
    ''' </summary>
    Public Function SystemIsDarkMode() As Boolean
        Try
            Using keyTheme As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Themes\Personalize")
                gblSystemIsDarkMode = keyTheme IsNot Nothing AndAlso CInt(keyTheme.GetValue("AppsUseLightTheme", 1)) = 0
            End Using
        Catch ex As Exception
            gblSystemIsDarkMode = False
        End Try
        Return gblSystemIsDarkMode
    End Function

    Public Sub SetColourMode()
        If gblSystemIsDarkMode Then
            colRed = Color.Tomato
            colGreen = Color.LightGreen
            colBlue = Color.LightSkyBlue
            colBlack = Color.White
            colOrange = Color.Orange
        Else
            colRed = Color.Red
            colGreen = Color.Green
            colBlue = Color.Blue
            colBlack = Color.Black
            colOrange = Color.DarkOrange
        End If
    End Sub

    ''' <summary>
    ''' Fills the scale from colGreen at 0 through colOrange at 50 to colRed at 100.
    ''' </summary>
    Public Sub colourScalePrepColours()
        For i As Integer = 0 To 100
            If i <= 50 Then
                _colScale(i) = BlendColour(colGreen, colOrange, i / 50)
            Else
                _colScale(i) = BlendColour(colOrange, colRed, (i - 50) / 50)
            End If
        Next
    End Sub

    Private Function BlendColour(colFrom As Color, colTo As Color, dblShare As Double) As Color
        Return Color.FromArgb(CInt(colFrom.R + (CInt(colTo.R) - colFrom.R) * dblShare),
                              CInt(colFrom.G + (CInt(colTo.G) - colFrom.G) * dblShare),
                              CInt(colFrom.B + (CInt(colTo.B) - colFrom.B) * dblShare))
    End Function

    ''' <summary>
    ''' The scale colour for a percentage; values outside 0 to 100 take the nearest end.
    ''' </summary>
    Public Function getColor(dblPercent As Double) As Color
        Return _colScale(CInt(Math.Min(Math.Max(dblPercent, 0), 100)))
    End Function

End Module
