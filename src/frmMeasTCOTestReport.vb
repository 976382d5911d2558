' Builds a filled-in Word report for the current measurement from a template document, using
' Aspose.Words. On load the template and output paths are read from the registry and shown, and
' each text box is filled with the placeholder tag the report uses for that field. When the report
' is created, the paths are written back to the registry, the template is copied to the report
' file, and plain tags are replaced with formatted values from gclsCurrentMeasurement and
' gclsApplicant. Table tags and spectrum tags are then replaced through evaluator callbacks that
' build Word tables, or insert images that a hidden frmSpectrumGraph has just written to
' Tempgraph.gif. Each image must be written before its own tag is replaced, because all four plots
' share that one file name.
Option Strict Off
Option Explicit On

Imports Aspose.Words

Imports System.Text.RegularExpressions


''' <summary>
''' The only state this form owns is the two file paths. All measurement values, the applicant list,
''' the spectrum form and the view position and band come from globals, so the report reflects
''' whatever measurement is current when the button is pressed.
''' </summary>
Friend Class frmMeasTCOTestReport
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Prefix joined to each handler's name to build strCurrentFunctionName, which ErrorLogWrite
	''' and the error message box report so a logged failure can be traced to its method.
	''' </summary>
	Const ModuleName As String = "frmMeasTCOTestReport"
	
	''' <summary>
	''' Path of the Word template. It is read from the registry value ReportTemplateFile on load,
	''' may be changed by btnTemplate_Click, and is written back and reread in
	''' btnCreateReport_Click. It stays Nothing if the registry value does not exist.
	''' </summary>
	Private strReportTemplateFile As String
	''' <summary>
	''' Path of the generated report. It is read from and saved to the registry value ReportFile in
	''' the same way as the template path, and is set by btnBrowseReport_Click. The report is
	''' written to this path twice, once right after the copy and once when filling is done.
	''' </summary>
	Private strReportFile As String
	Private intTestScheduleSelected As Integer = 0
	Private datTestSchedule(53) As Date
    Private strMainWindowCaption As String
	
	'Tags
	Private Const tagDate As String = "#Date#"
	''' <summary>
	''' The plain-text tags are replaced with Range.Replace(tag, text, False, False), which in this
	''' API means not case-sensitive and not whole-word. So a tag matches anywhere in the text.
	''' "#Report#" is still distinct from "#ReportNo#", because the character after "Report"
	''' differs.
	''' </summary>
	Private Const tagReport As String = "#Report#"
	Private Const tagReportNo As String = "#ReportNo#"
	Private Const tagCustomerName As String = "#CompanyName#"
	Private Const tagCustomerDepartment As String = "#Department#"
	Private Const tagCustomerAdress As String = "#Address#"
	Private Const tagCustomerCity As String = "#City#"
	Private Const tagCustomerCountry As String = "#Country#"
	Private Const tagEUTBrand As String = "#Brand#"
	Private Const tagEUTType As String = "#Type#"
	Private Const tagEUTModel As String = "#Model#"
	Private Const tagEUTSerial As String = "#SerialNo#"
	Private Const tagEUTElData As String = "#MeasObjectElData#"
	Private Const tagEUTComment As String = "#MeasObjectComment#"
	Private Const tagOpCon1 As String = "#OperatingCondition1#"
	Private Const tagOpCon2 As String = "#OperatingCondition2#"
	Private Const tagOpCon3 As String = "#OperatingCondition3#"
	Private Const tagComment1 As String = "#Comment1#"
	Private Const tagComment2 As String = "#Comment2#"
	Private Const tagComment3 As String = "#Comment3#"
	Private Const tagOperator As String = "#Operator#"
	Private Const tagTestIns1 As String = "#TestInstrument1#"
	Private Const tagTestIns2 As String = "#TestInstrument2#"
	''' <summary>
	''' Each EF tag receives one value in btnCreateReport_Click. The 300 tags take EFMELFTotalValue
	''' or EFMVLFTotalValue at index 1 or 2, the 500 background tags take index 3, and the other 500
	''' tags take the largest of indices 4 to 7.
	''' </summary>
	Private Const tagEFM300B1 As String = "#EFM300B1#"
	Private Const tagEFM300B2 As String = "#EFM300B2#"
	Private Const tagEFMBG300B1 As String = "#EFMBG300B1#"
	Private Const tagEFMBG300B2 As String = "#EFMBG300B2#"
	Private Const tagEFM500B1 As String = "#EFM500B1#"
	Private Const tagEFM500B2 As String = "#EFM500B2#"
	Private Const tagEFMBG500B1 As String = "#EFMBG500B1#"
	Private Const tagEFMBG500B2 As String = "#EFMBG500B2#"
	''' <summary>
	''' The three table tags are not replaced with text. Each is matched through a Regex and handed
	''' to an evaluator, which builds a Word table at the tag's position and then blanks the tag.
	''' </summary>
	Private Const tagEFMTable As String = "#EFMTABLE#"
	Private Const tagMFM300B1 As String = "#MFM300B1#"
	Private Const tagMFM300B2 As String = "#MFM300B2#"
	Private Const tagMFMBG300B1 As String = "#MFMBG300B1#"
	Private Const tagMFMBG300B2 As String = "#MFMBG300B2#"
	Private Const tagMFM500B1 As String = "#MFM500B1#"
	Private Const tagMFM500B2 As String = "#MFM500B2#"
	Private Const tagMFMBG500B1 As String = "#MFMBG500B1#"
	Private Const tagMFMBG500B2 As String = "#MFMBG500B2#"
	Private Const tagMFMTable As String = "#MFMTABLE#"
	''' <summary>
	''' The four spectrum tags are each replaced with an image. IncludeSpectrumEvaluator inserts
	''' Tempgraph.gif as it exists at the moment of the replacement.
	''' </summary>
	Private Const tagSpectrumMaxB1 As String = "#SPECTRUMMAXBAND1#"
	Private Const tagSpectrumMaxBGB1 As String = "#SPECTRUMMAXBGBAND1#"
	Private Const tagSpectrumMaxB2 As String = "#SPECTRUMMAXBAND2#"
	Private Const tagSpectrumMaxBGB2 As String = "#SPECTRUMMAXBGBAND2#"
	''' <summary>
	''' The EP voltage and time tags are both derived from the last EP reading and the reading
	''' count. The EP table tag is expanded by IncludeEPTableEvaluator.
	''' </summary>
	Private Const tagEPVoltage As String = "#EPVOLTAGE#"
	Private Const tagEPTime As String = "#EPTIME#"
	Private Const tagEPTable As String = "#EPTABLE#"
	Private Const tagEPGraph As String = "#EPGRAPH#"
    Private pintMessageReply As Byte
	
	Friend Sub New()
        MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	''' <summary>
	''' Closes the form and clears the global reference gfrmMeasTCOTestReport that points to it.
	''' </summary>
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		Me.Close()
		gfrmMeasTCOTestReport = Nothing
	End Sub

    ''' <summary>
    ''' Load handler. It maximizes the form, sets the localized Close caption, reads the two paths
    ''' from the registry, and then fills the text boxes. Any exception is logged and shown in a
    ''' message box, and the Finally block restores the cursor on both paths.
    ''' </summary>
    Private Sub frmMeasTCOTestReport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim objRegTCKey As Microsoft.Win32.RegistryKey
		
		Dim strCurrentFunctionName As String = ModuleName & "_Load"
        objRegTCKey = Nothing
		
		Try
			
			Me.Cursor = Cursors.WaitCursor
			Me.WindowState = FormWindowState.Maximized
			
			btnClose.Text = gstrLge_Close
			
			' The key is opened read-only under LocalMachine. If it is missing, it is created and
			' the paths stay Nothing.
			objRegTCKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath)
			If objRegTCKey Is Nothing Then
				objRegTCKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
			Else 
				' RegistryKey.GetValue returns Nothing for a missing value name, so CType leaves
				' the path as Nothing instead of raising an error.
				strReportTemplateFile = CType(objRegTCKey.GetValue("ReportTemplateFile"), String)
				strReportFile = CType(objRegTCKey.GetValue("ReportFile"), String)
			End If
			' The key is closed in both branches, whether it was opened or just created, so no
			' registry handle stays open after loading.
			objRegTCKey.Close()
			
			' Called after the registry read so that the template and report boxes show the paths
			' just loaded.
			GetMeasurementFields()
			
			Me.Cursor = Cursors.Default
			
		Catch excep As System.Exception
			
			' Every handler in this form reports errors the same way. It writes the exception
			' source, type and message to the log under the function name, then shows a modal
			' error box and continues instead of rethrowing.
			ErrorLogWrite(strCurrentFunctionName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
			MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strCurrentFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
			
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	
	''' <summary>
	''' Shows the two stored paths, then puts each field's placeholder tag into its text box. The
	''' boxes display the exact text the template must contain for that value. They show the tag
	''' constants, not measurement values.
	''' </summary>
	Private Sub GetMeasurementFields()
		tbxTemplate.Text = strReportTemplateFile
		tbxReport.Text = strReportFile
		
		'General - Tags
		tbxMeasNo.Text = tagReportNo
		tbxDescription.Text = tagReport
		tbxCompanyName.Text = tagCustomerName
		tbxDepartment.Text = tagCustomerDepartment
        tbxAdress.Text = tagCustomerAdress
		tbxCity.Text = tagCustomerCity
		tbxCountry.Text = tagCustomerCountry
		tbxMeasObjectBrand.Text = tagEUTBrand
		tbxMeasObjectType.Text = tagEUTType
		tbxMeasObjectModel.Text = tagEUTModel
		tbxMeasObjectSerialNo.Text = tagEUTSerial
		tbxMeasObjectElData.Text = tagEUTElData
		tbxMeasObjectComment.Text = tagEUTComment
		tbxOperator.Text = tagOperator
		
		' The date box shows tagDate. In the report this tag is replaced with MeasDate formatted
		' as yyyy-MM-dd, for example 2 March becomes "…-03-02".
		tbxDate.Text = tagDate
		
		tbxTestInstrument_1.Text = tagTestIns1
		tbxTestInstrument_2.Text = tagTestIns2
		tbxOpConditions_1.Text = tagOpCon1
		tbxOpConditions_2.Text = tagOpCon2
		tbxOpConditions_3.Text = tagOpCon3
		
        tbxComments_1.Text = tagComment1
        tbxComments_2.Text = tagComment2
		tbxComments_3.Text = tagComment3
		
		'EF Tab
		tbxEFM300B1.Text = tagEFM300B1
		tbxEFM300B2.Text = tagEFM300B2
		tbxEFMBG300B1.Text = tagEFMBG300B1
		tbxEFMBG300B2.Text = tagEFMBG300B2
		tbxEFM500B1.Text = tagEFM500B1
		tbxEFM500B2.Text = tagEFM500B2
		tbxEFMBG500B1.Text = tagEFMBG500B1
		tbxEFMBG500B2.Text = tagEFMBG500B2
		tbxEFMTable.Text = tagEFMTable
        
		'MF Tab
		tbxMFM300B1.Text = tagMFM300B1
		' Only the tags assigned here appear on the MF tab. The report itself still fills every MF
		' tag that btnCreateReport_Click replaces, whether or not it is shown here.
		tbxMFMBG300B1.Text = tagMFMBG300B1
		tbxMFM500B1.Text = tagMFM500B1
		tbxMFM500B2.Text = tagMFM500B2
		tbxMFMBG500B1.Text = tagMFMBG500B1
        tbxMFMBG500B2.Text = tagMFMBG500B2
        tbxMFMTable.Text = tagMFMTable
        tbxSpectrumB1.Text = tagSpectrumMaxB1
        tbxSpectrumBGB1.Text = tagSpectrumMaxBGB1
        tbxSpectrumB2.Text = tagSpectrumMaxB2
        tbxSpectrumBGB2.Text = tagSpectrumMaxBGB2
		
		'EP Tab
		tbxEPVoltage.Text = tagEPVoltage
		' The EP voltage and time boxes show tags whose final text depends on the EP reading
		' count; btnCreateReport_Click explains how.
		tbxEPTime.Text = tagEPTime
		tbxEPTable.Text = tagEPTable
		tbxEPGraph.Text = tagEPGraph
    End Sub


    ''' <summary>
    ''' Lets the user choose a template file. A new OpenFileDialog is created and preset with the
    ''' current path, starting in the application folder. The stored path is replaced only when the
    ''' dialog returns a non-empty file name.
    ''' </summary>
    Private Sub btnTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTemplate.Click
        Dim strCurrentFunctionName As String

        strCurrentFunctionName = ModuleName & "_btnTemplate_Click"

        Try

            OpenFileDialog = New OpenFileDialog

            OpenFileDialog.InitialDirectory = Application.StartupPath
            ' Presetting FileName shows the current template in the dialog. A dialog that returns
            ' without a new choice still carries this preset, so the field keeps its value.
            OpenFileDialog.FileName = strReportTemplateFile
            OpenFileDialog.Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
            OpenFileDialog.FilterIndex = 0
            OpenFileDialog.RestoreDirectory = True
            OpenFileDialog.Multiselect = False

            ' The dialog result is not compared with OK. Whether the path is taken depends only on
            ' the length test below.
            OpenFileDialog.ShowDialog()

            ' Len of an empty or Nothing string is 0, so an empty name never overwrites a stored
            ' path or the text box.
            If Len(OpenFileDialog.FileName) > 0 Then
                strReportTemplateFile = OpenFileDialog.FileName
                tbxTemplate.Text = strReportTemplateFile
            End If

        Catch excep As System.Exception

            ErrorLogWrite(strCurrentFunctionName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strCurrentFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    ''' <summary>
    ''' Lets the user choose where the report is saved. Unlike the template browser, the path is
    ''' taken only when the dialog returns OK and the name is not empty.
    ''' </summary>
    Private Sub btnBrowseReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBrowseReport.Click
        Dim strCurrentFunctionName As String

        strCurrentFunctionName = ModuleName & "_btnBrowseReport_Click"

        Try

            SaveFileDialog = New SaveFileDialog

            ' CreatePrompt asks before a new file name is accepted, and OverwritePrompt asks
            ' before an existing file is chosen. Both questions are asked by the dialog before it
            ' returns OK.
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            SaveFileDialog.FileName = strReportFile
            SaveFileDialog.Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
            SaveFileDialog.FilterIndex = 0
            SaveFileDialog.RestoreDirectory = True

            ' Cancel or close returns a result other than OK, which leaves strReportFile and
            ' tbxReport unchanged.
            If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                If Len(SaveFileDialog.FileName) > 0 Then
                    strReportFile = SaveFileDialog.FileName
                    tbxReport.Text = strReportFile
                End If
            End If

        Catch excep As System.Exception

            ErrorLogWrite(strCurrentFunctionName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strCurrentFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the report in this order: persist and reread paths, copy the template to the report
    ''' file, find the applicant, replace plain tags with formatted values, expand the three table
    ''' tags, then render and insert four spectrum plots. The report is saved again at the end. Each
    ''' result block chooses a position number as well as a value, and the later plots use the
    ''' position numbers left in the local variables by these blocks.
    ''' </summary>
    Private Sub btnCreateReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCreateReport.Click

        Dim intApplicantRecord As Integer
        Dim intPosNo As Integer
        Dim objReportWorld As Aspose.Words.Document
        Dim objRegTCKey As Microsoft.Win32.RegistryKey
        Dim sngExtremValue As Single
        Dim intB1PositionNo As Integer
        Dim intB2PositionNo As Integer
        Dim intB1MFBGPosNo As Integer
        Dim intB2MFBGPosNo As Integer
        Dim intDegreesBand1PositionNo As Integer
        Dim intDegreesBand2PositionNo As Integer

        Dim strCurrentFunctionName As String
        objRegTCKey = Nothing
        strCurrentFunctionName = ModuleName & "_btnCreateReport_Click"
        Try

            Cursor = Cursors.WaitCursor

            'Find registry entries
            objRegTCKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)

            ' OpenSubKey with True opens the key for writing so SetValue can be used. If the key
            ' does not exist it is created, which also gives a writable key.
            If objRegTCKey Is Nothing Then
                objRegTCKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            End If
            ' Only paths that are not Nothing are written. A path the user never set leaves any
            ' existing registry value in place.
            If strReportTemplateFile IsNot Nothing Then objRegTCKey.SetValue("ReportTemplateFile", strReportTemplateFile)
            If strReportFile IsNot Nothing Then objRegTCKey.SetValue("ReportFile", strReportFile)
            objRegTCKey.Close()

            'Find registry entries
            objRegTCKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)

            If objRegTCKey Is Nothing Then
                objRegTCKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            Else
                ' The paths are reread right after being written, so the fields hold exactly what
                ' the registry stores before the template is opened.
                strReportTemplateFile = CType(objRegTCKey.GetValue("ReportTemplateFile"), String)
                strReportFile = CType(objRegTCKey.GetValue("ReportFile"), String)
            End If
            objRegTCKey.Close()

            'Open template file and save immediately as new report file
            objReportWorld = New Aspose.Words.Document(strReportTemplateFile)
            ' Opening the template and saving it at once creates or overwrites the report file
            ' with an unfilled copy. If a later step throws, the catch block leaves that copy on
            ' disk. If either path is Nothing, the Document constructor or Save throws and the
            ' catch block reports it.
            objReportWorld.Save(strReportFile)

            'Find selected applicant
            For intPosNo = 1 To gclsApplicant.ItemCount
                ' Linear search of the applicant list, using indices 1 to ItemCount, for the ID
                ' that the current measurement refers to. The first match wins. If nothing
                ' matches, intApplicantRecord keeps its default 0, and the applicant accessors
                ' below are called with index 0.
                If gclsApplicant.IDNo(intPosNo) = gclsCurrentMeasurement.ApplicantNo Then
                    intApplicantRecord = intPosNo
                    Exit For
                End If
            Next intPosNo

            '****************************************************************************************************
            'Insert values
            '****************************************************************************************************
            '-----------------General------------------------------------------------------
            'Meas date
            objReportWorld.Range.Replace(tagDate, Format(gclsCurrentMeasurement.MeasDate, "yyyy-MM-dd"), False, False)

            'ID number
            objReportWorld.Range.Replace(tagReportNo, gclsCurrentMeasurement.IDNo.ToString, False, False)

            'Name of this Report
            objReportWorld.Range.Replace(tagReport, gclsCurrentMeasurement.Description, False, False)

            'Operator
            objReportWorld.Range.Replace(tagOperator, gclsCurrentMeasurement.TestOperator, False, False)

            'Applicant
            objReportWorld.Range.Replace(tagCustomerName, gclsApplicant.CompanyName(intApplicantRecord), False, False)
            objReportWorld.Range.Replace(tagCustomerDepartment, gclsApplicant.Department(intApplicantRecord), False, False)
            objReportWorld.Range.Replace(tagCustomerAdress, gclsApplicant.Adress(intApplicantRecord), False, False)
            objReportWorld.Range.Replace(tagCustomerCity, gclsApplicant.City(intApplicantRecord), False, False)
            objReportWorld.Range.Replace(tagCustomerCountry, gclsApplicant.Country(intApplicantRecord), False, False)

            'EUT
            objReportWorld.Range.Replace(tagEUTBrand, gclsCurrentMeasurement.MeasObjectBrand, False, False)
            objReportWorld.Range.Replace(tagEUTType, gclsCurrentMeasurement.MeasObjectType, False, False)
            objReportWorld.Range.Replace(tagEUTModel, gclsCurrentMeasurement.MeasObjectModel, False, False)
            objReportWorld.Range.Replace(tagEUTSerial, gclsCurrentMeasurement.MeasObjectSerialNo, False, False)
            objReportWorld.Range.Replace(tagEUTElData, gclsCurrentMeasurement.MeasObjectElData, False, False)
            ' Only the first entry of MeasObjectComment is used for the object comment tag.
            objReportWorld.Range.Replace(tagEUTComment, gclsCurrentMeasurement.MeasObjectComment(1), False, False)

            'Operating conditions
            objReportWorld.Range.Replace(tagOpCon1, gclsCurrentMeasurement.OpConditions(1), False, False)
            objReportWorld.Range.Replace(tagOpCon2, gclsCurrentMeasurement.OpConditions(2), False, False)
            objReportWorld.Range.Replace(tagOpCon3, gclsCurrentMeasurement.OpConditions(3), False, False)

            'Comments
            objReportWorld.Range.Replace(tagComment1, gclsCurrentMeasurement.Comments(1), False, False)
            objReportWorld.Range.Replace(tagComment2, gclsCurrentMeasurement.Comments(2), False, False)
            objReportWorld.Range.Replace(tagComment3, gclsCurrentMeasurement.Comments(3), False, False)

            'measuring instruments
            objReportWorld.Range.Replace(tagTestIns1, gclsCurrentMeasurement.TestInstruments(1), False, False)
            objReportWorld.Range.Replace(tagTestIns2, gclsCurrentMeasurement.TestInstruments(2), False, False)

            '-----------------EF-Tab MEASUREMENT RESULTS------------------------------
            ' 300 mm EUT Band 1
            If gclsCurrentMeasurement.EFMELFTotalValue(2) < 0 Then
                ' Each result tag uses the same three-way choice. A negative value prints "*", a
                ' value below the limit prints "< limit", and anything else prints the value with
                ' its unit. For example, with a limit of 10, a value of -1 gives "*", 7 gives "<
                ' 10 V/m", and 12.5 gives "12.5 V/m".
                objReportWorld.Range.Replace(tagEFM300B1, "*", False, False)
            ElseIf gclsCurrentMeasurement.EFMELFTotalValue(2) < 10 Then
                objReportWorld.Range.Replace(tagEFM300B1, "< 10 V/m", False, False)
            Else
                objReportWorld.Range.Replace(tagEFM300B1, gclsCurrentMeasurement.EFMELFTotalValue(2).ToString & " V/m", False, False)
            End If
            ' 300 mm EUT Band 2
            If gclsCurrentMeasurement.EFMVLFTotalValue(2) < 0 Then
                ' Band 2 at the same index 2 uses a limit of 1, so 0.6 prints "< 1 V/m" and 1.4
                ' prints "1.4 V/m".
                objReportWorld.Range.Replace(tagEFM300B2, "*", False, False)
            ElseIf gclsCurrentMeasurement.EFMVLFTotalValue(2) < 1 Then
                objReportWorld.Range.Replace(tagEFM300B2, "< 1 V/m", False, False)
            Else
                objReportWorld.Range.Replace(tagEFM300B2, gclsCurrentMeasurement.EFMVLFTotalValue(2).ToString & " V/m", False, False)
            End If
            ' 300 mm Background Band 1
            If gclsCurrentMeasurement.EFMELFTotalValue(1) < 0 Then
                ' Index 1 is the background reading. It uses a lower limit of 2 for band 1, and
                ' 0.2 for band 2 below.
                objReportWorld.Range.Replace(tagEFMBG300B1, "*", False, False)
            ElseIf gclsCurrentMeasurement.EFMELFTotalValue(1) < 2 Then
                objReportWorld.Range.Replace(tagEFMBG300B1, "< 2 V/m", False, False)
            Else
                objReportWorld.Range.Replace(tagEFMBG300B1, gclsCurrentMeasurement.EFMELFTotalValue(1).ToString & " V/m", False, False)
            End If
            ' 300 mm Background Band 2
            If gclsCurrentMeasurement.EFMVLFTotalValue(1) < 0 Then
                objReportWorld.Range.Replace(tagEFMBG300B2, "*", False, False)
            ElseIf gclsCurrentMeasurement.EFMVLFTotalValue(1) < 0.2 Then
                objReportWorld.Range.Replace(tagEFMBG300B2, "< 0,2 V/m", False, False)
            Else
                objReportWorld.Range.Replace(tagEFMBG300B2, gclsCurrentMeasurement.EFMVLFTotalValue(1).ToString & " V/m", False, False)
            End If

            ' 500 mm EUT Band 1
            'Find highest value
            sngExtremValue = -1
            ' Finds the largest band 1 value among indices 4 to 7. The search starts from -1 and
            ' uses a strict greater-than, so on a tie the first index is kept. For example, values
            ' 3, 15, 15 and 8 give 15 at index 5. If every value is -1, nothing is selected and
            ' the tag gets "*".
            For intPosNo = 4 To 7
                If gclsCurrentMeasurement.EFMELFTotalValue(intPosNo) > sngExtremValue Then
                    sngExtremValue = gclsCurrentMeasurement.EFMELFTotalValue(intPosNo)
                    intDegreesBand1PositionNo = intPosNo
                End If
            Next intPosNo
            ' The value stays at the starting -1 only when no reading beat it. That case prints
            ' "*", and the stale position number is then never used.
            If sngExtremValue < 0 Then
                objReportWorld.Range.Replace(tagEFM500B1, "*", False, False)
            ElseIf sngExtremValue < 10 Then
                objReportWorld.Range.Replace(tagEFM500B1, "< 10 V/m", False, False)
            Else
                ' The position that gave the maximum picks its angle text from
                ' gstrTCOEFMPosDegrees. For example, a maximum of 15 at index 5 prints "15 V/m ("
                ' followed by that array's entry 5 and ")".
                objReportWorld.Range.Replace(tagEFM500B1, sngExtremValue.ToString & " V/m (" & gstrTCOEFMPosDegrees(intDegreesBand1PositionNo) & ")", False, False)
            End If

            ' 500 mm EUT Band 2
            'Find highest value
            sngExtremValue = -1
            ' Same search for band 2 over indices 4 to 7, with a limit of 1 V/m. The winning index
            ' is kept separately in intDegreesBand2PositionNo.
            For intPosNo = 4 To 7
                If gclsCurrentMeasurement.EFMVLFTotalValue(intPosNo) > sngExtremValue Then
                    sngExtremValue = gclsCurrentMeasurement.EFMVLFTotalValue(intPosNo)
                    intDegreesBand2PositionNo = intPosNo
                End If
            Next intPosNo
            If sngExtremValue < 0 Then
                objReportWorld.Range.Replace(tagEFM500B2, "*", False, False)
            ElseIf sngExtremValue < 1 Then
                objReportWorld.Range.Replace(tagEFM500B2, "< 1 V/m", False, False)
            Else
                objReportWorld.Range.Replace(tagEFM500B2, sngExtremValue.ToString & " V/m (" & gstrTCOEFMPosDegrees(intDegreesBand2PositionNo) & ")", False, False)
            End If
            ' 500 mm Background Band 1
            If gclsCurrentMeasurement.EFMELFTotalValue(3) < 0 Then
                ' The 500 background tags use index 3 directly, not a maximum, with the same
                ' limits of 2 and 0.2 as at index 1.
                objReportWorld.Range.Replace(tagEFMBG500B1, "*", False, False)
            ElseIf gclsCurrentMeasurement.EFMELFTotalValue(3) < 2 Then
                objReportWorld.Range.Replace(tagEFMBG500B1, "< 2 V/m", False, False)
            Else
                objReportWorld.Range.Replace(tagEFMBG500B1, gclsCurrentMeasurement.EFMELFTotalValue(3).ToString & " V/m", False, False)
            End If
            ' 500 mm Background Band 2
            If gclsCurrentMeasurement.EFMVLFTotalValue(3) < 0 Then
                objReportWorld.Range.Replace(tagEFMBG500B2, "*", False, False)
            ElseIf gclsCurrentMeasurement.EFMVLFTotalValue(3) < 0.2 Then
                objReportWorld.Range.Replace(tagEFMBG500B2, "< 0,2 V/m", False, False)
            Else
                objReportWorld.Range.Replace(tagEFMBG500B2, gclsCurrentMeasurement.EFMVLFTotalValue(3).ToString & " V/m", False, False)
            End If

            '-----------------EP-Tab------------------------------
            'Voltage
            If Math.Abs(gclsCurrentMeasurement.EPValue(gclsCurrentMeasurement.EPValueCount)) < 0.5 Then
                ' The EP result depends on the last reading EPValue(EPValueCount). If its
                ' magnitude is under 0.5, both tags get fixed "below" texts. Otherwise the time is
                ' EPValueCount × 3 seconds; for example, 25 readings give "75 seconds".
                objReportWorld.Range.Replace(tagEPVoltage, "<0.5kV", False, False)
                objReportWorld.Range.Replace(tagEPTime, "<60 seconds", False, False)
            Else
                ' Fewer than 20 readings (under 60 seconds at 3 seconds each) reports the fixed
                ' text "0.5kV", with the time taken from the count.
                If gclsCurrentMeasurement.EPValueCount < 20 Then
                    objReportWorld.Range.Replace(tagEPVoltage, "0.5kV", False, False)
                    objReportWorld.Range.Replace(tagEPTime, "" & gclsCurrentMeasurement.EPValueCount * 3 & " seconds", False, False)
                Else
                    ' With 20 or more readings the last reading is printed, for example 1.2 with
                    ' 22 readings gives "1.2 kV" and "66 seconds".
                    objReportWorld.Range.Replace(tagEPVoltage, gclsCurrentMeasurement.EPValue(gclsCurrentMeasurement.EPValueCount).ToString & " kV", False, False)
                    objReportWorld.Range.Replace(tagEPTime, "" & gclsCurrentMeasurement.EPValueCount * 3 & " seconds", False, False)
                End If
            End If

            '-----------------MF-Tab Measurement results------------------------------
            ' 300 mm Background B1 Result (EUT off)
            'Find highest value
            sngExtremValue = -1
            ' RMSValue(position, band) is stored in three blocks of 19 positions, which the MF
            ' table shows as three columns: 1 to 19, 20 to 38 and 39 to 57. Within each block the
            ' first position is the 300 mm EUT-off reading, so the background maximum compares
            ' positions 1, 20 and 39.
            If gclsCurrentMeasurement.RMSValue(1, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(1, 1)
                intB1MFBGPosNo = 1
            End If
            If gclsCurrentMeasurement.RMSValue(20, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(20, 1)
                intB1MFBGPosNo = 20
            End If
            If gclsCurrentMeasurement.RMSValue(39, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(39, 1)
                intB1MFBGPosNo = 39
            End If
            ' The MF limits in nT vary by tag: 40 for background band 1, 200 for EUT band 1, 10
            ' for EUT band 2 and 5 for background band 2. A value above the limit prints with the
            ' angle and position text of the winning position.
            If sngExtremValue < 0 Then
                objReportWorld.Range.Replace(tagMFMBG300B1, "*", False, False)
            ElseIf sngExtremValue < 40 Then
                objReportWorld.Range.Replace(tagMFMBG300B1, "< 40 nT", False, False)
            Else
                objReportWorld.Range.Replace(tagMFMBG300B1, sngExtremValue.ToString & " nT (" & gstrTCOPosDegrees(intB1MFBGPosNo) & " / " & gstrTCOPosition(intB1MFBGPosNo) & ")", False, False)
            End If
            ' 300 mm EUT B1 Result
            'Find highest value
            sngExtremValue = -1
            ' Positions 2, 21 and 40 are the second entry of each block, the 300 mm EUT-on
            ' readings. The maximum of the three is chosen.
            If gclsCurrentMeasurement.RMSValue(2, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(2, 1)
                intB1PositionNo = 2
            End If
            If gclsCurrentMeasurement.RMSValue(21, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(21, 1)
                intB1PositionNo = 21
            End If
            If gclsCurrentMeasurement.RMSValue(40, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(40, 1)
                intB1PositionNo = 40
            End If
            If sngExtremValue < 0 Then
                objReportWorld.Range.Replace(tagMFM300B1, "*", False, False)
            ElseIf sngExtremValue < 200 Then
                objReportWorld.Range.Replace(tagMFM300B1, "< 200 nT", False, False)
            Else
                objReportWorld.Range.Replace(tagMFM300B1, sngExtremValue.ToString & " nT (" & gstrTCOPosDegrees(intB1PositionNo) & " / " & gstrTCOPosition(intB1PositionNo) & ")", False, False)
            End If
            ' 500 mm EUT B1 Result
            sngExtremValue = -1
            ' The 500 mm EUT-on maximum covers entries 4 to 19 of every block, which is positions
            ' 4–19, 23–38 and 42–57. It reuses intB1PositionNo, so the 300 mm result above is
            ' overwritten. The band 1 spectrum plot later uses this 500 mm position.
            For intPosNo = 4 To 19
                If gclsCurrentMeasurement.RMSValue(intPosNo, 1) > sngExtremValue Then
                    sngExtremValue = gclsCurrentMeasurement.RMSValue(intPosNo, 1)
                    intB1PositionNo = intPosNo
                End If
            Next intPosNo
            ' The ranges skip 20–22 and 39–41, which are the reference entries 1 to 3 of the
            ' second and third blocks.
            For intPosNo = 23 To 38
                If gclsCurrentMeasurement.RMSValue(intPosNo, 1) > sngExtremValue Then
                    sngExtremValue = gclsCurrentMeasurement.RMSValue(intPosNo, 1)
                    intB1PositionNo = intPosNo
                End If
            Next intPosNo
            For intPosNo = 42 To 57
                If gclsCurrentMeasurement.RMSValue(intPosNo, 1) > sngExtremValue Then
                    sngExtremValue = gclsCurrentMeasurement.RMSValue(intPosNo, 1)
                    intB1PositionNo = intPosNo
                End If
            Next intPosNo
            If sngExtremValue < 0 Then
                objReportWorld.Range.Replace(tagMFM500B1, "*", False, False)
            ElseIf sngExtremValue < 200 Then
                objReportWorld.Range.Replace(tagMFM500B1, "< 200 nT", False, False)
            Else
                objReportWorld.Range.Replace(tagMFM500B1, sngExtremValue.ToString & " nT (" & gstrTCOPosDegrees(intB1PositionNo) & " / " & gstrTCOPosition(intB1PositionNo) & ")", False, False)
            End If
            ' 500 mm EUT B2 Result
            'Find highest value
            sngExtremValue = -1
            ' Same 48-position search for band 2. intB2PositionNo is set only here and selects the
            ' band 2 spectrum plot.
            For intPosNo = 4 To 19
                If gclsCurrentMeasurement.RMSValue(intPosNo, 2) > sngExtremValue Then
                    sngExtremValue = gclsCurrentMeasurement.RMSValue(intPosNo, 2)
                    intB2PositionNo = intPosNo
                End If
            Next intPosNo
            For intPosNo = 23 To 38
                If gclsCurrentMeasurement.RMSValue(intPosNo, 2) > sngExtremValue Then
                    sngExtremValue = gclsCurrentMeasurement.RMSValue(intPosNo, 2)
                    intB2PositionNo = intPosNo
                End If
            Next intPosNo
            For intPosNo = 42 To 57
                If gclsCurrentMeasurement.RMSValue(intPosNo, 2) > sngExtremValue Then
                    sngExtremValue = gclsCurrentMeasurement.RMSValue(intPosNo, 2)
                    intB2PositionNo = intPosNo
                End If
            Next intPosNo
            If sngExtremValue < 0 Then
                objReportWorld.Range.Replace(tagMFM500B2, "*", False, False)
            ElseIf sngExtremValue < 10 Then
                objReportWorld.Range.Replace(tagMFM500B2, "< 10 nT", False, False)
            Else
                objReportWorld.Range.Replace(tagMFM500B2, sngExtremValue.ToString & " nT (" & gstrTCOPosDegrees(intB2PositionNo) & " / " & gstrTCOPosition(intB2PositionNo) & ")", False, False)
            End If
            ' 500 mm Background B1 Result
            sngExtremValue = -1
            ' Positions 3, 22 and 41 are the third entry of each block, the 500 mm EUT-off
            ' readings. intB1MFBGPosNo is reused here, so the background band 1 plot uses this 500
            ' mm position, not the 300 mm one found earlier.
            If gclsCurrentMeasurement.RMSValue(3, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(3, 1)
                intB1MFBGPosNo = 3
            End If
            If gclsCurrentMeasurement.RMSValue(22, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(22, 1)
                intB1MFBGPosNo = 22
            End If
            If gclsCurrentMeasurement.RMSValue(41, 1) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(41, 1)
                intB1MFBGPosNo = 41
            End If
            If sngExtremValue < 0 Then
                objReportWorld.Range.Replace(tagMFMBG500B1, "*", False, False)
            ElseIf sngExtremValue < 40 Then
                objReportWorld.Range.Replace(tagMFMBG500B1, "< 40 nT", False, False)
            Else
                objReportWorld.Range.Replace(tagMFMBG500B1, sngExtremValue.ToString & " nT (" & gstrTCOPosDegrees(intB1MFBGPosNo) & " / " & gstrTCOPosition(intB1MFBGPosNo) & ")", False, False)
            End If
            ' 500 mm Background B2 Result
            sngExtremValue = -1
            ' The band 2 background search covers the same three positions. intB2MFBGPosNo is set
            ' only here and selects the band 2 background plot.
            If gclsCurrentMeasurement.RMSValue(3, 2) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(3, 2)
                intB2MFBGPosNo = 3
            End If
            If gclsCurrentMeasurement.RMSValue(22, 2) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(22, 2)
                intB2MFBGPosNo = 22
            End If
            If gclsCurrentMeasurement.RMSValue(41, 2) > sngExtremValue Then
                sngExtremValue = gclsCurrentMeasurement.RMSValue(41, 2)
                intB2MFBGPosNo = 41
            End If
            If sngExtremValue < 0 Then
                objReportWorld.Range.Replace(tagMFMBG500B2, "*", False, False)
            ElseIf sngExtremValue < 5 Then
                objReportWorld.Range.Replace(tagMFMBG500B2, "< 5 nT", False, False)
            Else
                objReportWorld.Range.Replace(tagMFMBG500B2, sngExtremValue.ToString & " nT (" & gstrTCOPosDegrees(intB2MFBGPosNo) & " / " & gstrTCOPosition(intB2MFBGPosNo) & ")", False, False)
            End If


            '------------------------------------------------------------------------------
            ' Tables
            objReportWorld.Range.Replace(New Regex(tagEFMTable), AddressOf IncludeEFMTableEvaluator, False)
            ' Each table tag is matched as a Regex so the overload taking an evaluator can be
            ' used. The evaluator runs at the match, builds the table there, and sets an empty
            ' replacement. No character in these tags has a special meaning in a regular
            ' expression.
            objReportWorld.Range.Replace(New Regex(tagEPTable), AddressOf IncludeEPTableEvaluator, False)
            objReportWorld.Range.Replace(New Regex(tagMFMTable), AddressOf IncludeMFMTableEvaluator, False)

            '------------------------------------------------------------------------------
            'Spectrum plots
            gfrmSpectrumGraph = New frmSpectrumGraph()
            ' A new spectrum form is created for each plot and hidden. It is used only to render
            ' the chart to an image file, never for display.
            gfrmSpectrumGraph.Activate()
            gfrmSpectrumGraph.Hide()
            
            ' The view position and band are set before SetGraphSpectrum is called. Here the
            ' position is the one left by the 500 mm band 1 search.
            gintCurrentViewPositionNo = intB1PositionNo
            gintCurrentViewBandNo = 1
            gfrmSpectrumGraph.SetGraphSpectrum()
            ' All four plots are written to the same relative file Tempgraph.gif. Each image must
            ' be inserted by the following Replace before the next plot overwrites the file.
            gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")
            gfrmSpectrumGraph.Close()
            ' IncludeSpectrumEvaluator reads TChart1's size through gfrmSpectrumGraph. The global
            ' must still refer to this plot's form when the replacement runs.
            objReportWorld.Range.Replace(New Regex(tagSpectrumMaxB1), AddressOf IncludeSpectrumEvaluator, False)

            gfrmSpectrumGraph = New frmSpectrumGraph()
            gfrmSpectrumGraph.Activate()
            gfrmSpectrumGraph.Hide()
            ' The background band 1 plot uses the position from the last assignment to
            ' intB1MFBGPosNo, which is the 500 mm background search.
            gintCurrentViewPositionNo = intB1MFBGPosNo
            gintCurrentViewBandNo = 1
            gfrmSpectrumGraph.SetGraphSpectrum()
            gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")
            gfrmSpectrumGraph.Close()
            objReportWorld.Range.Replace(New Regex(tagSpectrumMaxBGB1), AddressOf IncludeSpectrumEvaluator, False)

            gfrmSpectrumGraph = New frmSpectrumGraph()
            gfrmSpectrumGraph.Activate()
            gfrmSpectrumGraph.Hide()
            
            gintCurrentViewPositionNo = intB2PositionNo
            ' Band 2 plots set gintCurrentViewBandNo to 2, with the position from the 500 mm band
            ' 2 search.
            gintCurrentViewBandNo = 2
            gfrmSpectrumGraph.SetGraphSpectrum()
            gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")
            gfrmSpectrumGraph.Close()
            objReportWorld.Range.Replace(New Regex(tagSpectrumMaxB2), AddressOf IncludeSpectrumEvaluator, False)

            gfrmSpectrumGraph = New frmSpectrumGraph()
            gfrmSpectrumGraph.Activate()
            gfrmSpectrumGraph.Hide()
            ' The last plot uses the 500 mm band 2 background position.
            gintCurrentViewPositionNo = intB2MFBGPosNo
            gintCurrentViewBandNo = 2
            gfrmSpectrumGraph.SetGraphSpectrum()
            gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")
            gfrmSpectrumGraph.Close()
            objReportWorld.Range.Replace(New Regex(tagSpectrumMaxBGB2), AddressOf IncludeSpectrumEvaluator, False)
            ' The global is cleared only after the last image has been inserted, because the
            ' evaluator reads it during each replacement.
            gfrmSpectrumGraph = Nothing

            ' The second save overwrites the unfilled copy made earlier with the fully replaced
            ' document.
            objReportWorld.Save(strReportFile)

        Catch excep As System.Exception

            ErrorLogWrite(strCurrentFunctionName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strCurrentFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        ' The cursor is restored after the Try block, so it is reset both on success and after a
        ' reported error.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Evaluator for the EF table tag. At the tag's position it builds a five-column table: a
    ''' header row, three reference rows (indices 1 to 3) and four EUT-on rows (indices 4 to 7). It
    ''' then blanks the tag text.
    ''' </summary>
    Private Function IncludeEFMTableEvaluator(ByVal sender As Object, ByVal args As ReplaceEvaluatorArgs) As ReplaceAction

        Dim strCurrentFunctionName As String
        Dim objBuilder As DocumentBuilder
        Dim intPosition As Integer

        strCurrentFunctionName = ModuleName & "_IncludeEFMTableEvaluator"

        ' The builder works on the document that owns the matched node, so the table is inserted
        ' into the report being filled.
        objBuilder = New DocumentBuilder(args.MatchNode.Document)
        Try
            ' Moving to the matched node places the table where the tag was in the template.
            objBuilder.MoveTo(args.MatchNode)
            objBuilder.StartTable()
            ' Font, row and cell formats are set once before the first cell. Every cell created
            ' afterwards inherits them: 7 pt text, rows exactly 18 points high and cells 90 points
            ' wide.
            objBuilder.Font.Size = 7
            objBuilder.RowFormat.Height = 18
            objBuilder.RowFormat.HeightRule = HeightRule.Exactly
            objBuilder.RowFormat.Alignment = RowAlignment.Left
            objBuilder.CellFormat.VerticalAlignment = CellVerticalAlignment.Center
            objBuilder.CellFormat.Orientation = TextOrientation.Horizontal
            objBuilder.CellFormat.Width = 90

            ' Header cells are written in the order of the data columns below: angle, band 1
            ' value, band 1 frequency, band 2 value and the distance label.
            objBuilder.InsertCell()
            objBuilder.Writeln("Degrees")
            objBuilder.InsertCell()
            objBuilder.Writeln("Band 1 (V/m)")
            objBuilder.InsertCell()
            objBuilder.Writeln("Band 1 (Hz)")
            objBuilder.InsertCell()
            objBuilder.Writeln("Band 2 (V/m)")
            objBuilder.InsertCell()
            objBuilder.Writeln("Distance to EUT")
            objBuilder.EndRow()

            'First row is with EUT off at 300mm
            objBuilder.InsertCell()
            objBuilder.Writeln("0°")

            objBuilder.InsertCell()
            ' A negative reading prints "*". Any other value is formatted with one decimal, so
            ' 12.34 prints "12.3" and 7 prints "7.0".
            If gclsCurrentMeasurement.EFMELFTotalValue(1) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.EFMELFTotalValue(1), "0.0"))
            End If
            objBuilder.InsertCell()
            ' The frequency column uses FreqEFMELFValue at the same index, with the same "*" rule
            ' for negative values.
            If gclsCurrentMeasurement.FreqEFMELFValue(1) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.FreqEFMELFValue(1), "0.0"))
            End If

            'Band 2
            objBuilder.InsertCell()
            If gclsCurrentMeasurement.EFMVLFTotalValue(1) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.EFMVLFTotalValue(1), "0.0"))
            End If
            objBuilder.InsertCell()
            objBuilder.Writeln("300mm, EUT Off")
            objBuilder.EndRow()

            'Second row is with EUT on at 300mm
            objBuilder.InsertCell()
            ' The second row shows index 2, the same index the 300 mm EUT tags use.
            objBuilder.Writeln("0°")

            objBuilder.InsertCell()
            If gclsCurrentMeasurement.EFMELFTotalValue(2) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.EFMELFTotalValue(2), "0.0"))
            End If
            objBuilder.InsertCell()
            If gclsCurrentMeasurement.FreqEFMELFValue(2) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.FreqEFMELFValue(2), "0.0"))
            End If

            'Band 2
            objBuilder.InsertCell()
            If gclsCurrentMeasurement.EFMVLFTotalValue(2) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.EFMVLFTotalValue(2), "0.0"))
            End If
            objBuilder.InsertCell()
            objBuilder.Writeln("300mm, EUT On")
            objBuilder.EndRow()


            'Third row is with EUT off at 500mm
            objBuilder.InsertCell()
            ' The third row shows index 3, the 500 mm background used by the 500 background tags.
            objBuilder.Writeln("0°")

            objBuilder.InsertCell()
            If gclsCurrentMeasurement.EFMELFTotalValue(3) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.EFMELFTotalValue(3), "0.0"))
            End If
            objBuilder.InsertCell()
            If gclsCurrentMeasurement.FreqEFMELFValue(3) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.FreqEFMELFValue(3), "0.0"))
            End If

            'Band 2
            objBuilder.InsertCell()
            If gclsCurrentMeasurement.EFMVLFTotalValue(3) < 0 Then
                objBuilder.Writeln("*")
            Else
                objBuilder.Writeln(Format(gclsCurrentMeasurement.EFMVLFTotalValue(3), "0.0"))
            End If
            objBuilder.InsertCell()
            objBuilder.Writeln("500mm, EUT Off")
            objBuilder.EndRow()

            'Rows 4 - 7 are for EUT on at 500mm
            For intPosition = 1 To 4
                ' intPosition 1 to 4 maps to data index intPosition + 3, which is 4 to 7. The
                ' angle column is (intPosition − 1) × 90, so intPosition 3 prints "180°" and shows
                ' index 6.
                objBuilder.InsertCell()
                objBuilder.Writeln("" & ((intPosition - 1) * 90).ToString & "°")

                ' Only the 0° row prints band 1 value and frequency. The other three rows print
                ' "-" in those two cells, while band 2 is printed for all four rows.
                If intPosition = 1 Then
                    objBuilder.InsertCell()
                    If gclsCurrentMeasurement.EFMELFTotalValue(intPosition + 3) < 0 Then
                        objBuilder.Writeln("*")
                    Else
                        objBuilder.Writeln(Format(gclsCurrentMeasurement.EFMELFTotalValue(intPosition + 3), "0.0"))
                    End If

                    objBuilder.InsertCell()
                    If gclsCurrentMeasurement.FreqEFMELFValue(intPosition + 3) < 0 Then
                        objBuilder.Writeln("*")
                    Else
                        objBuilder.Writeln(Format(gclsCurrentMeasurement.FreqEFMELFValue(intPosition + 3), "0.0"))
                    End If
                Else
                    objBuilder.InsertCell()
                    objBuilder.Writeln("-")

                    objBuilder.InsertCell()
                    objBuilder.Writeln("-")
                End If
                'Band 2
                objBuilder.InsertCell()
                If gclsCurrentMeasurement.EFMVLFTotalValue(intPosition + 3) < 0 Then
                    objBuilder.Writeln("*")
                Else
                    objBuilder.Writeln(Format(gclsCurrentMeasurement.EFMVLFTotalValue(intPosition + 3), "0.0"))
                End If
                objBuilder.InsertCell()
                objBuilder.Writeln("500mm, EUT On")
                objBuilder.EndRow()
            Next intPosition

            ' Ending the table and setting an empty replacement removes the tag text. The table
            ' remains in its place.
            objBuilder.EndTable()
            args.Replacement = ""

        Catch excep As System.Exception

            ErrorLogWrite(strCurrentFunctionName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strCurrentFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        ' ReplaceAction.Replace is returned even after an exception, so Aspose still applies
        ' whatever replacement was set.
        Return ReplaceAction.Replace

    End Function

    ''' <summary>
    ''' Evaluator for the EP table tag. It builds a two-column table with one row per EP reading,
    ''' giving the time and the voltage, then blanks the tag.
    ''' </summary>
    Private Function IncludeEPTableEvaluator(ByVal sender As Object, ByVal args As ReplaceEvaluatorArgs) As ReplaceAction

        Dim strCurrentFunctionName As String
        Dim objBuilder As DocumentBuilder
        Dim intPosition As Integer

        strCurrentFunctionName = ModuleName & "_IncludeEPTableEvaluator"

        objBuilder = New DocumentBuilder(args.MatchNode.Document)
        Try
            objBuilder.MoveTo(args.MatchNode)
            objBuilder.StartTable()
            objBuilder.Font.Size = 7
            objBuilder.RowFormat.Height = 18
            objBuilder.RowFormat.HeightRule = HeightRule.Exactly
            objBuilder.RowFormat.Alignment = RowAlignment.Left
            objBuilder.CellFormat.VerticalAlignment = CellVerticalAlignment.Center
            objBuilder.CellFormat.Orientation = TextOrientation.Horizontal
            objBuilder.CellFormat.Width = 90

            objBuilder.InsertCell()
            objBuilder.Writeln("Time (second)")
            objBuilder.InsertCell()
            objBuilder.Writeln("E (kV)")
            objBuilder.EndRow()

            ' The loop runs from 1 to EPValueCount. A count of 0 leaves only the header row.
            For intPosition = 1 To gclsCurrentMeasurement.EPValueCount
                objBuilder.InsertCell()
                ' The time column assumes 3 seconds per reading, so reading 4 is shown at "12"
                ' seconds, consistent with the report's time tag.
                objBuilder.Writeln((intPosition * 3).ToString)
                objBuilder.InsertCell()
                ' Only a value of exactly -1 prints "*". Any other value, including other
                ' negatives, prints as is.
                objBuilder.Writeln(If(gclsCurrentMeasurement.EPValue(intPosition) = -1, "*", gclsCurrentMeasurement.EPValue(intPosition).ToString))
                objBuilder.EndRow()
            Next intPosition

            objBuilder.EndTable()
            args.Replacement = ""
        Catch excep As System.Exception

            ErrorLogWrite(strCurrentFunctionName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strCurrentFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return ReplaceAction.Replace

    End Function

    ''' <summary>
    ''' Evaluator for the MF table tag. It builds an eight-column table with 19 rows after the
    ''' header. Each row shows entry intPosition of the three 19-position blocks (offsets 0, 19 and
    ''' 38) for both bands, followed by a distance label.
    ''' </summary>
    Private Function IncludeMFMTableEvaluator(ByVal sender As Object, ByVal args As ReplaceEvaluatorArgs) As ReplaceAction

        Dim strCurrentFunctionName As String
        Dim intPosition As Integer
        Dim objBuilder As DocumentBuilder


        strCurrentFunctionName = ModuleName & "_IncludeMFMTableEvaluator"

        objBuilder = New DocumentBuilder(args.MatchNode.Document)
        Try
            objBuilder.MoveTo(args.MatchNode)
            objBuilder.StartTable()
            objBuilder.Font.Size = 7
            objBuilder.RowFormat.Height = 18
            objBuilder.RowFormat.HeightRule = HeightRule.Exactly
            objBuilder.RowFormat.Alignment = RowAlignment.Left
            objBuilder.CellFormat.VerticalAlignment = CellVerticalAlignment.Center
            objBuilder.CellFormat.Orientation = TextOrientation.Horizontal
            objBuilder.CellFormat.Width = 90


            ' Header order matches the cell order below. Band 1 and band 2 alternate for each
            ' block: first block, then +19, then +38.
            objBuilder.InsertCell()
            objBuilder.Writeln("Degrees")
            objBuilder.InsertCell()
            objBuilder.Writeln("-300mm B1 (nT)")
            objBuilder.InsertCell()
            objBuilder.Writeln("-300mm B2 (nT)")
            objBuilder.InsertCell()
            objBuilder.Writeln("Center B1 (nT)")
            objBuilder.InsertCell()
            objBuilder.Writeln("Center B2 (nT)")
            objBuilder.InsertCell()
            objBuilder.Writeln("+300mm B1 (nT)")
            objBuilder.InsertCell()
            objBuilder.Writeln("+300mm B2 (nT)")
            objBuilder.InsertCell()
            objBuilder.Writeln("Distance to EUT")


            objBuilder.EndRow()
            'Rows 1 - 3 are the 300mm and 500mm EUT off/on reference rows, rows 4 - 19 are EUT on at 500mm around
            For intPosition = 1 To 19
                ' Rows 1 and 2 print only band 1 and write "---" in all three band 2 cells. From
                ' row 3 onward both bands are printed.
                If intPosition = 1 Then
                    objBuilder.InsertCell()
                    objBuilder.Writeln("0°")
                    objBuilder.InsertCell()
                    ' As in the EP table, only a value of exactly -1 prints "*".
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln("---")
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 19, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 19, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln("---")
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 38, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 38, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln("---")
                    objBuilder.InsertCell()
                    objBuilder.Writeln("300mm, EUT Off")
                    objBuilder.EndRow()
                ElseIf intPosition = 2 Then
                    objBuilder.InsertCell()
                    objBuilder.Writeln("0°")
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln("---")
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 19, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 19, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln("---")
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 38, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 38, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln("---")
                    objBuilder.InsertCell()
                    objBuilder.Writeln("300mm, EUT On")
                    objBuilder.EndRow()
                ElseIf intPosition = 3 Then
                    ' Row 3 is the 500 mm EUT-off row and is the first reference row with band 2
                    ' values, from positions 3, 22 and 41.
                    objBuilder.InsertCell()
                    objBuilder.Writeln("0°")
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition, 2) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition, 2).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 19, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 19, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 19, 2) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 19, 2).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 38, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 38, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 38, 2) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 38, 2).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln("500mm, EUT Off")
                    objBuilder.EndRow()
                ElseIf intPosition > 3 Then
                    objBuilder.InsertCell()
                    ' Rows 4 to 19 step the angle by 22.5°, computed as (intPosition − 4) × 22.5.
                    ' Row 4 prints "0°", row 9 prints "112.5°" and row 19 prints "337.5°".
                    objBuilder.Writeln("" & ((intPosition - 4) * 22.5).ToString & "°")
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition, 2) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition, 2).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 19, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 19, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 19, 2) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 19, 2).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 38, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 38, 1).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln(If(gclsCurrentMeasurement.RMSValue(intPosition + 38, 2) = -1, "*", gclsCurrentMeasurement.RMSValue(intPosition + 38, 2).ToString))
                    objBuilder.InsertCell()
                    objBuilder.Writeln("500mm, EUT On")
                    objBuilder.EndRow()
                End If
            Next intPosition


            objBuilder.EndTable()
            args.Replacement = ""
        Catch excep As System.Exception

            ErrorLogWrite(strCurrentFunctionName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strCurrentFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return ReplaceAction.Replace

    End Function


    ''' <summary>
    ''' Evaluator for the four spectrum tags. It inserts the current Tempgraph.gif at the tag and
    ''' sets an empty replacement. It must run before the next plot overwrites that file.
    ''' </summary>
    Private Function IncludeSpectrumEvaluator(ByVal sender As Object, ByVal args As ReplaceEvaluatorArgs) As ReplaceAction
        Dim objBuilder As New DocumentBuilder(args.MatchNode.Document)
        objBuilder.MoveTo(args.MatchNode)

        ' The image is sized to 0.6 times the chart's width and height. For example, a chart 800
        ' by 500 wide and high inserts at 480 by 300.
        objBuilder.InsertImage("Tempgraph.gif", gfrmSpectrumGraph.TChart1.Width * 0.6, gfrmSpectrumGraph.TChart1.Height * 0.6)
        args.Replacement = ""
        Return ReplaceAction.Replace
    End Function
	
	Private Sub tbxDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxDescription.TextChanged
		
	End Sub
End Class
