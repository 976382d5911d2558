' Collects the details of a new MFM 3000 measurement and its list of measurement positions, then
' hands them to MeasurementWrite and PositionWrite. Load resets the shared globals, fills the
' applicant list and builds the two-column positions grid. Add appends one position at a time and
' redraws the grid, and Save copies every text box and grid row into gclsCurrentMeasurement before
' writing. Any TextChanged handler clears a form-level flag, which Close checks before asking
' whether to discard unsaved input.
Option Strict Off
Option Explicit On

Friend Class frmNewMeasMFM3000EN50366
#Region "Constants"
    Const mstrModuleNameConst As String = "frmNewMeasMFM3000EN50366"
#End Region

#Region "Class variables"
    ''' <summary>
    ''' True means there is nothing unsaved. Every TextChanged handler below sets it False, and only
    ''' a Save that reaches its end sets it back to True.
    ''' </summary>
    Private mblnSideEffectsAreOk As Boolean
#End Region

#Region "Class constructor"
    Friend Sub New()
        MyBase.New()

        mblnSideEffectsAreOk = True

        Call InitializeComponent()
    End Sub
#End Region

#Region "Form event handlers"
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles btnClose.Click

        ' With unsaved edits, answering No keeps the form open. Either way out of this If closes
        ' the form and also clears the global form reference.
        If mblnSideEffectsAreOk = False Then

            If MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Return
            Else
                Me.Close()
                gfrmNewMeasMFM3000EN50366 = Nothing
            End If
        Else
            Me.Close()
            gfrmNewMeasMFM3000EN50366 = Nothing
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles btnSave.Click

        Dim intPositionNo As Integer
        Const strProcName As String = mstrModuleNameConst & "_btnSave_Click"

        ' Any exception is logged and shown, and the form stays open. Because the flag is then
        ' still False, Close will still ask before discarding the input.
        Try

            Me.Cursor = Cursors.WaitCursor

            'OBJVARS

            gclsCurrentMeasurement.IDNo = 0
            gclsCurrentMeasurement.MeasDate = Now()
            ' SelectedIndex is zero-based, while gclsApplicant items are numbered from 1 and fill
            ' the combo box in the same order, so the third entry (index 2) maps to Item(3). With
            ' nothing selected, SelectedIndex is -1 and the measurement gets no applicant (0).
            gclsCurrentMeasurement.ApplicantNo = If(cbxApplicant.SelectedIndex < 0, 0, gclsApplicant.IDNo(cbxApplicant.SelectedIndex + 1))
            gclsCurrentMeasurement.Description = tbxDescription.Text
            gclsCurrentMeasurement.MeasObjectBrand = tbxMeasObjectBrand.Text
            gclsCurrentMeasurement.MeasObjectType = tbxMeasObjectType.Text
            gclsCurrentMeasurement.MeasObjectModel = tbxMeasObjectModel.Text
            gclsCurrentMeasurement.MeasObjectSerialNo = tbxMeasObjectSerialNo.Text
            gclsCurrentMeasurement.MeasObjectElData = tbxMeasObjectElData.Text
            gclsCurrentMeasurement.MeasObjectComment(1) = tbxMeasObjectComment.Text

            'TESTVARS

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

            ' Both write routines take no arguments, so what they store must already be in
            ' gclsCurrentMeasurement. The header fields are set above, and the grid rows are
            ' copied below, before PositionWrite runs.
            Call MeasurementWrite()

            ' Grid row r-1 becomes position r, and Cells(1) is the Description column made in
            ' ConfigureDataGrids. For example, three rows fill positions 1 to 3 and leave
            ' PositionsCount at 3. With an empty grid the loop does not run and PositionsCount is
            ' not touched.
            For intPositionNo = 1 To dgridPositions.RowCount
                gclsCurrentMeasurement.PosDescription(intPositionNo) = dgridPositions.Rows.Item(intPositionNo - 1).Cells(1).Value
                gclsCurrentMeasurement.MeasPositionDate(intPositionNo) = "2000-01-01"
                gclsCurrentMeasurement.PositionsCount = intPositionNo
            Next

            Call PositionWrite()

            mblnSideEffectsAreOk = True

            MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch excError As Exception
            ErrorLogWrite(strProcName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmNewMeasurement_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
                  Handles Me.Load

        Dim intApplicantNo As Integer
        Const strProcName As String = mstrModuleNameConst & "_Load"

        Dim lngMeasure As Integer

        ' The standard number is read before gclsCurrentMeasurement is replaced below. That lets
        ' it carry over into the new object and still index gstrMeasStandard for the title.
        lngMeasure = gclsCurrentMeasurement.MeasStandardNo

        Try
            Me.Cursor = Cursors.WaitCursor

            Me.Text = "Registration of measurement according to " + gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo)

            ' The counters are reset so that btnAdd numbers the first position 1.
            gintCurrentMeasPositionNo = 0
            gintPositionsCount = 0

            gclsCurrentMeasurement = New clsMeasurement

            gclsCurrentMeasurement.MeasStandardNo = lngMeasure

            ' This must run before any row is added, because btnAdd and UpdateDataGrid address the
            ' grid's cells.
            Call ConfigureDataGrids()

            'OBJVARS

            cbxApplicant.Items.Clear()

            ' Applicants are listed in their own 1-based order, each as "IDNo CompanyName
            ' Department". That order is what lets btnSave map SelectedIndex + 1 back to an item.
            ' If ItemCount is 0 the list stays empty.
            For intApplicantNo = 1 To gclsApplicant.ItemCount

                cbxApplicant.Items.Add(gclsApplicant.IDNo(intApplicantNo).ToString + " " + gclsApplicant.CompanyName(intApplicantNo) + " " + gclsApplicant.Department(intApplicantNo))

            Next intApplicantNo

        Catch excError As Exception
            ErrorLogWrite(strProcName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub
#End Region

#Region "Control helper functions"
    ''' <summary>
    ''' Columns are added on every call, so it is called only once, from Load.
    ''' </summary>
    Private Sub ConfigureDataGrids()

        Const strProcName As String = mstrModuleNameConst & "_ConfigureDataGrids"

        Try

            dgridPositions.Refresh()
            ' The grid is read-only, so rows come only from btnAdd.
            dgridPositions.ReadOnly = True

            dgridPositions.Columns.Add("PosNo", "No")
            dgridPositions.Columns.Item("PosNo").Width = 45
            ' Neither column can be sorted, so row order always follows position number. btnSave
            ' relies on that when it maps row r-1 to position r.
            dgridPositions.Columns.Item("PosNo").SortMode = DataGridViewColumnSortMode.NotSortable

            dgridPositions.Columns.Add("Description", "Position Description")
            dgridPositions.Columns.Item("Description").Width = 455
            dgridPositions.Columns.Item("Description").SortMode = DataGridViewColumnSortMode.NotSortable

        Catch excError As Exception
            ErrorLogWrite(strProcName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Friend, so other code in the assembly can ask for a redraw. It needs at least
    ''' gintPositionsCount rows in the grid; otherwise Rows.Item throws, and the error is logged and
    ''' shown here.
    ''' </summary>
    Friend Sub UpdateDataGrid()

        Dim intPositionNo As Integer
        Const strProcName As String = mstrModuleNameConst & "_UpdateDataGrids"

        Try

            ' Rewrites every row from the stored descriptions and renumbers it. For example, with
            ' gintPositionsCount = 2, rows 0 and 1 show "1" and "2" with PosDescription(1) and
            ' PosDescription(2).
            For intPositionNo = 0 To gintPositionsCount - 1
                dgridPositions.Rows.Item(intPositionNo).Cells(0).Value = (intPositionNo + 1).ToString
                dgridPositions.Rows.Item(intPositionNo).Cells(1).Value = gclsCurrentMeasurement.PosDescription(intPositionNo + 1)
            Next intPositionNo


            dgridPositions.Refresh()

        Catch excError As Exception
            ErrorLogWrite(strProcName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Const strProcName As String = mstrModuleNameConst & "_btnAdd_Click"

        Dim intPositionNo As Integer

        Try

            ' The next number is one past the current count, so with 2 positions already listed
            ' the new one becomes 3.
            intPositionNo = gintPositionsCount + 1

            gclsCurrentMeasurement.PosDescription(intPositionNo) = tbxPosDescription.Text

            ' The count is raised before the row is added, so the UpdateDataGrid call below also
            ' covers the new row, at index 2 in the example.
            gintPositionsCount = intPositionNo

            ' PositionWrite runs right away, so each added position is written without pressing
            ' Save. The unsaved-edits flag is not changed here.
            Call PositionWrite()

            dgridPositions.Rows.Add(intPositionNo.ToString, gclsCurrentMeasurement.PosDescription(intPositionNo))

            Call UpdateDataGrid()

        Catch excError As Exception
            ErrorLogWrite(strProcName, excError.Source & ": " & excError.GetType.ToString & "/" & excError.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excError.GetType.ToString & "/" & excError.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

#Region "Side effect routines"

    ''' <summary>
    ''' Every handler in this region does the same thing: any edit to a measurement field marks the
    ''' form as having unsaved input, even when the text is changed back.
    ''' </summary>
    Private Sub tbxAmbHumidity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxAmbHumidity.TextChanged
        mblnSideEffectsAreOk = False
    End Sub
    Private Sub tbxAmbTemperature_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxAmbTemperature.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxComment_1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxComment_1.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxComment_2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxComment_2.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxComment_3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxComment_3.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxCouplingFactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxCouplingFactor.TextChanged
        mblnSideEffectsAreOk = False
    End Sub
    ''' <summary>
    ''' Changes to the description make Close ask for confirmation until the next successful Save.
    ''' </summary>
    Private Sub tbxDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxDescription.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxMeasDistance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxMeasDistance.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxMeasObjectBrand_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxMeasObjectBrand.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxMeasObjectComment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxMeasObjectComment.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxMeasObjectElData_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxMeasObjectElData.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxMeasObjectModel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxMeasObjectModel.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxMeasObjectSerialNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxMeasObjectSerialNo.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxMeasObjectType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxMeasObjectType.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    ''' <summary>
    ''' Edits to this box count as unsaved, even though only position 1 of MeasPosition is filled
    ''' from it on Save.
    ''' </summary>
    Private Sub tbxMeasPositions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxMeasPositions.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxOpConditions_1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxOpConditions_1.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxOpConditions_2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxOpConditions_2.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxOpConditions_3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxOpConditions_3.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    Private Sub tbxOperator_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxOperator.TextChanged
        mblnSideEffectsAreOk = False
    End Sub

    ''' <summary>
    ''' Typing a position description also clears the flag. It stays cleared after btnAdd writes the
    ''' position, because only btnSave sets it back.
    ''' </summary>
    Private Sub tbxPosDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxPosDescription.TextChanged
        mblnSideEffectsAreOk = False

    End Sub
#End Region

End Class
