' Lets the user choose a Word template and a report path, then fills the template with the current
' measurement into a report document. Load reads both paths from the registry, builds the
' per-position tag arrays and shows the tag names in the text boxes. The Create Report handler
' saves the paths back and copies the template to the report file. It then replaces each tag with
' measurement and applicant values, expands the position table through an evaluator and inserts a
' spectrum image for each spectrum tag, and saves again. The tag arrays must be filled before they
' are shown or searched, and the graph form is shared through a global between the handler and
' IncludeGraph.
Option Strict Off
Option Explicit On


Imports Microsoft.Win32
Imports Aspose.Words
Imports System.Text.RegularExpressions

Friend Class frmMeasMFM3000NormalReport

    Inherits System.Windows.Forms.Form
    Private Const cstrModuleName As String = "frmMeasMFM3000NormalReport"
    Private Const cstrTagDate As String = "#Date#"
    Private Const cstrTagDescription As String = "#Report#"
    Private Const cstrTagNo As String = "#ReportNo#"
    Private Const cstrTagCompanyName As String = "#CompanyName#"
    Private Const cstrTagDepartment As String = "#Department#"
    Private Const cstrTagAdress As String = "#Address#"
    Private Const cstrTagCity As String = "#City#"
    Private Const cstrTagCountry As String = "#Country#"
    Private Const cstrTagMeasurementObjectDescription_1 As String = "#MeasObjectDesc1#"
    Private Const cstrTagMeasurementObjectDescription_2 As String = "#MeasObjectDesc2#"
    Private Const cstrTagMeasurementObjectDescription_3 As String = "#MeasObjectDesc3#"
    Private Const cstrTagMeasurementObjectComment_1 As String = "#MeasObjectComment1#"
    Private Const cstrTagMeasurementObjectComment_2 As String = "#MeasObjectComment2#"
    Private Const cstrTagMeasurementObjectComment_3 As String = "#MeasObjectComment3#"
    Private Const cstrTagComment_1 As String = "#Comment1#"
    Private Const cstrTagComment_2 As String = "#Comment2#"
    Private Const cstrTagComment_3 As String = "#Comment3#"
    Private Const cstrTagTestOperator As String = "#Operator#"
    Private Const cstrTagTestInstrument As String = "#TestInstrument#"

    Private Const cstrPositionTable As String = "#POSTABLE#"
    ''' <summary>
    ''' Upper bound for the per-position tag arrays; positions are numbered from 1, so element 0 of
    ''' each array stays Nothing.
    ''' </summary>
    Private Const cintMaxPositionsCount As Integer = 8500

    ''' <summary>
    ''' The four arrays hold the per-position tag texts built by SetPosTagVariables, indexed by
    ''' position number.
    ''' </summary>
    Private mastrTagPostionDescription(cintMaxPositionsCount) As String
    Private mastrTagPostionSpectrum(cintMaxPositionsCount) As String
    Private mastrTagPostionRMSValue(cintMaxPositionsCount) As String
    Private mastrTagPostionBandwidth(cintMaxPositionsCount) As String

    ''' <summary>
    ''' Template and report paths; both are loaded from and written to the registry values
    ''' ReportTemplateFile and ReportFile.
    ''' </summary>
    Private mstrTemplate As String
    Private mstrReport As String

    Private mintActPage As Integer = 0

    Dim mdtDateValues(53) As Date
    Private mstrFileName As String
    Dim mbytTegLevel As Byte

    Friend Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        Me.Close()
        ' The global reference is cleared after Close so it no longer points at the closed form.
        gfrmMeasMFM3000NormalReport = Nothing
    End Sub

    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Const strProcName As String = cstrModuleName & "_Load"
        Dim rkApp As RegistryKey = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.WindowState = FormWindowState.Maximized
            btnClose.Text = gstrLge_Close

            ' The key is opened read-only and created if missing. A new key has no values, so both
            ' paths stay Nothing and the boxes start empty.
            rkApp = Registry.LocalMachine.OpenSubKey(gstrRegistryPath)
            If rkApp Is Nothing Then
                rkApp = Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            Else
                ' GetValue returns Nothing when a value is absent, so a missing entry leaves the
                ' path and its text box empty.
                mstrTemplate = rkApp.GetValue("ReportTemplateFile")
                mstrReport = rkApp.GetValue("ReportFile")
            End If
            rkApp.Close()

            ' Must run before ShowLabelTagNames, which reads element 1 of the tag arrays.
            SetPosTagVariables()

            ShowLabelTagNames()
            Me.Cursor = Cursors.Default


        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Lists every tag so the user knows what to type into a template.
    ''' </summary>
    Private Sub ShowLabelTagNames()
        'copy the tag names to the text boxes for display

        Me.tbxTemplate.Text = mstrTemplate
        Me.tbxReport.Text = mstrReport
        Me.tbxMeasNo.Text = cstrTagNo
        Me.tbxDescription.Text = cstrTagDescription
        Me.tbxCompanyName.Text = cstrTagCompanyName
        tbxDepartment.Text = cstrTagDepartment
        Me.tbxAdress.Text = cstrTagAdress
        Me.tbxCity.Text = cstrTagCity
        Me.tbxCountry.Text = cstrTagCountry

        Me.tbxMeasObjectDescription_1.Text = cstrTagMeasurementObjectDescription_1
        Me.tbxMeasObjectDescription_2.Text = cstrTagMeasurementObjectDescription_2
        Me.tbxMeasObjectDescription_3.Text = cstrTagMeasurementObjectDescription_3
        Me.tbxMeasObjectComment_1.Text = cstrTagMeasurementObjectComment_1
        Me.tbxMeasObjectComment_2.Text = cstrTagMeasurementObjectComment_2
        Me.tbxMeasObjectComment_3.Text = cstrTagMeasurementObjectComment_3

        Me.tbxOperator.Text = cstrTagTestOperator
        Me.tbxDate.Text = cstrTagDate

        Me.tbxTestInstrument.Text = cstrTagTestInstrument
        Me.tbxComments_1.Text = cstrTagComment_1
        Me.tbxComments_2.Text = cstrTagComment_2
        Me.tbxComments_3.Text = cstrTagComment_3

        Me.tbxPositionTable.Text = cstrPositionTable
        ' Only the position 1 tag is shown as a pattern, e.g. "#POSDESCR1# -"; other positions
        ' follow the same form with their number.
        Me.tbxPositionDesc.Text = mastrTagPostionDescription(1) & " -"
        Me.tbxPositionRMSValues.Text = mastrTagPostionRMSValue(1) & " -"
        Me.tbxPositionBandwidths.Text = mastrTagPostionBandwidth(1) & " -"
        Me.tbxPositionSpectrum.Text = mastrTagPostionSpectrum(1) & " -"
    End Sub

    Private Sub btnTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTemplate.Click
        Const strProcName As String = cstrModuleName & "_btnTemplate_Click"
        Try

            OpenFileDialog = New System.Windows.Forms.OpenFileDialog
            OpenFileDialog.InitialDirectory = Application.StartupPath
            ' The dialog starts on the current template; the result of ShowDialog is not checked,
            ' so on cancel FileName still holds this value and the template is unchanged, while an
            ' empty FileName leaves it untouched too.
            OpenFileDialog.FileName = mstrTemplate
            OpenFileDialog.Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
            OpenFileDialog.FilterIndex = 0
            OpenFileDialog.RestoreDirectory = True
            OpenFileDialog.Multiselect = False
            OpenFileDialog.ShowDialog()
            If Len(OpenFileDialog.FileName) > 0 Then
                mstrTemplate = OpenFileDialog.FileName
                tbxTemplate.Text = mstrTemplate
            End If

        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnBrowseReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBrowseReport.Click
        Const strProcName As String = cstrModuleName & "_btnBrowseReport_Click"
        Try
            SaveFileDialog = New System.Windows.Forms.SaveFileDialog
            ' The user is asked before a new file is created and before an existing one is
            ' replaced; only an OK result changes the report path.
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            SaveFileDialog.FileName = mstrReport
            SaveFileDialog.Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
            SaveFileDialog.FilterIndex = 0
            SaveFileDialog.RestoreDirectory = True
            If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Len(SaveFileDialog.FileName) > 0 Then
                    mstrReport = SaveFileDialog.FileName
                    tbxReport.Text = mstrReport
                End If
            End If

        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub btnCreateReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCreateReport.Click
        Const strProcName As String = cstrModuleName & "_btnCreateReport_Click"
        Dim rkApp As RegistryKey = Nothing
        Dim lngIndex As Integer
        Dim i As Integer
        Dim strLow As String = Nothing, strHigh As String = Nothing
        Dim objDoc As Document
        Dim lngApplIndex As Integer
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The key is opened writable here because both paths are stored before use; a Nothing
            ' path is not written, so the earlier registry value survives.
            rkApp = Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            If rkApp Is Nothing Then
                rkApp = Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            End If
            If mstrTemplate IsNot Nothing Then rkApp.SetValue("ReportTemplateFile", mstrTemplate)
            If mstrReport IsNot Nothing Then rkApp.SetValue("ReportFile", mstrReport)
            rkApp.Close()


            ' The paths are read back, so the report is built from what the registry now holds
            ' rather than only from the fields.
            rkApp = Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            If rkApp Is Nothing Then
                rkApp = Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            Else
                mstrTemplate = rkApp.GetValue("ReportTemplateFile")
                mstrReport = rkApp.GetValue("ReportFile")
            End If
            rkApp.Close()

            '------------------------------------------------------------
            '
            ' Open the template and save it as the report
            '
            objDoc = New Aspose.Words.Document(mstrTemplate)
            objDoc.Save(mstrReport)
            '
            ' Find the applicant of the current measurement
            '
            For i = 1 To gclsApplicant.ItemCount Step 1
                If gclsApplicant(i) = gclsCurrentMeasurement.ApplicantNo Then
                    lngApplIndex = i
                    Exit For
                End If
            Next i
            '
            ' Show applicant information in the word document
            '
            objDoc.Range.Replace(cstrTagDate, Format(gclsCurrentMeasurement.MeasDate, "yyyy-MM-dd"), False, False)
            objDoc.Range.Replace(cstrTagNo, gclsCurrentMeasurement.IDNo.ToString, False, False)
            objDoc.Range.Replace(cstrTagDescription, gclsCurrentMeasurement.Description, False, False)
            '
            objDoc.Range.Replace(cstrTagTestOperator, gclsCurrentMeasurement.TestOperator, False, False)
            objDoc.Range.Replace(cstrTagCompanyName, gclsApplicant.CompanyName(lngApplIndex), False, False)
            objDoc.Range.Replace(cstrTagDepartment, gclsApplicant.Department(lngApplIndex), False, False)
            objDoc.Range.Replace(cstrTagAdress, gclsApplicant.Adress(lngApplIndex), False, False)
            objDoc.Range.Replace(cstrTagCity, gclsApplicant.City(lngApplIndex), False, False)
            objDoc.Range.Replace(cstrTagCountry, gclsApplicant.Country(lngApplIndex), False, False)
            '
            ' Show measurement object information in the word document
            '
            objDoc.Range.Replace(cstrTagMeasurementObjectDescription_1, gclsCurrentMeasurement(1), False, False)
            objDoc.Range.Replace(cstrTagMeasurementObjectDescription_2, gclsCurrentMeasurement(2), False, False)
            objDoc.Range.Replace(cstrTagMeasurementObjectDescription_3, gclsCurrentMeasurement(3), False, False)
            objDoc.Range.Replace(cstrTagMeasurementObjectComment_1, gclsCurrentMeasurement.MeasObjectComment(1), False, False)
            objDoc.Range.Replace(cstrTagMeasurementObjectComment_2, gclsCurrentMeasurement.MeasObjectComment(2), False, False)
            objDoc.Range.Replace(cstrTagMeasurementObjectComment_3, gclsCurrentMeasurement.MeasObjectComment(3), False, False)

            '
            ' Show extra information in the word document
            '
            objDoc.Range.Replace(cstrTagComment_1, gclsCurrentMeasurement.Comments(1), False, False)
            objDoc.Range.Replace(cstrTagComment_2, gclsCurrentMeasurement.Comments(2), False, False)
            objDoc.Range.Replace(cstrTagComment_3, gclsCurrentMeasurement.Comments(3), False, False)

            objDoc.Range.Replace(cstrTagTestInstrument, gclsCurrentMeasurement.TestInstruments(1), False, False)
            '
            ' Create the position table
            '
            objDoc.Range.Replace(New Regex(cstrPositionTable), AddressOf IncludePositionTableEvaluator, False)

            ' Per-position tags are filled for positions 1 to PositionsCount only; tags for higher
            ' numbers stay in the document as typed.
            For lngIndex = 1 To gclsCurrentMeasurement.PositionsCount
                ' Limits above 1000 are shown in kHz, e.g. 2500 gives 2.5kHz; 1000 itself is not
                ' above 1000 and stays 1000Hz. strHigh holds the low limit and strLow the high
                ' limit, so the bandwidth text reads low - high.
                If (gclsCurrentMeasurement.LowFreqLimit(lngIndex, 1) > 1000) Then
                    strHigh = (gclsCurrentMeasurement.LowFreqLimit(lngIndex, 1) / 1000).ToString & "kHz"
                Else
                    strHigh = gclsCurrentMeasurement.LowFreqLimit(lngIndex, 1).ToString & "Hz"
                End If
                If (gclsCurrentMeasurement.HighFreqLimit(lngIndex, 1) > 1000) Then
                    strLow = (gclsCurrentMeasurement.HighFreqLimit(lngIndex, 1) / 1000).ToString & "kHz"
                Else
                    strLow = gclsCurrentMeasurement.HighFreqLimit(lngIndex, 1).ToString & "Hz"
                End If
                '
                ' Search and replace the Position tags with the PosNo with the values
                '
                If InStr(objDoc.Range.Text, mastrTagPostionDescription(lngIndex)) > 0 Then
                    objDoc.Range.Replace(mastrTagPostionDescription(lngIndex), gclsCurrentMeasurement.PosDescription(lngIndex), False, False)
                End If
                If InStr(objDoc.Range.Text, mastrTagPostionRMSValue(lngIndex)) > 0 Then
                    objDoc.Range.Replace(mastrTagPostionRMSValue(lngIndex), gclsCurrentMeasurement.RMSValue(lngIndex, 1).ToString, False, False)
                End If
                If InStr(objDoc.Range.Text, mastrTagPostionBandwidth(lngIndex)) > 0 Then
                    objDoc.Range.Replace(mastrTagPostionBandwidth(lngIndex), strHigh & " - " & strLow, False, False)
                End If
                If InStr(objDoc.Range.Text, mastrTagPostionSpectrum(lngIndex)) > 0 Then
                    ' The graph form is kept in the global gfrmSpectrumGraph because IncludeGraph
                    ' reads the chart size from it. It is hidden and used only to draw and export
                    ' the chart.
                    gfrmSpectrumGraph = New frmSpectrumGraph
                    Try
                        gfrmSpectrumGraph.Activate()
                        gfrmSpectrumGraph.Hide()

                        gintCurrentViewPositionNo = lngIndex
                        gintCurrentViewBandNo = 1
                        gfrmSpectrumGraph.SetGraphSpectrum()
                        ' The image goes to a relative file name, and IncludeGraph reads the same
                        ' name, so both resolve against the same current directory; each position
                        ' overwrites the previous image.
                        gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")
                        objDoc.Range.Replace(New Regex(mastrTagPostionSpectrum(lngIndex)), AddressOf IncludeGraph, False)
                    Finally
                        ' The Finally closes, disposes and clears the graph form for every
                        ' position, even if drawing or insertion fails, so each spectrum gets a
                        ' fresh form.
                        gfrmSpectrumGraph.Close()
                        gfrmSpectrumGraph.Dispose()
                        gfrmSpectrumGraph = Nothing
                    End Try
                End If

            Next lngIndex

            ' Writes the filled document over the copy saved earlier.
            objDoc.Save(mstrReport)
        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Placed after the Try so the cursor is restored on both success and error.
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Called by Aspose.Words for each #POSTABLE# match; builds a three-column table at the match
    ''' with one header row and one row for each position that has a description.
    ''' </summary>
    Private Function IncludePositionTableEvaluator(ByVal sender As Object, ByVal e As ReplaceEvaluatorArgs) As ReplaceAction
        Const strProcName As String = cstrModuleName & "_IncludePositionTableEvaluator"
        Dim objNewDocBuilder As DocumentBuilder = New DocumentBuilder(e.MatchNode.Document)
        Dim lngPositionIndex As Integer
        Dim dblCaption As Double
        Dim lngCaption As Integer
        Dim LowFreq As String = Nothing
        Dim HighFreq As String = Nothing
        Try
            ' Configure the table we want to create.
            objNewDocBuilder.MoveTo(e.MatchNode)
            ' Start the table and format it.
            objNewDocBuilder.StartTable()
            objNewDocBuilder.Font.Size = 7
            objNewDocBuilder.RowFormat.Height = 18
            ' Rows are fixed at 18 points and every cell is 90 points wide, so long descriptions
            ' are cut off rather than growing the row.
            objNewDocBuilder.RowFormat.HeightRule = HeightRule.Exactly
            objNewDocBuilder.RowFormat.Alignment = RowAlignment.Left
            objNewDocBuilder.CellFormat.VerticalAlignment = CellVerticalAlignment.Center
            objNewDocBuilder.CellFormat.Orientation = TextOrientation.Horizontal
            objNewDocBuilder.CellFormat.Width = 90
            ' Create the header.
            objNewDocBuilder.InsertCell()
            ' Writeln ends each cell's text with a paragraph break.
            objNewDocBuilder.Writeln("No")

            objNewDocBuilder.InsertCell()
            objNewDocBuilder.Writeln("Description")

            objNewDocBuilder.InsertCell()
            objNewDocBuilder.Writeln("RMS Value nT")

            objNewDocBuilder.EndRow()

            ' insert values of measpositions which are used
            For lngPositionIndex = 1 To gclsCurrentMeasurement.PositionsCount
                ' Positions with a blank or spaces-only description get no row, so row numbers in
                ' the table can skip values.
                If Len(Trim$(gclsCurrentMeasurement.PosDescription(lngPositionIndex))) > 0 Then
                    If (gclsCurrentMeasurement.LowFreqLimit(lngPositionIndex, 1) > 1000) Then
                        dblCaption = gclsCurrentMeasurement.LowFreqLimit(lngPositionIndex, 1) / 1000
                        LowFreq = dblCaption.ToString & "kHz"
                    Else
                        ' Assigning the limit to an Integer rounds any fraction, e.g. 12.6 becomes
                        ' 13Hz; limits above 1000 keep their fraction through the Double path,
                        ' e.g. 1500 becomes 1.5kHz.
                        lngCaption = gclsCurrentMeasurement.LowFreqLimit(lngPositionIndex, 1)
                        LowFreq = lngCaption.ToString & "Hz"
                    End If

                    If (gclsCurrentMeasurement.HighFreqLimit(lngPositionIndex, 1) > 1000) Then
                        dblCaption = (gclsCurrentMeasurement.HighFreqLimit(lngPositionIndex, 1) / 1000)
                        HighFreq = dblCaption.ToString & "kHz"
                    Else
                        lngCaption = gclsCurrentMeasurement.HighFreqLimit(lngPositionIndex, 1)
                        HighFreq = lngCaption.ToString & "Hz"
                    End If

                    objNewDocBuilder.InsertCell()
                    objNewDocBuilder.Writeln(lngPositionIndex.ToString)

                    objNewDocBuilder.InsertCell()
                    objNewDocBuilder.Writeln(gclsCurrentMeasurement.PosDescription(lngPositionIndex))

                    objNewDocBuilder.InsertCell()
                    ' An RMS value of -1 is written as "*"; the cell shows value and band, e.g.
                    ' "3.2 (10Hz - 2kHz)".
                    objNewDocBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(lngPositionIndex, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(lngPositionIndex, 1).ToString) & " (" & LowFreq & " - " & HighFreq & ")")

                    objNewDocBuilder.EndRow()
                End If
            Next lngPositionIndex

            objNewDocBuilder.EndTable()

            ' returns string, will replace the whole match string
            e.Replacement = ""
        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Replace is returned even after an error, so the tag is removed even when the table is
        ' only partly built.
        Return ReplaceAction.Replace

    End Function
    ''' <summary>
    ''' Evaluator for one spectrum tag: inserts the image file written just before at the tag and
    ''' removes the tag text.
    ''' </summary>
    Private Function IncludeGraph(ByVal sender As Object, ByVal e As ReplaceEvaluatorArgs) As ReplaceAction
        Dim objNewDocBuilder As DocumentBuilder = New DocumentBuilder(e.MatchNode.Document)

        objNewDocBuilder.MoveTo(e.MatchNode)

        ' The image is sized to 60 percent of the chart, e.g. a chart of 800 by 500 gives 480 by
        ' 300.
        objNewDocBuilder.InsertImage("Tempgraph.gif", gfrmSpectrumGraph.TChart1.Width * 0.6, gfrmSpectrumGraph.TChart1.Height * 0.6)
        ' Removes the matched tag text
        e.Replacement = ""
        Return ReplaceAction.Replace
    End Function

    ''' <summary>
    ''' Builds the four tag texts for each position from 1 to the maximum. The trailing # keeps tags
    ''' distinct, so "#POSDESCR1#" does not match inside "#POSDESCR10#".
    ''' </summary>
    Private Sub SetPosTagVariables()
        Dim i As Integer
        For i = 1 To cintMaxPositionsCount Step 1

            mastrTagPostionDescription(i) = "#POSDESCR" & i.ToString & "#"
            mastrTagPostionRMSValue(i) = "#POSRMSVALUE" & i.ToString & "#"
            mastrTagPostionBandwidth(i) = "#POSBANDWIDTH" & i.ToString & "#"
            mastrTagPostionSpectrum(i) = "#POSSPECTRUM" & i.ToString & "#"

        Next i
    End Sub
End Class
