' Stand-in for System.Windows.Forms.DataVisualization.Charting, because Mono's implementation
' throws NotImplementedException (for example in ChartAreas.Add). It holds only the types and
' members that FormProcess.vb and FormProcess.Designer.vb call. Names, defaults and enum values
' follow the real library.

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Element types the chart reads when it paints. Adding an area or series to a collection, or a
    ''' point to a series, sets its Owner. Later edits made through the collections, Series.Color,
    ''' the point setters and Axis.Minimum and Maximum then reach Chart.Invalidate through Changed.
    ''' An element not yet added has no Owner, so changing it repaints nothing.
    ''' </summary>
    Public Enum SeriesChartType
        Point = 0
        Line = 3
        Column = 10
    End Enum

    Public Enum AxisType
        Primary = 0
        Secondary = 1
    End Enum

    <Flags>
    Public Enum GridTickTypes
        None = 0
        TickMark = 1
        Gridline = 2
        All = 3
    End Enum

    ''' <summary>Base of ChartArea and Series: a name, and the chart it was added to.</summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
        Friend Owner As Chart

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>ChartAreas and Series: items by index or by name; adding one ties it to the chart.</summary>
    Public MustInherit Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Private ReadOnly _chart As Chart

        Friend Sub New(chart As Chart)
            _chart = chart
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                For Each element As T In Me
                    If element.Name = name Then Return element
                Next
                Throw New ArgumentException("No chart element is named '" & name & "'.")
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Owner = _chart
            MyBase.InsertItem(index, item)
            _chart.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            item.Owner = _chart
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

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)

        Friend Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Friend Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public Sub New()
            AxisX = New Axis(Me)
            AxisY = New Axis(Me)
            AxisY2 = New Axis(Me)
        End Sub

        Public Property BackColor As Color = Color.Empty
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property AxisY2 As Axis
    End Class

    Public Class Axis
        Private ReadOnly _area As ChartArea
        Private _minimum As Double = Double.NaN
        Private _maximum As Double = Double.NaN

        Friend Sub New(area As ChartArea)
            _area = area
        End Sub

        ''' <summary>
        ''' Of an axis's properties, only Minimum and Maximum repaint the chart when set here.
        ''' LineColor, Interval and the label, grid and tick styles show only at the next paint,
        ''' whereas the real chart invalidates itself when such a property changes.
        ''' </summary>
        Public Property LineColor As Color = Color.Black
        ''' <summary>0 or NaN: the stand-in picks a round step.</summary>
        Public Property Interval As Double = 0
        ''' <summary>Kept only: the stand-in never shrinks label fonts.</summary>
        Public Property IsLabelAutoFit As Boolean = True
        Public ReadOnly Property LabelStyle As New LabelStyle()
        Public ReadOnly Property MajorGrid As New Grid()
        Public ReadOnly Property MajorTickMark As New TickMark()
        Public ReadOnly Property CustomLabels As New CustomLabelsCollection()

        ''' <summary>NaN: taken from the data.</summary>
        Public Property Minimum As Double
            Get
                Return _minimum
            End Get
            Set(value As Double)
                _minimum = value
                _area.Changed()
            End Set
        End Property

        ''' <summary>NaN: taken from the data.</summary>
        Public Property Maximum As Double
            Get
                Return _maximum
            End Get
            Set(value As Double)
                _maximum = value
                _area.Changed()
            End Set
        End Property
    End Class

    Public Class LabelStyle
        Public Property ForeColor As Color = Color.Black
        ''' <summary>Nothing: the chart's own Font.</summary>
        Public Property Font As Font
        Public Property Format As String = ""
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class CustomLabel
        Public Property FromPosition As Double
        Public Property ToPosition As Double
        Public Property Text As String = ""
        Public Property GridTicks As GridTickTypes = GridTickTypes.None
    End Class

    Public Class CustomLabelsCollection
        Inherits Collection(Of CustomLabel)

        Friend Sub New()
        End Sub

        Public Overloads Function Add(fromPosition As Double, toPosition As Double, text As String) As CustomLabel
            Dim label As New CustomLabel With {.FromPosition = fromPosition, .ToPosition = toPosition, .Text = text}
            Add(label)
            Return label
        End Function
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private _color As Color = Color.Empty

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property YAxisType As AxisType = AxisType.Primary
        ''' <summary>Marker size of Point series, in pixels.</summary>
        Public Property MarkerSize As Integer = 5
        ''' <summary>Line width of Line series, in pixels.</summary>
        Public Property BorderWidth As Integer = 1
        Public ReadOnly Property Points As DataPointCollection

        ''' <summary>Empty: a colour of the chart's palette.</summary>
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Changed()
            End Set
        End Property
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly _series As Series

        Friend Sub New(series As Series)
            _series = series
        End Sub

        Public Function AddY(yValue As Double) As Integer
            Add(New DataPoint With {.YValues = New Double() {yValue}})
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            item.Owner = _series
            MyBase.InsertItem(index, item)
            _series.Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As DataPoint)
            item.Owner = _series
            MyBase.SetItem(index, item)
            _series.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _series.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.Changed()
        End Sub
    End Class

    Public Class DataPoint
        Private _yValues As Double() = {0.0}
        Private _color As Color = Color.Empty
        Friend Owner As Series

        Public Property IsValueShownAsLabel As Boolean
        Public Property LabelForeColor As Color = Color.Black
        Public Property AxisLabel As String = ""

        Public Property YValues As Double()
            Get
                Return _yValues
            End Get
            Set(value As Double())
                _yValues = value
                If Owner IsNot Nothing Then Owner.Changed()
            End Set
        End Property

        ''' <summary>Empty: the series' colour.</summary>
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                If Owner IsNot Nothing Then Owner.Changed()
            End Set
        End Property

        Friend ReadOnly Property Y As Double
            Get
                If _yValues Is Nothing OrElse _yValues.Length = 0 Then Return 0
                Return _yValues(0)
            End Get
        End Property
    End Class

End Namespace
