' Stand-in for the Steema TeeChart chart library, drawing through ZedGraph/GDI+: the parts of a
' chart that the program's designers and code set (aspect, axes, titles, legend, panel, walls,
' zoom, panning, printer), with only the members they use. The drawing reads the axes (range,
' logarithmic, labels, ticks, grid, titles), the header and footer and the panel colour; the rest
' (aspect, legend, walls, shadows, bevels, gradients, sub-titles, printer) is only stored: the
' charts are drawn flat, without legend, on a white panel.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace Steema.TeeChart

    Public Enum ZoomDirections
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum ScrollModes
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Class ChartBrush
        Public Color As Color = Color.White
    End Class

    Public Class ChartPen
        Public Color As Color = Color.Black
        Public Width As Integer = 1
        Public Visible As Boolean = True
        Public Style As DashStyle = DashStyle.Solid
    End Class

    Public Class GridPen
        Inherits ChartPen
        Public ZPosition As Double

        Public Sub New()
            Color = Color.Gray
            Style = DashStyle.Dash
        End Sub
    End Class

    Public Class Shadow
        Public Visible As Boolean
        Public Height As Integer
        Public Width As Integer
        Public ReadOnly Brush As New ChartBrush
    End Class

    Public Class Gradient
        Public StartColor As Color
        Public MiddleColor As Color
        Public EndColor As Color
        Public Sigma As Boolean
    End Class

    Public Class ChartFont
        ' Size in points.
        Public Size As Integer = 8
        Public Bold As Boolean
        Public Color As Color = Color.Black
        Public ReadOnly Shadow As New Shadow

        Friend Function Make() As System.Drawing.Font
            Return New System.Drawing.Font(FontFamily.GenericSansSerif, Size, If(Bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Point)
        End Function
    End Class

    ' Stored only: every chart is drawn in 2-D.
    Public Class Aspect
        Public ElevationFloat As Double
        Public RotationFloat As Double
        Public View3D As Boolean
    End Class

    ''' <summary>Header, footer, sub-header and sub-footer.</summary>
    Public Class ChartTitle
        Public Visible As Boolean = True
        Public Lines As String() = New String() {}
        Public ReadOnly Font As New ChartFont
        Public ReadOnly Shadow As New Shadow

        Public Property Text() As String
            Get
                If Lines Is Nothing Then Return ""
                Return String.Join(vbCrLf, Lines)
            End Get
            Set(ByVal value As String)
                Lines = New String() {value}
            End Set
        End Property
    End Class

    Public Class AxisTitle
        Public Caption As String = ""
        Public ReadOnly Font As New ChartFont
        Public ReadOnly Shadow As New Shadow
    End Class

    Public Class AxisLabelItem
        Public Value As Double
        Public Text As String
    End Class

    ''' <summary>Custom labels: when there are any, the axis shows these and no others.</summary>
    Public Class AxisLabelsItems
        Inherits System.Collections.Generic.List(Of AxisLabelItem)

        Public Overloads Function Add(ByVal value As Double, ByVal text As String) As AxisLabelItem
            Dim item As New AxisLabelItem
            item.Value = value
            item.Text = text
            MyBase.Add(item)
            Return item
        End Function
    End Class

    Public Class AxisLabels
        Public ReadOnly Font As New ChartFont
        Public ReadOnly Shadow As New Shadow
        ' Stored only, like TickOnLabelsOnly and LogarithmicBase (always 10) on Axis.
        Public Separation As Integer = 10
        Public Exponent As Boolean
        Public ValueFormat As String = "#,##0.###"
        Public DateTimeFormat As String = ""
        Public ReadOnly Items As New AxisLabelsItems
    End Class

    Public Class AxisTicks
        Public Length As Integer = 4
    End Class

    Public Class Axis
        Public Automatic As Boolean = True
        Public Logarithmic As Boolean
        Public LogarithmicBase As Double = 10
        Public Minimum As Double
        Public Maximum As Double
        Public MinAxisIncrement As Double
        Public MinorTickCount As Integer = 3
        Public TickOnLabelsOnly As Boolean = True
        Public ReadOnly Grid As New GridPen
        Public ReadOnly Labels As New AxisLabels
        Public ReadOnly Ticks As New AxisTicks
        Public ReadOnly Title As New AxisTitle
    End Class

    Public Class Axes
        Public ReadOnly Bottom As New Axis
        Public ReadOnly Left As New Axis
        Public ReadOnly Top As New Axis
        Public ReadOnly Right As New Axis
        Public ReadOnly Depth As New Axis
        Public ReadOnly DepthTop As New Axis
    End Class

    Public Class LegendTitle
        Public ReadOnly Font As New ChartFont
        Public ReadOnly Pen As New ChartPen
        Public ReadOnly Shadow As New Shadow
    End Class

    ' Stored only: no chart of the program shows its legend.
    Public Class ChartLegend
        Public Visible As Boolean = True
        Public ReadOnly Font As New ChartFont
        Public ReadOnly Gradient As New Gradient
        Public ReadOnly Shadow As New Shadow
        Public ReadOnly Title As New LegendTitle
    End Class

    Public Class Bevel
        Public ColorOne As Color
        Public ColorTwo As Color
    End Class

    Public Class ImageBevel
        Public Width As Integer
    End Class

    ''' <summary>The chart's background; Brush.Color fills it.</summary>
    Public Class ChartPanel
        Public ReadOnly Bevel As New Bevel
        Public ReadOnly Brush As New ChartBrush
        Public ReadOnly Gradient As New Gradient
        Public ReadOnly ImageBevel As New ImageBevel
        Public ReadOnly Pen As New ChartPen
        Public ReadOnly Shadow As New Shadow
    End Class

    Public Class Wall
        Public AutoHide As Boolean
        Public ReadOnly Brush As New ChartBrush
        Public ReadOnly Gradient As New Gradient
        Public ReadOnly Shadow As New Shadow
    End Class

    Public Class Walls
        Public ReadOnly Back As New Wall
        Public ReadOnly Bottom As New Wall
        Public ReadOnly Left As New Wall
        Public ReadOnly Right As New Wall
    End Class

    ''' <summary>Dragging with the left button to the right and down zooms (in Direction);
    ''' dragging to the left and up undoes it.</summary>
    Public Class Zoom
        Public Direction As ZoomDirections = ZoomDirections.Both
    End Class

    ''' <summary>Dragging with the right button moves the axes (in Allow).</summary>
    Public Class Scroll
        Public Allow As ScrollModes = ScrollModes.Both
    End Class

    ' Stored only: the program prints an exported image, not the chart.
    Public Class TeePrinter
        Public Landscape As Boolean
    End Class

End Namespace
