' Lets the user view and edit the measurement configurations held in the shared gclsMeasConfig
' object, whose numbered slots 1 to 100 each carry a name plus start method, start and stop dates,
' four interval settings and two frequency limits. On load, the form sets its captions, sizes the
' grid, builds ten grid columns and copies every named slot into the grid as text. On Save,
' ReadDataGrid clears all slot names, copies each named grid row back into a slot, and calls
' gclsMeasConfig.DBUpdate, whose result decides whether a confirmation is shown. The grid is
' unbound, so every transfer addresses cells by column index 0 to 9. CreateDatagrid must therefore
' run before FillDataGrid, and all three methods must agree on the column order.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data
Friend Class frmMeasConfig
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Module name that CreateDatagrid, btnSave_Click, FillDataGrid and ReadDataGrid pass to
    ''' ErrorLogWrite. The Load handler and LoadDBData log with their own PROC_NAME only.
    ''' </summary>
    Const gstrModuleName As String = "frmMeasConfig"

    ''' <summary>
    ''' LoadDBData replaces this with a new DataSet on every call, so rows from an earlier call
    ''' never accumulate.
    ''' </summary>
    Dim mDataSet As DataSet
    Dim mDataAdapter As SqlDataAdapter
    Dim mDataView As DataView
    ''' <summary>
    ''' Holds the Boolean returned by the last DBUpdate. ReadDataGrid resets it to False first, so a
    ''' failure before DBUpdate leaves it False and btnSave_Click shows no confirmation.
    ''' </summary>
    Dim mblnSaved As Boolean

    ''' <summary>
    ''' Designer controls such as DataGridViewMeasConfig exist only after InitializeComponent, and
    ''' the Load handler sizes and fills the grid through them.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The order matters here. Columns are created before rows are filled because FillDataGrid
    ''' writes cells by column index, which needs all ten columns to exist.
    ''' </summary>
    Private Sub frmMeasConfig_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Const PROC_NAME As String = "frmMeasConfig_Load"
        Try
            'Visa muspekaran som väntecursor
            Me.Cursor = Cursors.WaitCursor

            '================================================================================================================================================================
            'TEXTER
            '================================================================================================================================================================
            Me.Text = "Mätkonfiguration"
            btnClose.Text = "Stäng"

            ' Keeps a fixed margin around the grid. For example, an 800 x 600 form gives a 765 x
            ' 490 grid. The Resize handler uses the same offsets, so change both together.
            DataGridViewMeasConfig.Width = Me.Width - 35
            DataGridViewMeasConfig.Height = Me.Height - 110

            '================================================================================================================================================================
            'CLASSIC GRID
            '================================================================================================================================================================
            CreateDatagrid()

            '================================================================================================================================================================
            'ADO GRID:
            '================================================================================================================================================================
            FillDataGrid()
            DataGridViewMeasConfig.Refresh()

            Me.Cursor = Cursors.Default

        Catch excep As Exception
            ' The error is logged before the message box appears, so it is recorded even if the
            ' user leaves the dialog open.
            ErrorLogWrite(PROC_NAME, excep.Source & ": " & excep.GetType().ToString & "/" & excep.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & excep.GetType().ToString & "/" & excep.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restores the cursor on the error path as well, because the reset inside Try is
            ' skipped when an exception is thrown.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the grid size with the same offsets as the Load handler, so the grid keeps its
    ''' margin as the form is resized.
    ''' </summary>
    Private Sub frmMeasConfig_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        DataGridViewMeasConfig.Width = Me.Width - 35
        DataGridViewMeasConfig.Height = Me.Height - 110
    End Sub

    ''' <summary>
    ''' Reads the ten configuration columns of tblMeasConfig, ordered by name, into a fresh mDataSet
    ''' as a table called "MeasConfig". The result goes only into mDataSet, not into the grid or
    ''' gclsMeasConfig.
    ''' </summary>
    Private Sub LoadDBData()
        Const PROC_NAME As String = "frmMeasConfig_LoadDBData"

        ' Declare Local variables.
        Dim SqlConn As SqlClient.SqlConnection
        Dim SqlComm As SqlClient.SqlCommand
        Dim SqlDR As SqlClient.SqlDataReader
        Dim strSql As String

        SqlConn = New SqlClient.SqlConnection
        SqlComm = New SqlClient.SqlCommand
        SqlDR = Nothing

        ' Connect and retrieve data from database.
        Try
            'Nollställ, då funktionen kan köras flera ggr.
            mDataSet = New DataSet

            ' The USE prefix switches to the configured database within the same batch. Replace
            ' doubles any closing bracket so that the name stays inside the bracket-quoted
            ' identifier; for example, a]b becomes [a]]b].
            strSql = "USE [" & Replace(gstructConfig.DatabaseName, "]", "]]") & "]"
            strSql = strSql & " SELECT [Name],"
            strSql = strSql & " [StartMethod],"
            strSql = strSql & " [StartDate],"
            strSql = strSql & " [StopDate],"
            strSql = strSql & " [MeasInterval],"
            strSql = strSql & " [Burstlength],"
            strSql = strSql & " [SpectrumInterval],"
            strSql = strSql & " [WaveInterval],"
            strSql = strSql & " [UpperFreq],"
            strSql = strSql & " [LowerFreq]"
            strSql = strSql & " FROM tblMeasConfig"
            strSql = strSql & " ORDER BY [Name]"

            SqlComm.Connection = SqlConn
            ' The connection string comes from the global gstrDBConnection, and the database is
            ' then selected by the USE prefix.
            SqlComm.Connection.ConnectionString = gstrDBConnection

            SqlComm.Connection.Open()

            SqlComm.CommandText = strSql
            SqlDR = SqlComm.ExecuteReader()

            ' Load reads the whole reader into the table. PreserveChanges has nothing to preserve
            ' here because the DataSet was just created empty.
            mDataSet.Load(SqlDR, LoadOption.PreserveChanges, "MeasConfig")

            SqlComm.Connection.Close()

        Catch excep As Exception
            MessageBox.Show(excep.Source & ": " & excep.Message)
            ErrorLogWrite(PROC_NAME, excep.Source & ": " & excep.GetType().ToString & "/" & excep.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the ten unbound columns in a fixed order: Name, StartMethod, StartDate, StopDate,
    ''' MeasInterval, BurstLength, SpectrumInterval, WaveInterval, UpperFreq, LowerFreq.
    ''' FillDataGrid and ReadDataGrid address cells by these indices 0 to 9, so inserting or
    ''' reordering a column here shifts what they read and write.
    ''' </summary>
    Private Sub CreateDatagrid()
        ' Datagridview
        ' Unbounded Grid: http://www.vb.net-informations.com/database-datagridview-vb/datagridview-vb-database-connection-textboxes.htm
        Const PROC_NAME As String = "frmMeasConfig_CreateDataGrid"
        Dim cboActionColumn As DataGridViewComboBoxColumn
        Dim txtActionColumn As DataGridViewTextBoxColumn
        Try
            ' Users may drag columns into a new display order. Item(column, row) uses the column
            ' index, not the display position, so the data transfers are unaffected.
            Me.DataGridViewMeasConfig.AllowUserToOrderColumns = True
            DataGridViewMeasConfig.AllowUserToDeleteRows = True
            ' The new-row placeholder this enables is included in Rows.Count. Its Name cell is
            ' empty, so ReadDataGrid's length test skips it.
            DataGridViewMeasConfig.AllowUserToAddRows = True

            DataGridViewMeasConfig.AlternatingRowsDefaultCellStyle.BackColor = SystemColors.InactiveCaptionText

            'Annars dubbleras kolumnerna
            DataGridViewMeasConfig.AutoGenerateColumns = False
            DataGridViewMeasConfig.MultiSelect = False

            'Rensa från eventuella gamla kolumner
            DataGridViewMeasConfig.Columns.Clear()

            ' Mätningens namn
            txtActionColumn = New DataGridViewTextBoxColumn
            txtActionColumn.HeaderText = LanguageGlobal.gstrLge_Name
            txtActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            txtActionColumn.DataPropertyName = "Name" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            txtActionColumn.Width = 80
            txtActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewMeasConfig.Columns.Add(txtActionColumn)

            ' Start Method
            cboActionColumn = New DataGridViewComboBoxColumn
            cboActionColumn.HeaderText = LanguageGlobal.gstrLge_StartMethod
            cboActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            cboActionColumn.DataPropertyName = "StartMethod" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            cboActionColumn.Width = 80
            cboActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' A DataGridViewComboBoxColumn raises its DataError event when a cell value is not
            ' among its Items. Every StartMethod value that FillDataGrid writes must therefore be
            ' one of these three strings.
            cboActionColumn.Items.Clear()
            cboActionColumn.Items.Add("T")
            cboActionColumn.Items.Add("M")
            cboActionColumn.Items.Add("B")
            DataGridViewMeasConfig.Columns.Add(cboActionColumn)

            ' Start Date
            txtActionColumn = New DataGridViewTextBoxColumn
            txtActionColumn.HeaderText = LanguageGlobal.gstrLge_Start
            txtActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            txtActionColumn.DataPropertyName = "StartDate" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            ' A cell Format applies only to formattable values such as dates. FillDataGrid already
            ' stores strings in this pattern, so for those cells this setting changes nothing.
            txtActionColumn.DefaultCellStyle.Format = "yyyy-MM-dd HH:mm"
            txtActionColumn.Width = 100
            txtActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridViewMeasConfig.Columns.Add(txtActionColumn)


            ' Stop Date
            txtActionColumn = New DataGridViewTextBoxColumn
            txtActionColumn.HeaderText = LanguageGlobal.gstrLge_Stop
            txtActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            txtActionColumn.DataPropertyName = "StopDate" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            txtActionColumn.DefaultCellStyle.Format = "yyyy-MM-dd HH:mm"
            txtActionColumn.Width = 100
            txtActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridViewMeasConfig.Columns.Add(txtActionColumn)

            ' Measuring Interval
            cboActionColumn = New DataGridViewComboBoxColumn
            cboActionColumn.HeaderText = LanguageGlobal.gstrLge_MeasInterval
            cboActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            cboActionColumn.DataPropertyName = "MeasInterval" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            cboActionColumn.Width = 80
            cboActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            cboActionColumn.Items.Clear()
            ' The items are strings. FillDataGrid writes Format(value, "0"), so a stored 2 becomes
            ' "2" and matches. A stored 4 would not match and would trigger DataError.
            cboActionColumn.Items.Add("1")
            cboActionColumn.Items.Add("2")
            cboActionColumn.Items.Add("3")
            DataGridViewMeasConfig.Columns.Add(cboActionColumn)

            ' Burst Length
            cboActionColumn = New DataGridViewComboBoxColumn
            cboActionColumn.HeaderText = LanguageGlobal.gstrLge_BurstLength
            cboActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            cboActionColumn.DataPropertyName = "BurstLength" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            cboActionColumn.Width = 80
            cboActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            cboActionColumn.Items.Clear()
            cboActionColumn.Items.Add("1")
            cboActionColumn.Items.Add("2")
            cboActionColumn.Items.Add("3")
            DataGridViewMeasConfig.Columns.Add(cboActionColumn)

            ' Spektrum Interval
            cboActionColumn = New DataGridViewComboBoxColumn
            cboActionColumn.HeaderText = LanguageGlobal.gstrLge_SpectrumInterval
            cboActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            cboActionColumn.DataPropertyName = "SpectrumInterval" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            cboActionColumn.Width = 110
            cboActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            cboActionColumn.Items.Clear()
            cboActionColumn.Items.Add("1")
            cboActionColumn.Items.Add("2")
            cboActionColumn.Items.Add("3")
            DataGridViewMeasConfig.Columns.Add(cboActionColumn)

            ' Wave Interval
            cboActionColumn = New DataGridViewComboBoxColumn
            cboActionColumn.HeaderText = LanguageGlobal.gstrLge_WaveInterval
            cboActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            cboActionColumn.DataPropertyName = "WaveInterval" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            cboActionColumn.Width = 80
            cboActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            cboActionColumn.Items.Clear()
            cboActionColumn.Items.Add("1")
            cboActionColumn.Items.Add("2")
            cboActionColumn.Items.Add("3")
            DataGridViewMeasConfig.Columns.Add(cboActionColumn)

            ' Upper Frequency Band
            txtActionColumn = New DataGridViewTextBoxColumn
            txtActionColumn.HeaderText = LanguageGlobal.gstrLge_UpperFreq
            txtActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            txtActionColumn.DataPropertyName = "UpperFreq" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            txtActionColumn.Width = 80
            txtActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewMeasConfig.Columns.Add(txtActionColumn)

            ' Lower Frequency Band
            txtActionColumn = New DataGridViewTextBoxColumn
            txtActionColumn.HeaderText = LanguageGlobal.gstrLge_LowerFreq
            txtActionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            txtActionColumn.DataPropertyName = "LowerFreq" 'OBS denna skall vara samma som i SQL databasens tblMeasConfig
            txtActionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewMeasConfig.Columns.Add(txtActionColumn)

            ' Resets the cursor even when this method is called on its own. The Load handler also
            ' resets it afterwards.
            Me.Cursor = Cursors.Default

        Catch excep As Exception
            MessageBox.Show(excep.Source & ": " & excep.Message)
            ErrorLogWrite(gstrModuleName, PROC_NAME & ": " & excep.Source & ": " & excep.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the grid back into gclsMeasConfig and saves it through ReadDataGrid. The confirmation
    ''' appears only when DBUpdate reported success.
    ''' </summary>
    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
        Const PROC_NAME As String = "frmMeasConfig_btnSave_Click"
        Try
            'Visa muspekaran som väntecursor
            Me.Cursor = Cursors.WaitCursor

            ' ReadDataGrid catches and reports its own exceptions, so they do not reach the Catch
            ' below. On failure mblnSaved stays False and no confirmation appears.
            ReadDataGrid()

            'Mitt meddelande sparat!
            If mblnSaved Then
                MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch excep As Exception
            MessageBox.Show(excep.Source & ": " & excep.Message)
            ErrorLogWrite(gstrModuleName, PROC_NAME & ": " & excep.Source & ": " & excep.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Copies gclsMeasConfig slots 1 to 100 into the grid. Empty slots are skipped, so grid rows are packed.
    ''' </summary>
    Private Sub FillDataGrid()
        ' Slots are numbered 1 to 100 while grid rows start at 0, which is why each access uses
        ' intRow + 1.
        Const PROC_NAME As String = "frmMeasConfig_FillDataGrid"
        Dim intRow As Integer
        Dim intGridRow As Integer
        Try
            '================================================================================================================================================================
            'FULFYLL  GRID
            '================================================================================================================================================================
            DataGridViewMeasConfig.Rows.Clear()

            ' Rows.Add appends and returns the new row index, which addresses the cells, so
            ' gaps between non-empty slots are skipped.
            For intRow = 0 To 99
                ' A slot with an empty name counts as unused and produces no grid row.
                If Len(gclsMeasConfig(intRow + 1)) > 0 Then
                    ' Because rows are packed, grid row numbers need not match slot numbers. For
                    ' example, with slots 1 and 5 named, they fill rows 0 and 1, and a save then
                    ' writes them into slots 1 and 2.
                    intGridRow = DataGridViewMeasConfig.Rows.Add()
                    DataGridViewMeasConfig.Item(0, intGridRow).Value = gclsMeasConfig(intRow + 1)
                    DataGridViewMeasConfig.Item(1, intGridRow).Value = gclsMeasConfig.StartMethod(intRow + 1)
                    ' Dates become text in this pattern and are parsed back by CDate in
                    ' ReadDataGrid, so seconds are lost on a round trip. For example, 14:05:37
                    ' comes back as 14:05:00.
                    DataGridViewMeasConfig.Item(2, intGridRow).Value = Format(gclsMeasConfig.StartDate(intRow + 1), "yyyy-MM-dd HH:mm")
                    DataGridViewMeasConfig.Item(3, intGridRow).Value = Format(gclsMeasConfig.StopDate(intRow + 1), "yyyy-MM-dd HH:mm")
                    ' The "0" format turns the number into whole-number text that can match the
                    ' combo items "1" to "3". For example, 2 gives "2".
                    DataGridViewMeasConfig.Item(4, intGridRow).Value = Format(gclsMeasConfig.MeasInterval(intRow + 1), "0")
                    DataGridViewMeasConfig.Item(5, intGridRow).Value = Format(gclsMeasConfig.BurstLength(intRow + 1), "0")
                    DataGridViewMeasConfig.Item(6, intGridRow).Value = Format(gclsMeasConfig.SpectrumInterval(intRow + 1), "0")
                    DataGridViewMeasConfig.Item(7, intGridRow).Value = Format(gclsMeasConfig.WaveInterval(intRow + 1), "0")
                    ' The frequency columns are plain text columns, so any whole-number text is
                    ' accepted here. Format with "0" rounds fractions, for example 2.6 becomes
                    ' "3".
                    DataGridViewMeasConfig.Item(8, intGridRow).Value = Format(gclsMeasConfig.UpperFreq(intRow + 1), "0")
                    DataGridViewMeasConfig.Item(9, intGridRow).Value = Format(gclsMeasConfig.LowerFreq(intRow + 1), "0")
                End If
            Next intRow

        Catch excep As Exception
            MessageBox.Show(excep.Source & ": " & excep.Message)
            ErrorLogWrite(gstrModuleName, PROC_NAME & ": " & excep.Source & ": " & excep.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites gclsMeasConfig from the grid: every slot name is cleared, then each grid row with a
    ''' name is written into slot row index + 1. Only after that is DBUpdate called.
    ''' </summary>
    Private Sub ReadDataGrid()
        'OBS
        'Eftersom klassen grundligt kollar inladdat data så läggs allt data i klassen 
        'oberoende om det är förändrat eller ej. 
        'Data skrivs alltid, därför blir datat omodifierat (data står först i datasetet) vilket resulterar i felet
        'UpdateableFieldMask - From the DataSet object
        'Indicates whether a particular field is updateable in a joined view from more than one table.
        'Pending impact on results of database procedure stored procedure
        Const PROC_NAME As String = "frmMeasConfig_ReadDataGrid"
        ' Starts as not saved, so any exception before DBUpdate leaves the flag False.
        mblnSaved = False
        Try
            Dim intRow As Integer
            ' Clearing every name first makes rows deleted in the grid disappear as named slots.
            ' Only the name is cleared, so the other properties of a cleared slot keep their old
            ' values.
            For intRow = 1 To 100
                gclsMeasConfig(intRow) = ""
            Next intRow
            ' The loop runs over every grid row, including the new-row placeholder. Grid row n
            ' maps to slot n + 1, so a nameless row in the middle leaves a gap in the slots.
            For intRow = 0 To DataGridViewMeasConfig.Rows.Count - 1
                ' A row with a blank name leaves slot intRow + 1 empty in gclsMeasConfig.
                If Len(DataGridViewMeasConfig.Item(0, intRow).Value) > 0 Then
                    gclsMeasConfig(intRow + 1) = DataGridViewMeasConfig.Item(0, intRow).Value
                    ' Cell values are assigned exactly as the grid holds them. Under Option Strict
                    ' Off, they are converted implicitly to whatever type each property takes.
                    gclsMeasConfig.StartMethod(intRow + 1) = DataGridViewMeasConfig.Item(1, intRow).Value
                    ' An empty date cell falls back to a fixed default date instead of being
                    ' passed to CDate. CDate parses non-empty text in the current culture, and
                    ' invalid text throws and ends the loop in the Catch.
                    If Len(CStr(DataGridViewMeasConfig.Item(2, intRow).Value)) > 0 Then
                        gclsMeasConfig.StartDate(intRow + 1) = CDate(DataGridViewMeasConfig.Item(2, intRow).Value)
                    Else
                        gclsMeasConfig.StartDate(intRow + 1) = CDate("2000-01-01")
                    End If
                    If Len(CStr(DataGridViewMeasConfig.Item(3, intRow).Value)) > 0 Then
                        gclsMeasConfig.StopDate(intRow + 1) = CDate(DataGridViewMeasConfig.Item(3, intRow).Value)
                    Else
                        gclsMeasConfig.StopDate(intRow + 1) = CDate("2000-01-01")
                    End If
                    ' These values come from the combo lists or from FillDataGrid's whole-number
                    ' text. A row added by the user with an empty combo cell passes its empty
                    ' value straight to the property.
                    gclsMeasConfig.MeasInterval(intRow + 1) = DataGridViewMeasConfig.Item(4, intRow).Value
                    gclsMeasConfig.BurstLength(intRow + 1) = DataGridViewMeasConfig.Item(5, intRow).Value
                    gclsMeasConfig.SpectrumInterval(intRow + 1) = DataGridViewMeasConfig.Item(6, intRow).Value
                    gclsMeasConfig.WaveInterval(intRow + 1) = DataGridViewMeasConfig.Item(7, intRow).Value
                    gclsMeasConfig.UpperFreq(intRow + 1) = DataGridViewMeasConfig.Item(8, intRow).Value
                    gclsMeasConfig.LowerFreq(intRow + 1) = DataGridViewMeasConfig.Item(9, intRow).Value
                End If
            Next intRow

            'Spara data i DB
            mblnSaved = gclsMeasConfig.DBUpdate()

        Catch excep As Exception
            ' Errors are shown and logged here. Slots already rewritten by the loop keep their new
            ' values even though DBUpdate was not reached.
            MessageBox.Show(excep.Source & ": " & excep.Message)
            ErrorLogWrite(gstrModuleName, PROC_NAME & ": " & excep.Source & ": " & excep.Message)
        End Try
    End Sub
End Class
