' Shows the RMS value of each position in the current measurement, either as a bar chart by
' position number on TChart1 or as a line chart over the position dates on TChart2, with only one
' chart visible at a time. SetGraphBarPosition and SetGraphLinePosition each copy the values from
' gclsCurrentMeasurement into a new DataTable, set fixed logarithmic left-axis ranges chosen by
' the measurement standard, put a fresh series bound to that table in place of the previous one,
' and switch which chart is visible. Reset, print, image save and CreateImageFile all act on
' whichever chart is visible, checking TChart1 first. Printing hands data through TempPicture.gif
' in the working directory: the print button writes it, the PrintPage handler draws it under the
' form title, and the button removes it after printing.
Option Explicit On 

Imports System.Drawing.Point
Imports System.Drawing.Image
Imports System.Drawing.Graphics
Imports System.Drawing.Pen
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing.Color
Imports System.Drawing.StringAlignment
Imports System.Drawing.SizeF
Imports System.Drawing.RectangleF
Imports System.Drawing.StringFormat
Imports System.Drawing.SolidBrush
Imports System.Drawing.FontStyle
Imports System.Drawing.GraphicsUnit
Imports System.Windows.Forms.DialogResult
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart

Friend Class frmPositionGraph
    Inherits System.Windows.Forms.Form

    'Define module name
    Const mcstrModuleName As String = "frmPositionGraph"

    'Define series 
    Dim mobjSerPositionBar As Styles.Bar
    ''' <summary>
    ''' Each series field holds the series currently on its chart, so the next rebuild can remove it
    ''' from the chart before creating the replacement; without the removal, old series would stay
    ''' drawn beside the new one.
    ''' </summary>
    Dim mobjSerPositionLine As Styles.Line

    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Sets the title from the measurement description and standard name, sizes and configures both
    ''' charts, then draws the bar view. Errors here are only shown in a message box and are not
    ''' written to the error log, unlike the other handlers. The cursor is restored after the Try
    ''' block, so it is reset even when loading fails.
    ''' </summary>
    Private Sub frmPositionGraph_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String
        Dim strFuncName As String = "frmPositionGraph_frmPositionGraph_Load"

        Try

            Cursor = Cursors.WaitCursor

            'Set form text
            Me.Text = "RMS values for positions in measurement " & gclsCurrentMeasurement.Description & _
                " according to " & gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo)

            'Set cursor
            TChart1.Cursor = Cursors.Cross
            ' These offsets must match the ones in frmPositionGraph_Resize, or the chart size will
            ' jump on the first resize.
            TChart1.Width = Me.Width - 35
            TChart1.Height = Me.Height - 85

            'Restrict data and image editing
            TChart1.Header.Visible = True
            ' Zooming is limited to the horizontal direction and panning to the vertical one;
            ' btnReset redraws the chart to undo both.
            TChart1.Zoom.Direction = ZoomDirections.Horizontal
            TChart1.Panning.Allow = ScrollModes.Vertical
            TChart1.Header.Visible = False
            TChart1.Footer.Visible = False

            'Set cursor
            TChart2.Cursor = Cursors.Cross
            TChart2.Width = Me.Width - 35
            TChart2.Height = Me.Height - 85

            'Restrict data and image editing
            TChart2.Header.Visible = True
            TChart2.Zoom.Direction = ZoomDirections.Horizontal
            TChart2.Panning.Allow = ScrollModes.Vertical
            TChart2.Header.Visible = False
            TChart2.Footer.Visible = False

            'Set data to c-curve
            Call SetGraphBarPosition()

            ' Checks the radio button that matches the bar view just drawn by SetGraphBarPosition.
            rbtnEvent.Checked = True

        Catch ex As Exception
            strMsg = "Form load problem: " & ex.Message
            MessageBox.Show(strMsg)
        End Try

        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Resizes both charts, including the hidden one, so switching views never needs a size change.
    ''' </summary>
    Private Sub frmPositionGraph_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        TChart1.Width = Me.Width - 35
        TChart1.Height = Me.Height - 85
        TChart2.Width = Me.Width - 35
        TChart2.Height = Me.Height - 85

    End Sub
    ''' <summary>
    ''' The form is disposed after closing, so a caller must create a new instance to show it again.
    ''' </summary>
    Private Sub on_click_btnClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        Me.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    ''' <summary>
    ''' Builds the time view: row i gets MeasPositionDate(i) as X and RMSValue(i, 1) as Y, for
    ''' positions 1 to PositionsCount. A count of zero gives an empty table and an empty chart.
    ''' Errors are logged and shown, and the method then returns normally with the chart possibly
    ''' only partly configured.
    ''' </summary>
    Friend Sub SetGraphLinePosition()
        Dim intCount As Integer
        Dim dtblPositionC As New DataTable("dtblPositionValues")
        Dim dcnPositionxData As DataColumn
        Dim dcnPositionyData As DataColumn
        Dim drowPositionValue As DataRow
        Dim strFuncName As String = "frmPositionGraph_SetGraphLinePosition"

        Try
            'Set visible of chart
            TChart1.Visible = False
            TChart2.Visible = True

            'Define the columns of the table
            dcnPositionxData = New DataColumn("XData", Type.GetType("System.DateTime"))
            dcnPositionyData = New DataColumn("YData", Type.GetType("System.Double"))
            dtblPositionC.Columns.Add(dcnPositionxData)
            dtblPositionC.Columns.Add(dcnPositionyData)

            'Add the values from measurement
            For intCount = 1 To gclsCurrentMeasurement.PositionsCount
                'Create a DataRow
                drowPositionValue = dtblPositionC.NewRow()
                'Fill
                drowPositionValue("XData") = gclsCurrentMeasurement.MeasPositionDate(intCount)
                drowPositionValue("YData") = gclsCurrentMeasurement.RMSValue(intCount, 1)
                'Add the DataRow into the table
                dtblPositionC.Rows.Add(drowPositionValue)
            Next intCount

            'Select axes and set values
            TChart2.Axes.Bottom.Automatic = True
            TChart2.Axes.Bottom.Logarithmic = False
            TChart2.Axes.Bottom.Title.Caption = Nothing
            TChart2.Axes.Bottom.Title.Font.Size = 12
            TChart2.Axes.Bottom.Title.Font.Bold = True
            TChart2.Axes.Bottom.Labels.Exponent = False
            ' Labels show only the time of day, so positions on different days at the same clock
            ' time get identical labels.
            TChart2.Axes.Bottom.Labels.DateTimeFormat = "HH:mm:ss"
            TChart2.Axes.Bottom.TickOnLabelsOnly = False
            TChart2.Axes.Bottom.Labels.Separation = 0
            TChart2.Axes.Bottom.MinAxisIncrement = 0

            TChart2.Axes.Left.Minimum = 0
            TChart2.Axes.Left.Maximum = 1
            TChart2.Axes.Left.Automatic = False
            TChart2.Axes.Left.Logarithmic = True
            TChart2.Axes.Left.LogarithmicBase = 10
            TChart2.Axes.Left.Title.Caption = Nothing
            TChart2.Axes.Left.Title.Font.Size = 12
            TChart2.Axes.Left.Title.Font.Bold = True
            TChart2.Axes.Left.Labels.Exponent = False
            TChart2.Axes.Left.Labels.ValueFormat = "0"
            ' Clearing removes the custom labels from the previous call; without it every rebuild
            ' would add another set of the same seven labels.
            TChart2.Axes.Left.Labels.Items.Clear()

            ' The left axis is not automatic, so values outside the fixed range are cut off.
            ' Standard 1 spans 10 to 10000000 with one label per decade in tesla units, so a value
            ' of 1000 is labelled 1uT. Every other standard spans 0.01 to 10000 with percent
            ' labels.
            If gclsCurrentMeasurement.MeasStandardNo = 1 Then
                TChart2.Axes.Left.Minimum = 10
                TChart2.Axes.Left.Maximum = 10000000
                TChart2.Axes.Left.Labels.Items.Add(10, "10nT")
                TChart2.Axes.Left.Labels.Items.Add(100, "100nT")
                TChart2.Axes.Left.Labels.Items.Add(1000, "1uT")
                TChart2.Axes.Left.Labels.Items.Add(10000, "10uT")
                TChart2.Axes.Left.Labels.Items.Add(100000, "100uT")
                TChart2.Axes.Left.Labels.Items.Add(1000000, "1mT")
                TChart2.Axes.Left.Labels.Items.Add(10000000, "10mT")
            Else
                TChart2.Axes.Left.Minimum = 0.01
                TChart2.Axes.Left.Maximum = 10000
                TChart2.Axes.Left.Labels.Items.Add(0.01, "0.01%")
                TChart2.Axes.Left.Labels.Items.Add(0.1, "0.1%")
                TChart2.Axes.Left.Labels.Items.Add(1, "1%")
                TChart2.Axes.Left.Labels.Items.Add(10, "10%")
                TChart2.Axes.Left.Labels.Items.Add(100, "100%")
                TChart2.Axes.Left.Labels.Items.Add(1000, "1000%")
                TChart2.Axes.Left.Labels.Items.Add(10000, "10000%")
            End If

            'Set the type of series, in place of the last one
            TChart2.Series.Remove(mobjSerPositionLine)
            ' The series is created against TChart2's chart and is stored in the field, so the
            ' next call can remove it.
            mobjSerPositionLine = New Styles.Line(TChart2.Chart)
            'Set the property of series
            mobjSerPositionLine.Color = Blue
            ' Marks the X values as dates, so the bottom axis uses the HH:mm:ss label format set
            ' above.
            mobjSerPositionLine.XValues.DateTime = True
            ' DataColumn.ToString returns the column name here because the columns have no
            ' expression, so the series reads the XData and YData columns.
            mobjSerPositionLine.XValues.DataMember = dtblPositionC.Columns("XData").ToString()
            mobjSerPositionLine.YValues.DataMember = dtblPositionC.Columns("YData").ToString()
            'Bind data to graph
            mobjSerPositionLine.DataSource = dtblPositionC
            'Refresh chart
            TChart2.Refresh()

        Catch ex As Exception
            ErrorLogWrite(strFuncName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFuncName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the position view: row i gets the position number i as X and RMSValue(i, 1) as Y, so
    ''' bar i stands at x = i for positions 1 to PositionsCount. Error handling is the same as in
    ''' SetGraphLinePosition.
    ''' </summary>
    Friend Sub SetGraphBarPosition()
        Dim intCount As Integer
        Dim dtblPositionC As New DataTable("dtblPositionValues")
        Dim dcnPositionxData As DataColumn
        Dim dcnPositionyData As DataColumn
        Dim drowPositionValue As DataRow
        Dim strFuncName As String = "frmPositionGraph_SetGraphBarPosition"

        Try
            'Set visible of chart
            TChart1.Visible = True
            TChart2.Visible = False

            'Define the columns of the table
            dcnPositionxData = New DataColumn("XData", Type.GetType("System.Double"))
            dcnPositionyData = New DataColumn("YData", Type.GetType("System.Double"))
            dtblPositionC.Columns.Add(dcnPositionxData)
            dtblPositionC.Columns.Add(dcnPositionyData)

            'Add the values from measurement
            For intCount = 1 To gclsCurrentMeasurement.PositionsCount
                'Create a DataRow
                drowPositionValue = dtblPositionC.NewRow()
                'Fill
                drowPositionValue("XData") = intCount
                drowPositionValue("YData") = gclsCurrentMeasurement.RMSValue(intCount, 1)
                'Add the DataRow into the table
                dtblPositionC.Rows.Add(drowPositionValue)
            Next intCount

            'Select axes and set values
            TChart1.Axes.Bottom.Automatic = True
            TChart1.Axes.Bottom.Logarithmic = False
            TChart1.Axes.Bottom.Title.Caption = Nothing
            TChart1.Axes.Bottom.Title.Font.Size = 12
            TChart1.Axes.Bottom.Title.Font.Bold = True
            TChart1.Axes.Bottom.Labels.Exponent = False

            ' Ticks appear only at labels, and the minimum increment of 1 keeps the axis from
            ' labelling fractional position numbers such as 1.5.
            TChart1.Axes.Bottom.TickOnLabelsOnly = True
            TChart1.Axes.Bottom.Labels.Separation = 50
            TChart1.Axes.Bottom.MinAxisIncrement = 1
            TChart1.Axes.Bottom.MinorTickCount = 0

            TChart1.Axes.Left.Minimum = 0
            TChart1.Axes.Left.Maximum = 1
            TChart1.Axes.Left.Automatic = False
            TChart1.Axes.Left.Logarithmic = True
            TChart1.Axes.Left.LogarithmicBase = 10
            TChart1.Axes.Left.Title.Caption = Nothing
            TChart1.Axes.Left.Title.Font.Size = 12
            TChart1.Axes.Left.Title.Font.Bold = True
            TChart1.Axes.Left.Labels.Exponent = False
            TChart1.Axes.Left.Labels.ValueFormat = "0"
            TChart1.Axes.Left.Labels.Items.Clear()

            ' Same standard-dependent range and decade labels as the line view; keep both methods
            ' in step when changing them.
            If gclsCurrentMeasurement.MeasStandardNo = 1 Then
                TChart1.Axes.Left.Minimum = 10
                TChart1.Axes.Left.Maximum = 10000000
                TChart1.Axes.Left.Labels.Items.Add(10, "10nT")
                TChart1.Axes.Left.Labels.Items.Add(100, "100nT")
                TChart1.Axes.Left.Labels.Items.Add(1000, "1uT")
                TChart1.Axes.Left.Labels.Items.Add(10000, "10uT")
                TChart1.Axes.Left.Labels.Items.Add(100000, "100uT")
                TChart1.Axes.Left.Labels.Items.Add(1000000, "1mT")
                TChart1.Axes.Left.Labels.Items.Add(10000000, "10mT")
            Else
                TChart1.Axes.Left.Minimum = 0.01
                TChart1.Axes.Left.Maximum = 10000
                TChart1.Axes.Left.Labels.Items.Add(0.01, "0.01%")
                TChart1.Axes.Left.Labels.Items.Add(0.1, "0.1%")
                TChart1.Axes.Left.Labels.Items.Add(1, "1%")
                TChart1.Axes.Left.Labels.Items.Add(10, "10%")
                TChart1.Axes.Left.Labels.Items.Add(100, "100%")
                TChart1.Axes.Left.Labels.Items.Add(1000, "1000%")
                TChart1.Axes.Left.Labels.Items.Add(10000, "10000%")
            End If

            'Set the type of series, in place of the last one
            TChart1.Series.Remove(mobjSerPositionBar)
            ' The new series is stored in the field so the next rebuild can remove it from
            ' TChart1.
            mobjSerPositionBar = New Styles.Bar(TChart1.Chart)

            'Clear series
            mobjSerPositionBar.Clear()

            'Set the property of series
            mobjSerPositionBar.CustomBarWidth = 10
            mobjSerPositionBar.Color = Blue
            mobjSerPositionBar.Marks.Visible = False
            mobjSerPositionBar.XValues.DataMember = dtblPositionC.Columns("XData").ToString()
            mobjSerPositionBar.YValues.DataMember = dtblPositionC.Columns("YData").ToString()

            'Bind data to graph
            mobjSerPositionBar.DataSource = dtblPositionC

            'Refresh chart
            TChart1.Refresh()
            TChart1.ResumeLayout()
        Catch ex As Exception
            ErrorLogWrite(strFuncName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFuncName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the visible view from the measurement data, which also restores the axis ranges
    ''' after zooming or panning. If neither chart is visible, nothing happens.
    ''' </summary>
    Private Sub on_click_btnReset(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        If TChart1.Visible Then
            Call SetGraphBarPosition()
        ElseIf TChart2.Visible Then
            Call SetGraphLinePosition()
        End If
    End Sub
    ''' <summary>
    ''' Exports the visible chart to TempPicture.gif only after the user confirms the print dialog,
    ''' then prints, which raises PDocPosition.PrintPage to load that file. The file is removed only
    ''' after Print has returned. Errors are logged and shown.
    ''' </summary>
    Private Sub on_click_btnPrintout(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintout.Click
        Dim reply As DialogResult
        Dim strFuncName As String = "frmPositionGraph_btnPrintout_Click"

        Try
            'Define document neme that is in printer's queue
            PDocPosition.DocumentName = "Position"
            'Hide help button
            PDialogPosition.ShowHelp = False
            ' Only whole-document printing to a printer is offered: file output, network browsing,
            ' selection and page ranges are all turned off.
            PDialogPosition.AllowPrintToFile = False
            PDialogPosition.ShowNetwork = False
            PDialogPosition.AllowSelection = False
            PDialogPosition.AllowSomePages = False
            PDialogPosition.PrintToFile = False

            PDialogPosition.Document = PDocPosition
            ' Landscape is set on the document's default page settings before the dialog opens.
            PDocPosition.DefaultPageSettings.Landscape = True

            'If Click ok, run document
            reply = PDialogPosition.ShowDialog()
            If reply = OK Then
                If TChart1.Visible Then
                    'Obtain image from the chart control
                    TChart1.Export.Image.GIF.Save("TempPicture.gif")
                ElseIf TChart2.Visible Then
                    'Obtain image from the chart control
                    TChart2.Export.Image.GIF.Save("TempPicture.gif")
                End If
                'Set printer settings for printing document
                PDocPosition.PrinterSettings = PDialogPosition.PrinterSettings
                'Start print job
                PDocPosition.Print()

                'KIll temp file
                Call KillFile("TempPicture.gif")
            End If
        Catch ex As Exception
            ErrorLogWrite(strFuncName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFuncName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Draws a single page with the form title at the top and the exported chart image below it.
    ''' HasMorePages is never set, so the job always has one page.
    ''' </summary>
    Private Sub on_printPage_PDocPosition(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PDocPosition.PrintPage
        Dim gr As Graphics
        Dim temProcessStep As String
        Dim textSize As SizeF
        Dim vLface As Font
        Dim nvLface As Font
        Dim tho As String
        Dim drawBrush As SolidBrush
        Dim x_centerLine As Pen
        Dim imgPicture As Drawing.Image
        Dim RectF As RectangleF
        Dim strFormat As StringFormat
        Dim strFuncName As String = "frmPositionGraph_PDocPosition_PrintPage"

        gr = e.Graphics
        textSize = New SizeF
        vLface = New Font("Arial", 18, System.Drawing.FontStyle.Bold, Pixel)
        nvLface = New Font("Arial", 12, System.Drawing.FontStyle.Bold, Pixel)
        temProcessStep = ""
        tho = ""
        drawBrush = New SolidBrush(System.Drawing.Color.Black)
        x_centerLine = New Pen(Blue, 2)
        ' Loads the GIF written by the print button, so the file must exist in the working
        ' directory when the page is printed.
        imgPicture = Drawing.Image.FromFile("TempPicture.gif")

        Try
            With gr
                .Clear(System.Drawing.Color.White)
                ' As in PrintPageHeader: text and shapes both in 1/100 inch on Mono's printer Graphics.
                .PageUnit = System.Drawing.GraphicsUnit.Point
                ' With the page unit in points and a scale of 0.72, 100 drawing units become 72
                ' points, or one inch. The title is placed one inch from the left and top, and the
                ' image one inch from the left and two inches from the top.
                .Transform = New System.Drawing.Drawing2D.Matrix(0.72, 0, 0, 0.72, 0, 0)

                tho = Me.Text

                'Calculate the size of string
                textSize = gr.MeasureString(tho, vLface)

                'Set rectangle for printing text of string
                RectF = New RectangleF(100, 100, textSize.Width, vLface.GetHeight())

                'Set format of string
                strFormat = New StringFormat
                strFormat.Alignment = StringAlignment.Center

                'Insert string into document
                temProcessStep = tho
                gr.DrawString(temProcessStep, vLface, drawBrush, RectF, strFormat)

                'Insert image into document
                gr.DrawImage(imgPicture, New Point(100, 200))
            End With
        Catch ex As Exception
            ErrorLogWrite(strFuncName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFuncName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Releases TempPicture.gif, so that the print button can delete it.
            imgPicture.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the visible chart as a GIF to the given name, whatever its extension. If neither
    ''' chart is visible, nothing is written.
    ''' </summary>
    Friend Sub CreateImageFile(ByVal strFileName As String)

        If TChart1.Visible Then
            'Obtain image from the chart control
            TChart1.Export.Image.GIF.Save(strFileName)
        ElseIf TChart2.Visible Then
            'Obtain image from the chart control
            TChart2.Export.Image.GIF.Save(strFileName)
        End If
    End Sub
    Private Sub on_click_btnImageSave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImageSave.Click
        Dim strFuncName As String = "frmPositionGraph_btnImageSave_Click"

        Try
            ' A new dialog replaces the form's SaveFileDialog instance on each click.
            SaveFileDialog = New SaveFileDialog
            'Set dialog with prompt 
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            SaveFileDialog.FileName = "Position"
            SaveFileDialog.Filter = "Bitmap Image(*.BMP)|*.BMP|" & _
                                    "JPEG Image(*.JPG)|*.JPG|" & _
                                    "GIF Image(*.GIF)|*.GIF"
            ' Bitmap is the default filter, so the suggested name Position is given the BMP
            ' extension by the dialog.
            SaveFileDialog.FilterIndex = 1
            SaveFileDialog.RestoreDirectory = True

            'Show dialog
            If SaveFileDialog.ShowDialog = DialogResult.OK _
            AndAlso Len(SaveFileDialog.FileName) > 0 Then
                'Delete file with same name, if any, when one of the three formats is written to it
                If Dir(SaveFileDialog.FileName) <> "" And (InStr(UCase(SaveFileDialog.FileName), ".BMP") > 0 Or InStr(UCase(SaveFileDialog.FileName), ".GIF") > 0 Or InStr(UCase(SaveFileDialog.FileName), ".JPG") > 0) Then Kill(SaveFileDialog.FileName)
                ' The format is found by searching the whole upper-cased name for each extension.
                ' A name that contains none of the three writes nothing and keeps any existing file
                ' of that name.
                If TChart1.Visible Then
                    'Save Bitmap File
                    If InStr(UCase(SaveFileDialog.FileName), ".BMP") > 0 Then
                        ' Each format check is independent, so a name such as chart.bmp.jpg
                        ' matches two formats: the bitmap is written first, and the JPEG export
                        ' then overwrites the same file.
                        TChart1.Export.Image.Bitmap.Save(SaveFileDialog.FileName)
                    End If
                    'Save GIF File
                    If InStr(UCase(SaveFileDialog.FileName), ".GIF") > 0 Then
                        TChart1.Export.Image.GIF.Save(SaveFileDialog.FileName)
                    End If
                    'Save JPEG File
                    If InStr(UCase(SaveFileDialog.FileName), ".JPG") > 0 Then
                        TChart1.Export.Image.JPEG.Save(SaveFileDialog.FileName)
                    End If
                ElseIf TChart2.Visible Then
                    'Save Bitmap File
                    If InStr(UCase(SaveFileDialog.FileName), ".BMP") > 0 Then
                        TChart2.Export.Image.Bitmap.Save(SaveFileDialog.FileName)
                    End If
                    'Save GIF File
                    If InStr(UCase(SaveFileDialog.FileName), ".GIF") > 0 Then
                        TChart2.Export.Image.GIF.Save(SaveFileDialog.FileName)
                    End If
                    'Save JPEG File
                    If InStr(UCase(SaveFileDialog.FileName), ".JPG") > 0 Then
                        TChart2.Export.Image.JPEG.Save(SaveFileDialog.FileName)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Unlike the other handlers, the message shows only the exception source and text, and
            ' it is shown before the error is logged.
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(strFuncName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the bar view on every click, even when it is already shown, which also discards any
    ''' zoom or pan.
    ''' </summary>
    Private Sub on_click_rbtnEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnEvent.Click
        Me.Cursor = Cursors.WaitCursor

        Call SetGraphBarPosition()

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebuilds the time view on every click, even when it is already shown, which also discards
    ''' any zoom or pan.
    ''' </summary>
    Private Sub on_click_rbtnTime(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnTime.Click
        Me.Cursor = Cursors.WaitCursor

        Call SetGraphLinePosition()

        Me.Cursor = Cursors.Default
    End Sub

End Class
