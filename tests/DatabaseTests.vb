Imports System.Linq
Imports BelreRio.PelsalixGlobal
Imports BelreRio.MFMAccess

''' <summary>
''' The database jobs (create, attach, repair, new, applicant, open, edit, export) run through the program's menus and forms on a database the
''' program made; what the file then holds is read back through MFMAccess.
''' </summary>
Public Class DatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' Stops the program that each test starts. xUnit makes a new instance of the test class for
    ''' each test and disposes it afterwards, so every test begins by starting the program itself.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram()
    End Sub

    ''' <summary>
    ''' Lists every table in the Jet file through an ADOX catalog, in the order the catalog gives
    ''' them. The Create test compares this list with an ordered array, so a change in that order
    ''' fails the assertion.
    ''' </summary>
    Private Function TableNames(ByVal strDatabase As String) As List(Of String)
        Dim objCatalog As New ADOX.Catalog
        Dim lst As New List(Of String)
        ' Assigning a connection string to ActiveConnection opens the file, and the catalog then
        ' reads the tables as they are on disk.
        objCatalog.ActiveConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabase
        For i = 0 To objCatalog.Tables.Count - 1
            lst.Add(objCatalog.Tables(i).Name)
        Next
        Return lst
    End Function

    ''' <summary>Runs one statement through the program's OleDb (the stand-in), as an older program version would.</summary>
    Private Sub Execute(ByVal strSQL As String)
        ' Resolves OleDbConnection and OleDbCommand by full name from the assembly that holds
        ' frmMain, so the statement runs through the types that assembly defines. The objects are
        ' late-bound, so each member call is resolved at run time.
        Dim asm = GetType(frmMain).Assembly
        Dim objConn As Object = Activator.CreateInstance(asm.GetType("System.Data.OleDb.OleDbConnection"))
        Dim objCmnd As Object = Activator.CreateInstance(asm.GetType("System.Data.OleDb.OleDbCommand"))
        ' Uses whichever database the program has configured at that moment rather than a
        ' parameter. The upgrade test sets gstructConfig.DatabaseName to the old file before
        ' calling this, so its rows land in that file before Attach runs.
        objConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gstructConfig.DatabaseName
        objConn.Open()
        objCmnd.Connection = objConn
        objCmnd.CommandText = strSQL
        objCmnd.ExecuteNonQuery()
        objConn.Close()
    End Sub

    ''' <summary>Stores a measurement with positions through MFMAccess, as the New forms do.</summary>
    Private Function StoreMeasurement(ByVal intStandard As Integer, ByVal strDescription As String, ByVal strOperator As String,
                                     ByVal strBrand As String, ByVal intApplicantNo As Integer, ByVal dteDate As Date,
                                     ParamArray astrPositions() As String) As Long
        ' Replaces the global current measurement, the object that MeasurementWrite and
        ' PositionWrite work on, so no value from an earlier call carries over. IDNo is left unset
        ' here and is read only after the writes.
        gclsCurrentMeasurement = New clsMeasurement With {.MeasStandardNo = intStandard, .Description = strDescription,
            .TestOperator = strOperator, .MeasObjectBrand = strBrand, .ApplicantNo = intApplicantNo, .MeasDate = dteDate}
        ' Index 1 of the default property holds the first measurement-object text. The Normal test
        ' compares the same index with what was typed into tbxMeasObjectDescription_1.
        gclsCurrentMeasurement(1) = strDescription & " object"
        ' The measurement is written before its positions, and the number returned at the end
        ' comes from this write. In a fresh database the first call returns 1; in the upgraded
        ' database holding measurement 7, the next call returns 8.
        MeasurementWrite()
        ' Positions are numbered from 1 in clsMeasurement while the ParamArray starts at 0, hence
        ' i - 1. With no positions the loop body never runs.
        For i = 1 To astrPositions.Length
            gclsCurrentMeasurement.PosDescription(i) = astrPositions(i - 1)
            ' Each position gets the fixed date 2000-01-01, which the export test expects at the
            ' start of every exported line, e.g. "2000-01-01 00:00:00;1;5;...".
            gclsCurrentMeasurement.MeasPositionDate(i) = #1/1/2000#
        Next
        ' The count is set after the loop and before PositionWrite. Positions later reads back
        ' exactly this many descriptions.
        gclsCurrentMeasurement.PositionsCount = astrPositions.Length
        PositionWrite()
        Return gclsCurrentMeasurement.IDNo
    End Function

    ''' <summary>
    ''' Writes the company into applicant slot 0, then rereads all applicants. The value the default
    ''' property gives for slot 0 after the reread is what the tests pass on as ApplicantNo and
    ''' later compare with the saved measurement.
    ''' </summary>
    Private Function StoreApplicant(ByVal strCompany As String) As Integer
        gclsApplicant.CompanyName(0) = strCompany
        ApplicantWrite(0)
        ApplicantAllRead()
        Return gclsApplicant(0)
    End Function

    ''' <summary>The stored measurement with its positions, read as the measurement forms read it.</summary>
    Private Function Stored(ByVal lngMeasNo As Long) As clsMeasurement
        ' Starts from a new object that holds only the number, so the read fills every field from
        ' the file and no value left over from StoreMeasurement can make an assertion pass. This
        ' also replaces the global current measurement.
        gclsCurrentMeasurement = New clsMeasurement With {.IDNo = lngMeasNo}
        MeasurementRead()
        ' Positions are read after the measurement, into the same object.
        PositionsRead()
        Return gclsCurrentMeasurement
    End Function

    Private Function Positions(ByVal clsMeas As clsMeasurement) As String()
        ' Takes descriptions 1 through PositionsCount in order; a measurement without positions
        ' gives an empty array.
        Return Enumerable.Range(1, clsMeas.PositionsCount).Select(Function(i) clsMeas.PosDescription(i)).ToArray()
    End Function

    Private Function GridColumn(ByVal dgrid As DataGridView, ByVal intColumn As Integer) As String()
        ' Reads the given column of every grid row as text, in row order. The tests use column 0
        ' for the numbers in the search grid and column 1 for descriptions.
        Return dgrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(intColumn).Value)).ToArray()
    End Function

    Private Sub Search(Optional ByVal intStandard As Integer = 0, Optional ByVal strOperator As String = Nothing,
                       Optional ByVal strBrand As String = Nothing, Optional ByVal intApplicant As Integer = 0)
        ' Sets all four filter combos on each call, so a filter from the previous call never
        ' lingers. The date pickers are not touched and keep whatever the test set.
        Dim frm = gfrmMeasMFM3000Search
        ' Standard and applicant are combo indexes, not numbers. Index 0 leaves the filter open,
        ' since Search() with no arguments lists every measurement in the date range. Standard
        ' index 2 selects the standard-2 rows, and applicant index 2 selects the second applicant
        ' stored.
        frm.cbxStandard.SelectedIndex = intStandard
        ' Operator and brand are looked up by exact item text. A text not in the list gives
        ' IndexOf -1 and so no selection.
        frm.cbxOperator.SelectedIndex = If(strOperator Is Nothing, 0, frm.cbxOperator.Items.IndexOf(strOperator))
        frm.cbxMeasObjectBrand.SelectedIndex = If(strBrand Is Nothing, 0, frm.cbxMeasObjectBrand.Items.IndexOf(strBrand))
        frm.cbxApplicant.SelectedIndex = intApplicant
        ' The results appear in dgridMeasurement after this click.
        frm.btnSearch.PerformClick()
    End Sub

    <Fact>
    Public Sub CreateMakesNewDatabaseWithFullSchemaAndAttachesIt()
        Dim strPath = Path.Combine(Folder, "DbCreate.mdb")
        ' Deletes any file left from a previous run, so Create has to make the file itself.
        If File.Exists(strPath) Then File.Delete(strPath)
        StartProgram()
        ' The replies are supplied before the menu click, in the order the dialogs come: the file
        ' path, then OK.
        Answer(strPath, "OK")
        Click(gfrmMain.mnuFileDataseCreate)
        ' Create both switches the running program to the new file and stores the path as
        ' DatabaseName in the registry key at gstrRegistryPath under LocalMachine.
        Assert.Equal(strPath, gstructConfig.DatabaseName)
        Dim rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath)
        Assert.Equal(strPath, CStr(rgKey.GetValue("DatabaseName")))
        ' Nine tables make up the full schema, and the list is compared in order.
        Assert.Equal({"tblApplicant", "tblBand", "tblDevice", "tblEPValue", "tblMeasurement", "tblMeasValue", "tblPosition", "tblReport", "tblSetup"}, TableNames(strPath))
        ' A new database has no applicants.
        Assert.Equal(0, gclsApplicant.ItemCount)
    End Sub

    <Fact>
    Public Sub AttachLoadsApplicantsAndMeasurementsOfTheChosenDatabase()
        ' The data are written in one program run, and the program is then restarted without a
        ' database argument, so only Attach can make them visible.
        Dim strPath = NewDatabase("DbAttach")
        StartProgram(strPath)
        Dim intAppNo = StoreApplicant("Volta AB")
        StoreMeasurement(2, "Hob", "Eva", "Volta", intAppNo, Now)
        StopProgram()
        StartProgram()
        Answer(strPath)
        Click(gfrmMain.mnuFileDataseAttach)
        Assert.Equal(strPath, CStr(Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath).GetValue("DatabaseName")))
        Assert.Equal(1, gclsApplicant.ItemCount)
        Assert.Equal("Volta AB", gclsApplicant.CompanyName(1))
        ' Index 1 is the first loaded item in both the applicant list and the short-measurement
        ' list.
        Assert.Equal("Hob", gclsShortMeasurement.Description(1))
        Assert.Equal(2, gclsShortMeasurement.MeasStandardNo(1))
        ' Attach must not leave TempDB.mdb behind in the start-up folder.
        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "TempDB.mdb")))
    End Sub

    <Fact>
    Public Sub RepairCompactsTheDatabaseAndKeepsItsData()
        StartProgram(NewDatabase("DbRepair"))
        ' A real measurement with two positions is stored before the churn, so that its survival
        ' through compaction can be checked.
        Dim lngMeasNo = StoreMeasurement(1, "Kitchen", "Eva", "", 0, Now, "Front", "Back")
        ' Inserting 300 value rows for measurement number 99, which has no measurement row, and
        ' then deleting them grows the file and leaves free space that only compaction gives back.
        ' That makes the size comparison after Repair meaningful.
        For i = 1 To 300
            Execute("INSERT INTO tblMeasValue ([MeasNo], [PosNo], [BandNo], [XindexNo], [MeasValue]) VALUES(99, 1, 1, " & i & ", 1.5);")
        Next
        Execute("DELETE * FROM tblMeasValue WHERE ([MeasNo] = 99);")
        ' The size is taken after the delete, so a smaller file after Repair shows that compaction
        ' ran.
        Dim lngBefore = New FileInfo(gstructConfig.DatabaseName).Length
        ' A copy left by an earlier repair that stopped half-way.
        File.WriteAllText(Path.Combine(Application.StartupPath, "TempDB.mdb"), "")
        ' Yes is supplied for the prompt that the Repair menu raises.
        Answer("Yes")
        Click(gfrmMain.mnuFileDataseRepair)
        Assert.True(New FileInfo(gstructConfig.DatabaseName).Length < lngBefore)
        ' Compaction must keep the measurement and both of its positions, in their order.
        Dim clsMeas = Stored(lngMeasNo)
        Assert.Equal("Kitchen", clsMeas.Description)
        Assert.Equal({"Front", "Back"}, Positions(clsMeas))
    End Sub

    ' Start-up and Attach bring a database of an older program version up to the current schema.
    <Fact>
    Public Sub AttachUpgradesOlderDatabaseAndKeepsItsRecords()
        ' Builds a database in an older layout by hand: tblMeasurement with an extra Luminance
        ' column, tblSetup holding only CompanyName, a tblStoredBand table, and a tblPosition with
        ' RMSValue.
        Dim strPath = NewDatabase("DbOld")
        Dim objCatalog As New ADOX.Catalog
        objCatalog.ActiveConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strPath
        Dim tblOld As New ADOX.Table With {.Name = "tblMeasurement"}
        objCatalog.Tables.Append(tblOld)
        tblOld.Columns.Append("MeasNo", ADOX.DataTypeEnum.adInteger, 0)
        tblOld.Columns.Append("MeasDate", ADOX.DataTypeEnum.adDate, 0)
        tblOld.Columns.Append("MeasStandardNo", ADOX.DataTypeEnum.adInteger, 0)
        tblOld.Columns.Append("Description", ADOX.DataTypeEnum.adVarWChar, 100)
        tblOld.Columns.Append("Luminance", ADOX.DataTypeEnum.adVarWChar, 50)
        ' MeasNo gets a primary-key index, so each measurement number is stored once.
        Dim ndxOld As New ADOX.Index With {.Name = "MeasNo", .PrimaryKey = True}
        ndxOld.Columns.Append("MeasNo")
        tblOld.Indexes.Append(ndxOld)
        Dim tblSetup As New ADOX.Table With {.Name = "tblSetup"}
        objCatalog.Tables.Append(tblSetup)
        tblSetup.Columns.Append("CompanyName", ADOX.DataTypeEnum.adVarWChar, 50)
        Dim tblStored As New ADOX.Table With {.Name = "tblStoredBand"}
        objCatalog.Tables.Append(tblStored)
        tblStored.Columns.Append("MeasNo", ADOX.DataTypeEnum.adInteger, 0)
        Dim tblPos As New ADOX.Table With {.Name = "tblPosition"}
        objCatalog.Tables.Append(tblPos)
        tblPos.Columns.Append("MeasNo", ADOX.DataTypeEnum.adInteger, 0)
        tblPos.Columns.Append("PosNo", ADOX.DataTypeEnum.adInteger, 0)
        tblPos.Columns.Append("Description", ADOX.DataTypeEnum.adVarWChar, 50)
        tblPos.Columns.Append("RMSValue", ADOX.DataTypeEnum.adSingle, 0)
        ' The program starts on its own database. Pointing gstructConfig.DatabaseName at the old
        ' file lets Execute write the old rows into it, and Attach then opens and upgrades that
        ' file.
        StartProgram()
        gstructConfig.DatabaseName = strPath
        ' One measurement numbered 7 with a date, one setup row and one position; all of these
        ' must survive the upgrade.
        Execute("INSERT INTO tblMeasurement ([MeasNo], [MeasDate], [MeasStandardNo], [Description], [Luminance]) VALUES(7, #2020-05-04 10:00:00#, 1, 'Old hall', '80');")
        Execute("INSERT INTO tblSetup ([CompanyName]) VALUES('Pelsalix');")
        Execute("INSERT INTO tblPosition ([MeasNo], [PosNo], [Description], [RMSValue]) VALUES(7, 1, 'Door', 12.5);")
        Answer(strPath)
        Click(gfrmMain.mnuFileDataseAttach)
        ' The upgrade drops tblStoredBand.
        Assert.DoesNotContain("tblStoredBand", TableNames(strPath))
        Dim clsMeas = Stored(7)
        Assert.Equal("Old hall", clsMeas.Description)
        Assert.Equal(#5/4/2020 10:00:00 AM#, clsMeas.MeasDate)
        Assert.Equal({"Door"}, Positions(clsMeas))
        ' The catalog opened before the upgrade is queried again. A removed column makes the
        ' Columns lookup throw ArgumentException, so these two lines check that Luminance and
        ' CompanyName are gone.
        Assert.Throws(Of ArgumentException)(Function() objCatalog.Tables("tblMeasurement").Columns("Luminance"))
        Assert.Throws(Of ArgumentException)(Function() objCatalog.Tables("tblSetup").Columns("CompanyName"))
        ' The old setup row has no counter yet: a new measurement continues after the highest stored number.
        Assert.Equal(8L, StoreMeasurement(1, "New hall", "Eva", "", 0, Now))
    End Sub

    <Fact>
    Public Sub NewNormalSavesMeasurementWithPositions()
        ' Stored(1) works because the first measurement in a fresh database gets number 1.
        StartProgram(NewDatabase("DbNewNormal"))
        Dim intAppNo = StoreApplicant("Volta AB")
        Click(gfrmMain.mnuFileNew1)
        Dim frm = gfrmNewMeasMFM3000Normal
        ' Index 0 is the only applicant. The EN50366 New form lists no "New Applicant" entry, as
        ' the applicant test shows.
        frm.cbxApplicant.SelectedIndex = 0
        frm.tbxDescription.Text = "Kitchen"
        frm.tbxMeasObjectDescription_1.Text = "Oven"
        frm.tbxOperator.Text = "Eva"
        frm.tbxPosDescription.Text = "Front"
        frm.btnAdd.PerformClick()
        frm.tbxPosDescription.Text = "Back"
        frm.btnAdd.PerformClick()
        ' Cleared so that the save message is the only one checked.
        Messages.Clear()
        Answer("OK")
        frm.btnSave.PerformClick()
        Assert.Equal({"Saved!"}, Messages)
        ' Grid column 1 keeps the added descriptions in the order they were added.
        Assert.Equal({"Front", "Back"}, GridColumn(frm.dgridPositions, 1))
        Dim clsMeas = Stored(1)
        ' New ▸ Normal stores standard 1; the EN50366, ICNIRP and IEC62233 tests expect 2, 3 or 4,
        ' and 5.
        Assert.Equal(1, clsMeas.MeasStandardNo)
        Assert.Equal(intAppNo, clsMeas.ApplicantNo)
        Assert.Equal("Kitchen", clsMeas.Description)
        Assert.Equal("Oven", clsMeas(1))
        Assert.Equal("Eva", clsMeas.TestOperator)
        Assert.Equal({"Front", "Back"}, Positions(clsMeas))
    End Sub

    <Fact>
    Public Sub NewEN50366SavesMeasurementWithPositions()
        StartProgram(NewDatabase("DbNewEN50366"))
        Dim intAppNo = StoreApplicant("Volta AB")
        Click(gfrmMain.mnuFileNew2)
        Dim frm = gfrmNewMeasMFM3000EN50366
        frm.cbxApplicant.SelectedIndex = 0
        frm.tbxDescription.Text = "Hob test"
        frm.tbxMeasObjectBrand.Text = "Volta"
        frm.tbxMeasObjectModel.Text = "H4"
        frm.tbxAmbTemperature.Text = "21"
        frm.tbxCouplingFactor.Text = "0.5"
        frm.tbxOpConditions_2.Text = "Full power"
        frm.tbxPosDescription.Text = "Left zone"
        frm.btnAdd.PerformClick()
        Answer("OK")
        frm.btnSave.PerformClick()
        Dim clsMeas = Stored(1)
        Assert.Equal(2, clsMeas.MeasStandardNo)
        Assert.Equal(intAppNo, clsMeas.ApplicantNo)
        Assert.Equal("Hob test", clsMeas.Description)
        Assert.Equal("Volta", clsMeas.MeasObjectBrand)
        Assert.Equal("H4", clsMeas.MeasObjectModel)
        ' Temperature and coupling factor are stored and read back as the text typed, e.g. "0.5"
        ' rather than a number.
        Assert.Equal("21", clsMeas.AmbientTemperature)
        Assert.Equal("0.5", clsMeas.CouplingFactor)
        Assert.Equal("Full power", clsMeas.OpConditions(2))
        Assert.Equal({"Left zone"}, Positions(clsMeas))
    End Sub

    ' Both ICNIRP standards use one form; the menu entry decides the standard stored.
    <Fact>
    Public Sub NewICNIRPPublicAndOccupationalSaveTheirStandards()
        StartProgram(NewDatabase("DbNewICNIRP"))
        Dim intAppNo = StoreApplicant("Volta AB")
        Click(gfrmMain.mnuFileNew3)
        Dim frm = gfrmNewMeasMFM3000ICNIRP
        frm.cbxApplicant.SelectedIndex = 0
        frm.tbxDescription.Text = "Substation"
        frm.tbxMeasObjectLocation_2.Text = "Basement"
        frm.tbxMeasPositions_4.Text = "1 m"
        frm.tbxEquipmentInUse_1.Text = "Transformer"
        frm.tbxPosDescription.Text = "Wall"
        frm.btnAdd.PerformClick()
        Answer("OK")
        frm.btnSave.PerformClick()
        ' The first form is still open after its save, and Yes is supplied for the prompt to close
        ' it before New ▸ occupational opens.
        Answer("Yes")
        Click(gfrmMain.mnuFileNew4)
        ' The global now names the second form instance, so it is used directly instead of frm.
        gfrmNewMeasMFM3000ICNIRP.tbxDescription.Text = "Workshop"
        Answer("OK")
        gfrmNewMeasMFM3000ICNIRP.btnSave.PerformClick()
        Dim clsMeas = Stored(1)
        Assert.Equal(3, clsMeas.MeasStandardNo)
        Assert.Equal(intAppNo, clsMeas.ApplicantNo)
        Assert.Equal("Substation", clsMeas.Description)
        ' clsMeas(2) is the location typed into tbxMeasObjectLocation_2.
        Assert.Equal("Basement", clsMeas(2))
        Assert.Equal("1 m", clsMeas.MeasPosition(4))
        ' The equipment-in-use text is read back through OpConditions(1).
        Assert.Equal("Transformer", clsMeas.OpConditions(1))
        Assert.Equal({"Wall"}, Positions(clsMeas))
        ' Each Stored call does a fresh read, and the second measurement carries standard 4.
        Assert.Equal(4, Stored(2).MeasStandardNo)
        Assert.Equal("Workshop", Stored(2).Description)
    End Sub

    <Fact>
    Public Sub NewIEC62233SavesMeasurementWithPositions()
        StartProgram(NewDatabase("DbNewIEC62233"))
        Dim intAppNo = StoreApplicant("Volta AB")
        Click(gfrmMain.mnuFileNew5)
        Dim frm = gfrmNewMeasMFM3000IEC62233
        frm.cbxApplicant.SelectedIndex = 0
        frm.tbxDescription.Text = "Hair dryer"
        frm.tbxMeasObjectSerialNo.Text = "S-12"
        frm.tbxMeasDistance.Text = "30 cm"
        frm.tbxComment_3.Text = "Max fan"
        frm.tbxPosDescription.Text = "Nozzle"
        frm.btnAdd.PerformClick()
        frm.tbxPosDescription.Text = "Handle"
        frm.btnAdd.PerformClick()
        Answer("OK")
        frm.btnSave.PerformClick()
        Dim clsMeas = Stored(1)
        Assert.Equal(5, clsMeas.MeasStandardNo)
        Assert.Equal(intAppNo, clsMeas.ApplicantNo)
        Assert.Equal("Hair dryer", clsMeas.Description)
        Assert.Equal("S-12", clsMeas.MeasObjectSerialNo)
        Assert.Equal("30 cm", clsMeas.MeasDistance)
        Assert.Equal("Max fan", clsMeas.Comments(3))
        Assert.Equal({"Nozzle", "Handle"}, Positions(clsMeas))
    End Sub

    ' "No" to the close prompt of another New keeps the open form, which stores its own standard.
    <Fact>
    Public Sub KeptNewFormStoresItsOwnStandard()
        StartProgram(NewDatabase("DbNewKept"))
        Click(gfrmMain.mnuFileNew1)
        Dim frm = gfrmNewMeasMFM3000Normal
        frm.tbxDescription.Text = "Kitchen"
        Messages.Clear()
        ' No to the close prompt of New ▸ occupational leaves the Normal form open, and the ICNIRP
        ' form is never opened.
        Answer("No")
        Click(gfrmMain.mnuFileNew4)
        Assert.Equal({"Are you sure about closing existing form?"}, Messages)
        Assert.Null(gfrmNewMeasMFM3000ICNIRP)
        Answer("OK")
        frm.btnSave.PerformClick()
        ' The kept form stores standard 1, not the 4 of the menu entry that was refused.
        Assert.Equal(1, Stored(1).MeasStandardNo)
    End Sub

    ' The other New entries treat an open IEC62233 New form as New ▸ IEC62233 does.
    <Fact>
    Public Sub NewNormalAsksBeforeClosingIEC62233Form()
        StartProgram(NewDatabase("DbNewOverIEC"))
        Click(gfrmMain.mnuFileNew5)
        Dim frmIEC = gfrmNewMeasMFM3000IEC62233
        Messages.Clear()
        Answer("Yes")
        Click(gfrmMain.mnuFileNew1)
        Assert.Equal({"Are you sure about closing existing form?"}, Messages)
        ' Yes closes and disposes the IEC62233 form and clears its global before the Normal form
        ' opens.
        Assert.True(frmIEC.IsDisposed)
        Assert.Null(gfrmNewMeasMFM3000IEC62233)
        gfrmNewMeasMFM3000Normal.tbxDescription.Text = "Kitchen"
        Answer("OK")
        gfrmNewMeasMFM3000Normal.btnSave.PerformClick()
        Assert.Equal(1, Stored(1).MeasStandardNo)
    End Sub

    ' Close on a New form asks only while there are unsaved edits; No keeps the form.
    <Fact>
    Public Sub NewFormAsksBeforeClosingWithUnsavedEdits()
        StartProgram(NewDatabase("DbUnsaved"))
        Click(gfrmMain.mnuFileNew1)
        Dim frm = gfrmNewMeasMFM3000Normal
        frm.tbxDescription.Text = "Kitchen"
        Messages.Clear()
        ' The typed description alone makes the form count as unsaved, so Close asks, and No keeps
        ' the form open.
        Answer("No")
        frm.btnClose.PerformClick()
        Assert.Equal({"Are you sure about closing without saving first?"}, Messages)
        Assert.False(frm.IsDisposed)
        Answer("OK")
        frm.btnSave.PerformClick()
        frm.btnClose.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Null(gfrmNewMeasMFM3000Normal)
        ' There are two messages in all, the close prompt and the save message, so closing after
        ' the save asks nothing more.
        Assert.Equal(2, Messages.Count)
    End Sub

    <Fact>
    Public Sub ApplicantIsAddedChangedAndDeletedAndListedInNewForms()
        StartProgram(NewDatabase("DbApplicant"))
        Click(gfrmMain.mnuFileApplicant)
        Dim frm = gfrmApplicant
        frm.tbxCompanyName.Text = "Volta AB"
        frm.tbxDepartment.Text = "Lab"
        frm.tbxCity.Text = "Lund"
        Messages.Clear()
        Answer("OK")
        frm.btnSave.PerformClick()
        Assert.Equal({"Saved!"}, Messages)
        ' The applicant combo lists a "New Applicant" entry, then each applicant as number,
        ' company and department.
        Assert.Equal({"New Applicant", "1 Volta AB Lab"}, frm.cbxApplicant.Items.Cast(Of String).ToArray())
        frm.tbxDepartment.Text = "Test"
        Answer("OK")
        ' Saving again with the department changed updates the same applicant rather than adding
        ' one, so the New form lists a single entry with the new department.
        frm.btnSave.PerformClick()
        Click(gfrmMain.mnuFileNew2)
        Assert.Equal({"1 Volta AB Test"}, gfrmNewMeasMFM3000EN50366.cbxApplicant.Items.Cast(Of String).ToArray())
        ' A fresh clsApplicant and a reread check what the file holds rather than what stayed in
        ' memory.
        gclsApplicant = New clsApplicant
        ApplicantAllRead()
        Assert.Equal(1, gclsApplicant.ItemCount)
        Assert.Equal("Lund", gclsApplicant.City(1))
        ' The designer hides the Delete button; its handler is the program's way to delete.
        GetType(frmApplicant).GetMethod("btnDelete_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.btnDelete, EventArgs.Empty})
        ' After the delete only "New Applicant" is left in the combo, and the reread finds no
        ' applicants.
        Assert.Equal({"New Applicant"}, frm.cbxApplicant.Items.Cast(Of String).ToArray())
        gclsApplicant = New clsApplicant
        ApplicantAllRead()
        Assert.Equal(0, gclsApplicant.ItemCount)
    End Sub

    <Fact>
    Public Sub OpenListsMeasurementsAndOpensTheFormOfEachStandard()
        StartProgram(NewDatabase("DbOpen"))
        ' There is one measurement per standard, 1 to 5, so grid row intRow holds measurement
        ' intRow + 1 of standard intRow + 1.
        StoreMeasurement(1, "Normal one", "Eva", "", 0, Now, "P1")
        StoreMeasurement(2, "EN one", "Eva", "", 0, Now, "P1")
        StoreMeasurement(3, "ICNIRP public", "Eva", "", 0, Now, "P1")
        StoreMeasurement(4, "ICNIRP occupational", "Eva", "", 0, Now, "P1")
        StoreMeasurement(5, "IEC one", "Eva", "Volta", 0, Now, "Nozzle", "Handle")
        Dim astrDescriptions = {"Normal one", "EN one", "ICNIRP public", "ICNIRP occupational", "IEC one"}
        ' ICNIRP public and occupational share one form type, so that type appears twice.
        Dim aForms As Type() = {GetType(frmMeasurementMFM3000Normal), GetType(frmMeasurementMFM3000EN50366), GetType(frmMeasurementMFM3000ICNIRP), GetType(frmMeasurementMFM3000ICNIRP), GetType(frmMeasurementMFM3000IEC62233)}
        For intRow = 0 To 4
            ' Open asks before it closes the measurement form opened last.
            If intRow > 0 Then Answer("Yes")
            Click(gfrmMain.mnuFileOpen)
            Search()
            ' Every search lists all five numbers, in the padded text the grid shows.
            Assert.Equal({"   1 ", "   2 ", "   3 ", "   4 ", "   5 "}, GridColumn(gfrmMeasMFM3000Search.dgridMeasurement, 0))
            ClickCell(gfrmMeasMFM3000Search.dgridMeasurement, intRow)
            Dim frm = gfrmMain.ActiveMdiChild
            Assert.IsType(aForms(intRow), frm)
            ' The caption comes from gstrMeasStandard indexed by the standard number, so row
            ' intRow maps to index intRow + 1.
            Assert.Equal("Measurement according to " & gstrMeasStandard(intRow + 1), frm.Text)
            ' The description box is found by control name, since the form type changes from row
            ' to row.
            Assert.Equal(astrDescriptions(intRow), Controls(frm).First(Function(c) c.Name = "tbxDescription").Text)
            ' Each opened form shows its positions in column 1 of its first grid, and only the IEC
            ' measurement has two.
            Assert.Equal(If(intRow = 4, {"Nozzle", "Handle"}, {"P1"}), GridColumn(Controls(frm).OfType(Of DataGridView).First(), 1))
        Next
        Assert.Equal("Volta", gfrmMeasurementMFM3000IEC62233.tbxMeasObjectBrand.Text)
        ' The form is kept before the next Open, which after Yes must dispose it and clear the
        ' global.
        Dim frmIEC = gfrmMeasurementMFM3000IEC62233
        Answer("Yes")
        Click(gfrmMain.mnuFileOpen)
        Assert.True(frmIEC.IsDisposed)
        Assert.Null(gfrmMeasurementMFM3000IEC62233)
    End Sub

    ' The search form's filters: standard, operator, brand, applicant and the date range.
    <Fact>
    Public Sub SearchFiltersByStandardOperatorBrandApplicantAndDate()
        StartProgram(NewDatabase("DbSearch"))
        Dim intVolta = StoreApplicant("Volta AB")
        Dim intOhm = StoreApplicant("Ohm Oy")
        ' A and B are dated now, C one hour earlier and D two months earlier. The search form's
        ' default date range leaves D out, as the first search shows.
        StoreMeasurement(1, "A", "Eva", "Volta", intVolta, Now)
        StoreMeasurement(2, "B", "eva", "Ampere", intOhm, Now)
        StoreMeasurement(2, "C", "Per", "Volta", intOhm, Now.AddHours(-1))
        StoreMeasurement(2, "D", "Per", "Volta", intOhm, Now.AddMonths(-2))
        Click(gfrmMain.mnuFileOpen)
        Dim dgrid = gfrmMeasMFM3000Search.dgridMeasurement
        Search()
        Assert.Equal({"A", "B", "C"}, GridColumn(dgrid, 1))
        Search(intStandard:=2)
        Assert.Equal({"B", "C"}, GridColumn(dgrid, 1))
        ' "Eva" also matches B's operator "eva", so the operator filter does not separate by case.
        Search(strOperator:="Eva")
        Assert.Equal({"A", "B"}, GridColumn(dgrid, 1))
        ' The brand filter keeps A and C, while D, also Volta, lies outside the date range.
        Search(strBrand:="Volta")
        Assert.Equal({"A", "C"}, GridColumn(dgrid, 1))
        ' Applicant index 2 is Ohm Oy, the second applicant stored.
        Search(intApplicant:=2)
        Assert.Equal({"B", "C"}, GridColumn(dgrid, 1))
        Search(intStandard:=2, strBrand:="Volta", intApplicant:=2)
        Assert.Equal({"C"}, GridColumn(dgrid, 1))
        ' Moving the start three months back brings D into the range.
        gfrmMeasMFM3000Search.FromDateTimePicker.Value = Now.AddMonths(-3)
        Search()
        Assert.Equal({"A", "B", "C", "D"}, GridColumn(dgrid, 1))
        ' Moving the end to one month back then leaves only D.
        gfrmMeasMFM3000Search.ToDateTimePicker.Value = Now.AddMonths(-1)
        Search()
        Assert.Equal({"D"}, GridColumn(dgrid, 1))
    End Sub

    <Fact>
    Public Sub EditedMeasurementAndPositionsAreSaved()
        StartProgram(NewDatabase("DbEdit"))
        Dim lngMeasNo = StoreMeasurement(1, "Kitchen", "Eva", "", 0, Now, "Front", "Back", "Side")
        Click(gfrmMain.mnuFileOpen)
        Search()
        ClickCell(gfrmMeasMFM3000Search.dgridMeasurement, 0)
        Dim frm = gfrmMeasurementMFM3000Normal
        Dim dgrid = frm.dgridPositions
        ' The cell edit goes through the editing control and EndEdit, as typing would, turning
        ' Back into Rear.
        dgrid.CurrentCell = dgrid.Rows(1).Cells(1)
        dgrid.BeginEdit(True)
        dgrid.EditingControl.Text = "Rear"
        dgrid.EndEdit()
        Messages.Clear()
        ' The grid edit alone makes the form count as unsaved, so closing asks, and No keeps it
        ' open.
        Answer("No")
        frm.btnClose.PerformClick()
        Assert.Equal({"Are you sure about closing without saving first?"}, Messages)
        frm.tbxDescription.Text = "Kitchen 2"
        frm.tbxComment_1.Text = "Door open"
        ' Starting from Front, Rear, Side, Move Down on Front gives Rear, Front, Side. Front is
        ' absent at the end, so the confirmed delete removes it. Add and Move Up on row 2 then
        ' leave Rear, ---, Side.
        ClickCell(dgrid, 0)
        frm.btnMovePosDown.PerformClick()
        Answer("Yes")
        frm.btnDeletePos.PerformClick()
        frm.btnAddPos.PerformClick()
        ClickCell(dgrid, 2)
        frm.btnMovePosUp.PerformClick()
        Assert.Equal({"Rear", "---", "Side"}, GridColumn(dgrid, 1))
        Answer("OK")
        frm.btnSave.PerformClick()
        ' Closing after the save asks nothing and disposes the form.
        frm.btnClose.PerformClick()
        Assert.True(frm.IsDisposed)
        Dim clsMeas = Stored(lngMeasNo)
        Assert.Equal("Kitchen 2", clsMeas.Description)
        Assert.Equal("Door open", clsMeas.Comments(1))
        Assert.Equal({"Rear", "---", "Side"}, Positions(clsMeas))
    End Sub

    <Fact>
    Public Sub ExportCurrentMeasurementWritesOneLinePerPosition()
        StartProgram(NewDatabase("DbExport"))
        StoreMeasurement(1, "Kitchen", "Eva", "", 0, Now, "Front", "Back")
        ' Band values go on the object still current from StoreMeasurement, which already holds
        ' the measurement number, and BandWrite stores them.
        gclsCurrentMeasurement.BandStandardNo(1, 1) = 1
        gclsCurrentMeasurement.LowFreqLimit(1, 1) = 5
        gclsCurrentMeasurement.HighFreqLimit(1, 1) = 2000
        gclsCurrentMeasurement.RMSValue(1, 1) = 12.5
        gclsCurrentMeasurement.HighValue(1, 1) = 10.25
        gclsCurrentMeasurement.FreqHiValue(1, 1) = 50
        BandWrite(1)
        Click(gfrmMain.mnuFileOpen)
        Search()
        ClickCell(gfrmMeasMFM3000Search.dgridMeasurement, 0)
        Dim strFile = Path.Combine(Folder, "DbExport.txt")
        If File.Exists(strFile) Then File.Delete(strFile)
        Answer(strFile, "OK")
        ' The menu bar as the main window shows it while the maximized measurement form is open.
        Assert.Equal(FormWindowState.Maximized, gfrmMain.ActiveMdiChild.WindowState)
        ' ActiveMenu is not public, so it is read by reflection. The walk then goes File, Export,
        ' Export measurement, matching each level by its Text rather than by reference.
        Dim mnuShown As Menu = GetType(Form).GetProperty("ActiveMenu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(gfrmMain)
        For Each mnuEntry In {gfrmMain.mnuFile, gfrmMain.mnuFileExport, gfrmMain.mnuFileExportMeasurement}
            mnuShown = mnuShown.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = mnuEntry.Text)
        Next
        ' Clicking the entry found in the shown menu runs the export as a user would.
        Click(mnuShown)
        ' There is one line per position. The first carries the date and the band values 1, 5,
        ' 2000, 12.5, 10.25 and 50 set above. The second position has no band written, so its line
        ' holds 0 and -1 in those places.
        Assert.Equal({"2000-01-01 00:00:00;1;5;2000;0;12.5;10.25;50;-1;-1", "2000-01-01 00:00:00;0;-1;-1;0;-1;-1;-1;-1;-1"}, File.ReadAllLines(strFile))
    End Sub

End Class
