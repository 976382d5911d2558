Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.OleDb

Partial Friend Class frmMeasTCOTestSearch
	Inherits System.Windows.Forms.Form
	
	'********************************************************************************************
	'Description: Remark; Form to make it possible to search for the measurement of interest
	'
	'Parameters : -
	'
	'Changes    : -
	'********************************************************************************************
	
	Private Const mstrModuleName As String = "frmMeasTCOTestSearch"
	
	Dim mintStandard As Integer ' measurement standard; 0 = All, i = 3xxx+i
	Dim mintApplicant As Integer    ' applicant, 0 = all
	Dim mstrOperator As String ' Operator (initials)
	Dim mstrBrand As String ' Measurement object brand
	Dim mclsFromDate As Date
	Dim mclsToDate As Date
	
	''' <summary>
	''' Slots 1 to 8500 hold hits in query order and slot 0 is never used. The five arrays share one
	''' index per hit.
	''' </summary>
	Dim mlngMeasNo(8500) As Long
	Dim mstrDescription(8500) As String
	Dim mstrBrandName(8500) As String
	Dim mstrObjectType(8500) As String
	Dim mstrObjectModel(8500) As String
	
	'********************************************************************************************
	'Description: Remark; Search measurement about the before given parameters
	'
	'Parameters : -
	'
	'Changes    : -
	'********************************************************************************************
	Private Sub MeasurementRead()
		
		Dim cmdTemp As OleDbCommand
		Dim connTemp As OleDbConnection
		Dim drinTemp As OleDbDataReader
		Dim strTemp As String
		Dim intCounter As Integer
		Const cstrFunctionName As String = "frmMeasTCOTestSearch_MeasurementRead"
		
		'UPGRADE_NOTE: Object connTemp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		connTemp = New OleDbConnection
		'UPGRADE_NOTE: Object cmdTemp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		cmdTemp = New OleDbCommand
		
		Try
			
			' Before we get here there is an choice of an new or an earlier entry measure token
			' If we search for new enter measure token we can not search for an that we have
			' choose here.
			' It can be so that we search for standard
			mintStandard = cbxStandard.SelectedIndex
			' SelectedIndex 0 is the "All" entry and -1 means nothing is selected. Both give an
			' empty value, which adds no filter below.
			If (cbxOperator.SelectedIndex <= 0) Then
				mstrOperator = vbNullString
			Else
				mstrOperator = Trim(cbxOperator.Text)
			End If
			
			If (cbxApplicant.SelectedIndex <= 0) Then
				mintApplicant = 0
			Else
				' Position i in the applicant list maps to gclsApplicant(i), since Load adds "All
				' applicants" first and then entries 1 to ItemCount in order.
				mintApplicant = gclsApplicant(cbxApplicant.SelectedIndex)
			End If
			
			' The Text of a Short-format picker holds only the date, so both bounds are midnight
			' values. If MeasDate holds a time, a record at 14:00 on the To day is left out. The
			' default To date of tomorrow set in Load brings today's records in.
			mclsFromDate = CDate(FromDateTimePicker.Text)
			mclsToDate = CDate(ToDateTimePicker.Text)
			
			If (cbxMeasObjectBrand.SelectedIndex <= 0) Then
				mstrBrand = vbNullString
			Else
				mstrBrand = Trim(cbxMeasObjectBrand.Text)
			End If
			
			' SELECT * is relied on, because the loop below reads MeasNo, Description,
			' MeasObjectBrand, MeasObjectType and MeasObjectModel by name.
			strTemp = "SELECT * FROM tblMeasurement"
			' The fixed first term lets every optional filter start with " AND". The bracket
			' opened here is closed before ORDER BY.
			strTemp = strTemp & " WHERE (([MeasNo] > 0)"
			' The combo position is used as the standard number. Position 0 is "All Standards" and
			' position i holds gstrTCOStandard(i), so the order the list is filled in Load must
			' match MeasStandardNo.
			If (mintStandard <> 0) Then strTemp = strTemp & " AND ([MeasStandardNo] = " & CStr(mintStandard) & ")"
			If (mintApplicant <> 0) Then strTemp = strTemp & " AND ([ApplicantNo] = " & CStr(mintApplicant) & ")"
			
			' OleDb binds "?" markers by position, not by name, so parameters must be added in the
			' same order as their markers appear in the SQL: operator, brand, from date, to date.
			' The names given to them are only labels.
			If (mstrOperator <> vbNullString) Then
				strTemp = strTemp & " AND ([TestOperator] = ?)"
				cmdTemp.Parameters.AddWithValue("@TestOperator", mstrOperator)
			End If
			
			If (mstrBrand <> vbNullString) Then
				strTemp = strTemp & " AND ([MeasObjectBrand] = ?)"
				cmdTemp.Parameters.AddWithValue("@MeasObjectBrand", mstrBrand)
			End If
			
			strTemp = strTemp & " AND ([MeasDate] >= ?)"
			cmdTemp.Parameters.Add("@FromDate", OleDbType.Date).Value = mclsFromDate
			strTemp = strTemp & " AND ([MeasDate] <= ?)"
			cmdTemp.Parameters.Add("@ToDate", OleDbType.Date).Value = mclsToDate
			
			strTemp = strTemp & ") ORDER BY [MeasNo];"
			
			cmdTemp.Connection = connTemp
			cmdTemp.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
			cmdTemp.Connection.Open()
			cmdTemp.CommandText = strTemp
			
			' CloseConnection ties the connection to the reader, so closing the reader below also
			' closes the connection.
			drinTemp = cmdTemp.ExecuteReader(CommandBehavior.CloseConnection)
			
			' Every slot is reset before reading because UpdateDataGrid scans all 8500 slots and
			' shows any with a number above zero. Without this, hits from an earlier, longer
			' search would stay in the grid.
			For intCounter = 1 To UBound(mlngMeasNo)
				mlngMeasNo(intCounter) = 0
				mstrDescription(intCounter) = vbNullString
				mstrBrandName(intCounter) = vbNullString
				mstrObjectType(intCounter) = vbNullString
				mstrObjectModel(intCounter) = vbNullString
			Next 
			
			intCounter = 0
			Do While drinTemp.Read
				intCounter = intCounter + 1
				' A null field leaves the cleared slot value, so a row with a null MeasNo stays 0
				' and never reaches the grid.
				If Not IsDBNull(drinTemp.Item("MeasNo")) Then mlngMeasNo(intCounter) = drinTemp.Item("MeasNo")
				If Not IsDBNull(drinTemp.Item("Description")) Then mstrDescription(intCounter) = drinTemp.Item("Description")
				If Not IsDBNull(drinTemp.Item("MeasObjectBrand")) Then mstrBrandName(intCounter) = drinTemp.Item("MeasObjectBrand")
				If Not IsDBNull(drinTemp.Item("MeasObjectType")) Then mstrObjectType(intCounter) = drinTemp.Item("MeasObjectType")
				If Not IsDBNull(drinTemp.Item("MeasObjectModel")) Then mstrObjectModel(intCounter) = drinTemp.Item("MeasObjectModel")
			Loop 
			
			drinTemp.Close()
			
		Catch excError As Exception
			
			With excError
				ErrorLogWrite(cstrFunctionName, .Source & ": " & .GetType.ToString & "/" & .Message)
				MessageBox.Show(gstrLge_UnexpectedError & ":" & .GetType.ToString & "/" & .Message & "/" & cstrFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End With
			
		Finally
			connTemp.Close()
		End Try
		
		' This runs after the Try block, so the cursor is reset after an error too.
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	'********************************************************************************************
	'Description: Remark; Configure the data grid for the search measure token
	'
	'Parameters : -
	'
	'Changes    : -
	'********************************************************************************************
	Private Sub ConfigureDataGrid()
		
		Const cstrFunctionName As String = "frmMeasTCOTestSearch_ConfigureDataGrid"
		
		Try
			
			' Columns are added, not replaced, so this must run only once per form. Load calls it
			' after filling the filter lists.
			With Me.dgridMeasurement
				
				.Refresh()
				
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Configure the grid
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				.ReadOnly = True
				
				' Measurement number
				.Columns.Add("MeasNo", "No")
				.Columns("MeasNo").Width = 40
				' Measurement description
				.Columns.Add("Description", "Description")
				.Columns("Description").Width = 320
				' Measurement object
				.Columns.Add("Object", "Object")
				.Columns("Object").Width = 310
				
			End With
			
		Catch excError As Exception
			
			With excError
				ErrorLogWrite(cstrFunctionName, .Source & ": " & .GetType.ToString & "/" & .Message)
				MessageBox.Show(gstrLge_UnexpectedError & ":" & .GetType.ToString & "/" & .Message & "/" & cstrFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End With
			
		End Try
		
	End Sub
	
	'********************************************************************************************
	'Description: Remark; Update the data grid for the search measure token
	'
	'Parameters : -
	'
	'Changes    : -
	'********************************************************************************************
	Private Sub UpdateDataGrid()
		
		Dim intCounter As Integer
		Dim intLenght As Integer
		Dim strTemp As String
		Const cstrFunctionName As String = "frmMeasTCOTestSearch_UpdateDataGrid"
		
		Try
			
			With Me.dgridMeasurement
				
				' Old rows are removed first, while the columns added by ConfigureDataGrid stay.
				.Rows.Clear()
				.Refresh()
				
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Add a line to the spreadsheet for each found measurement
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				For intCounter = 1 To 8500
					' Only slots with a number above zero become rows, and cleared slots hold 0.
					If (mlngMeasNo(intCounter) > 0) Then
						' Act measurement number
						strTemp = Space(5)
						intLenght = Len(mlngMeasNo(intCounter).ToString)
						' Right-aligns the number in a five-character text so the text sort of
						' column 0 follows numeric order. The number is padded to four characters
						' and a space is added, so 42 gives "  42 " and 1234 gives "1234 ".
						strTemp = mlngMeasNo(intCounter).ToString.PadLeft(4) & " "
						' Brand, type and model are joined with single spaces, so an empty part
						' leaves a double space.
						.Rows.Add((strTemp), (mstrDescription(intCounter)), "" & mstrBrandName(intCounter) & " " & mstrObjectType(intCounter) & " " & mstrObjectModel(intCounter))
					End If
				Next 
				
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Sort the spreadheet with measurement number
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				.Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
				.Refresh()
				
			End With
			
		Catch excError As Exception
			
			With excError
				ErrorLogWrite(cstrFunctionName, .Source & ": " & .GetType.ToString & "/" & .Message)
				MessageBox.Show(gstrLge_UnexpectedError & ":" & .GetType.ToString & "/" & .Message & "/" & cstrFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End With
			
		End Try
		
	End Sub
	
	'********************************************************************************************
	'Description: Remark; Form load event
	'
	'Parameters : Called by system
	'
	'Changes    : -
	'********************************************************************************************
	Private Sub frmMeasTCOTestSearch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim intCounter As Integer
		Const cstrFunctionName As String = "frmMeasTCOTestSearch_frmMeasurementSearch_Load"
		
		Try
			
			Me.WindowState = Windows.Forms.FormWindowState.Maximized
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			
			MeasurementAllRead()
			
			''''''''''''''''''''''''''''''''''''''
			' Standard
			cbxStandard.Items.Clear()
			cbxStandard.Items.Add("All Standards")
			' Index 0 of gstrTCOStandard is skipped, so list position i shows gstrTCOStandard(i).
			For intCounter = 1 To UBound(gstrTCOStandard)
				'UPGRADE_WARNING: Couldn't resolve default property of object gstrTCOStandard(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				cbxStandard.Items.Add(gstrTCOStandard(intCounter))
			Next 
			' Selecting index 0 on each list makes the first search apply only the date range.
			cbxStandard.SelectedIndex = 0
			
			''''''''''''''''''''''''''''''''''''''''''
			' Operator
			cbxOperator.Items.Clear()
			cbxOperator.Items.Add("All operators")
			
			' Operators are taken from slots 1 to 8500, trimmed, with blanks skipped, and each is
			' added once in order of first appearance. Contains compares case-sensitively, so "AB"
			' and "ab" both appear.
			For intCounter = 1 To 8500
				' Find the different operators and add one i-time
				'UPGRADE_WARNING: Couldn't resolve default property of object gclsShortMeasurement.TestOperator(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				If (Len(Trim(gclsShortMeasurement.TestOperator(intCounter))) > 0) Then
					'UPGRADE_WARNING: Couldn't resolve default property of object gclsShortMeasurement.TestOperator(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					If (cbxOperator.Items.Contains(Trim(gclsShortMeasurement.TestOperator(intCounter))) = False) Then
						'UPGRADE_WARNING: Couldn't resolve default property of object gclsShortMeasurement.TestOperator(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						cbxOperator.Items.Add(Trim(gclsShortMeasurement.TestOperator(intCounter)))
					End If
				End If
			Next 
			cbxOperator.SelectedIndex = 0
			
			''''''''''''''''''''''''''''''''''''''''''''''
			' Applicant
			cbxApplicant.Items.Clear()
			cbxApplicant.Items.Add("All applicants")
			
			For intCounter = 1 To gclsApplicant.ItemCount
				cbxApplicant.Items.Add(gclsApplicant(intCounter).ToString & " " & gclsApplicant.CompanyName(intCounter) & " " & gclsApplicant.Department(intCounter))
			Next 
			cbxApplicant.SelectedIndex = 0
			
			' The default range runs from one month back to one day ahead of now.
			FromDateTimePicker.Text = CDate(DateAdd(DateInterval.Month, -1, Now)).ToString
			ToDateTimePicker.Text = CDate(DateAdd(DateInterval.Day, 1, Now)).ToString
			
			
			''''''''''''''''''''''''''''''''''''''''''
			' Measurement object brand
			cbxMeasObjectBrand.Items.Clear()
			cbxMeasObjectBrand.Items.Add("All brands")
			
			' Brands are gathered the same way as operators.
			For intCounter = 1 To 8500
				' Find the different brands and add one i-time
				'UPGRADE_WARNING: Couldn't resolve default property of object gclsShortMeasurement.MeasObjectBrand(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				If (Len(Trim(gclsShortMeasurement.MeasObjectBrand(intCounter))) > 0) Then
					'UPGRADE_WARNING: Couldn't resolve default property of object gclsShortMeasurement.MeasObjectBrand(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					If (cbxMeasObjectBrand.Items.Contains(Trim(gclsShortMeasurement.MeasObjectBrand(intCounter))) = False) Then
						'UPGRADE_WARNING: Couldn't resolve default property of object gclsShortMeasurement.MeasObjectBrand(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						cbxMeasObjectBrand.Items.Add(Trim(gclsShortMeasurement.MeasObjectBrand(intCounter)))
					End If
				End If
			Next 
			cbxMeasObjectBrand.SelectedIndex = 0
			
			' Configure the data grid
			ConfigureDataGrid()
			
		Catch excError As Exception
			
			With excError
				ErrorLogWrite(cstrFunctionName, .Source & ": " & .GetType.ToString & "/" & .Message)
				MessageBox.Show(gstrLge_UnexpectedError & ":" & .GetType.ToString & "/" & .Message & "/" & cstrFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End With
			
		End Try
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub

	''' <summary>
	''' The grid is built from the arrays filled by MeasurementRead, so the two calls must stay in
	''' this order. MeasurementRead catches its own errors, so the grid is rebuilt even after a
	''' failed read.
	''' </summary>
	Private Sub btnSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSearch.Click
		
		Me.Cursor = Cursors.WaitCursor
		
		' Search the measurement prase as spedified
		Call MeasurementRead()
		
		' Update data grid
		Call UpdateDataGrid()
		
		Me.Cursor = Cursors.Default
		
	End Sub
	
	Private Sub frmMeasTCOTestSearch_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		
		' Keeps the grid's bottom 50 pixels above the form's outer bottom edge. A form 700 high
		' with the grid at top 146 gives a grid 504 high.
		dgridMeasurement.Height = Me.Height - dgridMeasurement.Top - 50
		
	End Sub
	
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		
		' The global is cleared after closing so it no longer refers to this form.
		Me.Close()
		'UPGRADE_NOTE: Object gfrmMeasTCOTestSearch may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		gfrmMeasTCOTestSearch = Nothing
		
	End Sub
	
	Private Sub dgridMeasurement_CellClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridMeasurement.CellClick
		
		Const cstrFunctionName As String = "frmMeasTCOTestSearch_Measurement_CellClick"
		
		Try
			
			With eventArgs
				
				' Header clicks arrive with RowIndex -1 and must not open a test. Sorting on
				' header clicks is handled separately.
				If eventArgs.RowIndex < 0 Then Exit Sub
				
				' Save the chosen measurement identity number
				gclsCurrentMeasurement.IDNo = dgridMeasurement.Rows(.RowIndex).Cells(0).Value
				
				' There need be onli one TCO test form
				If Not gfrmMeasurementTCOTest Is Nothing Then
					' Measurement TCO test form is open; Ask user if this is right?
					If (MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No) Then
						' No
						Exit Sub
					Else
						'UPGRADE_NOTE: Object gfrmMeasurementTCOTest may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
						gfrmMeasurementTCOTest.Close()
						'UPGRADE_NOTE: Object gfrmMeasurementTCOTest may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
						gfrmMeasurementTCOTest = Nothing
					End If
				End If
				' Open the measurement form
				'UPGRADE_WARNING: Couldn't resolve default property of object frmMeasurementTCOTest(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				gfrmMeasurementTCOTest = New frmMeasurementTCOTest
				'UPGRADE_WARNING: Couldn't resolve default property of object gfrmMeasurementTCOTest.MdiParent. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				gfrmMeasurementTCOTest.MdiParent = Me.MdiParent
				'UPGRADE_WARNING: Couldn't resolve default property of object gfrmMeasurementTCOTest.Show(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				gfrmMeasurementTCOTest.Show()
				'UPGRADE_WARNING: Couldn't resolve default property of object gfrmMeasurementTCOTest.Activate(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				gfrmMeasurementTCOTest.Activate()
				' Close this form
				Me.Close()
				
			End With
			
		Catch excError As Exception
			
			With excError
				ErrorLogWrite(cstrFunctionName, .Source & ": " & .GetType.ToString & "/" & .Message)
				MessageBox.Show(gstrLge_UnexpectedError & ":" & .GetType.ToString & "/" & .Message & "/" & cstrFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End With
			
		End Try
		
	End Sub
	
	''' <summary>
	''' Any header click sorts by column 0 ascending, so the list stays in number order whichever
	''' header was clicked.
	''' </summary>
	Private Sub dgridMeasurement_ColumnHeaderMouseClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgridMeasurement.ColumnHeaderMouseClick
		
		With Me.dgridMeasurement
			
			' Sort the spreadsheet with no
			.Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
			.Refresh()
			
		End With
		
	End Sub
End Class
