' Collects the details of a new measurement into the shared gclsCurrentMeasurement object and
' writes them with MeasurementWrite and PositionWrite. Load keeps only the chosen standard number,
' replaces the current measurement with a fresh one, resets the global position counters, builds
' the two grid columns and fills the applicant list. Add appends one position description, writes
' positions and shows it in the grid. Save copies every text box into the measurement, writes it,
' then reloads position descriptions from the grid rows and writes positions again. The flag
' mblnDataSaved ties the change handlers, Save and Close together.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Friend Class frmNewMeasMFM3000ICNIRP
	Inherits System.Windows.Forms.Form
	
	Private Const mstrModuleName As String = "frmNewMeasMFM3000ICNIRP"
	
	''' <summary>
	''' Starts True so closing an untouched form asks nothing. Every change handler below sets it
	''' False, and only a Save that finishes both writes without an exception sets it back to True.
	''' </summary>
	Private mblnDataSaved As Boolean = True
	
	Friend Sub New()
		MyBase.New()
		
		InitializeComponent()
		
	End Sub
	
	
	''' <summary>
	''' Asks for confirmation only while edits are unsaved. Answering No leaves the form open;
	''' otherwise, and always when saved, the form closes and the global reference
	''' gfrmNewMeasMFM3000ICNIRP is set to Nothing.
	''' </summary>
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		
		If mblnDataSaved = False Then
			If MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
				Exit Sub
			End If
			Me.Close()
			gfrmNewMeasMFM3000ICNIRP = Nothing
		Else
			Me.Close()
			gfrmNewMeasMFM3000ICNIRP = Nothing
		End If
	End Sub
	
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		' Passed to ErrorLogWrite and shown in the error box, so a logged failure names this
		' handler.
		Const mstrProcName As String = "frmNewMeasMFM3000ICNIRP_btnSave_Click"
		Dim intPosition As Integer
		
		Try
			
			Me.Cursor = Cursors.WaitCursor
			
			gclsCurrentMeasurement.IDNo = 0
			gclsCurrentMeasurement.MeasDate = Now ' from PC clock
			' gclsApplicant is 1-based while the combo is 0-based. Load fills the combo in
			' applicant order, so combo index 0 maps to applicant 1. With nothing selected,
			' SelectedIndex is -1 and the measurement gets no applicant (0).
			gclsCurrentMeasurement.ApplicantNo = If(cbxApplicant.SelectedIndex < 0, 0, gclsApplicant(cbxApplicant.SelectedIndex + 1)) ' this is IDNo in DB
			
			gclsCurrentMeasurement.Description = tbxDescription.Text
			' The default indexed property of the measurement takes the three object location
			' texts at indexes 1 to 3, like the named indexed properties below.
			gclsCurrentMeasurement(1) = tbxMeasObjectLocation_1.Text
			gclsCurrentMeasurement(2) = tbxMeasObjectLocation_2.Text
			gclsCurrentMeasurement(3) = tbxMeasObjectLocation_3.Text
			
			gclsCurrentMeasurement.MeasObjectComment(1) = tbxMeasObjectComment_1.Text
			gclsCurrentMeasurement.MeasObjectComment(2) = tbxMeasObjectComment_2.Text
			gclsCurrentMeasurement.MeasObjectComment(3) = tbxMeasObjectComment_3.Text
			
			gclsCurrentMeasurement.TestOperator = tbxOperator.Text
			
			gclsCurrentMeasurement.MeasPosition(1) = tbxMeasPositions_1.Text
			gclsCurrentMeasurement.MeasPosition(2) = tbxMeasPositions_2.Text
			gclsCurrentMeasurement.MeasPosition(3) = tbxMeasPositions_3.Text
			gclsCurrentMeasurement.MeasPosition(4) = tbxMeasPositions_4.Text
			
			gclsCurrentMeasurement.OpConditions(1) = tbxEquipmentInUse_1.Text
			gclsCurrentMeasurement.OpConditions(2) = tbxEquipmentInUse_2.Text
			gclsCurrentMeasurement.OpConditions(3) = tbxEquipmentInUse_3.Text
			gclsCurrentMeasurement.OpConditions(4) = tbxEquipmentInUse_4.Text
			
			gclsCurrentMeasurement.Comments(1) = tbxComment_1.Text
			gclsCurrentMeasurement.Comments(2) = tbxComment_2.Text
			gclsCurrentMeasurement.Comments(3) = tbxComment_3.Text
			
			' ''''''''''''''''''''''''''''''''''''''''''''''
			' ok save to database any additions and changes
			MeasurementWrite()
			
			' Runs after MeasurementWrite. Grid row r becomes position r + 1 and its Description
			' cell (column 1) becomes PosDescription; with 3 rows, positions 1 to 3 are set and
			' PositionsCount ends at 3. With no rows the loop does not run and PositionsCount is
			' not touched.
			For intPosition = 1 To dgridPositions.RowCount
				gclsCurrentMeasurement.PosDescription(intPosition) = CStr(dgridPositions.Rows(intPosition - 1).Cells(1).Value)
				' Every position gets the same fixed date, parsed by CDate from the year-month-day
				' literal.
				gclsCurrentMeasurement.MeasPositionDate(intPosition) = CDate("2000-01-01")
				gclsCurrentMeasurement.PositionsCount = intPosition
			Next intPosition
			
			PositionWrite()
			
			' Reached only if both writes returned; an exception jumps to Catch and the flag stays
			' False, so Close will still prompt.
			mblnDataSaved = True
			System.Windows.Forms.MessageBox.Show("Saved!", "MFM 3000 Software", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
			
		Catch excep As Exception
			' The error is logged and shown, and the form stays open with its data, so the user
			' can try Save again.
			ErrorLogWrite(mstrProcName, excep.Source & ": " & excep.GetType().ToString & "/" & excep.Message)
			MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType().ToString & "/" & excep.Message & "/" & mstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			' Finally restores the normal cursor on both the success and the error path.
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	
	''' <summary>
	''' Replaces gclsCurrentMeasurement with a new object, so the standard number chosen before
	''' opening must be read out first; without that the new measurement would lose it.
	''' </summary>
	Private Sub frmNewMeasMFM3000ICNIRP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Const mstrProcName As String = "frmNewMeasMFM3000ICNIRP_Load"
		Dim intMeasStandardNo As Integer
		Dim i As Integer
		
		' remember standard
		intMeasStandardNo = gclsCurrentMeasurement.MeasStandardNo
		
		Try
			
			Me.Cursor = Cursors.WaitCursor
			
			' The title is built before the replacement at the next steps, from the old object,
			' which holds the same standard number that is copied over.
			Me.Text = "Registration of measurement according to " & gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo)
			' Both counters go back to 0 so positions from an earlier measurement are not numbered
			' on from here; btnAdd counts up from gintPositionsCount.
			gintCurrentMeasPositionNo = 0
			gintPositionsCount = 0
			
			gclsCurrentMeasurement = New clsMeasurement()
			gclsCurrentMeasurement.MeasStandardNo = intMeasStandardNo
			
			ConfigureDataGrids()
			
			cbxApplicant.Items.Clear()
			' Applicants are added in order 1 to ItemCount, each shown as its value, company and
			' department; Save relies on this order when it maps SelectedIndex + 1 back to an
			' applicant. With ItemCount 0 the list stays empty and Save stores applicant 0.
			For i = 1 To gclsApplicant.ItemCount
				cbxApplicant.Items.Add(gclsApplicant(i).ToString() & " " & gclsApplicant.CompanyName(i) & " " & gclsApplicant.Department(i))
			Next i
			
		Catch excep As Exception
			ErrorLogWrite(mstrProcName, excep.Source & ": " & excep.GetType().ToString & "/" & excep.Message)
			MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType().ToString & "/" & excep.Message & "/" & mstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Called once, from Load. Column 0 holds the position number and column 1 the description;
	''' UpdateDataGrid and the Save loop address cells by these indexes, so the column order must
	''' not change.
	''' </summary>
	Private Sub ConfigureDataGrids()
		Const mstrProcName As String = "frmNewMeasMFM3000ICNIRP_ConfigureDataGrids"
		
		Try
			dgridPositions.Refresh()
			' The grid cannot be edited by the user; rows are added only by btnAdd.
			dgridPositions.ReadOnly = True
			dgridPositions.Columns.Add("PosNo", "No")
			dgridPositions.Columns("PosNo").Width = 45
			dgridPositions.Columns("PosNo").SortMode = DataGridViewColumnSortMode.NotSortable
			dgridPositions.Columns.Add("Description", "Position Description")
			dgridPositions.Columns("Description").Width = 455
			dgridPositions.Columns("Description").SortMode = DataGridViewColumnSortMode.NotSortable
		Catch excep As Exception
			ErrorLogWrite(mstrProcName, excep.Source & ": " & excep.GetType().ToString & "/" & excep.Message)
			MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType().ToString & "/" & excep.Message & "/" & mstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	
	''' <summary>
	''' Rewrites the number and description of the first gintPositionsCount rows from
	''' PosDescription; with a count of 2, rows 0 and 1 get "1" and "2". The grid must already hold
	''' that many rows, otherwise Rows(i) throws and the error is logged and shown.
	''' </summary>
	Friend Sub UpdateDataGrid()
		Const mstrProcName As String = "frmNewMeasMFM3000ICNIRP_UpdateDataGrids"
		Dim i As Integer
		
		Try
			
			' ''''''''''''''''''''''''''''''''''''''''''''''''''
			' update position grid
			'--------------------------------------------------
			
			For i = 0 To gintPositionsCount - 1
				dgridPositions.Rows(i).Cells(0).Value = (i + 1).ToString()
				dgridPositions.Rows(i).Cells(1).Value = gclsCurrentMeasurement.PosDescription(i + 1)
			Next i
			dgridPositions.Refresh()
			
		Catch excep As Exception
			ErrorLogWrite(mstrProcName, excep.Source & ": " & excep.GetType().ToString & "/" & excep.Message)
			MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType().ToString & "/" & excep.Message & "/" & mstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	
	''' <summary>
	''' The new position takes the next number; with 2 positions already added it becomes position
	''' 3. gintPositionsCount is raised before PositionWrite is called and before the grid row is
	''' added. If PositionWrite throws, the count stays raised with no matching grid row.
	''' </summary>
	Private Sub btnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdd.Click
		Const mstrProcName As String = "frmNewMeasMFM3000ICNIRP_btnAdd_Click"
		Dim intPosition As Integer
		
		Try
			
			intPosition = gintPositionsCount + 1
			gclsCurrentMeasurement.PosDescription(intPosition) = tbxPosDescription.Text
			
			gintPositionsCount = intPosition
			PositionWrite()
			' The new row is added first so that UpdateDataGrid finds gintPositionsCount rows when
			' it renumbers them all from PosDescription.
			dgridPositions.Rows.Add(New String() {intPosition.ToString(), gclsCurrentMeasurement.PosDescription(intPosition)})
			UpdateDataGrid()
			
		Catch excep As Exception
			ErrorLogWrite(mstrProcName, excep.Source & ": " & excep.GetType().ToString & "/" & excep.Message)
			MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType().ToString & "/" & excep.Message & "/" & mstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	'UPGRADE_WARNING: Event cbxApplicant.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub cbxApplicant_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbxApplicant.SelectedIndexChanged
		' Marks the form unsaved as soon as the selected applicant changes.
		mblnDataSaved = False
	End Sub

	''' <summary>
	''' Each TextChanged handler from here to the end does the same thing: any edit in a text box
	''' marks the form unsaved, so Close prompts until Save succeeds.
	''' </summary>
	Private Sub tbxComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_1.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_2.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_3.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxDescription.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxEquipmentInUse_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxEquipmentInUse_1.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxEquipmentInUse_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxEquipmentInUse_2.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxEquipmentInUse_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxEquipmentInUse_3.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxEquipmentInUse_4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxEquipmentInUse_4.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasObjectComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_1.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasObjectComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_2.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasObjectComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_3.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasObjectLocation_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectLocation_1.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasObjectLocation_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectLocation_2.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasObjectLocation_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectLocation_3.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasPositions_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasPositions_1.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasPositions_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasPositions_2.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasPositions_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasPositions_3.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxMeasPositions_4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasPositions_4.TextChanged
		mblnDataSaved = False
	End Sub
	Private Sub tbxOperator_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOperator.TextChanged
		mblnDataSaved = False
	End Sub
	''' <summary>
	''' Typing a position description also marks the form unsaved. btnAdd writes the positions but
	''' does not set the flag back to True; only Save does.
	''' </summary>
	Private Sub tbxPosDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxPosDescription.TextChanged
		mblnDataSaved = False
	End Sub
End Class
