' Stand-in for the Steema TeeChart chart library, drawing through ZedGraph/GDI+: the series the
' program uses (Histogram, Bar, Line). A series made with a chart joins that chart; its points come
' from the DataTable given as DataSource, the columns named by XValues.DataMember and
' YValues.DataMember (DateTime columns as OLE automation dates).
Imports System.Drawing

Namespace Steema.TeeChart.Styles

    Public Enum ValueListOrder
        Ascending
    End Enum

    Public Enum ArrowHeadStyles
        None
    End Enum

    Public Enum PointerStyles
        Rectangle
    End Enum

    Public Class ValueList
        Public DataMember As String = ""
        ' Stored only: the points are drawn in the table's order.
        Public Order As ValueListOrder = ValueListOrder.Ascending
        Public DateTime As Boolean
        Friend ReadOnly Values As New System.Collections.Generic.List(Of Double)
    End Class

    Public Class Callout
        Public ArrowHead As ArrowHeadStyles
        Public ArrowHeadSize As Integer
        Public Distance As Integer
        Public Draw3D As Boolean
        Public Length As Integer
        Public Style As PointerStyles
        Public ReadOnly Brush As New ChartBrush
    End Class

    ' Stored only: every series of the program has its marks hidden.
    Public Class SeriesMarks
        Public Visible As Boolean
        Public ReadOnly Callout As New Callout
        Public ReadOnly Font As New ChartFont
    End Class

    Public MustInherit Class Series
        Public Color As Color = Color.Red
        Public Visible As Boolean = True
        Public Title As String = ""
        Public ReadOnly XValues As New ValueList
        Public ReadOnly YValues As New ValueList
        Public ReadOnly Marks As New SeriesMarks
        Friend OwnerChart As Chart
        Private mobjDataSource As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal chart As Chart)
            chart.Series.Add(Me)
        End Sub

        Public Sub Clear()
            XValues.Values.Clear()
            YValues.Values.Clear()
        End Sub

        ''' <summary>Setting a DataTable reads its rows into the series at once; a row with an
        ''' empty X or Y is left out.</summary>
        Public Property DataSource() As Object
            Get
                Return mobjDataSource
            End Get
            Set(ByVal value As Object)
                mobjDataSource = value
                Clear()
                Dim table As DataTable = TryCast(value, DataTable)
                If table IsNot Nothing Then
                    For Each row As DataRow In table.Rows
                        Dim x As Object = row(XValues.DataMember)
                        Dim y As Object = row(YValues.DataMember)
                        If Not IsDBNull(x) AndAlso Not IsDBNull(y) Then
                            XValues.Values.Add(ToDouble(x))
                            YValues.Values.Add(ToDouble(y))
                        End If
                    Next
                End If
                If OwnerChart IsNot Nothing Then OwnerChart.Parent.Invalidate()
            End Set
        End Property

        Private Shared Function ToDouble(ByVal value As Object) As Double
            If TypeOf value Is Date Then Return CDate(value).ToOADate()
            Return CDbl(value)
        End Function
    End Class

    ''' <summary>Steps: each value is a filled bar from its X to the next point's X.</summary>
    Public Class Histogram
        Inherits Series
        ' Stored only: the series is drawn in Color.
        Public ReadOnly Brush As New ChartBrush
        Public ReadOnly LinePen As New ChartPen
        Public ReadOnly LinesPen As New ChartPen

        Public Sub New()
        End Sub

        Public Sub New(ByVal chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

    ''' <summary>Vertical bars centred on their X, CustomBarWidth pixels wide.</summary>
    Public Class Bar
        Inherits Series
        Public CustomBarWidth As Integer

        Public Sub New(ByVal chart As Chart)
            MyBase.New(chart)
            Marks.Visible = True
        End Sub
    End Class

    Public Class Line
        Inherits Series

        Public Sub New(ByVal chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

End Namespace
