' A small stand-in for the chart control, because Mono's System.Windows.Forms.DataVisualization
' throws NotImplementedException in most of its members. This file holds the chart's parts:
' enums, series, points, areas, axes, legends, titles and the two trend-line formulas. Most
' settings are only held; Chart.vb draws from the few it needs.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Point = 0
        FastPoint = 1
        Bubble = 2
        Line = 3
        Spline = 4
        StepLine = 5
        FastLine = 6
        Bar = 7
        StackedBar = 8
        StackedBar100 = 9
        Column = 10
        Area = 13
    End Enum

    Public Enum ChartColorPalette
        None = 0
        Bright = 1
        Grayscale = 2
        Excel = 3
        Light = 4
        Pastel = 5
        EarthTones = 6
        SemiTransparent = 7
        Berry = 8
        Chocolate = 9
        Fire = 10
        SeaGreen = 11
        BrightPastel = 12
    End Enum

    Public Enum DateTimeIntervalType
        Auto = 0
        Months = 3
        Days = 5
        Hours = 6
        Minutes = 7
    End Enum

    Public Enum AxisType
        Primary = 0
        Secondary = 1
    End Enum

    Public Enum ChartValueType
        Auto = 0
        DateTime = 8
        Time = 10
    End Enum

    Public Enum MarkerStyle
        None = 0
        Circle = 2
    End Enum

    Public Enum ChartDashStyle
        NotSet = 0
        Dash = 1
        Solid = 5
    End Enum

    Public Enum ChartElementType
        [Nothing] = 0
        DataPoint = 16
    End Enum

    Public Enum FinancialFormula
        Forecasting
        MovingAverage
    End Enum

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = New Double(0) {}
        Public Property LegendText As String = ""
        Public Property ToolTip As String = ""

        Public Sub New()
        End Sub

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues(0) = yValue
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits ObjectModel.Collection(Of DataPoint)

        Private ReadOnly _series As Series

        Friend Sub New(series As Series)
            _series = series
        End Sub

        Public Function AddXY(xValue As Object, ParamArray yValue() As Object) As Integer
            Dim isDate As Boolean
            ' Only the first Y value is kept and any further values in yValue are dropped, whereas
            ' the library stores them all as the point's YValues.
            Dim p As New DataPoint(Chart.ToDouble(xValue, isDate), Chart.ToDouble(If(yValue.Length > 0, yValue(0), Nothing), False))
            If isDate Then _series.XValueType = ChartValueType.DateTime
            Add(p)
            Return Count - 1
        End Function

        ''' <summary>The point with the highest first Y value, or Nothing when there are none.</summary>
        Public Function FindMaxByValue() As DataPoint
            Return Me.OrderByDescending(Function(p) p.YValues(0)).FirstOrDefault()
        End Function

        Public Function FindMinByValue() As DataPoint
            Return Me.OrderBy(Function(p) p.YValues(0)).FirstOrDefault()
        End Function
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public ReadOnly Property Points As DataPointCollection
        Public Property Color As Color = Color.Empty
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property YAxisType As AxisType = AxisType.Primary
        Public Property XValueType As ChartValueType = ChartValueType.Auto
        Public Property XValueMember As String = ""
        Public Property YValueMembers As String = ""
        Public Property CustomProperties As String = ""
        Public Property MarkerStyle As MarkerStyle = MarkerStyle.None
        Public Property MarkerColor As Color = Color.Empty
        Public Property MarkerSize As Integer = 5
        Public Property BorderWidth As Integer = 1
        Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property IsVisibleInLegend As Boolean = True

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Sub SetCustomProperty(name As String, propertyValue As String)
            ' Each call appends name=value, so a name set twice appears twice in this stub; the
            ' library instead replaces that property's earlier value.
            CustomProperties = If(CustomProperties = "", "", CustomProperties & ", ") & name & "=" & propertyValue
        End Sub
    End Class

    ''' <summary>A list of chart parts that repaints its chart when it changes.</summary>
    Public Class ChartElementCollection(Of T)
        Inherits ObjectModel.Collection(Of T)

        Private ReadOnly _chart As Chart

        Friend Sub New(chart As Chart)
            _chart = chart
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            _chart.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            _chart.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _chart.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _chart.Invalidate()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartElementCollection(Of Series)

        Friend Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub

        ''' <summary>The series of that name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                ' A name that no series has gives Nothing in this stub, while the library's name
                ' indexer throws an ArgumentException.
                Return Me.FirstOrDefault(Function(s) s.Name = name)
            End Get
        End Property

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType
    End Class

    Public Class TickMark
        Inherits Grid
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Black
        Public Property Format As String = ""
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType
        Public Property Angle As Integer
    End Class

    Public Class AxisScaleBreakStyle
        Public Property Enabled As Boolean
    End Class

    Public Class Axis
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MinorGrid As New Grid With {.Enabled = False}
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property MinorTickMark As New TickMark With {.Enabled = False}
        Public ReadOnly Property ScaleBreakStyle As New AxisScaleBreakStyle
        Public Property LineColor As Color = Color.Black
        Public Property TitleFont As Font
        Public Property TitleForeColor As Color = Color.Black
        Public Property IsLabelAutoFit As Boolean = True
        Public Property IsMarginVisible As Boolean = True
        Public Property IsLogarithmic As Boolean
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType
        ''' <summary>Double.NaN means automatic: the data decide.</summary>
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property AxisY2 As New Axis
        Public Property BackColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Black
    End Class

    Public Class Legend
        Public Property Name As String = ""
        Public Property Title As String = ""
        Public Property BackColor As Color = Color.Empty
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Black
        Public Property TitleFont As Font
        Public Property TitleForeColor As Color = Color.Black
        Public Property IsDockedInsideChartArea As Boolean = True
        Public Property IsTextAutoFit As Boolean = True
        ''' <summary>Largest share of the chart's width the legend takes, in percent.</summary>
        Public Property MaximumAutoSize As Single = 50
    End Class

    Public Class Title
        Public Property Text As String = ""
        Public Property ForeColor As Color = Color.Black
    End Class

    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType = ChartElementType.Nothing
        Public Property Series As Series
        Public Property PointIndex As Integer = -1
    End Class

    Public Class ToolTipEventArgs
        Inherits EventArgs

        Public ReadOnly Property X As Integer
        Public ReadOnly Property Y As Integer
        Public Property Text As String
        Public ReadOnly Property HitTestResult As HitTestResult

        Public Sub New(x As Integer, y As Integer, text As String, result As HitTestResult)
            Me.X = x
            Me.Y = y
            Me.Text = text
            HitTestResult = result
        End Sub
    End Class

    Public Class DataManipulator

        ''' <summary>
        ''' Writes the formula's result to the output series, one point per X value it covers.
        ''' Forecasting ("Linear, …") is the least-squares line through the input points, at the
        ''' input's X values. MovingAverage (parameters: the period) gives, from the period-th
        ''' point on, the mean of the last period input points at that point's X.
        ''' </summary>
        Public Sub FinancialFormula(formulaName As Global.System.Windows.Forms.DataVisualization.Charting.FinancialFormula,
                                    parameters As String, inputSeries As Series, outputSeries As Series)
            Dim src As DataPointCollection = inputSeries.Points
            Dim result As New List(Of DataPoint)
            Dim n As Integer = src.Count

            ' For Forecasting the parameters string is never read here, so the fit is always a
            ' straight line with no points past the last input X; in the library the parameters
            ' choose the regression type and how far ahead it forecasts.
            If formulaName = Global.System.Windows.Forms.DataVisualization.Charting.FinancialFormula.Forecasting Then
                If n > 0 Then
                    Dim mx As Double = src.Average(Function(p) p.XValue)
                    Dim my As Double = src.Average(Function(p) p.YValues(0))
                    Dim sxx As Double = src.Sum(Function(p) (p.XValue - mx) ^ 2)
                    Dim sxy As Double = src.Sum(Function(p) (p.XValue - mx) * (p.YValues(0) - my))
                    Dim slope As Double = If(sxx = 0, 0, sxy / sxx)
                    For Each p In src
                        result.Add(New DataPoint(p.XValue, my + slope * (p.XValue - mx)))
                    Next
                End If
            Else
                Dim period As Integer = CInt(Trim(parameters.Split(","c)(0)))
                If period < 1 Then period = 1
                Dim sum As Double = 0
                For k = 0 To n - 1
                    sum += src(k).YValues(0)
                    If k >= period Then sum -= src(k - period).YValues(0)
                    If k >= period - 1 Then result.Add(New DataPoint(src(k).XValue, sum / period))
                Next
            End If

            outputSeries.Points.Clear()
            For Each p In result
                outputSeries.Points.Add(p)
            Next
            If outputSeries.XValueType = ChartValueType.Auto Then outputSeries.XValueType = inputSeries.XValueType
        End Sub

    End Class

End Namespace
