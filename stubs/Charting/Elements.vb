' Stand-in for System.Windows.Forms.DataVisualization.Charting (Microsoft Chart Controls): the chart
' elements, collections and enums the program uses. Mono's Chart draws nothing and throws from
' ChartAreas.Add and Printing.PrintPaint; Chart.vb draws these elements plainly.
Imports System.Collections.ObjectModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' These enums hold only some of the library's members, but each keeps the library's numeric
    ''' value, so values that are stored or cast between integer and enum still match.
    ''' </summary>
    Public Enum SeriesChartType
        Point = 0
        FastPoint = 1
        Line = 3
        Spline = 4
        FastLine = 6
        Bar = 7
        Column = 10
        Area = 13
        SplineArea = 14
        Pie = 17
        Range = 21
        RangeBar = 23
        RangeColumn = 24
        BoxPlot = 28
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

    Public Enum BorderSkinStyle
        None = 0
        Emboss = 1
    End Enum

    Public Enum ChartDashStyle
        NotSet = 0
        Solid = 5
    End Enum

    Public Enum IntervalAutoMode
        FixedCount = 0
        VariableCount = 1
    End Enum

    <Flags>
    Public Enum AreaAlignmentStyles
        None = 0
        PlotPosition = 2
    End Enum

    ''' <summary>Base of the named elements; tells its chart to repaint when it changes.</summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
        Friend Chart As Chart

        Protected Sub Changed()
            Chart?.Invalidate()
        End Sub
    End Class

    ''' <summary>Elements by index or by name; adding, removing or clearing repaints the chart.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Friend ReadOnly Chart As Chart
        Private ReadOnly _prefix As String

        Friend Sub New(chart As Chart, prefix As String)
            Me.Chart = chart
            _prefix = prefix
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                For Each e In Me
                    If e.Name = name Then Return e
                Next
                Throw New ArgumentException("No chart element named '" & name & "'.")
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            ' Unnamed elements get names as the real control gives them: Series1, Series2, ...
            If String.IsNullOrEmpty(item.Name) Then item.Name = _prefix & (Count + 1)
            item.Chart = Chart
            ' Unlike the library's collection, which throws ArgumentException when an element with
            ' the same name is already there, this stub does no duplicate-name check, so two
            ' elements can share a name and Item(name) returns the first one.
            MyBase.InsertItem(index, item)
            Chart.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Chart.Invalidate()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Friend Sub New(chart As Chart)
            MyBase.New(chart, "Series")
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
        Friend Sub New(chart As Chart)
            MyBase.New(chart, "ChartArea")
        End Sub

        Public Overloads Function Add(name As String) As ChartArea
            Dim a As New ChartArea With {.Name = name}
            Add(a)
            Return a
        End Function
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
        Friend Sub New(chart As Chart)
            MyBase.New(chart, "Title")
        End Sub

        ''' <summary>As in the real control, the argument becomes the title's text.</summary>
        Public Overloads Function Add(text As String) As Title
            Dim t As New Title(text)
            Add(t)
            Return t
        End Function
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
        Friend Sub New(chart As Chart)
            MyBase.New(chart, "Legend")
        End Sub

        Public Overloads Function Add(name As String) As Legend
            Dim l As New Legend(name)
            Add(l)
            Return l
        End Function
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Private _visible As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        ''' <summary>
        ''' In this stub, setting Text does not repaint the chart, unlike Visible here and unlike
        ''' the library's Title, whose property setters invalidate the chart.
        ''' </summary>
        Public Property Text As String

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property
    End Class

    ''' <summary>A legend; the chart draws one legend box when the collection holds any.</summary>
    Public Class Legend
        Inherits ChartNamedElement

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0.0}
        Public Property AxisLabel As String = ""
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly _series As Series

        Friend Sub New(series As Series)
            _series = series
        End Sub

        ''' <summary>A text X value becomes the point's axis label; a Y value that is not a number
        ''' (DBNull, Nothing) counts as 0.</summary>
        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Dim p As New DataPoint With {.YValues = {If(IsNumeric(yValue), CDbl(yValue), 0.0)}}
            If TypeOf xValue Is String OrElse Not IsNumeric(xValue) Then
                p.AxisLabel = If(xValue Is Nothing OrElse IsDBNull(xValue), "", xValue.ToString())
            Else
                p.XValue = CDbl(xValue)
            End If
            Add(p)
            _series.Chart?.Invalidate()
            Return Count - 1
        End Function

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.Chart?.Invalidate()
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private _chartType As SeriesChartType = SeriesChartType.Column
        Private _visibleInLegend As Boolean = True
        Private ReadOnly _custom As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public ReadOnly Property Points As DataPointCollection
        Public Property Color As Color
        Public Property Font As Font
        Public Property LabelForeColor As Color = Color.Black

        Public Property ChartType As SeriesChartType
            Get
                Return _chartType
            End Get
            Set(value As SeriesChartType)
                _chartType = value
                Changed()
            End Set
        End Property

        Public Property IsVisibleInLegend As Boolean
            Get
                Return _visibleInLegend
            End Get
            Set(value As Boolean)
                _visibleInLegend = value
                Changed()
            End Set
        End Property

        ''' <summary>Custom properties such as "PieLabelStyle"; unset ones read as "".</summary>
        Default Public Property Item(name As String) As String
            Get
                Dim v As String = Nothing
                Return If(_custom.TryGetValue(name, v), v, "")
            End Get
            Set(value As String)
                _custom(name) = value
                Changed()
            End Set
        End Property
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property BackColor As Color
        Public Property BorderDashStyle As ChartDashStyle
        Public Property AlignmentStyle As AreaAlignmentStyles
        Public ReadOnly Property Position As New ElementPosition
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    ''' <summary>Stored only: the chart area is always laid out automatically.</summary>
    Public Class ElementPosition
        Public Property Width As Single
        Public Property Height As Single
        Public Property Auto As Boolean = True
    End Class

    ''' <summary>Stored only: charts are drawn flat.</summary>
    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
    End Class

    Public Class Axis
        Public Property Title As String = ""
        Public Property TitleAlignment As StringAlignment = StringAlignment.Center
        Public Property IntervalAutoMode As IntervalAutoMode
        Public Property IsLabelAutoFit As Boolean = True
        Public Property IsStartedFromZero As Boolean = True
        Public Property Interval As Double
        Public Property IsReversed As Boolean
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    Public Class LabelStyle
        Public Property Angle As Integer
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    ''' <summary>Stored only: the frame is drawn from the chart's border settings.</summary>
    Public Class BorderSkin
        Public Property SkinStyle As BorderSkinStyle
    End Class

    Public Class PrintingManager
        Private ReadOnly _chart As Chart

        Friend Sub New(chart As Chart)
            _chart = chart
        End Sub

        ''' <summary>Draws the chart into the given rectangle of a print page (or any Graphics).</summary>
        Public Sub PrintPaint(graphics As Graphics, position As Rectangle)
            _chart.Draw(graphics, position)
        End Sub
    End Class

End Namespace
