' A small stand-in for the chart control, because Mono's System.Windows.Forms.DataVisualization
' throws NotImplementedException in most of its members (BeginInit included, so a form holding a
' chart cannot even be created). It holds only what Server Sonar calls and paints its series
' plainly: an axis box, lines, points or thin columns, a few labels, the titles and a legend.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As ChartElementCollection(Of ChartArea)
        Public ReadOnly Property Legends As ChartElementCollection(Of Legend)
        Public ReadOnly Property Titles As ChartElementCollection(Of Title)
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property DataManipulator As New DataManipulator
        Public Property BorderlineColor As Color = Color.Empty

        Private _palette As ChartColorPalette = ChartColorPalette.BrightPastel
        Private _map As PlotMap
        Private ReadOnly _tip As New ToolTip
        Private _tipText As String = ""

        ''' <summary>Raised on mouse moves over the chart; a Text set by the handler shows as a tooltip.</summary>
        Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)

        Public Sub New()
            ChartAreas = New ChartElementCollection(Of ChartArea)(Me)
            Legends = New ChartElementCollection(Of Legend)(Me)
            Titles = New ChartElementCollection(Of Title)(Me)
            Series = New SeriesCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        ''' <summary>
        ''' The real Chart holds back layout and repainting between BeginInit and EndInit; here both
        ''' bodies are empty and do nothing.
        ''' </summary>
        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Series without a colour take the next one of this palette.</summary>
        Public Property Palette As ChartColorPalette
            Get
                Return _palette
            End Get
            Set(value As ChartColorPalette)
                _palette = value
                Invalidate()
            End Set
        End Property

        Private Shared Function PaletteColors(palette As ChartColorPalette) As Color()
            Select Case palette
                Case ChartColorPalette.Bright
                    Return {Color.Green, Color.Blue, Color.Purple, Color.Lime, Color.Fuchsia, Color.Teal, Color.Orange, Color.Navy}
                Case ChartColorPalette.Grayscale
                    Return {Color.FromArgb(60, 60, 60), Color.FromArgb(110, 110, 110), Color.FromArgb(150, 150, 150), Color.FromArgb(90, 90, 90), Color.FromArgb(180, 180, 180), Color.FromArgb(30, 30, 30)}
                Case ChartColorPalette.Excel
                    Return {Color.RoyalBlue, Color.Firebrick, Color.OliveDrab, Color.SlateBlue, Color.DarkCyan, Color.DarkOrange}
                Case ChartColorPalette.Light
                    Return {Color.LightSkyBlue, Color.LightSalmon, Color.LightGreen, Color.Plum, Color.Khaki, Color.LightCoral}
                Case ChartColorPalette.Pastel
                    Return {Color.CornflowerBlue, Color.LightPink, Color.MediumAquamarine, Color.NavajoWhite, Color.Thistle, Color.PaleGreen}
                Case ChartColorPalette.EarthTones
                    Return {Color.Sienna, Color.DarkOliveGreen, Color.Peru, Color.DarkKhaki, Color.SaddleBrown, Color.Tan}
                Case ChartColorPalette.SemiTransparent
                    Return {Color.FromArgb(150, Color.Red), Color.FromArgb(150, Color.Green), Color.FromArgb(150, Color.Blue), Color.FromArgb(150, Color.Orange), Color.FromArgb(150, Color.Purple), Color.FromArgb(150, Color.Teal)}
                Case ChartColorPalette.Berry
                    Return {Color.BlueViolet, Color.MediumOrchid, Color.DarkSlateBlue, Color.MediumVioletRed, Color.Purple, Color.Orchid}
                Case ChartColorPalette.Chocolate
                    Return {Color.Chocolate, Color.SaddleBrown, Color.Sienna, Color.Peru, Color.Maroon, Color.BurlyWood}
                Case ChartColorPalette.Fire
                    Return {Color.Gold, Color.Red, Color.DarkOrange, Color.Firebrick, Color.Orange, Color.OrangeRed}
                Case ChartColorPalette.SeaGreen
                    Return {Color.SeaGreen, Color.MediumSeaGreen, Color.DarkCyan, Color.CadetBlue, Color.LightSeaGreen, Color.Teal}
                Case Else ' BrightPastel, None and unknown values
                    Return {Color.DodgerBlue, Color.Orange, Color.OrangeRed, Color.SteelBlue, Color.Silver, Color.MidnightBlue, Color.Gold, Color.DeepSkyBlue}
            End Select
        End Function

        ''' <summary>Gives each series that has no colour yet the palette colour of its position.</summary>
        Public Sub ApplyPaletteColors()
            Dim colors As Color() = PaletteColors(_palette)
            For i = 0 To Series.Count - 1
                If Series(i).Color.IsEmpty Then Series(i).Color = colors(i Mod colors.Length)
            Next
        End Sub

        ''' <summary>
        ''' Makes one series per distinct value of seriesGroupByField, in the order the values first
        ''' appear, with a point per row: X from xField (dates as OLE automation dates), Y from the
        ''' first of yFields. otherFields ("LegendText=field, Tooltip=field") fill those point texts.
        ''' </summary>
        Public Sub DataBindCrossTable(dataSource As IEnumerable, seriesGroupByField As String, xField As String,
                                      yFields As String, otherFields As String)
            ' Only the first field listed in yFields is read. The real method binds every
            ' comma-separated Y field as further Y values of each point.
            Dim yField As String = yFields.Split(","c)(0).Trim()
            Dim extras As New List(Of String())
            For Each part In If(otherFields, "").Split(","c)
                Dim pair As String() = part.Split("="c)
                If pair.Length = 2 Then extras.Add({pair(0).Trim().ToLowerInvariant(), pair(1).Trim()})
            Next

            Dim s As Series = Nothing
            For Each row In dataSource
                Dim name As String = Convert.ToString(FieldValue(row, seriesGroupByField))
                If s Is Nothing OrElse s.Name <> name Then
                    s = Series(name)
                    If s Is Nothing Then s = Series.Add(name)
                End If
                Dim isDate As Boolean
                Dim p As New DataPoint(ToDouble(FieldValue(row, xField), isDate), ToDouble(FieldValue(row, yField), False))
                If isDate Then s.XValueType = ChartValueType.DateTime
                ' Only the LegendText and Tooltip pairs take effect here. The real method also
                ' accepts other point properties, such as Label and AxisLabel.
                For Each pair In extras
                    Dim text As String = Convert.ToString(FieldValue(row, pair(1)))
                    If pair(0) = "legendtext" Then p.LegendText = text
                    If pair(0) = "tooltip" Then p.ToolTip = text
                Next
                s.Points.Add(p)
            Next
            ApplyPaletteColors()
            Invalidate()
        End Sub

        Private Shared Function FieldValue(row As Object, field As String) As Object
            If TypeOf row Is DataRow Then Return DirectCast(row, DataRow)(field)
            If TypeOf row Is DataRowView Then Return DirectCast(row, DataRowView)(field)
            If TypeOf row Is IDataRecord Then Return DirectCast(row, IDataRecord)(field)
            Return Nothing
        End Function

        ''' <summary>A value as a chart number: dates (or date strings) become OLE automation dates.</summary>
        Friend Shared Function ToDouble(value As Object, ByRef isDate As Boolean) As Double
            isDate = False
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return 0
            If TypeOf value Is Date Then
                isDate = True
                Return DirectCast(value, Date).ToOADate()
            End If
            If TypeOf value Is String Then
                Dim d As Double, dt As Date
                If Double.TryParse(DirectCast(value, String), d) Then Return d
                If Date.TryParse(DirectCast(value, String), dt) Then
                    isDate = True
                    Return dt.ToOADate()
                End If
                Return 0
            End If
            Return Convert.ToDouble(value)
        End Function

        Public Sub SaveImage(imageFileName As String, format As ImageFormat)
            Using bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                Using g As Graphics = Graphics.FromImage(bmp)
                    Render(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
                End Using
                bmp.Save(imageFileName, format)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            _map = Render(e.Graphics, ClientRectangle)
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Where the series were last painted: the plot box and the value ranges.</summary>
        Private Class PlotMap
            Public Box As RectangleF
            Public XMin, XMax, YMin, YMax, Y2Max As Double
            Public LogY As Boolean

            Public Function PX(x As Double) As Single
                Return Clamp(Box.Left + (x - XMin) / (XMax - XMin) * Box.Width)
            End Function

            Public Function PY(y As Double, secondary As Boolean) As Single
                Dim share As Double
                If secondary Then
                    share = y / Y2Max
                ElseIf LogY Then
                    share = (Math.Log10(Math.Max(y, YMin)) - Math.Log10(YMin)) / (Math.Log10(YMax) - Math.Log10(YMin))
                Else
                    share = (y - YMin) / (YMax - YMin)
                End If
                Return Clamp(Box.Bottom - share * Box.Height)
            End Function

            Private Function Clamp(v As Double) As Single
                Return CSng(Math.Max(-10000, Math.Min(20000, v)))
            End Function
        End Class

        Private Function Render(g As Graphics, bounds As Rectangle) As PlotMap
            g.Clear(BackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            ApplyPaletteColors()
            ' Only the first chart area (or a default one) and, below, the first legend are drawn.
            ' The real chart lays out and draws every area and legend in its collections.
            Dim area As ChartArea = If(ChartAreas.Count > 0, ChartAreas(0), New ChartArea)
            Dim top As Single = bounds.Top + 5

            For Each t In Titles
                ' Titles always stack centred at the top in the control's Font. The real chart
                ' places each title by its Docking and Alignment and uses the title's own Font.
                Dim size As SizeF = g.MeasureString(t.Text, Font)
                Using b As New SolidBrush(t.ForeColor)
                    g.DrawString(t.Text, Font, b, bounds.Left + (bounds.Width - size.Width) / 2, top)
                End Using
                top += size.Height + 2
            Next

            ' Legend on the right: its title, then a colour swatch and name per series shown in it.
            Dim legend As Legend = If(Legends.Count > 0, Legends(0), Nothing)
            Dim shown As List(Of Series) = Series.Where(Function(x) x.IsVisibleInLegend).ToList()
            Dim legendFont As Font = If(legend?.Font, Font)
            Dim titleFont As Font = If(legend?.TitleFont, legendFont)
            Dim legendWidth As Single = 0
            If legend IsNot Nothing AndAlso (shown.Count > 0 OrElse legend.Title <> "") Then
                legendWidth = g.MeasureString(legend.Title, titleFont).Width
                For Each s In shown
                    legendWidth = Math.Max(legendWidth, g.MeasureString(s.Name, legendFont).Width + 18)
                Next
                legendWidth = Math.Min(legendWidth + 10, bounds.Width * If(legend.MaximumAutoSize > 0, legend.MaximumAutoSize, 50) / 100)
            End If

            Dim map As New PlotMap
            map.Box = RectangleF.FromLTRB(bounds.Left + 60, top + 5, bounds.Right - legendWidth - 15, bounds.Bottom - 25)
            If map.Box.Width < 10 OrElse map.Box.Height < 10 Then Return Nothing

            ' Ranges: X over all the data, Y from the axis when set, else the primary series' data.
            Dim drawn As List(Of Series) = Series.Where(Function(x) x.Points.Count > 0).ToList()
            Dim primary As List(Of DataPoint) = drawn.Where(Function(x) x.YAxisType = AxisType.Primary).SelectMany(Function(x) x.Points).ToList()
            Dim secondary As List(Of DataPoint) = drawn.Where(Function(x) x.YAxisType = AxisType.Secondary).SelectMany(Function(x) x.Points).ToList()
            Dim hasData As Boolean = drawn.Count > 0
            map.XMin = If(hasData, drawn.Min(Function(x) x.Points.Min(Function(p) p.XValue)), 0)
            map.XMax = If(hasData, drawn.Max(Function(x) x.Points.Max(Function(p) p.XValue)), 1)
            If map.XMax <= map.XMin Then map.XMax = map.XMin + 1
            map.YMin = If(Double.IsNaN(area.AxisY.Minimum), If(primary.Count > 0, primary.Min(Function(p) p.YValues(0)), 0), area.AxisY.Minimum)
            map.YMax = If(Double.IsNaN(area.AxisY.Maximum), If(primary.Count > 0, primary.Max(Function(p) p.YValues(0)), 1), area.AxisY.Maximum)
            map.LogY = area.AxisY.IsLogarithmic
            If map.LogY Then
                If map.YMin <= 0 Then map.YMin = primary.Where(Function(p) p.YValues(0) > 0).Select(Function(p) p.YValues(0)).DefaultIfEmpty(1).Min()
                If map.YMax <= map.YMin Then map.YMax = map.YMin * 10
            ElseIf map.YMax <= map.YMin Then
                map.YMax = map.YMin + 1
            End If
            ' The secondary axis always runs from 0 to Y2Max, with no labels or grid of its own.
            ' The real chart draws AxisY2 with its labels when a series uses it.
            map.Y2Max = If(Double.IsNaN(area.AxisY2.Maximum), secondary.Select(Function(p) p.YValues(0)).DefaultIfEmpty(1).Max(), area.AxisY2.Maximum)
            If map.Y2Max <= 0 Then map.Y2Max = 1

            Dim box As RectangleF = map.Box
            If Not area.BackColor.IsEmpty Then
                Using b As New SolidBrush(area.BackColor)
                    g.FillRectangle(b, box)
                End Using
            End If

            ' Grid lines and labels at five equal steps of each axis.
            Dim xIsDate As Boolean = drawn.Any(Function(x) x.XValueType = ChartValueType.DateTime OrElse x.XValueType = ChartValueType.Time)
            Using gridX As New Pen(area.AxisX.MajorGrid.LineColor), gridY As New Pen(area.AxisY.MajorGrid.LineColor),
                  xBrush As New SolidBrush(area.AxisX.LabelStyle.ForeColor), yBrush As New SolidBrush(area.AxisY.LabelStyle.ForeColor)
                Dim xFont As Font = If(area.AxisX.LabelStyle.Font, Font)
                Dim yFont As Font = If(area.AxisY.LabelStyle.Font, Font)
                ' Grid lines and labels sit at six fixed positions that split each axis into five
                ' equal steps, whatever the axis Interval is. The real chart takes its steps from
                ' Interval or from its own automatic rounding.
                For i = 0 To 5
                    Dim yValue As Double
                    If map.LogY Then
                        yValue = 10 ^ (Math.Log10(map.YMin) + (Math.Log10(map.YMax) - Math.Log10(map.YMin)) * i / 5)
                    Else
                        yValue = map.YMin + (map.YMax - map.YMin) * i / 5
                    End If
                    Dim py As Single = map.PY(yValue, False)
                    If area.AxisY.MajorGrid.Enabled Then g.DrawLine(gridY, box.Left, py, box.Right, py)
                    If hasData AndAlso area.AxisY.LabelStyle.Enabled Then
                        Dim text As String = FormatValue(yValue, area.AxisY.LabelStyle.Format)
                        Dim size As SizeF = g.MeasureString(text, yFont)
                        g.DrawString(text, yFont, yBrush, box.Left - size.Width - 3, py - size.Height / 2)
                    End If

                    Dim xValue As Double = map.XMin + (map.XMax - map.XMin) * i / 5
                    Dim px As Single = map.PX(xValue)
                    If area.AxisX.MajorGrid.Enabled Then g.DrawLine(gridX, px, box.Top, px, box.Bottom)
                    If hasData AndAlso area.AxisX.LabelStyle.Enabled Then
                        Dim text As String = If(xIsDate, FormatDate(xValue, area.AxisX.LabelStyle.Format), FormatValue(xValue, area.AxisX.LabelStyle.Format))
                        Dim size As SizeF = g.MeasureString(text, xFont)
                        g.DrawString(text, xFont, xBrush, Math.Max(bounds.Left, Math.Min(px - size.Width / 2, bounds.Right - size.Width)), box.Bottom + 3)
                    End If
                Next
            End Using
            Using border As New Pen(If(area.BorderColor.IsEmpty, Color.Black, area.BorderColor))
                g.DrawRectangle(border, box.X, box.Y, box.Width, box.Height)
            End Using

            g.SetClip(RectangleF.Inflate(box, 1, 1))
            For Each s In drawn
                DrawSeries(g, s, map)
            Next
            g.ResetClip()

            If legendWidth > 0 Then
                Dim lx As Single = bounds.Right - legendWidth - 5
                Dim ly As Single = map.Box.Top
                g.SetClip(New RectangleF(lx, ly, legendWidth, bounds.Bottom - ly))
                Using b As New SolidBrush(legend.TitleForeColor)
                    g.DrawString(legend.Title, titleFont, b, lx, ly)
                End Using
                ly += g.MeasureString("Ag", titleFont).Height + 4
                Dim lineHeight As Single = g.MeasureString("Ag", legendFont).Height + 2
                Using b As New SolidBrush(legend.ForeColor)
                    For Each s In shown
                        Using swatch As New SolidBrush(s.Color)
                            g.FillRectangle(swatch, lx, ly + lineHeight / 2 - 5, 12, 8)
                        End Using
                        g.DrawString(s.Name, legendFont, b, lx + 16, ly)
                        ly += lineHeight
                    Next
                End Using
                g.ResetClip()
            End If
            Return map
        End Function

        Private Shared Function IsColumn(s As Series) As Boolean
            Select Case s.ChartType
                Case SeriesChartType.Column, SeriesChartType.Bar, SeriesChartType.StackedBar, SeriesChartType.StackedBar100
                    Return True
            End Select
            Return False
        End Function

        Private Shared Sub DrawSeries(g As Graphics, s As Series, map As PlotMap)
            Dim secondary As Boolean = s.YAxisType = AxisType.Secondary
            Dim marks As PointF() = s.Points.Select(Function(p) New PointF(map.PX(p.XValue), map.PY(p.YValues(0), secondary))).ToArray()
            Dim pts As PointF() = marks
            Dim markersOnly As Boolean = s.ChartType = SeriesChartType.Point OrElse s.ChartType = SeriesChartType.FastPoint OrElse s.ChartType = SeriesChartType.Bubble

            Using pen As New Pen(s.Color, Math.Max(1, s.BorderWidth))
                ' Dash is the only dash style honoured here. The real chart also draws Dot,
                ' DashDot and DashDotDot lines.
                If s.BorderDashStyle = ChartDashStyle.Dash Then pen.DashStyle = DashStyle.Dash
                If IsColumn(s) Then
                    ' Column, Bar and stacked bar series are drawn as 2-pixel vertical lines
                    ' rising from the box bottom. The real chart fills columns, and its Bar types
                    ' run horizontally.
                    pen.Width = 2
                    For Each p In pts
                        g.DrawLine(pen, p.X, map.Box.Bottom, p.X, p.Y)
                    Next
                    Return
                End If
                If s.ChartType = SeriesChartType.StepLine Then
                    Dim steps As New List(Of PointF)
                    For i = 0 To pts.Length - 1
                        If i > 0 Then steps.Add(New PointF(pts(i).X, pts(i - 1).Y))
                        steps.Add(pts(i))
                    Next
                    pts = steps.ToArray()
                End If
                If s.ChartType = SeriesChartType.Area AndAlso pts.Length > 1 Then
                    Dim poly As New List(Of PointF) From {New PointF(pts(0).X, map.Box.Bottom)}
                    poly.AddRange(pts)
                    poly.Add(New PointF(pts(pts.Length - 1).X, map.Box.Bottom))
                    Using b As New SolidBrush(s.Color)
                        g.FillPolygon(b, poly.ToArray())
                    End Using
                End If
                If Not markersOnly AndAlso pts.Length > 1 Then g.DrawLines(pen, pts)
            End Using

            If markersOnly OrElse (s.MarkerStyle <> MarkerStyle.None AndAlso s.MarkerSize > 0) Then
                Dim size As Single = Math.Max(2, s.MarkerSize)
                Using b As New SolidBrush(If(s.MarkerColor.IsEmpty OrElse markersOnly, s.Color, s.MarkerColor))
                    For Each p In marks
                        ' Every marker is drawn as a filled circle, whatever MarkerStyle says. The
                        ' real chart draws the chosen shape, such as a square, diamond, triangle,
                        ' cross or star.
                        g.FillEllipse(b, p.X - size / 2, p.Y - size / 2, size, size)
                    Next
                End Using
            End If
        End Sub

        Private Shared Function FormatValue(value As Double, format As String) As String
            Try
                If String.IsNullOrEmpty(format) Then Return value.ToString("0.##")
                ' "{F0}ms" style: the part in braces is the number's format.
                If format.Contains("{") AndAlso Not format.Contains("{0") Then Return String.Format(format.Replace("{", "{0:"), value)
                Return value.ToString(format)
            Catch ex As FormatException
                Return value.ToString()
            End Try
        End Function

        Private Shared Function FormatDate(value As Double, format As String) As String
            Try
                Return Date.FromOADate(value).ToString(If(String.IsNullOrEmpty(format), "g", format))
            Catch ex As Exception
                Return value.ToString()
            End Try
        End Function

        ''' <summary>
        ''' The data point within a few pixels of (x, y) as last painted (for a column: of its bar),
        ''' else a result of ChartElementType.Nothing.
        ''' </summary>
        Public Function HitTest(x As Integer, y As Integer) As HitTestResult
            ' Only data points are reported, as DataPoint or Nothing. The real HitTest also names
            ' axes, titles, legend items and the plotting area.
            Dim result As New HitTestResult
            Dim map As PlotMap = _map
            If map Is Nothing OrElse Not RectangleF.Inflate(map.Box, 5, 5).Contains(x, y) Then Return result
            Dim best As Double = 5 * 5 + 1
            For Each s In Series
                Dim secondary As Boolean = s.YAxisType = AxisType.Secondary
                For i = 0 To s.Points.Count - 1
                    Dim dx As Double = map.PX(s.Points(i).XValue) - x
                    If Math.Abs(dx) > 5 Then Continue For
                    Dim py As Double = map.PY(s.Points(i).YValues(0), secondary)
                    Dim dy As Double = py - y
                    If IsColumn(s) AndAlso y >= py AndAlso y <= map.Box.Bottom Then dy = 0
                    If dx * dx + dy * dy < best Then
                        best = dx * dx + dy * dy
                        result.ChartElementType = ChartElementType.DataPoint
                        result.Series = s
                        result.PointIndex = i
                    End If
                Next
            Next
            Return result
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim args As New ToolTipEventArgs(e.X, e.Y, "", HitTest(e.X, e.Y))
            RaiseEvent GetToolTipText(Me, args)
            ' Only text set by a handler is shown. The real chart also shows a point's or series'
            ' own ToolTip property without any handler.
            Dim text As String = If(args.Text, "")
            If text <> _tipText Then
                _tipText = text
                If text = "" Then
                    _tip.Hide(Me)
                Else
                    _tip.Show(text, Me, e.X + 15, e.Y + 15)
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            _tipText = ""
            _tip.Hide(Me)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
