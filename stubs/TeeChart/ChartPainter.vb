' Stand-in for the Steema TeeChart chart library, drawing through ZedGraph/GDI+: draws a TChart
' into any Graphics (the control's or an export Bitmap's) and returns the ZedGraph pane it drew.
' ZedGraph draws the plot (scales, grid, automatic labels, series); GDI+ draws the header, the
' footer, the axis titles and the custom label items, which take the place of an axis's own labels
' as soon as there are any.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Collections.Generic
Imports ZedGraph

Namespace Steema.TeeChart

    Friend Class ChartPainter

        Private Const mcintPad As Integer = 8

        Friend Shared Function Draw(ByVal chart As TChart, ByVal g As Graphics, ByVal rect As Rectangle) As GraphPane
            g.Clear(chart.Panel.Brush.Color)
            Dim bottom As Axis = chart.Axes.Bottom
            Dim left As Axis = chart.Axes.Left

            ' Layout: header above, footer below, axis titles and labels around the plot.
            Dim top As Single = rect.Top + mcintPad
            Dim low As Single = rect.Bottom - mcintPad
            If chart.Header.Visible AndAlso chart.Header.Text <> "" Then
                top += DrawTitle(g, chart.Header, rect, top, False) + 4
            End If
            If chart.Footer.Visible AndAlso chart.Footer.Text <> "" Then
                low -= DrawTitle(g, chart.Footer, rect, low, True) + 4
            End If

            Dim xIsDate As Boolean = False
            For Each s As Styles.Series In chart.Series
                If s.XValues.DateTime Then xIsDate = True
            Next

            Dim labelFontX As System.Drawing.Font = bottom.Labels.Font.Make()
            Dim labelFontY As System.Drawing.Font = left.Labels.Font.Make()
            Dim leftRoom As Single = 0
            If left.Labels.Items.Count > 0 Then
                For Each item As AxisLabelItem In left.Labels.Items
                    leftRoom = Math.Max(leftRoom, g.MeasureString(item.Text, labelFontY).Width)
                Next
            Else
                leftRoom = g.MeasureString("00000.00", labelFontY).Width
            End If
            Dim plot As New RectangleF(rect.Left + mcintPad + leftRoom + left.Ticks.Length + 4, top + labelFontY.GetHeight(g) / 2, 0, 0)
            If left.Title.Caption <> "" Then plot.X += left.Title.Font.Make().GetHeight(g) + 4
            Dim bottomRoom As Single = labelFontX.GetHeight(g) + bottom.Ticks.Length + 4
            If bottom.Title.Caption <> "" Then bottomRoom += bottom.Title.Font.Make().GetHeight(g) + 4
            plot.Width = rect.Right - mcintPad - g.MeasureString("000000", labelFontX).Width / 2 - plot.X
            plot.Height = low - bottomRoom - plot.Y
            If plot.Width < 10 OrElse plot.Height < 10 Then Return Nothing

            Dim pane As New GraphPane(New RectangleF(rect.X, rect.Y, rect.Width, rect.Height), "", "", "")
            pane.IsFontsScaled = False
            pane.IsPenWidthScaled = False
            pane.Fill.IsVisible = False
            pane.Border.IsVisible = False
            pane.Title.IsVisible = False
            pane.Legend.IsVisible = False
            pane.Chart.IsRectAuto = False
            pane.Chart.Rect = plot
            pane.Chart.Fill = New Fill(Color.White)
            pane.Chart.Border.Color = Color.Black

            Dim fontScale As Single = g.DpiY / 72.0F
            SetupAxis(pane.XAxis, bottom, If(xIsDate, AxisType.Date, AxisType.Linear), chart, True, fontScale)
            SetupAxis(pane.YAxis, left, AxisType.Linear, chart, False, fontScale)
            pane.XAxis.Title.IsVisible = False
            pane.YAxis.Title.IsVisible = False

            ' Custom label items draw their own grid lines, behind the series.
            For Each item As AxisLabelItem In bottom.Labels.Items
                AddGridLine(pane, bottom, item.Value, True)
            Next
            For Each item As AxisLabelItem In left.Labels.Items
                AddGridLine(pane, left, item.Value, False)
            Next

            For Each s As Styles.Series In chart.Series
                If s.Visible AndAlso s.XValues.Values.Count > 0 Then AddCurve(pane, s)
            Next

            pane.AxisChange(g)
            If Not bottom.Logarithmic AndAlso Not xIsDate AndAlso bottom.MinAxisIncrement > 0 AndAlso pane.XAxis.Scale.MajorStep < bottom.MinAxisIncrement Then
                pane.XAxis.Scale.MajorStep = bottom.MinAxisIncrement
                pane.XAxis.Scale.MinorStep = bottom.MinAxisIncrement
            End If
            If xIsDate Then AlignDateTics(pane.XAxis.Scale)
            For Each curve As CurveItem In pane.CurveList
                Dim s As Styles.Bar = TryCast(curve.Tag, Styles.Bar)
                If s IsNot Nothing AndAlso s.CustomBarWidth > 0 Then
                    ' A cluster is the room for one X step; the gap makes the bar CustomBarWidth wide.
                    Dim cluster As Double = plot.Width * pane.BarSettings.ClusterScaleWidth / Math.Abs(pane.XAxis.Scale.Max - pane.XAxis.Scale.Min)
                    pane.BarSettings.MinClusterGap = CSng(Math.Max(0, cluster / s.CustomBarWidth - 1))
                End If
            Next

            pane.Draw(g)

            Dim pen As New System.Drawing.Pen(Color.Black)
            Dim brush As New SolidBrush(bottom.Labels.Font.Color)
            Dim fmt As New StringFormat
            fmt.Alignment = StringAlignment.Center
            ' A label that would overlap the one drawn before it is left out, as automatic labels are.
            Dim lastRight As Single = Single.MinValue
            For Each item As AxisLabelItem In bottom.Labels.Items
                If InRange(pane.XAxis.Scale, item.Value) Then
                    Dim x As Single = pane.XAxis.Scale.Transform(item.Value)
                    Dim w As Single = g.MeasureString(item.Text, labelFontX).Width
                    g.DrawLine(pen, x, plot.Bottom, x, plot.Bottom + bottom.Ticks.Length)
                    If x - w / 2 > lastRight Then
                        g.DrawString(item.Text, labelFontX, brush, x, plot.Bottom + bottom.Ticks.Length + 2, fmt)
                        lastRight = x + w / 2
                    End If
                End If
            Next
            brush = New SolidBrush(left.Labels.Font.Color)
            fmt.Alignment = StringAlignment.Far
            fmt.LineAlignment = StringAlignment.Center
            For Each item As AxisLabelItem In left.Labels.Items
                If InRange(pane.YAxis.Scale, item.Value) Then
                    Dim y As Single = pane.YAxis.Scale.Transform(item.Value)
                    g.DrawLine(pen, plot.Left - left.Ticks.Length, y, plot.Left, y)
                    g.DrawString(item.Text, labelFontY, brush, plot.Left - left.Ticks.Length - 2, y, fmt)
                End If
            Next

            ' Axis titles.
            If bottom.Title.Caption <> "" Then
                fmt = New StringFormat
                fmt.Alignment = StringAlignment.Center
                fmt.LineAlignment = StringAlignment.Far
                g.DrawString(bottom.Title.Caption, bottom.Title.Font.Make(), New SolidBrush(bottom.Title.Font.Color), plot.Left + plot.Width / 2, low, fmt)
            End If
            If left.Title.Caption <> "" Then
                Dim state As GraphicsState = g.Save()
                g.TranslateTransform(rect.Left + mcintPad, plot.Top + plot.Height / 2)
                g.RotateTransform(-90)
                fmt = New StringFormat
                fmt.Alignment = StringAlignment.Center
                g.DrawString(left.Title.Caption, left.Title.Font.Make(), New SolidBrush(left.Title.Font.Color), 0, 0, fmt)
                g.Restore(state)
            End If

            Return pane
        End Function

        ''' <summary>Draws a title's lines centred, from y down (or up to y for the footer);
        ''' returns the height used.</summary>
        Private Shared Function DrawTitle(ByVal g As Graphics, ByVal title As ChartTitle, ByVal rect As Rectangle, ByVal y As Single, ByVal upwards As Boolean) As Single
            Dim font As System.Drawing.Font = title.Font.Make()
            Dim text As String = title.Text
            Dim size As SizeF = g.MeasureString(text, font, rect.Width - 2 * mcintPad)
            Dim fmt As New StringFormat
            fmt.Alignment = StringAlignment.Center
            Dim area As New RectangleF(rect.Left + mcintPad, If(upwards, y - size.Height, y), rect.Width - 2 * mcintPad, size.Height)
            g.DrawString(text, font, New SolidBrush(title.Font.Color), area, fmt)
            Return size.Height
        End Function

        ''' <summary>Date labels at whole multiples of their step (10:31:00, 10:31:30), not
        ''' counted from the first value.</summary>
        Private Shared Sub AlignDateTics(ByVal scale As Scale)
            Dim unitDays As Double
            Select Case scale.MajorUnit
                Case DateUnit.Day : unitDays = 1
                Case DateUnit.Hour : unitDays = 1 / 24.0
                Case DateUnit.Minute : unitDays = 1 / 1440.0
                Case DateUnit.Second : unitDays = 1 / 86400.0
                Case Else : Return
            End Select
            Dim stepDays As Double = scale.MajorStep * unitDays
            scale.BaseTic = Math.Ceiling(scale.Min / stepDays - 0.000001) * stepDays
        End Sub

        Private Shared Function InRange(ByVal scale As Scale, ByVal value As Double) As Boolean
            Return value >= Math.Min(scale.Min, scale.Max) * (1 - 1.0E-9) AndAlso value <= Math.Max(scale.Min, scale.Max) * (1 + 1.0E-9)
        End Function

        ''' <summary>Axis type, range (fixed, or the series' own extent when Automatic), automatic
        ''' labels (hidden when there are label items), ticks and grid.</summary>
        Private Shared Sub SetupAxis(ByVal zAxis As ZedGraph.Axis, ByVal axis As Axis, ByVal type As AxisType, ByVal chart As TChart, ByVal isX As Boolean, ByVal fontScale As Single)
            If axis.Logarithmic Then type = AxisType.Log
            zAxis.Type = type
            Dim scale As Scale = zAxis.Scale
            scale.MagAuto = False
            scale.Mag = 0
            scale.IsUseTenPower = axis.Labels.Exponent
            scale.FontSpec.Size = axis.Labels.Font.Size * fontScale
            scale.FontSpec.IsBold = axis.Labels.Font.Bold
            scale.FontSpec.FontColor = axis.Labels.Font.Color
            scale.FontSpec.Family = FontFamily.GenericSansSerif.Name
            If type = AxisType.Date Then
                If axis.Labels.DateTimeFormat <> "" Then scale.Format = axis.Labels.DateTimeFormat
            ElseIf type = AxisType.Linear Then
                scale.Format = axis.Labels.ValueFormat
            End If

            Dim min As Double, max As Double
            If Not axis.Automatic AndAlso (type <> AxisType.Log OrElse (axis.Minimum > 0 AndAlso axis.Maximum > axis.Minimum)) Then
                min = axis.Minimum
                max = axis.Maximum
            ElseIf Not DataRange(chart, isX, type = AxisType.Log, min, max) Then
                min = If(type = AxisType.Log, 1, 0)
                max = If(type = AxisType.Log, 10, 1)
            End If
            scale.Min = min
            scale.Max = max
            scale.MinAuto = False
            scale.MaxAuto = False

            zAxis.MajorTic.Size = axis.Ticks.Length
            zAxis.MajorTic.IsOpposite = False
            zAxis.MinorTic.IsOpposite = False
            zAxis.MinorTic.Size = axis.Ticks.Length / 2.0F
            ' Only whether MinorTickCount is above 0 counts, and ZedGraph then picks how many
            ' minor ticks to draw, whereas TeeChart draws exactly MinorTickCount minor ticks
            ' between two major ticks.
            zAxis.MinorTic.IsAllTics = axis.MinorTickCount > 0
            zAxis.MajorGrid.Color = axis.Grid.Color
            ' Every style other than Solid becomes the same 4-on, 4-off dash, where TeeChart draws
            ' the pen's own style, such as dots or dash-dot; the grid pen's Width is not read
            ' either.
            zAxis.MajorGrid.DashOn = If(axis.Grid.Style = DashStyle.Solid, 1, 4)
            zAxis.MajorGrid.DashOff = If(axis.Grid.Style = DashStyle.Solid, 0, 4)
            ' The grid shows whenever the axis has no label items, whatever Grid.Visible says,
            ' unlike TeeChart, which hides the grid when its pen is not visible.
            zAxis.MajorGrid.IsVisible = axis.Labels.Items.Count = 0
            If axis.Labels.Items.Count > 0 Then
                scale.IsVisible = False
                zAxis.MajorTic.IsAllTics = False
                zAxis.MinorTic.IsAllTics = False
            End If
        End Sub

        ''' <summary>The extent of the series' values on one axis: X values, or Y values (for bars
        ''' from 0 on a linear axis); bars widen the X extent by half a step on each side. On a
        ''' logarithmic axis only values above 0 count.</summary>
        Private Shared Function DataRange(ByVal chart As TChart, ByVal isX As Boolean, ByVal isLog As Boolean, ByRef min As Double, ByRef max As Double) As Boolean
            Dim found As Boolean = False
            min = Double.MaxValue
            max = Double.MinValue
            For Each s As Styles.Series In chart.Series
                If Not s.Visible Then Continue For
                Dim values As List(Of Double) = If(isX, s.XValues.Values, s.YValues.Values)
                For Each v As Double In values
                    If isLog AndAlso v <= 0 Then Continue For
                    min = Math.Min(min, v)
                    max = Math.Max(max, v)
                    found = True
                Next
                If found AndAlso TypeOf s Is Styles.Bar Then
                    If isX Then
                        min -= 0.5
                        max += 0.5
                    ElseIf Not isLog Then
                        min = Math.Min(min, 0)
                    End If
                End If
            Next
            If found AndAlso max <= min Then
                If isLog Then
                    min /= 10
                    max *= 10
                Else
                    min -= 1
                    max += 1
                End If
            End If
            Return found
        End Function

        Private Shared Sub AddGridLine(ByVal pane As GraphPane, ByVal axis As Axis, ByVal value As Double, ByVal isX As Boolean)
            Dim line As LineObj
            If isX Then
                line = New LineObj(axis.Grid.Color, value, 0, value, 1)
                line.Location.CoordinateFrame = CoordType.XScaleYChartFraction
            Else
                line = New LineObj(axis.Grid.Color, 0, value, 1, value)
                line.Location.CoordinateFrame = CoordType.XChartFractionYScale
            End If
            line.Line.Style = axis.Grid.Style
            line.ZOrder = ZOrder.E_BehindCurves
            line.IsClippedToChartRect = True
            pane.GraphObjList.Add(line)
        End Sub

        ''' <summary>One series as a ZedGraph curve. On a logarithmic axis a value of 0 or less sits
        ''' at the axis minimum (Y) or is left out (X).</summary>
        Private Shared Sub AddCurve(ByVal pane As GraphPane, ByVal s As Styles.Series)
            Dim yMin As Double = If(pane.YAxis.Scale.IsLog, pane.YAxis.Scale.Min, Double.MinValue)
            Dim base As Double = If(pane.YAxis.Scale.IsLog, yMin, 0)
            Dim points As New PointPairList
            For i As Integer = 0 To s.XValues.Values.Count - 1
                Dim x As Double = s.XValues.Values(i)
                Dim y As Double = Math.Max(s.YValues.Values(i), yMin)
                If pane.XAxis.Scale.IsLog AndAlso x <= 0 Then Continue For
                points.Add(x, y, base)
            Next
            If TypeOf s Is Styles.Bar Then
                ' Bars from the base (0, or the minimum of a logarithmic axis) up to the value.
                Dim bar As HiLowBarItem = pane.AddHiLowBar(s.Title, points, s.Color)
                bar.Bar.Fill = New Fill(s.Color)
                bar.Bar.Border.Color = Color.Black
                bar.Tag = s
            Else
                Dim line As LineItem = pane.AddCurve(s.Title, points, s.Color, SymbolType.None)
                If TypeOf s Is Styles.Histogram Then
                    line.Line.StepType = StepType.ForwardStep
                    line.Line.Fill = New Fill(s.Color)
                End If
            End If
        End Sub

    End Class

End Namespace
