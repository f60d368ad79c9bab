''' <summary>
''' DoubleBuffered is protected, so a subclass is needed to turn it on and cut flicker.
''' </summary>
Public Class ListViewFlickerFree : Inherits ListView
    Sub New()
        ' Activate double buffering 
        Me.DoubleBuffered = True
    End Sub
End Class
