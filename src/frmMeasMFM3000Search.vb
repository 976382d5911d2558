''' <summary>
''' Lets the user search stored measurements by standard, operator, applicant, object brand and date
''' range, and then open the clicked result in the form that matches its standard. On Load,
''' MFMAccess.MeasurementAllRead is called first, and the filter combo boxes are then filled from
''' gclsShortMeasurement and gclsApplicant. btnSearch_Click runs MeasurementSearchRead, which builds
''' a parameterised OleDb query from the selections and copies each result row into five parallel
''' module arrays. UpdateDataGrid then turns those arrays into grid rows. dgridMeasurement_CellClick
''' reads the padded number back from column 0, looks up its standard in gclsShortMeasurement, shows
''' the matching measurement form as an MDI child, and closes this search form.
''' </summary>
Friend Class frmMeasMFM3000Search
    Inherits Form

    Private Const mstrFormName As String = "frmMeasMFM3000Search"

    ''' <summary>
    ''' When greater than zero, MeasurementSearchRead limits the query to this one measurement
    ''' number. Otherwise the query matches every positive MeasNo.
    ''' </summary>
    Private mlngMeasurementNo As Long
    Private mintMeasStandardNo As Integer
    Private mlngApplicantNo As Integer
    Private mstrOperator As String
    Private mstrMeasObjectBrand As String
    Private mdteFromDate As Date
    Private mdteToDate As Date
    ''' <summary>
    ''' The five Middle arrays are parallel buffers, and slot i of each holds one row of the latest
    ''' search result. Slots 1 to 8500 are used and slot 0 is not. A MeasNo of 0 marks an empty
    ''' slot, which UpdateDataGrid skips.
    ''' </summary>
    Private mlngMiddleMeasNo(8500) As Long
    Private mstrMiddleDescription(8500) As String
    Private mstrMiddleMeasObjectBrand(8500) As String
    Private mstrMiddleMeasObjectType(8500) As String
    Private mstrMiddleMeasObjektModel(8500) As String


    ''' <summary>
    ''' Fills every filter control from data loaded in memory. MeasurementAllRead must therefore run
    ''' before the operator and brand loops, which read gclsShortMeasurement slots 1 to 8500. Any
    ''' exception is logged and shown, and the cursor is reset after the Try either way.
    ''' </summary>
    Private Sub frmMeasurementMFM3000Search_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        'Declarations
        Dim strModuleName As String
        Dim intCount As Integer

        strModuleName = "frmMeasMFM3000Search_frmMeasurementSearch_Load"
        Try
            'Initialization of the form
            Me.WindowState = FormWindowState.Maximized

            'Status notification
            Me.Cursor = Cursors.WaitCursor

            'Read all MeasurementNumbers
            Call MFMAccess.MeasurementAllRead()

            'Initialization standard combo box
            Me.cbxStandard.Items.Clear()
            Me.cbxStandard.Items.Add("All Standards")
            ' Standards are added in array order, so combo index i is gstrMeasStandard(i) and
            ' index 0 means all. MeasurementSearchRead uses the selected index directly as the
            ' MeasStandardNo filter.
            For intCount = 1 To UBound(gstrMeasStandard)
                Me.cbxStandard.Items.Add(gstrMeasStandard(intCount))
            Next
            Me.cbxStandard.SelectedIndex = 0

            'Initialization of first operator search combo box
            Me.cbxOperator.Items.Clear()
            Me.cbxOperator.Items.Add("All operators")
            For intCount = 1 To 8500
                ' Builds a distinct list: each operator name is trimmed, blanks are skipped, and a
                ' name already present is not added again. For example, "abc " and "abc" give one
                ' entry.
                If (Len(Trim(gclsShortMeasurement.TestOperator(intCount))) > 0) AndAlso Not Me.cbxOperator.Items.Contains(Trim(gclsShortMeasurement.TestOperator(intCount))) Then
                    Me.cbxOperator.Items.Add(Trim(gclsShortMeasurement.TestOperator(intCount)))
                End If
            Next intCount
            Me.cbxOperator.SelectedIndex = 0

            'Initialization of the applicant search combo box
            Me.cbxApplicant.Items.Clear()
            Me.cbxApplicant.Items.Add("All applicants")
            ' Combo index i is applicant item i. MeasurementSearchRead reads
            ' gclsApplicant(SelectedIndex) to get the applicant number, so this loop order must
            ' stay in step with it.
            For intCount = 1 To gclsApplicant.ItemCount
                Me.cbxApplicant.Items.Add(gclsApplicant(intCount).ToString + " " + gclsApplicant.CompanyName(intCount) + " " + gclsApplicant.Department(intCount))
            Next
            Me.cbxApplicant.SelectedIndex = 0

            'Initialization of the date pickers
            Me.FromDateTimePicker.Value = DateAdd(DateInterval.Month, -1D, (Now))
            ' Together with the From picker above, the default range runs from one month before
            ' now to one day after now, so measurements dated today fall inside the upper bound.
            Me.ToDateTimePicker.Value = DateAdd(DateInterval.Day, 1D, (Now))
            'Initialization of Measurement object brand combo box
            Me.cbxMeasObjectBrand.Items.Clear()
            Me.cbxMeasObjectBrand.Items.Add("All brands")
            For intCount = 1 To 8500
                ' Brands follow the same trim, skip-blank and no-duplicate rule as operators. The
                ' selected text is later compared verbatim with the MeasObjectBrand column.
                If (Len(Trim(gclsShortMeasurement.MeasObjectBrand(intCount))) > 0) AndAlso Not Me.cbxMeasObjectBrand.Items.Contains(Trim(gclsShortMeasurement.MeasObjectBrand(intCount))) Then
                    Me.cbxMeasObjectBrand.Items.Add(Trim(gclsShortMeasurement.MeasObjectBrand(intCount)))
                End If
            Next intCount
            Me.cbxMeasObjectBrand.SelectedIndex = 0

            'Initialization of the DataGridView dgridMeasurement
            Call ConfigureDataGrid()

        Catch excError As Exception
            Call ErrorLogWrite(strModuleName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message _
            & "/" & strModuleName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Reset status notifier
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the buffers first and then rebuilds the grid from them. UpdateDataGrid only shows what
    ''' the buffers hold, so calling it alone would redisplay the previous search.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnSearch.Click

        'update status
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'Read all searched measurements
        Call MeasurementSearchRead()

        'Updates the datagrid
        Call UpdateDataGrid()

        ' Reset status notifier
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs on every form resize and keeps the grid's bottom edge 40 pixels above the form's
    ''' bottom.
    ''' </summary>
    Private Sub cmdResize_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Resize

        'Reduce the dgridMeasurement with the window size
        Me.dgridMeasurement.Height = Me.Height - Me.dgridMeasurement.Top - 40

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnClose.Click
        'Close current form and set the local global variable to nothing

        Me.Close()
        ' The global reference is cleared after Close, so it no longer points at this closed form.
        gfrmMeasMFM3000Search = Nothing
    End Sub

    ''' <summary>
    ''' Reads the filter controls into the module fields, builds the SQL text, and binds the
    ''' operator, brand and dates as OleDb parameters. It then copies each returned row into the
    ''' Middle arrays in query order, starting at slot 1. Errors are logged and shown, and the
    ''' Finally block releases the reader, connection and command in every case.
    ''' </summary>
    Private Sub MeasurementSearchRead()


        Dim strModuleName As String = "frmMeasMFM3000Search_MeasurementRead"
        Dim objOleDbCommand As New OleDb.OleDbCommand
        Dim objOleDbConnection As New OleDb.OleDbConnection
        Dim objOleDbDataReader As OleDb.OleDbDataReader = Nothing
        Dim strSQL As String
        Dim intCount As Integer


        Try
            'initialize search variables
            mintMeasStandardNo = Me.cbxStandard.SelectedIndex
            ' Index 0 is the "All" entry and -1 means nothing is selected. Both leave the operator
            ' as Nothing, so no operator condition is added.
            If (Me.cbxOperator.SelectedIndex <= 0) Then
                mstrOperator = Nothing
            Else
                mstrOperator = Trim(Me.cbxOperator.Text)
            End If
            If (Me.cbxApplicant.SelectedIndex <= 0) Then
                mlngApplicantNo = 0
            Else
                mlngApplicantNo = gclsApplicant(Me.cbxApplicant.SelectedIndex)
            End If
            mdteFromDate = CDate(Me.FromDateTimePicker.Text)
            mdteToDate = CDate(Me.ToDateTimePicker.Text)
            If (Me.cbxMeasObjectBrand.SelectedIndex <= 0) Then
                mstrMeasObjectBrand = Nothing
            Else
                mstrMeasObjectBrand = Trim(Me.cbxMeasObjectBrand.Text)
            End If

            'Prepare SQL-statement
            strSQL = "SELECT * FROM tblMeasurement"
            ' The WHERE clause opens two parentheses, and the outer one is closed just before
            ' ORDER BY. For example, standard 2 with no other filters gives: WHERE (([MeasNo] > 0)
            ' AND ([MeasStandardNo] = 2) AND ([MeasDate] >= ?) AND ([MeasDate] <= ?)) ORDER BY
            ' [MeasNo];
            If (mlngMeasurementNo > 0) Then
                strSQL = strSQL & " WHERE ((" & "[MeasNo] = " & mlngMeasurementNo.ToString & ")"
            Else
                strSQL = strSQL & " WHERE (([MeasNo] > 0)"
            End If
            If mintMeasStandardNo <> 0 Then
                strSQL = strSQL & " AND (" & "[MeasStandardNo] = " & mintMeasStandardNo & ")"
            End If
            If mlngApplicantNo <> 0 Then
                strSQL = strSQL & " AND (" & "[ApplicantNo] = " & mlngApplicantNo & ")"
            End If
            ' A VB string compared with Nothing treats Nothing and "" as equal, so an empty value
            ' also skips this condition.
            If mstrOperator <> Nothing Then
                strSQL = strSQL & " AND (" & "[TestOperator] = ?)"
                objOleDbCommand.Parameters.AddWithValue("@TestOperator", mstrOperator)
            End If
            If mstrMeasObjectBrand <> Nothing Then
                strSQL = strSQL & " AND (" & "[MeasObjectBrand] = ?)"
                objOleDbCommand.Parameters.AddWithValue("@MeasObjectBrand", mstrMeasObjectBrand)
            End If
            ' OleDb binds ? placeholders by position, not by name. Parameters must therefore be
            ' added in the same order their ? marks appear in the text: operator, brand, from
            ' date, to date.
            strSQL = strSQL & " AND ([MeasDate] >= ?)"
            objOleDbCommand.Parameters.Add("@FromDate", OleDb.OleDbType.Date).Value = mdteFromDate
            strSQL = strSQL & " AND ([MeasDate] <= ?)"
            objOleDbCommand.Parameters.Add("@ToDate", OleDb.OleDbType.Date).Value = mdteToDate
            strSQL = strSQL & ") ORDER BY [MeasNo];"

            'Turn OleDb Command Connection to current connection
            objOleDbCommand.Connection = objOleDbConnection
            ' The connection string comes from gstructConfig. The connection is opened only after
            ' the command text and all parameters are ready.
            objOleDbCommand.Connection.ConnectionString = gstructConfig.DatabaseConnectionString

            'Open OleDb Command Connection
            objOleDbCommand.Connection.Open()

            'Execute OleDb Command Connection
            objOleDbCommand.CommandText = strSQL
            ' With CloseConnection, closing the reader also closes the underlying connection.
            objOleDbDataReader = objOleDbCommand.ExecuteReader(CommandBehavior.CloseConnection)

            'Clear array
            For intCount = 1 To UBound(mlngMiddleMeasNo)
                ' Every slot is reset before reading, so rows from an earlier, larger result
                ' cannot survive. A reset MeasNo of 0 makes UpdateDataGrid skip the slot.
                mlngMiddleMeasNo(intCount) = Nothing
                mstrMiddleDescription(intCount) = Nothing
                mstrMiddleMeasObjectBrand(intCount) = Nothing
                mstrMiddleMeasObjectType(intCount) = Nothing
                mstrMiddleMeasObjektModel(intCount) = Nothing
            Next

            'Read datas
            intCount = 0
            ' Row n of the result goes into slot n. A NULL column leaves that slot at its cleared
            ' value: 0 for the number, Nothing for the texts.
            Do While (objOleDbDataReader.Read())
                intCount = intCount + 1
                If (Not IsDBNull((objOleDbDataReader("MeasNo")))) Then
                    mlngMiddleMeasNo(intCount) = CLng(objOleDbDataReader("MeasNo"))
                End If
                If (Not IsDBNull((objOleDbDataReader("Description")))) Then
                    mstrMiddleDescription(intCount) = CStr(objOleDbDataReader("Description"))
                End If
                If (Not IsDBNull((objOleDbDataReader("MeasObjectBrand")))) Then
                    mstrMiddleMeasObjectBrand(intCount) = CStr(objOleDbDataReader("MeasObjectBrand"))
                End If
                If (Not IsDBNull((objOleDbDataReader("MeasObjectType")))) Then
                    mstrMiddleMeasObjectType(intCount) = CStr(objOleDbDataReader("MeasObjectType"))
                End If
                If (Not IsDBNull(objOleDbDataReader("MeasObjectModel"))) Then
                    mstrMiddleMeasObjektModel(intCount) = CStr(objOleDbDataReader("MeasObjectModel"))
                End If
            Loop

            'Close OleDb Command Connection
            objOleDbDataReader.Close()

        Catch excError As Exception
            Call ErrorLogWrite(strModuleName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message _
            & "/" & strModuleName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This runs on both success and failure, so resources are released even after an error
            ' has been logged and shown.
            If objOleDbDataReader IsNot Nothing Then objOleDbDataReader.Close()
            objOleDbConnection.Close()
            objOleDbCommand.Dispose()
        End Try

        ' Reset status notifier
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Makes the grid read-only and adds three columns: number, description, and a combined object
    ''' column. Columns are added, not replaced, so this runs once per form instance, from Load.
    ''' </summary>
    Private Sub ConfigureDataGrid()
        Dim strModuleName As String = "frmMeasMFM3000Search_ConfigureDataGrid"


        Try
            'Refresh the dgridMeasurement, and configure the visible properties
            Me.dgridMeasurement.Refresh()
            Me.dgridMeasurement.ReadOnly = True

            'Add columns
            Me.dgridMeasurement.Columns.Add("MeasNo", "No")
            Me.dgridMeasurement.Columns.Item("MeasNo").Width = 40
            Me.dgridMeasurement.Columns.Add("Description", "Description")
            Me.dgridMeasurement.Columns.Item("Description").Width = 320
            Me.dgridMeasurement.Columns.Add("Object", "Object")
            Me.dgridMeasurement.Columns.Item("Object").Width = 310

        Catch excError As Exception
            Call ErrorLogWrite(strModuleName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message _
            & "/" & strModuleName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the grid rows and rebuilds them from the Middle arrays. Each number is padded to a
    ''' common width so that the text sort on column 0 follows numeric order. The grid is then
    ''' sorted ascending on that column.
    ''' </summary>
    Private Sub UpdateDataGrid()
        'updates data in dgridMeasurement

        Dim strValue As String
        Dim intLength As Integer
        Dim intCount As Integer
        Dim intWidth As Integer = 5
        Dim strModuleName As String = "frmMeasMFM3000Search_UpdateDataGrid"

        Try
            'Clear and refresh dgridMeasurement
            Me.dgridMeasurement.Rows.Clear()
            Me.dgridMeasurement.Refresh()

            For intCount = 1 To 8500
                ' The width is the larger of 5 and the longest number length plus one, taken over
                ' all 8500 slots. For example, if the largest number is 123456, the width is 7,
                ' while an empty slot holding 0 contributes only 2.
                intWidth = Math.Max(intWidth, Len((mlngMiddleMeasNo(intCount)).ToString) + 1)
            Next intCount

            'Update dgridMeasurement with the found measurements
            For intCount = 1 To 8500
                ' Only positive numbers become rows. The Object cell joins brand, type and model
                ' with single spaces, and a Nothing part contributes an empty string.
                If (mlngMiddleMeasNo(intCount) > 0) Then
                    'Fill up the field "MeasNo"
                    strValue = Space(intWidth)
                    ' With width 7 and the number 123456, the text is written from position 1,
                    ' giving "123456 ".
                    intLength = Len((mlngMiddleMeasNo(intCount)).ToString)
                    ' Right-aligns the number in at least five characters so the text sort of column 0
                    ' follows numeric order. For example, 42 has length 2, so it is written from
                    ' position 3 and gives "  42 ", which sorts before " 123 ".
                    Mid(strValue, (intWidth - intLength)) = (mlngMiddleMeasNo(intCount)).ToString

                    'Add the Measurement to the datagrid
                    Me.dgridMeasurement.Rows.Add(New String() {strValue, mstrMiddleDescription(intCount), _
                                                 mstrMiddleMeasObjectBrand(intCount) & " " & mstrMiddleMeasObjectType(intCount) & " " & mstrMiddleMeasObjektModel(intCount)})
                End If
            Next intCount

            'Sort the 1. Column
            dgridMeasurement.Sort(dgridMeasurement.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
            'show dgridMeasurement
            Me.dgridMeasurement.Refresh()
        Catch excError As Exception
            Call ErrorLogWrite(strModuleName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message _
            & "/" & strModuleName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the clicked measurement. The padded text in column 0 is converted back to a number and
    ''' stored in gclsCurrentMeasurement.IDNo. Its standard number is then used to choose which
    ''' measurement form to show. Header clicks, whose row index is below zero, are ignored here.
    ''' </summary>
    Private Sub dgridMeasurement_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridMeasurement.CellClick
        'CellClick is raised when a cell is clicked

        Dim strModuleName As String
        Dim intComedy As Integer

        strModuleName = "frmMeasMFM3000Search_Measurement_CellClick"
        Try
            ' Get current Measurement number
            If (e.RowIndex >= 0) Then
                'Copies the Measurement into the local global class
                gclsCurrentMeasurement.IDNo = CLng(dgridMeasurement.Rows(e.RowIndex).Cells(0).Value)

                'Searching the standard number
                For intComedy = 1 To 8500
                    ' This is a linear search over slots 1 to 8500 for the matching number. If
                    ' nothing matches, MeasStandardNo keeps whatever value it held before.
                    If gclsShortMeasurement(intComedy) = gclsCurrentMeasurement.IDNo Then
                        gclsCurrentMeasurement.MeasStandardNo = gclsShortMeasurement.MeasStandardNo(intComedy)
                        Exit For
                    End If
                Next
                'calling the specific measurement form
                Select Case gclsCurrentMeasurement.MeasStandardNo
                    ' Standards 3 and 4 share the ICNIRP form, and each opened form becomes a
                    ' child of this form's MDI parent. An unknown standard only beeps, and this
                    ' search form is still closed afterwards.
                    Case 1
                        gfrmMeasurementMFM3000Normal = New frmMeasurementMFM3000Normal
                        gfrmMeasurementMFM3000Normal.MdiParent = MdiParent
                        gfrmMeasurementMFM3000Normal.Show()
                        gfrmMeasurementMFM3000Normal.Activate()
                    Case 2
                        gfrmMeasurementMFM3000EN50366 = New frmMeasurementMFM3000EN50366
                        gfrmMeasurementMFM3000EN50366.MdiParent = MdiParent
                        gfrmMeasurementMFM3000EN50366.Show()
                        gfrmMeasurementMFM3000EN50366.Activate()
                    Case 3, 4
                        gfrmMeasurementMFM3000ICNIRP = New frmMeasurementMFM3000ICNIRP
                        gfrmMeasurementMFM3000ICNIRP.MdiParent = MdiParent
                        gfrmMeasurementMFM3000ICNIRP.Show()
                        gfrmMeasurementMFM3000ICNIRP.Activate()
                    Case 5
                        gfrmMeasurementMFM3000IEC62233 = New frmMeasurementMFM3000IEC62233
                        gfrmMeasurementMFM3000IEC62233.MdiParent = MdiParent
                        gfrmMeasurementMFM3000IEC62233.Show()
                        gfrmMeasurementMFM3000IEC62233.Activate()
                    Case Else
                        Beep()
                End Select

                'Close this form
                Me.Close()
            End If
        Catch excError As Exception
            Call ErrorLogWrite(strModuleName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message _
            & "/" & strModuleName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking any header re-sorts by column 0 ascending instead of by the clicked column, which
    ''' keeps the padded-number order in place.
    ''' </summary>
    Private Sub dgridMeasurement_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgridMeasurement.ColumnHeaderMouseClick
        'The first column will be sorted all the time
        dgridMeasurement.Sort(dgridMeasurement.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
        dgridMeasurement.Refresh()
    End Sub
End Class
