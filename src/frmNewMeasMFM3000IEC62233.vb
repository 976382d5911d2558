' Provides a form that registers a new measurement for the IEC 62233 standard: it collects
' test-object, environment, operating-condition and comment fields, plus a list of measuring
' positions, and saves them. Load replaces the shared gclsCurrentMeasurement with a fresh object
' that keeps only the standard number, builds the position grid and fills the applicant list. Add
' appends a position to the shared measurement and the grid. Save copies every field and grid row
' into gclsCurrentMeasurement, then calls MeasurementWrite followed by PositionWrite. The
' mblnNotSaved flag is shared by the change handlers, Save and Close, so that Close asks for
' confirmation only when there are unsaved edits.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
''' <summary>
''' Apart from the controls and mblnNotSaved, all state is kept in shared globals
''' (gclsCurrentMeasurement, gintPositionsCount, gclsApplicant), so other code reading them sees
''' whatever this form last set.
''' </summary>
Friend Class frmNewMeasMFM3000IEC62233
	Inherits System.Windows.Forms.Form
	
	'###############################################################
	'Name:      frmNewMeasMFM3000IEC62233
	'Function:  New measurement for MFM3000 / IEC 62233
	'###############################################################
	
	Private Const THIS_FORM As String = "frmNewMeasMFM3000IEC62233"
	
	''' <summary>
	''' True means there is nothing unsaved. Every change handler at the end of the class sets it
	''' False, and only a Save that completes without an exception sets it back to True.
	''' </summary>
	Private mblnNotSaved As Boolean = True

	Friend Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	'**************************************************************************************
	'close form: btnClose_Click()
	'**************************************************************************************
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		' A False flag means edits are pending, so only then does Close ask. Answering No keeps
		' the form open with its data; a freshly loaded, untouched form closes without a prompt.
		If mblnNotSaved = False Then
			If MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
		End If
		' The form is closed before the shared reference to it is cleared, so code holding that
		' global sees Nothing only after the form is gone.
		Me.Close()
		gfrmNewMeasMFM3000IEC62233 = Nothing
	End Sub
	
	'**************************************************************************************
	'Measurement data save
	'**************************************************************************************
	
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		Dim intCount As Integer
		Const PROC_NAME As String = "frmNewMeasMFM3000IEC62233_btnSave_Click"
		
		Try
			Me.Cursor = Cursors.WaitCursor
			
			'measurement set up
			gclsCurrentMeasurement.IDNo = 0
			' The ID and the date are both set at save time, so saving the same form a second time
			' stamps the measurement with the later time.
			gclsCurrentMeasurement.MeasDate = Now
			' Applicants fill the combo in order from 1, so combo index i maps to applicant i
			' + 1. With no selection, SelectedIndex is -1 and the measurement gets no applicant (0).
			gclsCurrentMeasurement.ApplicantNo = If(cbxApplicant.SelectedIndex < 0, 0, gclsApplicant(cbxApplicant.SelectedIndex + 1))
			' Each field is copied straight from its text box without checks, so empty boxes are
			' stored as empty text. The numbered slots are 1-based, so boxes _1 to _3 go into
			' slots 1 to 3.
			gclsCurrentMeasurement.Description = tbxDescription.Text
			gclsCurrentMeasurement.MeasObjectBrand = tbxMeasObjectBrand.Text
			gclsCurrentMeasurement.MeasObjectType = tbxMeasObjectType.Text
			gclsCurrentMeasurement.MeasObjectModel = tbxMeasObjectModel.Text
			gclsCurrentMeasurement.MeasObjectSerialNo = tbxMeasObjectSerialNo.Text
			gclsCurrentMeasurement.MeasObjectElData = tbxMeasObjectElData.Text
			gclsCurrentMeasurement.MeasObjectComment(1) = tbxMeasObjectComment.Text
			gclsCurrentMeasurement.TestOperator = tbxOperator.Text
			gclsCurrentMeasurement.AmbientTemperature = tbxAmbTemperature.Text
			gclsCurrentMeasurement.AmbientHumidity = tbxAmbHumidity.Text
			gclsCurrentMeasurement.MeasPosition(1) = tbxMeasPositions.Text
			gclsCurrentMeasurement.MeasDistance = tbxMeasDistance.Text
			gclsCurrentMeasurement.CouplingFactor = tbxCouplingFactor.Text
			gclsCurrentMeasurement.OpConditions(1) = tbxOpConditions_1.Text
			gclsCurrentMeasurement.OpConditions(2) = tbxOpConditions_2.Text
			gclsCurrentMeasurement.OpConditions(3) = tbxOpConditions_3.Text
			gclsCurrentMeasurement.Comments(1) = tbxComment_1.Text
			gclsCurrentMeasurement.Comments(2) = tbxComment_2.Text
			gclsCurrentMeasurement.Comments(3) = tbxComment_3.Text


               'Measurement data save
               BelreRio.MFMAccess.MeasurementWrite()
			
			'position records
			For intCount = 1 To dgridPositions.RowCount
				' The grid rows are 0-based but the position slots are 1-based, so row intCount -
				' 1 feeds slot intCount, and only the description column (cell 1) is read. With
				' three rows, slots 1 to 3 are filled and PositionsCount ends at 3. With no rows
				' the loop is skipped and PositionsCount is left as it was.
				gclsCurrentMeasurement.PosDescription(intCount) = CStr(dgridPositions.Rows.Item(intCount - 1).Cells(1).Value)
				' Every position gets the same fixed date here, not the measurement time.
				gclsCurrentMeasurement.MeasPositionDate(intCount) = CDate("2000-01-01")
				gclsCurrentMeasurement.PositionsCount = intCount
			Next intCount
			
               'Position data save
               BelreRio.MFMAccess.PositionWrite()
			
			' This line is reached only when both writes returned without an exception, so a
			' failed save leaves the flag unchanged and Close still asks before closing.
			mblnNotSaved = True
			
			MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)
		Catch excErr As Exception
			' Errors are logged and shown, but the procedure carries on to Finally, so the cursor
			' is always restored.
			ErrorLogWrite(PROC_NAME, excErr.Source & ": " & excErr.GetType.ToString & "/" & excErr.Message)
			MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & excErr.GetType.ToString & "/" & excErr.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			Me.Cursor = Cursors.Default
		End Try
		
	End Sub
	
	'**************************************************************************************
	'Load the form
	'**************************************************************************************
	
	Private Sub frmNewMeasMFM3000IEC62233_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
           Dim intCount As Integer = 0
           Dim intMeasStandardNo As Integer
           Const PROC_NAME As String = "frmNewMeasMFM3000IEC62233_Load"

           ' The standard number must be read before gclsCurrentMeasurement is replaced below,
           ' because the new object would otherwise lose it. It is copied back after the
           ' replacement.
           intMeasStandardNo = gclsCurrentMeasurement.MeasStandardNo
           Try
               Me.Cursor = Cursors.WaitCursor
               ' The caption is looked up by standard number in the global standard-name table, so
               ' it reflects the standard chosen before this form opened.
               Me.Text = "Registration of measurement according to " & PelsalixGlobal.gstrMeasStandard(PelsalixGlobal.gclsCurrentMeasurement.MeasStandardNo)

               ' The position counters are reset because this form always starts a new measurement
               ' with an empty position list.
               gintCurrentMeasPositionNo = 0
               gintPositionsCount = 0

               'set up grids
               gclsCurrentMeasurement = New clsMeasurement()
               gclsCurrentMeasurement.MeasStandardNo = intMeasStandardNo

               ' The grid columns are added here, so the form relies on Load running once per
               ' instance; a second run would add the same columns again.
               ConfigureDataGrids()

               'applicant
               cbxApplicant.Items.Clear()
               ' Applicants are added in order from 1 to ItemCount, and Save depends on this order
               ' when it maps a combo index back to an applicant. If ItemCount is 0, the list
               ' stays empty and Save records applicant 0.
               For intCount = 1 To gclsApplicant.ItemCount
                   cbxApplicant.Items.Add(gclsApplicant(intCount).ToString & " " & gclsApplicant.CompanyName(intCount) & " " & gclsApplicant.Department(intCount))
               Next intCount

           Catch excErr As Exception
               ErrorLogWrite(PROC_NAME, excErr.Source & ": " & excErr.GetType.ToString & "/" & excErr.Message)
               MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & excErr.GetType.ToString & "/" & excErr.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
           Finally
               Me.Cursor = Cursors.Default
           End Try
       End Sub
	
	'**************************************************************************************
	'Data grid construction
	'**************************************************************************************
	
	Private Sub ConfigureDataGrids()
		Const PROC_NAME As String = "frmNewMeasMFM3000IEC62233_ConfigureDataGrids"
		
		Try
			dgridPositions.Refresh()
			' The grid is read-only, so positions enter it only through the Add button, never by
			' typing in cells.
			dgridPositions.ReadOnly = True
			
			'positions
			dgridPositions.Columns.Add("PosNo", "No")
			' Column 0 holds the 1-based position number and column 1 holds the description;
			' UpdateDataGrid and Save read and write cells by these indexes.
			dgridPositions.Columns("PosNo").Width = 45
			dgridPositions.Columns("PosNo").SortMode = DataGridViewColumnSortMode.NotSortable
			
			dgridPositions.Columns.Add("Description", "Position Description")
			dgridPositions.Columns("Description").Width = 455
			dgridPositions.Columns("Description").SortMode = DataGridViewColumnSortMode.NotSortable
			
		Catch excErr As Exception
			ErrorLogWrite(PROC_NAME, excErr.Source & ": " & excErr.GetType.ToString & "/" & excErr.Message)
			MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & excErr.GetType.ToString & "/" & excErr.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	
	'**************************************************************************************
	'Update data grids of positions
	'**************************************************************************************
	
	Friend Sub UpdateDataGrid()
		Const PROC_NAME As String = "frmNewMeasMFM3000IEC62233_UpdateDataGrids"
		Dim intCount As Integer
		Try
			' This rewrites rows 0 to gintPositionsCount - 1 from the 1-based description slots,
			' so the grid must already have at least that many rows. A missing row throws here,
			' and the error ends up in the handler below.
			For intCount = 0 To gintPositionsCount - 1
				dgridPositions.Rows(intCount).Cells(0).Value = (intCount + 1).ToString
				dgridPositions.Rows(intCount).Cells(1).Value = gclsCurrentMeasurement.PosDescription(intCount + 1)
			Next intCount
			
			dgridPositions.Refresh()
		Catch excErr As Exception
			ErrorLogWrite(PROC_NAME, excErr.Source & ": " & excErr.GetType.ToString & "/" & excErr.Message)
			MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & excErr.GetType.ToString & "/" & excErr.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	
	'**************************************************************************************
	'measuring positions
	'**************************************************************************************
	
	Private Sub btnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdd.Click
		Const PROC_NAME As String = "frmNewMeasMFM3000IEC62233_btnAdd_Click"
		Dim intCount As Integer
		Try
			
			' The new position takes the next 1-based slot. For example, with 2 positions already
			' present, the text is stored in slot 3 and the count becomes 3.
			intCount = gintPositionsCount + 1
			
			gclsCurrentMeasurement.PosDescription(intCount) = tbxPosDescription.Text
			gintPositionsCount = intCount
               ' This write happens before the grid row is added. If it throws, the description
               ' and the count have already been updated but no row is shown.
               BelreRio.MFMAccess.PositionWrite()
			
			' The row is added with the same number and text already stored. UpdateDataGrid then
			' rewrites every row from the shared slots, keeping the numbering 1..n. An empty
			' description box still adds an empty position.
			dgridPositions.Rows.Add(New String() {intCount.ToString, gclsCurrentMeasurement.PosDescription(intCount)})
			UpdateDataGrid()
		Catch excErr As Exception
			ErrorLogWrite(PROC_NAME, excErr.Source & ": " & excErr.GetType.ToString & "/" & excErr.Message)
			MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & excErr.GetType.ToString & "/" & excErr.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	
	''' <summary>
	''' Selecting an applicant and every text change below mark pending edits in the same way. This
	''' includes the position description box, even though adding a position does not itself change
	''' the flag.
	''' </summary>
	Private Sub cbxApplicant_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbxApplicant.SelectedIndexChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxAmbHumidity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxAmbHumidity.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxAmbTemperature_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxAmbTemperature.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_1.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_2.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_3.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxCouplingFactor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxCouplingFactor.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxDescription.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxMeasDistance_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasDistance.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxMeasObjectBrand_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectBrand.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxMeasObjectComment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxMeasObjectElData_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectElData.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxMeasObjectModel_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectModel.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxMeasObjectSerialNo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectSerialNo.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxMeasObjectType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectType.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxMeasPositions_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasPositions.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxOpConditions_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_1.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxOpConditions_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_2.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxOpConditions_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_3.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxOperator_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOperator.TextChanged
		mblnNotSaved = False
	End Sub
	
	Private Sub tbxPosDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxPosDescription.TextChanged
		mblnNotSaved = False
	End Sub
End Class
