' A split container that double-buffers, repaints fully on every resize, keeps its splitter at
' least five pixels thick, and paints a grip of three shaded dots at the splitter's centre with
' light and dark rules running out to the control's edges. The constructor sets these flags and
' the width; OnPaint lets the base paint first, then draws the grip along X or Y depending on
' Orientation.
Imports System.ComponentModel

Public Class SplitContainerEx
    Inherits SplitContainer

    Public Sub New()
        ResizeRedraw = True
        DoubleBuffered = True
        ' The base starts at 4; this control's declared default, and its minimum, is 5.
        SplitterWidth = 5
    End Sub

    <DefaultValue(GetType(Integer), "5")>
    <Description("Determines the thickness of the splitter.")>
    Public Overridable Shadows Property SplitterWidth As Integer
        Get
            Return MyBase.SplitterWidth
        End Get

        Set(value As Integer)
            ' Too-small values are raised rather than rejected, so setting 3 stores 5.
            If value < 5 Then value = 5
            MyBase.SplitterWidth = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)

        ' The grip is drawn over the base painting. For a splitter at Left 100, Width 5, Top 0,
        ' Height 200, p is (102, 98): 101.5 rounds to even when the Point is built.
        MyBase.OnPaint(e)

        'calcuate where will draw knob
        Dim p = New Point(SplitterRectangle.Left - 1 + (SplitterRectangle.Width / 2), SplitterRectangle.Top - 2 + (SplitterRectangle.Height / 2))

        'draw knob (three dots with shadows)
        e.Graphics.FillEllipse(SystemBrushes.ControlLightLight,
                               p.X + 1, p.Y + 1, 3, 3)
        ' Each dark dot sits one pixel up and left of its light twin, which shows as a highlight.
        e.Graphics.FillEllipse(SystemBrushes.ControlDark,
                               p.X, p.Y, 3, 3)

        ' Horizontal splitters spread the outer dots 10 pixels along X; otherwise they spread
        ' along Y.
        If Orientation = Orientation.Horizontal Then

            e.Graphics.FillEllipse(SystemBrushes.ControlLightLight,
                                   p.X - 9, p.Y + 1, 3, 3)
            e.Graphics.FillEllipse(SystemBrushes.ControlLightLight,
                                   p.X + 11, p.Y + 1, 3, 3)
            e.Graphics.FillEllipse(SystemBrushes.ControlDark,
                                   p.X - 10, p.Y, 3, 3)
            e.Graphics.FillEllipse(SystemBrushes.ControlDark,
                                   p.X + 10, p.Y, 3, 3)

            ' draw light and dark lines on both sides of the knob
            e.Graphics.DrawLine(SystemPens.ControlLight, p.X - 20, p.Y + 1, 0, p.Y + 1)
            ' The rules start 20 pixels from the centre and run to the edge at 0 or at Width.
            e.Graphics.DrawLine(SystemPens.ControlDark, p.X - 20, p.Y + 2, 0, p.Y + 2)
            e.Graphics.DrawLine(SystemPens.ControlLight, p.X + 20, p.Y + 1, Width, p.Y + 1)
            e.Graphics.DrawLine(SystemPens.ControlDark, p.X + 20, p.Y + 2, Width, p.Y + 2)

        Else

            e.Graphics.FillEllipse(SystemBrushes.ControlLightLight,
                                   p.X + 1, p.Y - 9, 3, 3)
            e.Graphics.FillEllipse(SystemBrushes.ControlLightLight,
                                   p.X + 1, p.Y + 11, 3, 3)
            e.Graphics.FillEllipse(SystemBrushes.ControlDark,
                                   p.X, p.Y - 10, 3, 3)
            e.Graphics.FillEllipse(SystemBrushes.ControlDark,
                                   p.X, p.Y + 10, 3, 3)

            ' The same rules run along Y, out to 0 and to Height.
            e.Graphics.DrawLine(SystemPens.ControlLight, p.X + 1, p.Y - 20, p.X + 1, 0)
            e.Graphics.DrawLine(SystemPens.ControlDark, p.X + 2, p.Y - 20, p.X + 2, 0)
            e.Graphics.DrawLine(SystemPens.ControlLight, p.X + 1, p.Y + 20, p.X + 1, Height)
            e.Graphics.DrawLine(SystemPens.ControlDark, p.X + 2, p.Y + 20, p.X + 2, Height)

        End If

    End Sub

End Class
