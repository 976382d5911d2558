' Stand-in for the Steema TeeChart chart library, drawing through ZedGraph/GDI+: the TChart
' control, its Chart (the series list) and the image export. The control paints itself and the
' export draws into a Bitmap of the asked size, so a chart on a form that was never shown exports
' the same picture (ChartPainter.vb does the drawing). Dragging the mouse zooms and pans.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Namespace Steema.TeeChart

    Public Class SeriesCollection
        Inherits System.Collections.Generic.List(Of Styles.Series)
        Private ReadOnly mobjChart As Chart

        Friend Sub New(ByVal chart As Chart)
            mobjChart = chart
        End Sub

        Public Overloads Sub Add(ByVal series As Styles.Series)
            series.OwnerChart = mobjChart
            MyBase.Add(series)
            mobjChart.Parent.Invalidate()
        End Sub
    End Class

    ''' <summary>What a series is made on: it holds the chart's series.</summary>
    Public Class Chart
        Friend ReadOnly Parent As TChart
        Public ReadOnly Series As SeriesCollection

        Friend Sub New(ByVal parent As TChart)
            Me.Parent = parent
            Series = New SeriesCollection(Me)
        End Sub
    End Class

    ''' <summary>One image format; Width and Height of 0 mean the chart's size.</summary>
    Public Class ExportFormat
        Public Width As Integer
        Public Height As Integer
        Private ReadOnly mobjChart As TChart
        Private ReadOnly mobjFormat As ImageFormat

        Friend Sub New(ByVal chart As TChart, ByVal format As ImageFormat)
            mobjChart = chart
            mobjFormat = format
        End Sub

        Public Sub Save(ByVal fileName As String)
            Dim w As Integer = If(Width > 0, Width, mobjChart.Width)
            Dim h As Integer = If(Height > 0, Height, mobjChart.Height)
            Using bmp As New Bitmap(Math.Max(w, 1), Math.Max(h, 1), PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(bmp)
                    ChartPainter.Draw(mobjChart, g, New Rectangle(0, 0, bmp.Width, bmp.Height))
                End Using
                ' Through a stream: Mono's GIF encoder would make the file readable by its owner only.
                Using file As New System.IO.FileStream(fileName, System.IO.FileMode.Create)
                    If mobjFormat.Equals(ImageFormat.Gif) Then
                        Using indexed As Bitmap = ToIndexed(bmp)
                            indexed.Save(file, mobjFormat)
                        End Using
                    Else
                        bmp.Save(file, mobjFormat)
                    End If
                End Using
            End Using
        End Sub

        ' The picture as an 8-bit bitmap whose palette holds its 256 most used colours, any other
        ' colour drawn as the nearest of them (Mono's GIF encoder would round every colour of a
        ' 32-bit bitmap to 5 bits, which turns white grey).
        Private Shared Function ToIndexed(ByVal bmp As Bitmap) As Bitmap
            Dim area As New Rectangle(0, 0, bmp.Width, bmp.Height)
            Dim src As BitmapData = bmp.LockBits(area, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Dim pixels(bmp.Width * bmp.Height - 1) As Integer
            For y As Integer = 0 To bmp.Height - 1
                System.Runtime.InteropServices.Marshal.Copy(IntPtr.Add(src.Scan0, y * src.Stride), pixels, y * bmp.Width, bmp.Width)
            Next
            bmp.UnlockBits(src)

            Dim counts As New System.Collections.Generic.Dictionary(Of Integer, Integer)
            For Each p As Integer In pixels
                Dim n As Integer
                counts.TryGetValue(p, n)
                counts(p) = n + 1
            Next
            Dim used As New System.Collections.Generic.List(Of Integer)(counts.Keys)
            used.Sort(Function(a, b) counts(b).CompareTo(counts(a)))
            If used.Count > 256 Then used.RemoveRange(256, used.Count - 256)
            Dim colours As New System.Collections.Generic.Dictionary(Of Integer, Byte)
            For i As Integer = 0 To used.Count - 1
                colours(used(i)) = CByte(i)
            Next
            Dim indices(pixels.Length - 1) As Byte
            For i As Integer = 0 To pixels.Length - 1
                Dim index As Byte
                If Not colours.TryGetValue(pixels(i), index) Then
                    index = Nearest(Color.FromArgb(pixels(i)), used)
                    colours(pixels(i)) = index
                End If
                indices(i) = index
            Next

            Dim result As New Bitmap(bmp.Width, bmp.Height, PixelFormat.Format8bppIndexed)
            Dim palette As ColorPalette = result.Palette
            For i As Integer = 0 To used.Count - 1
                palette.Entries(i) = Color.FromArgb(used(i))
            Next
            result.Palette = palette
            Dim dst As BitmapData = result.LockBits(area, ImageLockMode.WriteOnly, PixelFormat.Format8bppIndexed)
            For y As Integer = 0 To bmp.Height - 1
                System.Runtime.InteropServices.Marshal.Copy(indices, y * bmp.Width, IntPtr.Add(dst.Scan0, y * dst.Stride), bmp.Width)
            Next
            result.UnlockBits(dst)
            Return result
        End Function

        Private Shared Function Nearest(ByVal c As Color, ByVal used As System.Collections.Generic.List(Of Integer)) As Byte
            Dim best As Integer = 0
            Dim bestDistance As Integer = Integer.MaxValue
            For i As Integer = 0 To used.Count - 1
                Dim u As Color = Color.FromArgb(used(i))
                Dim d As Integer = (CInt(u.R) - c.R) ^ 2 + (CInt(u.G) - c.G) ^ 2 + (CInt(u.B) - c.B) ^ 2
                If d < bestDistance Then
                    best = i
                    bestDistance = d
                End If
            Next
            Return CByte(best)
        End Function
    End Class

    ''' <summary>
    ''' Only GIF, JPEG and Bitmap are offered here; TeeChart's image export also has other formats,
    ''' such as PNG, which this stub does not provide.
    ''' </summary>
    Public Class ImageExport
        Public ReadOnly GIF As ExportFormat
        Public ReadOnly JPEG As ExportFormat
        Public ReadOnly Bitmap As ExportFormat

        Friend Sub New(ByVal chart As TChart)
            GIF = New ExportFormat(chart, ImageFormat.Gif)
            JPEG = New ExportFormat(chart, ImageFormat.Jpeg)
            Bitmap = New ExportFormat(chart, ImageFormat.Bmp)
        End Sub
    End Class

    Public Class Export
        Public ReadOnly Image As ImageExport

        Friend Sub New(ByVal chart As TChart)
            Image = New ImageExport(chart)
        End Sub
    End Class

    Public Class TChart
        Inherits Control

        Private ReadOnly mobjChart As Chart
        Private ReadOnly mobjAspect As New Aspect
        Private ReadOnly mobjAxes As New Axes
        Private ReadOnly mobjHeader As New ChartTitle
        Private ReadOnly mobjFooter As New ChartTitle
        Private ReadOnly mobjSubHeader As New ChartTitle
        Private ReadOnly mobjSubFooter As New ChartTitle
        Private ReadOnly mobjLegend As New ChartLegend
        Private ReadOnly mobjPanel As New ChartPanel
        Private ReadOnly mobjWalls As New Walls
        Private ReadOnly mobjZoom As New Zoom
        Private ReadOnly mobjPanning As New Scroll
        Private ReadOnly mobjPrinter As New TeePrinter
        Private ReadOnly mobjExport As Export
        ' The plot last painted on screen, for turning mouse positions into axis values.
        Private mobjLastPane As ZedGraph.GraphPane
        ' Mouse drag: the left button zooms, the right one pans.
        Private mbtnDrag As MouseButtons = MouseButtons.None
        Private mptDrag As Point
        Private mrectZoom As Rectangle
        ' Automatic, Minimum, Maximum of the bottom and left axes before the first zoom or pan.
        Private marrUnzoomed As Object()

        Public Sub New()
            mobjChart = New Chart(Me)
            mobjExport = New Export(Me)
            mobjHeader.Lines = New String() {"TeeChart"}
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public ReadOnly Property Chart() As Chart
            Get
                Return mobjChart
            End Get
        End Property

        Public ReadOnly Property Series() As SeriesCollection
            Get
                Return mobjChart.Series
            End Get
        End Property

        Public ReadOnly Property Aspect() As Aspect
            Get
                Return mobjAspect
            End Get
        End Property

        Public ReadOnly Property Axes() As Axes
            Get
                Return mobjAxes
            End Get
        End Property

        Public ReadOnly Property Header() As ChartTitle
            Get
                Return mobjHeader
            End Get
        End Property

        Public ReadOnly Property Footer() As ChartTitle
            Get
                Return mobjFooter
            End Get
        End Property

        Public ReadOnly Property SubHeader() As ChartTitle
            Get
                Return mobjSubHeader
            End Get
        End Property

        Public ReadOnly Property SubFooter() As ChartTitle
            Get
                Return mobjSubFooter
            End Get
        End Property

        Public ReadOnly Property Legend() As ChartLegend
            Get
                Return mobjLegend
            End Get
        End Property

        Public ReadOnly Property Panel() As ChartPanel
            Get
                Return mobjPanel
            End Get
        End Property

        Public ReadOnly Property Walls() As Walls
            Get
                Return mobjWalls
            End Get
        End Property

        Public ReadOnly Property Zoom() As Zoom
            Get
                Return mobjZoom
            End Get
        End Property

        Public ReadOnly Property Panning() As Scroll
            Get
                Return mobjPanning
            End Get
        End Property

        Public ReadOnly Property Printer() As TeePrinter
            Get
                Return mobjPrinter
            End Get
        End Property

        Public ReadOnly Property Export() As Export
            Get
                Return mobjExport
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            mobjLastPane = ChartPainter.Draw(Me, e.Graphics, ClientRectangle)
            If Not mrectZoom.IsEmpty Then
                Using pen As New System.Drawing.Pen(Color.Black)
                    pen.DashStyle = Drawing2D.DashStyle.Dot
                    e.Graphics.DrawRectangle(pen, mrectZoom)
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If mobjLastPane IsNot Nothing AndAlso (e.Button = MouseButtons.Left OrElse e.Button = MouseButtons.Right) Then
                mbtnDrag = e.Button
                mptDrag = e.Location
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If mbtnDrag = MouseButtons.Left Then
                mrectZoom = Rectangle.FromLTRB(Math.Min(mptDrag.X, e.X), Math.Min(mptDrag.Y, e.Y), Math.Max(mptDrag.X, e.X), Math.Max(mptDrag.Y, e.Y))
                Invalidate()
            ElseIf mbtnDrag = MouseButtons.Right AndAlso mobjPanning.Allow <> ScrollModes.None Then
                Pan(mptDrag, e.Location)
                mptDrag = e.Location
                Invalidate()
            End If
            MyBase.OnMouseMove(e)
        End Sub

        ''' <summary>A drag to the right and down zooms into the dragged rectangle (only along
        ''' Zoom.Direction); a drag to the left or up goes back to the axes before any zoom.</summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If mbtnDrag = MouseButtons.Left Then
                mrectZoom = Rectangle.Empty
                If e.X > mptDrag.X + 3 AndAlso e.Y > mptDrag.Y + 3 Then
                    Dim x1, y1, x2, y2 As Double
                    mobjLastPane.ReverseTransform(New PointF(mptDrag.X, mptDrag.Y), x1, y1)
                    mobjLastPane.ReverseTransform(New PointF(e.X, e.Y), x2, y2)
                    KeepUnzoomed()
                    If mobjZoom.Direction <> ZoomDirections.Vertical Then SetRange(mobjAxes.Bottom, x1, x2)
                    If mobjZoom.Direction <> ZoomDirections.Horizontal Then SetRange(mobjAxes.Left, y1, y2)
                ElseIf (e.X < mptDrag.X - 3 OrElse e.Y < mptDrag.Y - 3) AndAlso marrUnzoomed IsNot Nothing Then
                    mobjAxes.Bottom.Automatic = marrUnzoomed(0)
                    mobjAxes.Bottom.Minimum = marrUnzoomed(1)
                    mobjAxes.Bottom.Maximum = marrUnzoomed(2)
                    mobjAxes.Left.Automatic = marrUnzoomed(3)
                    mobjAxes.Left.Minimum = marrUnzoomed(4)
                    mobjAxes.Left.Maximum = marrUnzoomed(5)
                    marrUnzoomed = Nothing
                End If
                Invalidate()
            End If
            mbtnDrag = MouseButtons.None
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>Moves the axes (only along Panning.Allow) so that the value under the mouse
        ''' follows it.</summary>
        Private Sub Pan(ByVal fromPoint As Point, ByVal toPoint As Point)
            Dim x1, y1, x2, y2 As Double
            mobjLastPane.ReverseTransform(New PointF(fromPoint.X, fromPoint.Y), x1, y1)
            mobjLastPane.ReverseTransform(New PointF(toPoint.X, toPoint.Y), x2, y2)
            KeepUnzoomed()
            If mobjPanning.Allow = ScrollModes.Horizontal OrElse mobjPanning.Allow = ScrollModes.Both Then
                ShiftRange(mobjAxes.Bottom, mobjLastPane.XAxis.Scale, x1, x2)
            End If
            If mobjPanning.Allow = ScrollModes.Vertical OrElse mobjPanning.Allow = ScrollModes.Both Then
                ShiftRange(mobjAxes.Left, mobjLastPane.YAxis.Scale, y1, y2)
            End If
        End Sub

        Private Sub KeepUnzoomed()
            If marrUnzoomed Is Nothing Then
                marrUnzoomed = New Object() {mobjAxes.Bottom.Automatic, mobjAxes.Bottom.Minimum, mobjAxes.Bottom.Maximum, mobjAxes.Left.Automatic, mobjAxes.Left.Minimum, mobjAxes.Left.Maximum}
            End If
        End Sub

        Private Shared Sub SetRange(ByVal axis As Axis, ByVal a As Double, ByVal b As Double)
            axis.Automatic = False
            axis.Minimum = Math.Min(a, b)
            axis.Maximum = Math.Max(a, b)
        End Sub

        Private Shared Sub ShiftRange(ByVal axis As Axis, ByVal scale As ZedGraph.Scale, ByVal fromValue As Double, ByVal toValue As Double)
            If scale.IsLog Then
                SetRange(axis, scale.Min * fromValue / toValue, scale.Max * fromValue / toValue)
            Else
                SetRange(axis, scale.Min + fromValue - toValue, scale.Max + fromValue - toValue)
            End If
        End Sub

    End Class

End Namespace
