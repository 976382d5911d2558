' Keeps the program's Access database in step with its in-memory measurement objects. At start-up
' AccessDatabaseInit builds the connection string, runs the ADOX schema routines (which create
' missing tables, add columns and indexes and drop obsolete columns and tables), compacts the
' file, and then loads the setup counter, applicants, measurement summaries and reports into
' global objects. The data routines each open their own OleDb connection from
' gstructConfig.DatabaseConnectionString and work on the rows belonging to
' gclsCurrentMeasurement.IDNo or to one slot of a global list. Most write routines replace data by
' deleting the matching rows and inserting fresh ones. Every failure is written to the log through
' ErrorLogWrite and never raised to the caller.
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Object
Imports System.IO
Imports System.Globalization


Module MFMAccess

#Region "Access members"

    ''' <summary>
    ''' Prefix for the procedure names passed to ErrorLogWrite, so each log entry names its routine
    ''' as MFMAccess_ followed by the routine name.
    ''' </summary>
    Const strModuleName As String = "MFMAccess"
    ''' <summary>
    ''' Upper bound of the position slots. PositionsRead clears the slots from 0 up to and including
    ''' this value before it loads a measurement.
    ''' </summary>
    Const MAXPOSITIONS As Integer = gcintMaxMeasurementCount

#Region "Functions of the Database Update"

    ''' <summary>
    ''' Brings tblSetup to its current shape. It creates the table when it is absent, makes sure the
    ''' two counter columns LastMeasNo and LastAppNo exist, and drops five company columns. Unlike
    ''' the other table routines it defines no index, so the single-row rule for this table is kept
    ''' only by SetupWrite and the counter routines.
    ''' </summary>
    Private Sub tblSetupUpdate()

        Const strProcName As String = strModuleName & "_tblSetupUpdate"

        ' The catalog is bound to the live database further down. Tables taken from it or appended
        ' to it are changed directly in the file, with no separate save step.
        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table

        Dim blnTableExists As Boolean = False
        Dim i As Integer

        Try

            ' Assigning the connection string opens the catalog on the configured database. If
            ' this fails, the Catch logs the error and no schema change is made for this table.
            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            ' Linear scan over all table names with an exact, case-sensitive string comparison.
            ' Exit For stops at the first match.
            For i = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(i).Name = "tblSetup" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            If blnTableExists = True Then

                ' An existing table is taken from the catalog, so the column calls below alter it
                ' in place and its rows are kept.
                tblNew = dbCatalog.Tables("tblSetup")

            Else

                ' A new table needs its name before Append. It is appended empty, and the same
                ' ColumnAppend calls used for an existing table then give it its columns, so both
                ' paths share one column list.
                tblNew.Name = "tblSetup"

                dbCatalog.Tables.Append(tblNew)

            End If

            ' ColumnAppend discards its own errors. A column that cannot be added leaves the table
            ' as it was and the next call still runs, which is what lets this routine run at every
            ' start-up.
            Call ColumnAppend(tblNew, "LastMeasNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "LastAppNo", ADOX.DataTypeEnum.adInteger)
            ' ColumnDelete likewise ignores a failed delete, so the list of old columns can be
            ' given without first checking which of them are present.
            Call ColumnDelete(tblNew, "CompanyName")
            Call ColumnDelete(tblNew, "CompanyDept")
            Call ColumnDelete(tblNew, "CompanyAdress")
            Call ColumnDelete(tblNew, "CompanyCity")
            Call ColumnDelete(tblNew, "CompanyCountry")

            ' Re-reads the table collection so that later users of the catalog see the changed
            ' definitions.
            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            ' The error is logged with the procedure name and not rethrown, so
            ' UpdateAccessDatabase goes on with the next table.
            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            ' Dropping the references and forcing a collection with finalizers lets the COM
            ' wrappers of the catalog and table be released before the next routine opens the same
            ' file.
            dbCatalog = Nothing
            tblNew = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Creates or upgrades tblMeasValue, the store of single measured points that MeasValueWrite
    ''' fills and MeasValueRead loads. It rebuilds four single-column ascending indexes, makes sure
    ''' the five data columns exist, and drops twelve older columns.
    ''' </summary>
    Private Sub tblMeasValueUpdate()

        Const strProcName As String = strModuleName & "_tblMeasValueUpdate"

        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table
        ' The index definitions are built in memory first and attached to the table only after its
        ' columns exist, because each index names its column.
        Dim ndxNew1 As New ADOX.Index
        Dim ndxNew2 As New ADOX.Index
        Dim ndxNew3 As New ADOX.Index
        Dim ndxNew4 As New ADOX.Index

        Dim blnTableExists As Boolean = False
        Dim iC As Integer
        Dim iT As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For iT = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(iT).Name = "tblMeasValue" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            ' None of these indexes is a primary key. MeasValueWrite stores many rows per
            ' measurement, position and band, so each of these columns must be allowed to repeat.
            ndxNew1.Name = "MeasNo"
            ndxNew1.PrimaryKey = False
            ndxNew1.Columns.Append("MeasNo")
            ndxNew1.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            ndxNew2.Name = "PosNo"
            ndxNew2.PrimaryKey = False
            ndxNew2.Columns.Append("PosNo")
            ndxNew2.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            ndxNew3.Name = "BandNo"
            ndxNew3.PrimaryKey = False
            ndxNew3.Columns.Append("BandNo")
            ndxNew3.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            ' This index is named IndexNo but covers the XindexNo column. The later ColumnDelete
            ' of "IndexNo" names a column of that name, not this index.
            ndxNew4.Name = "IndexNo"
            ndxNew4.PrimaryKey = False
            ndxNew4.Columns.Append("XindexNo")
            ndxNew4.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            If blnTableExists = True Then

                tblNew = dbCatalog.Tables("tblMeasValue")

                ' The For bound is evaluated once. With three indexes the loop runs three times,
                ' and each pass removes whatever now sits at position 0, because the collection
                ' shifts down after every delete. Deleting by a rising index would skip entries.
                For iC = 0 To tblNew.Indexes.Count - 1

                    tblNew.Indexes.Delete(0)

                Next

            Else

                tblNew.Name = "tblMeasValue"

                dbCatalog.Tables.Append(tblNew)

            End If

            ' Columns must exist before IndexAppend, since each prepared index refers to its
            ' column by name.
            Call ColumnAppend(tblNew, "MeasNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "PosNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "BandNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "XindexNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "MeasValue", ADOX.DataTypeEnum.adSingle)

            ' IndexAppend discards errors too, so an index that cannot be created leaves the table
            ' without it and produces no log entry.
            Call IndexAppend(tblNew, ndxNew1)
            Call IndexAppend(tblNew, ndxNew2)
            Call IndexAppend(tblNew, ndxNew3)
            Call IndexAppend(tblNew, ndxNew4)

            ' The obsolete columns are removed only after the new indexes are in place. None of
            ' the dropped names is a column of the four new indexes.
            Call ColumnDelete(tblNew, "IndexNo")
            Call ColumnDelete(tblNew, "DeviceNo")
            Call ColumnDelete(tblNew, "LogDate")
            Call ColumnDelete(tblNew, "MeasStd")
            Call ColumnDelete(tblNew, "BandLimitLow")
            Call ColumnDelete(tblNew, "BandLimitHigh")
            Call ColumnDelete(tblNew, "ZoomMode")
            Call ColumnDelete(tblNew, "RMSValue")
            Call ColumnDelete(tblNew, "HighValue")
            Call ColumnDelete(tblNew, "SecondValue")
            Call ColumnDelete(tblNew, "FreqHiValue")
            Call ColumnDelete(tblNew, "FreqSecondValue")

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing
            tblNew = Nothing
            ndxNew1 = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Creates or upgrades tblEPValue, which holds the numbered EPValue entries of each
    ''' measurement. It uses non-unique indexes on MeasNo and IndexNo and three columns, matching
    ''' what EPValueWrite inserts and EPValueRead sorts on.
    ''' </summary>
    Private Sub tblEPValueUpdate()

        Const strProcName As String = strModuleName & "_tblEPValueUpdate"

        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table
        Dim ndxNew1 As New ADOX.Index
        Dim ndxNew2 As New ADOX.Index

        Dim blnTableExists As Boolean = False
        Dim iC As Integer
        Dim iT As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For iT = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(iT).Name = "tblEPValue" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            ndxNew1.Name = "MeasNo"
            ndxNew1.PrimaryKey = False
            ndxNew1.Columns.Append("MeasNo")
            ndxNew1.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            ' Unlike tblMeasValue, this table keeps a real IndexNo column, and this index covers
            ' it.
            ndxNew2.Name = "IndexNo"
            ndxNew2.PrimaryKey = False
            ndxNew2.Columns.Append("IndexNo")
            ndxNew2.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            If blnTableExists = True Then

                tblNew = dbCatalog.Tables("tblEPValue")

                ' The existing indexes are cleared first and recreated below, so a rerun does not
                ' pile up duplicate index definitions.
                For iC = 0 To tblNew.Indexes.Count - 1

                    tblNew.Indexes.Delete(0)

                Next

            Else

                tblNew.Name = "tblEPValue"

                dbCatalog.Tables.Append(tblNew)

            End If

            Call ColumnAppend(tblNew, "MeasNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "IndexNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "EPValue", ADOX.DataTypeEnum.adSingle)

            Call IndexAppend(tblNew, ndxNew1)
            Call IndexAppend(tblNew, ndxNew2)

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing
            tblNew = Nothing
            ndxNew1 = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Creates or upgrades tblMeasurement, one row per measurement keyed by MeasNo. Its column list
    ''' is the schema that MeasurementWrite, MeasurementRead and MeasurementAllRead rely on.
    ''' </summary>
    Private Sub tblMeasurementUpdate()

        Const strProcName As String = strModuleName & "_tblMeasurementUpdate"

        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table
        Dim ndxNew1 As New ADOX.Index

        Dim blnTableExists As Boolean = False
        Dim iT As Integer
        Dim iC As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For iT = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(iT).Name = "tblMeasurement" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            ' MeasNo is the primary key of this table. A second insert with the same number is
            ' rejected by the database, and new numbers are drawn from Read_UpdateLastMeasNo.
            ndxNew1.Name = "MeasNo"
            ndxNew1.PrimaryKey = True
            ndxNew1.Columns.Append("MeasNo")
            ndxNew1.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            If blnTableExists = True Then

                tblNew = dbCatalog.Tables("tblMeasurement")

                For iC = 0 To tblNew.Indexes.Count - 1

                    tblNew.Indexes.Delete(0)

                Next

            Else

                tblNew.Name = "tblMeasurement"

                dbCatalog.Tables.Append(tblNew)

            End If

            Call ColumnAppend(tblNew, "MeasNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "MeasDate", ADOX.DataTypeEnum.adDate)
            Call ColumnAppend(tblNew, "ApplicantNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "MeasStandardNo", ADOX.DataTypeEnum.adInteger)
            ' The size argument sets the maximum text length. It is 100 characters for the text
            ' columns of this table, against 50 in tblDevice, tblApplicant and most of tblReport.
            Call ColumnAppend(tblNew, "Description", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectBrand", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectType", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectModel", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectSerialNo", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectElData", ADOX.DataTypeEnum.adVarWChar, 100)
            ' The screen size is an integer column. MeasurementWrite inlines it as a number rather
            ' than passing it as a parameter.
            Call ColumnAppend(tblNew, "MeasObjectScreenSize", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "MeasObjectDescription_1", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectDescription_2", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectDescription_3", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectComment_1", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectComment_2", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasObjectComment_3", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "TestOperator", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "AmbientTemperature", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "AmbientHumidity", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasPosition_1", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasPosition_2", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasPosition_3", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasPosition_4", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasDistance", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "CouplingFactor", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "OpConditions_1", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "OpConditions_2", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "OpConditions_3", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "OpConditions_4", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "Comments_1", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "Comments_2", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "Comments_3", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "TestInstrument_1", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "TestInstrument_2", ADOX.DataTypeEnum.adVarWChar, 100)
            ' MaxValuePos is stored as text, not as a number.
            Call ColumnAppend(tblNew, "MaxValuePos", ADOX.DataTypeEnum.adVarWChar, 100)

            Call IndexAppend(tblNew, ndxNew1)

            Call ColumnDelete(tblNew, "Luminance")
            Call ColumnDelete(tblNew, "DisplayMode")

            ' Format$ turns 0 to 4 into "0" to "4", so this loop drops Instrument_0 through
            ' Instrument_4 wherever they are present.
            For iC = 0 To 4

                Call ColumnDelete(tblNew, "Instrument_" & Format$(iC))

            Next

            ' Further old single columns are dropped in the same silent way. A name that is absent
            ' costs nothing.
            Call ColumnDelete(tblNew, "OpConditions")
            Call ColumnDelete(tblNew, "Comment")
            Call ColumnDelete(tblNew, "TestInstruments")
            Call ColumnDelete(tblNew, "TestType")
            Call ColumnDelete(tblNew, "TestElData")
            Call ColumnDelete(tblNew, "MeasObjectClass")
            Call ColumnDelete(tblNew, "MeasObjectComment")
            Call ColumnDelete(tblNew, "MeasPositions")

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing
            tblNew = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Creates or upgrades tblDevice, whose primary key is the Name text column, with three other
    ''' columns.
    ''' </summary>
    Private Sub tblDeviceUpdate()

        Const strProcName As String = strModuleName & "_tblDeviceUpdate"

        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table
        Dim ndxNew As New ADOX.Index

        Dim blnTableExists As Boolean = False
        Dim iT As Integer
        Dim iC As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For iT = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(iT).Name = "tblDevice" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            ndxNew.Name = "Device"
            ndxNew.PrimaryKey = True
            ' The index column is given by name and type. The key can only take effect once the
            ' Name column exists, which the ColumnAppend calls below ensure before IndexAppend
            ' runs.
            ndxNew.Columns.Append("Name", ADOX.DataTypeEnum.adVarWChar)
            ndxNew.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            If blnTableExists = True Then

                tblNew = dbCatalog.Tables("tblDevice")

                For iC = 0 To tblNew.Indexes.Count - 1

                    tblNew.Indexes.Delete(0)

                Next

            Else

                tblNew.Name = "tblDevice"

                dbCatalog.Tables.Append(tblNew)

            End If

            Call ColumnAppend(tblNew, "Name", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Type", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Description", ADOX.DataTypeEnum.adVarWChar, 50)
            ' SerialNo is an integer column here, unlike the text serial number column of
            ' tblMeasurement.
            Call ColumnAppend(tblNew, "SerialNo", ADOX.DataTypeEnum.adInteger)

            Call IndexAppend(tblNew, ndxNew)

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing
            tblNew = Nothing
            ndxNew = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Adds one column to an ADOX table and then sets its attributes. Every exception is discarded
    ''' without a log entry: a failed append, or a failed attribute change after a successful
    ''' append, leaves the table as the catalog then holds it, and the caller continues. A size of 0
    ''' is passed through for types that take no length. The default attribute makes the column
    ''' nullable, and passing 0 skips the attribute step.
    ''' </summary>
    Private Sub ColumnAppend(ByRef tblObject As ADOX.Table, _
                             ByVal strColumn As String, _
                             ByVal datType As ADOX.DataTypeEnum, _
                             Optional ByVal intSize As Integer = 0, _
                             Optional ByVal Attributes As ADOX.ColumnAttributesEnum = ADOX.ColumnAttributesEnum.adColNullable)

        Const strProcName As String = strModuleName & "_ColumnAppend"

        Try

            tblObject.Columns.Append(strColumn, datType, intSize)

            If Attributes > 0 Then

                tblObject.Columns(strColumn).Attributes = Attributes

            End If

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Drops a column by name and ignores every error. To the caller, naming a column that is not
    ''' there is a no-op, and the upgrade routines rely on this to list old columns unconditionally.
    ''' </summary>
    Private Sub ColumnDelete(ByRef tblObject As ADOX.Table, _
                             ByVal strColumn As String)

        Const strProcName As String = strModuleName & "_ColumnDelete"

        Try

            tblObject.Columns.Delete(strColumn)

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Attaches a prepared index to the table. Errors are discarded, so a failed index leaves the
    ''' table without it and nothing is logged.
    ''' </summary>
    Private Sub IndexAppend(ByRef tblObject As ADOX.Table, _
                            ByRef ndxObject As ADOX.Index)

        Const strProcName As String = strModuleName & "_IndexAppend"

        Try

            tblObject.Indexes.Append(ndxObject)

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Removes the given index from the table, discarding any error, in the same style as the other
    ''' catalog helpers.
    ''' </summary>
    Private Sub IndexDelete(ByRef tblObject As ADOX.Table, _
                            ByRef ndxObject As ADOX.Index)

        Const strProcName As String = strModuleName & "_IndexDelete"

        Try

            tblObject.Indexes.Delete(ndxObject)

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' OleDb binds "?" placeholders by position, not by name. Callers must therefore call this in
    ''' exactly the order in which the placeholders appear in the finished SQL text; inlined numbers
    ''' and #date# literals between them do not count. A Nothing value becomes an empty string, so a
    ''' missing text is stored as "" and not as NULL.
    ''' </summary>
    Private Function SqlTextParameter(ByVal dbCmnd As OleDbCommand, ByVal strValue As String) As String

        ' Adds the text as a positional parameter and returns its placeholder

        dbCmnd.Parameters.AddWithValue("?", If(strValue, ""))

        Return "?"

    End Function

    ''' <summary>
    ''' Creates an empty Jet 4.0 database file at the configured path. When a file is already there,
    ''' Create raises an error; it is logged, and UpdateAccessDatabase goes on to upgrade the
    ''' existing file.
    ''' </summary>
    Private Sub DatabaseCreate()

        Const strProcName As String = strModuleName & "_DatabaseCreate"

        Dim fiDatabase As New FileInfo(gstructConfig.DatabaseName)
        Dim dbCatalog As New ADOX.Catalog()

        Try

            ' This connection string is built independently of SetDatabaseConnectionString and
            ' names only the provider and the path.
            dbCatalog.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gstructConfig.DatabaseName)

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole schema upgrade in a fixed order. Each step logs its own failure and returns,
    ''' so one failed table does not stop the later ones.
    ''' </summary>
    Friend Sub UpdateAccessDatabase()

        Const strProcName As String = strModuleName & "_UpdateAccessDatabase"

        Try

            ' MFM definitions

            Call DatabaseCreate()

            ' The table steps reach the file through gstructConfig.DatabaseConnectionString, which
            ' SetDatabaseConnectionString must already have filled.
            Call tblSetupUpdate()
            Call tblApplicantUpdate()
            Call tblMeasurementUpdate()
            Call tblDeviceUpdate()
            ' tblPositionUpdate must run before PositionUpdate. The UPDATE in PositionUpdate
            ' copies Description into PosDescription and needs both columns to exist.
            Call tblPositionUpdate()
            Call PositionUpdate()
            Call tblBandUpdate()
            Call tblMeasValueUpdate()
            Call tblEPValueUpdate()
            Call tblReportUpdate()
            ' The three Stored tables are dropped outright on every run, data included.
            Call tblStoredMeasurementDelete()
            Call tblStoredBandDelete()
            Call tblStoredMeasValueDelete()

        Catch ex As Exception

            ' Reached only by failures outside the steps themselves, since each step catches and
            ' logs its own errors.
            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Loads the stored last measurement number into gstructConfig.LastMeasNo, reading only the
    ''' first row of tblSetup. With no row the counter becomes 0; with a row whose LastMeasNo is
    ''' NULL it becomes the fixed value 8500. LastAppNo is not read here; Read_UpdateLastAppNo
    ''' fetches it when a number is needed.
    ''' </summary>
    Friend Sub SetupRead()

        Const strProcName As String = strModuleName & "_SetupRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String

        Try

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            strSQL = "SELECT * FROM tblSetup;"
            dbCmnd.CommandText = strSQL

            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' dbConn. The check in Finally covers the path where an exception leaves the
            ' connection open.
            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            If dbReader.Read Then

                If IsDBNull(dbReader.Item("LastMeasNo")) = False Then gstructConfig.LastMeasNo = dbReader.Item("LastMeasNo") Else gstructConfig.LastMeasNo = 8500
            Else
                gstructConfig.LastMeasNo = 0

            End If
            dbReader.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            ' Close is skipped when the connection is already closed. Dispose of the command and
            ' connection follows on every path.
            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Compacts the configured Jet file by way of a temporary copy in the program folder.
    ''' AccessDatabaseInit calls it right after the schema upgrade and before any data is read.
    ''' </summary>
    Friend Sub RepairAndCompactDatabase()

        Const strProcName As String = strModuleName & "_RepairAndCompactDatabase"

        Dim jroEngine As New JRO.JetEngine

        Try

            ' The compacted copy is written to TempDB.mdb in the program folder and is then
            ' copied over the configured database path. A copy left from an earlier run is
            ' removed first.
            If File.Exists(Application.StartupPath & "\TempDB.mdb") Then Kill(Application.StartupPath & "\TempDB.mdb")
            ' CompactDatabase refuses a destination file that already exists. Both sides use the
            ' bare Jet 4.0 provider string with only the path.
            jroEngine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gstructConfig.DatabaseName, _
                                      "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\TempDB.mdb")

            ' The copy is reached only when CompactDatabase has succeeded, so a failed compact
            ' leaves the original file untouched. Errors are written to the log.
            File.Copy(Application.StartupPath & "\TempDB.mdb", gstructConfig.DatabaseName, True)
            Kill(Application.StartupPath & "\TempDB.mdb")

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the OLE DB connection string that every other routine in this module uses and stores
    ''' it in gstructConfig. It must run before any of them. Only the Data Source part depends on
    ''' configuration. The fixed Jet keys set empty passwords and no encryption, and Engine Type 5
    ''' selects the Jet 4.0 file format, the same format that DatabaseCreate produces.
    ''' </summary>
    Friend Sub SetDatabaseConnectionString()
        gstructConfig.DatabaseConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;"
        gstructConfig.DatabaseConnectionString += "Password="""";User ID=Admin;"
        ' The configured path is placed after "Data Source=" with a leading space and closed by a
        ' semicolon.
        gstructConfig.DatabaseConnectionString += "Data Source= " & gstructConfig.DatabaseName & ";"
        ' Share Deny None lets other processes open the same file while this program has it open.
        gstructConfig.DatabaseConnectionString += "Mode=Share Deny None;"
        gstructConfig.DatabaseConnectionString += "Extended Properties="""";"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:System database="""";"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Registry Path="""";"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Database Password="""";"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Engine Type=5;"
        ' Locking mode 1 asks Jet for row-level locking instead of page-level locking.
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Database Locking Mode=1;"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Global Partial Bulk Ops=2;"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Global Bulk Transactions=1;"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:New Database Password="""";"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Create System Database=False;"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Encrypt Database=False;"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Don't Copy Locale on Compact=False;"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:Compact Without Replica Repair=False;"
        gstructConfig.DatabaseConnectionString += "Jet OLEDB:SFP=False"

    End Sub

    ''' <summary>
    ''' Start-up sequence: connection string, schema upgrade, compaction, then the setup counter and
    ''' the applicant, measurement-summary and report lists. The order matters. Every later call
    ''' reads the connection string, the readers expect the upgraded schema, and each list reader
    ''' fills the global object created on the line just before it, so each New must come first.
    ''' </summary>
    Friend Sub AccessDatabaseInit()

        Const strProcName As String = strModuleName & "_AccessDatabaseInit"

        Call SetDatabaseConnectionString()
        Call UpdateAccessDatabase()
        Call RepairAndCompactDatabase()

        ' MFM settings

        Call SetupRead()

        ' A fresh applicant object is created, so the lists start from empty slots before
        ' ApplicantAllRead fills them.
        gclsApplicant = New clsApplicant
        Call ApplicantAllRead()

        gclsCurrentMeasurement = New clsMeasurement
        gclsStoredMeasurement = New clsMeasurement
        gclsShortMeasurement = New clsShortMeasurement
        ' MeasurementAllRead fills only the summary object. MeasurementRead loads the full record
        ' into gclsCurrentMeasurement for its IDNo when it is called.
        Call MeasurementAllRead()

        gclsReport = New clsReport
        Call ReportAllRead()

    End Sub

#End Region

#Region "Functions of the Setup Table"

    ''' <summary>
    ''' Replaces the whole contents of tblSetup with a single row holding gstructConfig.LastMeasNo.
    ''' LastAppNo is not written, so the new row has it NULL, and the next Read_UpdateLastAppNo then
    ''' rebuilds the applicant counter from HighApplicantNoRead.
    ''' </summary>
    Friend Sub SetupWrite()

        Const strProcName As String = strModuleName & "_SetupWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            ' DELETE with an asterisk is the Access SQL form. Without a WHERE clause it empties
            ' the table.
            strSQL = "DELETE * FROM tblSetup"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery
            ' The connection is closed and reopened between the two statements, and a fresh
            ' command carries the insert.
            dbConn.Close()

            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "INSERT INTO tblSetup ([LastMeasNo])"

            ' The counter is inlined as text. Integer ToString has no decimal or group separator,
            ' so the system culture does not affect the statement.
            strSQL += " VALUES(" & gstructConfig.LastMeasNo.ToString & ");"
            dbCmnd.CommandText = strSQL

            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Hands out the next measurement number. It reads the counter from tblSetup, adds one, stores
    ''' the result back, returns it, and also leaves it in gstructConfig.LastMeasNo. Example: a
    ''' stored 41 gives 42, written and returned. A NULL counter falls back to HighMeasNoRead, so a
    ''' highest MeasNo of 57 yields 58. An empty tblSetup starts from 0, returns 1 and inserts the
    ''' first row. If anything fails before the increment, the Long result stays 0.
    ''' </summary>
    Friend Function Read_UpdateLastMeasNo() As Long

        Const strProcName As String = strModuleName & "_UpdateLastMeasNo"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim blnNoRecord As Boolean = False
        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "SELECT * FROM tblSetup;"
            dbCmnd.CommandText = strSQL

            ' Default behaviour keeps the connection open after the reader closes, because the
            ' same connection then carries the UPDATE or INSERT below.
            dbReader = dbCmnd.ExecuteReader(CommandBehavior.Default)

            If dbReader.Read Then

                ' HighMeasNoRead runs its own query and connection, so its result is the largest
                ' MeasNo found in tblMeasurement at that moment.
                If IsDBNull(dbReader.Item("LastMeasNo")) = False Then gstructConfig.LastMeasNo = dbReader.Item("LastMeasNo") Else gstructConfig.LastMeasNo = HighMeasNoRead()

            Else

                gstructConfig.LastMeasNo = 0
                blnNoRecord = True

            End If

            dbReader.Close()

            ' Assigning to the function name sets the return value. The global is updated to the
            ' same number, so callers that read gstructConfig see what was handed out.
            Read_UpdateLastMeasNo = gstructConfig.LastMeasNo + 1
            gstructConfig.LastMeasNo = Read_UpdateLastMeasNo

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            If blnNoRecord Then

                ' Only when no row existed does the insert also carry the current LastAppNo, so
                ' creating the row does not lose the applicant counter.
                strSQL = "INSERT INTO tblSetup ([LastMeasNo], [LastAppNo]) VALUES(" & Read_UpdateLastMeasNo.ToString & "," & gstructConfig.LastAppNo.ToString & ");"

            Else

                ' There is no WHERE clause: every row of tblSetup is updated, which is the single
                ' row that SetupWrite and this routine keep there.
                strSQL = "UPDATE tblSetup SET [LastMeasNo] = " & Read_UpdateLastMeasNo.ToString & ";"

            End If

            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Function

    ''' <summary>
    ''' Same scheme as Read_UpdateLastMeasNo, applied to the applicant counter. It reads LastAppNo,
    ''' falls back to HighApplicantNoRead when the column is NULL or to 0 when tblSetup is empty,
    ''' adds one, stores the result and returns it. Example: a highest AppNo of 12 with a NULL
    ''' counter gives 13. The result is an Integer and stays 0 if a failure happens before the
    ''' increment.
    ''' </summary>
    Friend Function Read_UpdateLastAppNo() As Integer

        Const strProcName As String = strModuleName & "_UpdateLastAppNo"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim blnNoRecord As Boolean = False
        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "SELECT * FROM tblSetup;"
            dbCmnd.CommandText = strSQL

            ' The connection stays open after the reader closes, because the write below reuses
            ' it.
            dbReader = dbCmnd.ExecuteReader(CommandBehavior.Default)

            If dbReader.Read Then

                If IsDBNull(dbReader.Item("LastAppNo")) = False Then gstructConfig.LastAppNo = dbReader.Item("LastAppNo") Else gstructConfig.LastAppNo = HighApplicantNoRead()

            Else

                gstructConfig.LastAppNo = 0
                blnNoRecord = True

            End If

            dbReader.Close()

            Read_UpdateLastAppNo = gstructConfig.LastAppNo + 1
            gstructConfig.LastAppNo = Read_UpdateLastAppNo

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            If blnNoRecord Then

                ' The first row also records the current LastMeasNo, so that counter is kept
                ' alongside the new applicant number.
                strSQL = "INSERT INTO tblSetup ([LastMeasNo], [LastAppNo]) VALUES(" & gstructConfig.LastMeasNo.ToString & "," & Read_UpdateLastAppNo.ToString & ");"

            Else

                strSQL = "UPDATE tblSetup SET [LastAppNo] = " & Read_UpdateLastAppNo.ToString & ";"

            End If

            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Function

#End Region

#Region "Functions of the Applicant Table"

    ''' <summary>
    ''' Creates or upgrades tblApplicant, keyed by the integer AppNo, with five 50-character address
    ''' columns. These are the columns that ApplicantAllRead, ApplicantWrite and ApplicantDelete
    ''' use.
    ''' </summary>
    Private Sub tblApplicantUpdate()

        Const strProcName As String = strModuleName & "_tblApplicantUpdate"

        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table
        Dim ndxNew As New ADOX.Index

        Dim blnTableExists As Boolean = False
        Dim iT As Integer
        Dim iC As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For iT = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(iT).Name = "tblApplicant" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            ' The primary key on AppNo makes the database reject a second row with the same
            ' number. ApplicantWrite therefore draws new numbers from Read_UpdateLastAppNo.
            ndxNew.Name = "AppNo"
            ndxNew.PrimaryKey = True
            ndxNew.Columns.Append("AppNo")
            ndxNew.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            If blnTableExists = True Then

                tblNew = dbCatalog.Tables("tblApplicant")

                For iC = 0 To tblNew.Indexes.Count - 1

                    tblNew.Indexes.Delete(0)

                Next

            Else

                tblNew.Name = "tblApplicant"

                dbCatalog.Tables.Append(tblNew)

            End If

            Call ColumnAppend(tblNew, "AppNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "CompanyName", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Dept", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Adress", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "City", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Country", ADOX.DataTypeEnum.adVarWChar, 50)

            ' If the existing rows already hold a duplicate AppNo, the key cannot be built.
            ' Because IndexAppend discards the error, the table is then left without any index.
            Call IndexAppend(tblNew, ndxNew)

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing
            tblNew = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Returns the largest AppNo in tblApplicant by sorting the table in descending order and
    ''' reading only the first row. The result is 0 for an empty table, for a NULL key, or after any
    ''' failure, because the return value is preset before the Try.
    ''' </summary>
    Friend Function HighApplicantNoRead() As Integer

        Const strProcName As String = strModuleName & "_HighApplicantNoRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String

        HighApplicantNoRead = 0

        Try

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            ' Descending order puts the highest key first, so a single Read is enough.
            strSQL = "SELECT * FROM tblApplicant ORDER BY [AppNo] DESC;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            If dbReader.Read Then

                If IsDBNull(dbReader.Item("AppNo")) = False Then HighApplicantNoRead = dbReader.Item("AppNo") Else HighApplicantNoRead = 0

            Else

                HighApplicantNoRead = 0

            End If

            dbReader.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Function

    ''' <summary>
    ''' Copies every tblApplicant row into gclsApplicant. Slots 1 to n are filled in the unsorted
    ''' order the query returns the rows, and ItemCount is set to n. The default indexer holds the
    ''' AppNo. A NULL column leaves the slot's previous value in place. Slot 0 is not filled here;
    ''' ApplicantWrite uses it to stage a new entry.
    ''' </summary>
    Friend Sub ApplicantAllRead()

        Const strProcName As String = strModuleName & "_ApplicantAllRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String
        Dim lngI As Integer

        Try

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            strSQL = "SELECT * FROM tblApplicant;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            lngI = 0

            Do While dbReader.Read

                ' The counter is incremented before use, so the first row lands in slot 1.
                lngI += 1

                If IsDBNull(dbReader.Item("AppNo")) = False Then gclsApplicant(lngI) = dbReader.Item("AppNo")

                If IsDBNull(dbReader.Item("CompanyName")) = False Then gclsApplicant.CompanyName(lngI) = dbReader.Item("CompanyName")

                If IsDBNull(dbReader.Item("Dept")) = False Then gclsApplicant.Department(lngI) = dbReader.Item("Dept")

                If IsDBNull(dbReader.Item("Adress")) = False Then gclsApplicant.Adress(lngI) = dbReader.Item("Adress")

                If IsDBNull(dbReader.Item("City")) = False Then gclsApplicant.City(lngI) = dbReader.Item("City")

                If IsDBNull(dbReader.Item("Country")) = False Then gclsApplicant.Country(lngI) = dbReader.Item("Country")

            Loop

            dbReader.Close()

            ' If reading fails midway, the Catch skips this line. ItemCount then keeps its old
            ' value while some slots have already been overwritten.
            gclsApplicant.ItemCount = lngI

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Saves one applicant. An argument of 0 means a new record: its fields must be staged in slot
    ''' 0 of gclsApplicant, a fresh number from Read_UpdateLastAppNo is stored in that slot, and a
    ''' row is inserted. Any other argument is a slot index, not an AppNo; the row that gets updated
    ''' is the one whose AppNo equals the number held in that slot. The text fields go through
    ''' positional parameters in column order.
    ''' </summary>
    Friend Sub ApplicantWrite(ByVal intAppNo As Integer)

        Const strProcName As String = strModuleName & "_ApplicantWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            If intAppNo = 0 Then

                ' Read_UpdateLastAppNo runs on its own connection and stores the new counter
                ' before this insert executes, so the number counts as used even if the insert
                ' then fails.
                gclsApplicant(0) = Read_UpdateLastAppNo()

                strSQL = "INSERT INTO tblApplicant ([AppNo],"
                strSQL += " [CompanyName],"
                strSQL += " [Dept],"
                strSQL += " [Adress],"
                strSQL += " [City],"
                strSQL += " [Country])"

                ' The key is inlined by string concatenation of the slot's number. The five text
                ' values follow as placeholders, in the same order as their columns.
                strSQL += " VALUES(" & gclsApplicant(0) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsApplicant.CompanyName(0)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsApplicant.Department(0)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsApplicant.Adress(0)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsApplicant.City(0)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsApplicant.Country(0)) & ");"
                dbCmnd.CommandText = strSQL
                intRes = dbCmnd.ExecuteNonQuery

                dbConn.Close()

            Else

                strSQL = "UPDATE tblApplicant SET"
                strSQL += " [CompanyName] = " & SqlTextParameter(dbCmnd, gclsApplicant.CompanyName(intAppNo)) & ","
                strSQL += " [Dept] = " & SqlTextParameter(dbCmnd, gclsApplicant.Department(intAppNo)) & ","
                strSQL += " [Adress] = " & SqlTextParameter(dbCmnd, gclsApplicant.Adress(intAppNo)) & ","
                strSQL += " [City] = " & SqlTextParameter(dbCmnd, gclsApplicant.City(intAppNo)) & ","
                strSQL += " [Country] = " & SqlTextParameter(dbCmnd, gclsApplicant.Country(intAppNo))
                ' The WHERE clause uses the AppNo stored in the slot. An update never changes the
                ' key itself.
                strSQL += " WHERE ([AppNo] = " & gclsApplicant(intAppNo).ToString & ");"
                dbCmnd.CommandText = strSQL
                intRes = dbCmnd.ExecuteNonQuery

                dbConn.Close()

            End If

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the tblApplicant row whose AppNo equals the argument. Unlike in ApplicantWrite, the
    ''' argument here is the key itself, not a slot index. gclsApplicant is not touched, so the
    ''' in-memory list still holds the entry until ApplicantAllRead runs again.
    ''' </summary>
    Friend Sub ApplicantDelete(ByVal intAppNo As Integer)

        Const strProcName As String = strModuleName & "_ApplicantDelete"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            ' The key is inlined as a number. A key with no matching row deletes nothing and
            ' raises no error.
            strSQL = "DELETE * FROM tblApplicant WHERE ([AppNo] = " & intAppNo.ToString & ")"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#End Region

#Region "Functions of the Measurement Table"

    ''' <summary>
    ''' Saves gclsCurrentMeasurement to tblMeasurement. An IDNo of 0 marks a new measurement: a
    ''' number is drawn from Read_UpdateLastMeasNo, written back into IDNo, and a full row is
    ''' inserted. Otherwise the existing row with that MeasNo is updated. Numbers and the date are
    ''' inlined, while text values go through positional parameters whose order must match the
    ''' placeholders.
    ''' </summary>
    Friend Sub MeasurementWrite()

        Const strProcName As String = strModuleName & "_MeasurementWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            If gclsCurrentMeasurement.IDNo = 0 Then

                ' IDNo is set before the insert runs. After a failed insert the object still holds
                ' the new number, and a second call takes the UPDATE branch instead of inserting.
                gclsCurrentMeasurement.IDNo = Read_UpdateLastMeasNo()

                ' The column order here is the contract with the VALUES list below: 36 columns,
                ' each matched by position, of which 28 are filled by parameters.
                strSQL = "INSERT INTO tblMeasurement ([MeasNo],"
                strSQL += " [MeasDate],"
                strSQL += " [MeasStandardNo],"
                strSQL += " [ApplicantNo],"
                strSQL += " [Description],"
                strSQL += " [MeasObjectBrand],"
                strSQL += " [MeasObjectType],"
                strSQL += " [MeasObjectModel],"
                strSQL += " [MeasObjectSerialNo],"
                strSQL += " [MeasObjectElData],"
                strSQL += " [MeasObjectScreenSize],"
                strSQL += " [MeasObjectDescription_1],"
                strSQL += " [MeasObjectDescription_2],"
                strSQL += " [MeasObjectDescription_3],"
                strSQL += " [MeasObjectComment_1],"
                strSQL += " [MeasObjectComment_2],"
                strSQL += " [MeasObjectComment_3],"
                strSQL += " [TestOperator],"
                strSQL += " [AmbientTemperature],"
                strSQL += " [AmbientHumidity],"
                strSQL += " [MeasPosition_1],"
                strSQL += " [MeasPosition_2],"
                strSQL += " [MeasPosition_3],"
                strSQL += " [MeasPosition_4],"
                strSQL += " [MeasDistance],"
                strSQL += " [CouplingFactor],"
                strSQL += " [OpConditions_1],"
                strSQL += " [OpConditions_2],"
                strSQL += " [OpConditions_3],"
                strSQL += " [OpConditions_4],"
                strSQL += " [Comments_1],"
                strSQL += " [Comments_2],"
                strSQL += " [Comments_3],"
                strSQL += " [MaxValuePos],"
                strSQL += " [TestInstrument_1],"
                strSQL += " [TestInstrument_2])"

                ' ===================================== Measurement data to append ===================================== *

                strSQL += " VALUES(" & gclsCurrentMeasurement.IDNo.ToString & ","
                ' The date goes in as a #...# literal in month/day/year form of the invariant
                ' culture, not as a parameter. It adds no placeholder and does not shift the order
                ' of the text parameters.
                strSQL += " #" & gclsCurrentMeasurement.MeasDate.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "#,"
                ' MeasStandardNo and ApplicantNo are inlined integers, in the same order as the
                ' column list, with the standard before the applicant.
                strSQL += " " & gclsCurrentMeasurement.MeasStandardNo.ToString & ","
                strSQL += " " & gclsCurrentMeasurement.ApplicantNo.ToString & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.Description) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectBrand) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectType) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectModel) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectSerialNo) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectElData) & ","
                ' The screen size is concatenated as a number, with no placeholder, so it does not
                ' shift the parameter order.
                strSQL += " " & gclsCurrentMeasurement.MeasObjectScreenSize & ","
                ' The default indexer with 1 to 3 supplies MeasObjectDescription_1 to _3, as their
                ' positions in the column list show.
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement(1)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement(2)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement(3)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectComment(1)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectComment(2)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectComment(3)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.TestOperator) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.AmbientTemperature) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.AmbientHumidity) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasPosition(1)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasPosition(2)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasPosition(3)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasPosition(4)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasDistance) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.CouplingFactor) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.OpConditions(1)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.OpConditions(2)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.OpConditions(3)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.OpConditions(4)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.Comments(1)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.Comments(2)) & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.Comments(3)) & ","
                ' A new row gets the literal text --- for MaxValuePos, TestInstrument_1 and
                ' TestInstrument_2. The object's own values for these three fields are written
                ' only by the UPDATE branch.
                strSQL += " '---',"
                strSQL += " '---',"
                strSQL += " '---');"

                ' ================================== End of Measurement data to append ================================= *

                dbCmnd.CommandText = strSQL

                intRes = dbCmnd.ExecuteNonQuery

                dbConn.Close()

            Else

                ' The update rewrites every column except MeasNo and MeasStandardNo, adding 31
                ' text parameters in the order they appear in the SET list.
                strSQL = "UPDATE tblMeasurement SET"
                ' Here Description comes before ApplicantNo. The order of SET items matters only
                ' for the parameters, and the inlined ApplicantNo between them adds none.
                strSQL += " [MeasDate] = #" & gclsCurrentMeasurement.MeasDate.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "#,"
                strSQL += " [Description] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.Description) & ","
                strSQL += " [ApplicantNo] = " & gclsCurrentMeasurement.ApplicantNo.ToString & ","
                strSQL += " [MeasObjectBrand] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectBrand) & ","
                strSQL += " [MeasObjectType] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectType) & ","
                strSQL += " [MeasObjectModel] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectModel) & ","
                strSQL += " [MeasObjectSerialNo] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectSerialNo) & ","
                strSQL += " [MeasObjectElData] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectElData) & ","
                strSQL += " [MeasObjectScreenSize] = " & gclsCurrentMeasurement.MeasObjectScreenSize & ","
                strSQL += " [MeasObjectDescription_1] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement(1)) & ","
                strSQL += " [MeasObjectDescription_2] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement(2)) & ","
                strSQL += " [MeasObjectDescription_3] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement(3)) & ","
                strSQL += " [MeasObjectComment_1] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectComment(1)) & ","
                strSQL += " [MeasObjectComment_2] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectComment(2)) & ","
                strSQL += " [MeasObjectComment_3] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasObjectComment(3)) & ","
                strSQL += " [TestOperator] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.TestOperator) & ","
                strSQL += " [AmbientTemperature] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.AmbientTemperature) & ","
                strSQL += " [AmbientHumidity] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.AmbientHumidity) & ","
                strSQL += " [MeasPosition_1] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasPosition(1)) & ","
                strSQL += " [MeasPosition_2] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasPosition(2)) & ","
                strSQL += " [MeasPosition_3] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasPosition(3)) & ","
                strSQL += " [MeasPosition_4] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasPosition(4)) & ","
                strSQL += " [MeasDistance] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MeasDistance) & ","
                strSQL += " [CouplingFactor] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.CouplingFactor) & ","
                strSQL += " [OpConditions_1] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.OpConditions(1)) & ","
                strSQL += " [OpConditions_2] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.OpConditions(2)) & ","
                strSQL += " [OpConditions_3] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.OpConditions(3)) & ","
                strSQL += " [OpConditions_4] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.OpConditions(4)) & ","
                strSQL += " [Comments_1] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.Comments(1)) & ","
                strSQL += " [Comments_2] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.Comments(2)) & ","
                strSQL += " [Comments_3] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.Comments(3)) & ","
                ' On update, MaxValuePos and the two instrument fields take the object's real
                ' values instead of the placeholder text used on insert.
                strSQL += " [MaxValuePos] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.MaxValuePos) & ","
                strSQL += " [TestInstrument_1] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.TestInstruments(1)) & ","
                strSQL += " [TestInstrument_2] = " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.TestInstruments(2))
                ' The key appears only in WHERE. An IDNo that matches no row updates nothing and
                ' raises no error.
                strSQL += " WHERE ([MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ");"
                dbCmnd.CommandText = strSQL
                intRes = dbCmnd.ExecuteNonQuery

                dbConn.Close()

            End If

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Loads the tblMeasurement row whose MeasNo equals gclsCurrentMeasurement.IDNo into that same
    ''' object. A NULL column leaves the object's previous value, with two exceptions: MeasDate
    ''' becomes the current time and AmbientHumidity is cleared to Nothing. When no row matches, the
    ''' object is left untouched and the system beep sounds.
    ''' </summary>
    Friend Sub MeasurementRead()

        Const strProcName As String = strModuleName & "_MeasurementRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String

        Try

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            ' IDNo is inlined as a number and must be set by the caller before this call.
            strSQL = "SELECT * FROM tblMeasurement WHERE ("
            strSQL += "([MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & "));"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            If dbReader.Read Then

                If IsDBNull(dbReader.Item("MeasNo")) = False Then gclsCurrentMeasurement.IDNo = dbReader.Item("MeasNo")
                If IsDBNull(dbReader.Item("MeasDate")) = False Then gclsCurrentMeasurement.MeasDate = dbReader.Item("MeasDate") Else gclsCurrentMeasurement.MeasDate = Now
                If IsDBNull(dbReader.Item("MeasStandardNo")) = False Then gclsCurrentMeasurement.MeasStandardNo = dbReader.Item("MeasStandardNo")
                If IsDBNull(dbReader.Item("ApplicantNo")) = False Then gclsCurrentMeasurement.ApplicantNo = dbReader.Item("ApplicantNo")
                If IsDBNull(dbReader.Item("Description")) = False Then gclsCurrentMeasurement.Description = dbReader.Item("Description")
                If IsDBNull(dbReader.Item("MeasObjectBrand")) = False Then gclsCurrentMeasurement.MeasObjectBrand = dbReader.Item("MeasObjectBrand")
                If IsDBNull(dbReader.Item("MeasObjectType")) = False Then gclsCurrentMeasurement.MeasObjectType = dbReader.Item("MeasObjectType")
                If IsDBNull(dbReader.Item("MeasObjectModel")) = False Then gclsCurrentMeasurement.MeasObjectModel = dbReader.Item("MeasObjectModel")
                If IsDBNull(dbReader.Item("MeasObjectSerialNo")) = False Then gclsCurrentMeasurement.MeasObjectSerialNo = dbReader.Item("MeasObjectSerialNo")
                If IsDBNull(dbReader.Item("MeasObjectElData")) = False Then gclsCurrentMeasurement.MeasObjectElData = dbReader.Item("MeasObjectElData")
                If IsDBNull(dbReader.Item("MeasObjectScreenSize")) = False Then gclsCurrentMeasurement.MeasObjectScreenSize = dbReader.Item("MeasObjectScreenSize")
                ' The numbered description columns go into the default indexer, mirroring how
                ' MeasurementWrite reads them.
                If IsDBNull(dbReader.Item("MeasObjectDescription_1")) = False Then gclsCurrentMeasurement(1) = dbReader.Item("MeasObjectDescription_1")
                If IsDBNull(dbReader.Item("MeasObjectDescription_2")) = False Then gclsCurrentMeasurement(2) = dbReader.Item("MeasObjectDescription_2")
                If IsDBNull(dbReader.Item("MeasObjectDescription_3")) = False Then gclsCurrentMeasurement(3) = dbReader.Item("MeasObjectDescription_3")
                If IsDBNull(dbReader.Item("MeasObjectComment_1")) = False Then gclsCurrentMeasurement.MeasObjectComment(1) = dbReader.Item("MeasObjectComment_1")
                If IsDBNull(dbReader.Item("MeasObjectComment_2")) = False Then gclsCurrentMeasurement.MeasObjectComment(2) = dbReader.Item("MeasObjectComment_2")
                If IsDBNull(dbReader.Item("MeasObjectComment_3")) = False Then gclsCurrentMeasurement.MeasObjectComment(3) = dbReader.Item("MeasObjectComment_3")
                If IsDBNull(dbReader.Item("TestOperator")) = False Then gclsCurrentMeasurement.TestOperator = dbReader.Item("TestOperator")
                If IsDBNull(dbReader.Item("AmbientTemperature")) = False Then gclsCurrentMeasurement.AmbientTemperature = dbReader.Item("AmbientTemperature")
                If IsDBNull(dbReader.Item("AmbientHumidity")) = False Then gclsCurrentMeasurement.AmbientHumidity = dbReader.Item("AmbientHumidity") Else gclsCurrentMeasurement.AmbientHumidity = Nothing
                If IsDBNull(dbReader.Item("MeasPosition_1")) = False Then gclsCurrentMeasurement.MeasPosition(1) = dbReader.Item("MeasPosition_1")
                If IsDBNull(dbReader.Item("MeasPosition_2")) = False Then gclsCurrentMeasurement.MeasPosition(2) = dbReader.Item("MeasPosition_2")
                If IsDBNull(dbReader.Item("MeasPosition_3")) = False Then gclsCurrentMeasurement.MeasPosition(3) = dbReader.Item("MeasPosition_3")
                If IsDBNull(dbReader.Item("MeasPosition_4")) = False Then gclsCurrentMeasurement.MeasPosition(4) = dbReader.Item("MeasPosition_4")
                If IsDBNull(dbReader.Item("MeasDistance")) = False Then gclsCurrentMeasurement.MeasDistance = dbReader.Item("MeasDistance")
                If IsDBNull(dbReader.Item("CouplingFactor")) = False Then gclsCurrentMeasurement.CouplingFactor = dbReader.Item("CouplingFactor")
                If IsDBNull(dbReader.Item("OpConditions_1")) = False Then gclsCurrentMeasurement.OpConditions(1) = dbReader.Item("OpConditions_1")
                If IsDBNull(dbReader.Item("OpConditions_2")) = False Then gclsCurrentMeasurement.OpConditions(2) = dbReader.Item("OpConditions_2")
                If IsDBNull(dbReader.Item("OpConditions_3")) = False Then gclsCurrentMeasurement.OpConditions(3) = dbReader.Item("OpConditions_3")
                If IsDBNull(dbReader.Item("OpConditions_4")) = False Then gclsCurrentMeasurement.OpConditions(4) = dbReader.Item("OpConditions_4")
                ' The instrument columns load into TestInstruments(1) and (2), which only the
                ' UPDATE branch of MeasurementWrite stores back.
                If IsDBNull(dbReader.Item("TestInstrument_1")) = False Then gclsCurrentMeasurement.TestInstruments(1) = dbReader.Item("TestInstrument_1")
                If IsDBNull(dbReader.Item("TestInstrument_2")) = False Then gclsCurrentMeasurement.TestInstruments(2) = dbReader.Item("TestInstrument_2")
                If IsDBNull(dbReader.Item("Comments_1")) = False Then gclsCurrentMeasurement.Comments(1) = dbReader.Item("Comments_1")
                If IsDBNull(dbReader.Item("Comments_2")) = False Then gclsCurrentMeasurement.Comments(2) = dbReader.Item("Comments_2")
                If IsDBNull(dbReader.Item("Comments_3")) = False Then gclsCurrentMeasurement.Comments(3) = dbReader.Item("Comments_3")
                If IsDBNull(dbReader.Item("MaxValuePos")) = False Then gclsCurrentMeasurement.MaxValuePos = dbReader.Item("MaxValuePos")

            Else

                ' The beep is the only sign of a missing measurement; nothing is logged.
                Beep()

            End If

            dbReader.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Returns the largest MeasNo in tblMeasurement, found as the first row of a descending sort.
    ''' The result is 0 when the table is empty, when the key is NULL, or when the query fails.
    ''' Read_UpdateLastMeasNo uses it to rebuild a NULL counter.
    ''' </summary>
    Friend Function HighMeasNoRead() As Long

        Const strProcName As String = strModuleName & "_HighMeasNoRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String

        HighMeasNoRead = 0

        Try

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            strSQL = "SELECT * FROM tblMeasurement ORDER BY [MeasNo] DESC;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            If dbReader.Read Then

                If IsDBNull(dbReader.Item("MeasNo")) = False Then HighMeasNoRead = dbReader.Item("MeasNo") Else HighMeasNoRead = 0

            Else

                HighMeasNoRead = 0

            End If

            dbReader.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Function

    ''' <summary>
    ''' Fills gclsShortMeasurement with a summary of every tblMeasurement row. Slots 1 to n are
    ''' filled in the unsorted order the query returns the rows, and the default indexer holds the
    ''' MeasNo. Only nine columns are copied, which is enough for a list of measurements.
    ''' </summary>
    Friend Sub MeasurementAllRead()

        Const strProcName As String = strModuleName & "_MeasurementAllRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String
        Dim lngI As Integer

        Try

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            strSQL = "SELECT * FROM tblMeasurement;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            lngI = 0
            Do While dbReader.Read

                lngI += 1

                If IsDBNull(dbReader.Item("MeasNo")) = False Then gclsShortMeasurement(lngI) = dbReader.Item("MeasNo")
                ' Unlike the other columns, a NULL date is replaced by the current time, so every
                ' summary slot has a date.
                If IsDBNull(dbReader.Item("MeasDate")) = False Then gclsShortMeasurement.MeasDate(lngI) = dbReader.Item("MeasDate") Else gclsShortMeasurement.MeasDate(lngI) = Now
                If IsDBNull(dbReader.Item("MeasStandardNo")) = False Then gclsShortMeasurement.MeasStandardNo(lngI) = dbReader.Item("MeasStandardNo")
                If IsDBNull(dbReader.Item("ApplicantNo")) = False Then gclsShortMeasurement.ApplicantNo(lngI) = dbReader.Item("ApplicantNo")
                If IsDBNull(dbReader.Item("Description")) = False Then gclsShortMeasurement.Description(lngI) = dbReader.Item("Description")
                If IsDBNull(dbReader.Item("MeasObjectBrand")) = False Then gclsShortMeasurement.MeasObjectBrand(lngI) = dbReader.Item("MeasObjectBrand")
                If IsDBNull(dbReader.Item("MeasObjectType")) = False Then gclsShortMeasurement.MeasObjectType(lngI) = dbReader.Item("MeasObjectType")
                If IsDBNull(dbReader.Item("MeasObjectModel")) = False Then gclsShortMeasurement.MeasObjectModel(lngI) = dbReader.Item("MeasObjectModel")
                If IsDBNull(dbReader.Item("TestOperator")) = False Then gclsShortMeasurement.TestOperator(lngI) = dbReader.Item("TestOperator")

            Loop

            dbReader.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#Region "Functions for Positions Table"


    ''' <summary>
    ''' Loads the position descriptions and dates of the current measurement from tblPosition,
    ''' sorted by PosNo, into gclsCurrentMeasurement. It publishes their count both in
    ''' PositionsCount and in the global gintPositionsCount. Slots are numbered by a running
    ''' counter, not by the stored PosNo.
    ''' </summary>
    Friend Sub PositionsRead()

        Const strProcName As String = strModuleName & "_PositionsRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String
        Dim intK As Integer

        Try

            ' Clearing slots 0 to MAXPOSITIONS first ensures that slots above the new count hold
            ' no description left from a previously loaded measurement.
            For intK = 0 To MAXPOSITIONS

                gclsCurrentMeasurement.PosDescription(intK) = Nothing

            Next intK

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            strSQL = "SELECT * FROM tblPosition WHERE ("
            ' Sorting by PosNo makes the slot numbers follow the stored position order.
            strSQL += "([MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ")) ORDER BY PosNo;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            intK = 0

            ' The counter advances only for rows that have a description. Rows with PosNo 1, 2 and
            ' 3, where row 2 has a NULL description, fill slots 1 and 2. A row's date is written
            ' to the slot of the latest described row, which is slot 0 if there is none yet.
            Do While dbReader.Read

                If IsDBNull(dbReader.Item("PosDescription")) = False Then

                    intK += 1
                    gclsCurrentMeasurement.PosDescription(intK) = dbReader.Item("PosDescription")

                End If

                If IsDBNull(dbReader.Item("MeasDate")) = False Then

                    gclsCurrentMeasurement.MeasPositionDate(intK) = dbReader.Item("MeasDate")

                End If

            Loop

            ' If the read fails, neither count is updated.
            gclsCurrentMeasurement.PositionsCount = intK

            dbReader.Close()

            gintPositionsCount = intK

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the single tblPosition row for the current measurement and the given position
    ''' number with the description and date held in that slot. It fills PosDescription and MeasDate
    ''' but not the Description column. Its log entries carry the same procedure name as
    ''' PositionWrite.
    ''' </summary>
    Friend Sub PositionWriteOld(ByVal intPosNo As Integer)

        Const strProcName As String = strModuleName & "_PositionWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            ' Only the one position row is removed, so the other positions of the measurement stay
            ' as they are.
            strSQL = "DELETE * FROM tblPosition WHERE (("
            strSQL += "[MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ")"
            strSQL += " AND([PosNo] = " & intPosNo.ToString.ToString & "));"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "INSERT INTO tblPosition ([MeasNo],"
            strSQL += " [PosNo],"
            strSQL += " [PosDescription],"
            strSQL += " [MeasDate])"

            strSQL += " VALUES(" & gclsCurrentMeasurement.IDNo.ToString & ","
            strSQL += " " & intPosNo.ToString & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.PosDescription(intPosNo)) & ","
            ' The date is formatted with the invariant culture in month/day/year order, so Jet
            ' reads the #...# literal the same way under any system locale.
            strSQL += " #" & gclsCurrentMeasurement.MeasPositionDate(intPosNo).ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "#);"

            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Rewrites all tblPosition rows of the current measurement. It deletes them, then inserts one
    ''' row per slot from 1 to PositionsCount, with PosNo equal to the slot. PosDescription gets the
    ''' full text and Description its first 50 characters; a Nothing description becomes an empty
    ''' string in both. With PositionsCount 0 the measurement ends up with no position rows.
    ''' </summary>
    Friend Sub PositionWrite()

        Const strProcName As String = strModuleName & "_PositionWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intPosNo As Integer
        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "DELETE * FROM tblPosition WHERE ("
            strSQL += "[MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ");"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            ' PosNo is the loop counter, so the stored positions are always numbered 1 to
            ' PositionsCount with no gaps.
            For intPosNo = 1 To gclsCurrentMeasurement.PositionsCount

                ' One command is reused for every row, so its parameter list must be emptied
                ' first. Otherwise the second insert would carry four values for its two
                ' placeholders.
                dbCmnd.Parameters.Clear()

                strSQL = "INSERT INTO tblPosition ([MeasNo],"
                strSQL += " [PosNo],"
                strSQL += " [PosDescription],"
                strSQL += " [Description],"
                strSQL += " [MeasDate])"

                strSQL += " VALUES(" & gclsCurrentMeasurement.IDNo.ToString & ","
                strSQL += " " & intPosNo.ToString & ","
                strSQL += " " & SqlTextParameter(dbCmnd, gclsCurrentMeasurement.PosDescription(intPosNo)) & ","
                ' Left returns the whole string when it is shorter than 50 characters, and an
                ' empty string for Nothing.
                strSQL += " " & SqlTextParameter(dbCmnd, Left(gclsCurrentMeasurement.PosDescription(intPosNo), 50)) & ","
                strSQL += " #" & gclsCurrentMeasurement.MeasPositionDate(intPosNo).ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "#);"

                dbCmnd.CommandText = strSQL
                intRes = dbCmnd.ExecuteNonQuery

            Next

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Fills PosDescription from the Description column in every tblPosition row where
    ''' PosDescription is NULL, so those rows also count as described in PositionsRead. It runs at
    ''' start-up after tblPositionUpdate has made sure both columns exist. Rows that already have a
    ''' PosDescription are left alone, so repeated runs change nothing further.
    ''' </summary>
    Friend Sub PositionUpdate()

        Const strProcName As String = strModuleName & "_PositionUpdate"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "UPDATE tblPosition SET [PosDescription] = [Description] WHERE [PosDescription] IS NULL;"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Creates or upgrades tblPosition with non-unique indexes on MeasNo and PosNo, adds the five
    ''' columns that PositionWrite fills, and drops the RMSValue column.
    ''' </summary>
    Private Sub tblPositionUpdate()

        Const strProcName As String = strModuleName & "_tblPositionUpdate"

        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table
        Dim ndxNew1 As New ADOX.Index
        Dim ndxNew2 As New ADOX.Index

        Dim blnTableExists As Boolean = False
        Dim iC As Integer
        Dim iT As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For iT = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(iT).Name = "tblPosition" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            ndxNew1.Name = "MeasNo"
            ndxNew1.PrimaryKey = False
            ndxNew1.Columns.Append("MeasNo")
            ndxNew1.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            ndxNew2.Name = "PosNo"
            ndxNew2.PrimaryKey = False
            ndxNew2.Columns.Append("PosNo")
            ndxNew2.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            If blnTableExists = True Then

                tblNew = dbCatalog.Tables("tblPosition")

                For iC = 0 To tblNew.Indexes.Count - 1

                    tblNew.Indexes.Delete(0)

                Next

            Else

                tblNew.Name = "tblPosition"

                dbCatalog.Tables.Append(tblNew)

            End If

            Call ColumnAppend(tblNew, "MeasNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "PosNo", ADOX.DataTypeEnum.adInteger)
            ' Both text columns allow 100 characters, although PositionWrite puts only the first
            ' 50 characters of the description into Description.
            Call ColumnAppend(tblNew, "PosDescription", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "Description", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasDate", ADOX.DataTypeEnum.adDate)

            Call IndexAppend(tblNew, ndxNew1)
            Call IndexAppend(tblNew, ndxNew2)

            Call ColumnDelete(tblNew, "RMSValue")

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing
            tblNew = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#End Region

#Region "Functions for Band Table"

    ''' <summary>
    ''' Loads the tblBand rows of the current measurement into two-dimensional arrays of
    ''' gclsCurrentMeasurement, indexed by (PosNo, BandNo). A missing numeric value becomes -1, so
    ''' -1 marks a value that is not stored. For positions up to EFMPositionsCount the three EFM
    ''' columns are also loaded into per-position arrays. Those arrays do not depend on the band, so
    ''' the last band read for a position supplies their values.
    ''' </summary>
    Friend Sub BandRead()

        Const strProcName As String = strModuleName & "_BandRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intPosNo As Integer
        Dim intBandNo As Integer

        Dim dbReader As OleDbDataReader
        Dim strSQL As String

        Try

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            ' Sorting by PosNo and then BandNo makes the rows of one position arrive together,
            ' band 1 before band 2.
            strSQL = "SELECT * FROM tblBand WHERE ("
            strSQL += "([MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ")"
            strSQL += ") ORDER BY PosNo, BandNo;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            Do While dbReader.Read

                ' A NULL PosNo or BandNo keeps the numbers of the previous row. Before the first
                ' row both are 0.
                If IsDBNull(dbReader.Item("PosNo")) = False Then intPosNo = dbReader.Item("PosNo")
                If IsDBNull(dbReader.Item("BandNo")) = False Then intBandNo = dbReader.Item("BandNo")

                ' StandardNo and ZoomMode have no -1 default, so a NULL leaves their array entry
                ' as it was.
                If IsDBNull(dbReader.Item("StandardNo")) = False Then gclsCurrentMeasurement.BandStandardNo(intPosNo, intBandNo) = dbReader.Item("StandardNo")
                If IsDBNull(dbReader.Item("LowFreqLimit")) = False Then gclsCurrentMeasurement.LowFreqLimit(intPosNo, intBandNo) = dbReader.Item("LowFreqLimit") Else gclsCurrentMeasurement.LowFreqLimit(intPosNo, intBandNo) = -1
                If IsDBNull(dbReader.Item("HighFreqLimit")) = False Then gclsCurrentMeasurement.HighFreqLimit(intPosNo, intBandNo) = dbReader.Item("HighFreqLimit") Else gclsCurrentMeasurement.HighFreqLimit(intPosNo, intBandNo) = -1
                If IsDBNull(dbReader.Item("ZoomMode")) = False Then gclsCurrentMeasurement.ZoomMode(intPosNo, intBandNo) = dbReader.Item("ZoomMode")
                If IsDBNull(dbReader.Item("RMSValue")) = False Then gclsCurrentMeasurement.RMSValue(intPosNo, intBandNo) = dbReader.Item("RMSValue") Else gclsCurrentMeasurement.RMSValue(intPosNo, intBandNo) = -1
                If IsDBNull(dbReader.Item("HighValue")) = False Then gclsCurrentMeasurement.HighValue(intPosNo, intBandNo) = dbReader.Item("HighValue") Else gclsCurrentMeasurement.HighValue(intPosNo, intBandNo) = -1
                If IsDBNull(dbReader.Item("SecondValue")) = False Then gclsCurrentMeasurement.SecondValue(intPosNo, intBandNo) = dbReader.Item("SecondValue") Else gclsCurrentMeasurement.SecondValue(intPosNo, intBandNo) = -1
                If IsDBNull(dbReader.Item("FreqHiValue")) = False Then gclsCurrentMeasurement.FreqHiValue(intPosNo, intBandNo) = CInt(dbReader.Item("FreqHiValue")) Else gclsCurrentMeasurement.FreqHiValue(intPosNo, intBandNo) = -1
                If IsDBNull(dbReader.Item("FreqSecondValue")) = False Then gclsCurrentMeasurement.FreqSecondValue(intPosNo, intBandNo) = CInt(dbReader.Item("FreqSecondValue")) Else gclsCurrentMeasurement.FreqSecondValue(intPosNo, intBandNo) = -1

                ' EFMPositionsCount must be set before this call. Positions above it skip the EFM
                ' columns and keep their old array values.
                If intPosNo <= gclsCurrentMeasurement.EFMPositionsCount Then

                    If IsDBNull(dbReader.Item("EFMELFTotalValue")) = False Then gclsCurrentMeasurement.EFMELFTotalValue(intPosNo) = dbReader.Item("EFMELFTotalValue") Else gclsCurrentMeasurement.EFMELFTotalValue(intPosNo) = -1
                    If IsDBNull(dbReader.Item("FreqEFMELFValue")) = False Then gclsCurrentMeasurement.FreqEFMELFValue(intPosNo) = dbReader.Item("FreqEFMELFValue") Else gclsCurrentMeasurement.FreqEFMELFValue(intPosNo) = -1
                    If IsDBNull(dbReader.Item("EFMVLFTotalValue")) = False Then gclsCurrentMeasurement.EFMVLFTotalValue(intPosNo) = dbReader.Item("EFMVLFTotalValue") Else gclsCurrentMeasurement.EFMVLFTotalValue(intPosNo) = -1

                End If

            Loop

            dbReader.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Rewrites one band of the current measurement. It deletes every tblBand row with that MeasNo
    ''' and BandNo, then inserts one row per position from 1 to PositionsCount, taken from the
    ''' (position, band) arrays. Floating values are converted with the current culture and any
    ''' decimal comma is then turned into a point, so under a German locale 12,5 becomes 12.5, which
    ''' Jet SQL reads as a number.
    ''' </summary>
    Friend Sub BandWrite(ByVal intBandNo As Integer)

        Const strProcName As String = strModuleName & "_BandWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intPosNo As Integer
        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "DELETE * FROM tblBand WHERE (("
            strSQL += "[MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ")"
            ' Only rows of this band are removed, so the rows of the other band of the same
            ' measurement stay.
            strSQL += " AND([BandNo] = " & intBandNo.ToString.ToString & "));"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            ' Every position gets a row for this band, even when all of its values are -1.
            For intPosNo = 1 To gclsCurrentMeasurement.PositionsCount

                strSQL = "INSERT INTO tblBand ([MeasNo],"
                strSQL += " [PosNo],"
                strSQL += " [BandNo],"
                strSQL += " [StandardNo],"
                strSQL += " [LowFreqLimit],"
                strSQL += " [HighFreqLimit],"
                strSQL += " [ZoomMode],"
                strSQL += " [RMSValue],"
                strSQL += " [HighValue],"
                strSQL += " [SecondValue],"
                strSQL += " [FreqHiValue],"
                strSQL += " [FreqSecondValue],"
                strSQL += " [EFMELFTotalValue],"
                strSQL += " [FreqEFMELFValue],"
                strSQL += " [EFMVLFTotalValue])"

                strSQL += " VALUES(" & gclsCurrentMeasurement.IDNo.ToString & ","
                strSQL += " " & intPosNo.ToString & ","
                strSQL += " " & intBandNo.ToString & ","
                strSQL += " " & gclsCurrentMeasurement.BandStandardNo(intPosNo, intBandNo).ToString & ","
                ' Limits, standard and zoom mode are whole numbers and need no separator handling.
                strSQL += " " & gclsCurrentMeasurement.LowFreqLimit(intPosNo, intBandNo).ToString & ","
                strSQL += " " & gclsCurrentMeasurement.HighFreqLimit(intPosNo, intBandNo).ToString & ","
                strSQL += " " & gclsCurrentMeasurement.ZoomMode(intPosNo, intBandNo).ToString & ","
                strSQL += " " & gclsCurrentMeasurement.RMSValue(intPosNo, intBandNo).ToString.Replace(",", ".") & ","
                strSQL += " " & gclsCurrentMeasurement.HighValue(intPosNo, intBandNo).ToString.Replace(",", ".") & ","
                strSQL += " " & gclsCurrentMeasurement.SecondValue(intPosNo, intBandNo).ToString.Replace(",", ".") & ","
                strSQL += " " & gclsCurrentMeasurement.FreqHiValue(intPosNo, intBandNo).ToString.Replace(",", ".") & ","
                strSQL += " " & gclsCurrentMeasurement.FreqSecondValue(intPosNo, intBandNo).ToString.Replace(",", ".") & ","

                ' The three EFM values exist only for positions up to EFMPositionsCount; later
                ' positions store 0.0 in these columns. Example: with 4 positions and
                ' EFMPositionsCount 2, the rows for positions 3 and 4 get 0.0, 0.0, 0.0.
                If intPosNo <= gclsCurrentMeasurement.EFMPositionsCount Then

                    strSQL += " " & gclsCurrentMeasurement.EFMELFTotalValue(intPosNo).ToString.Replace(",", ".") & ","
                    strSQL += " " & gclsCurrentMeasurement.FreqEFMELFValue(intPosNo).ToString.Replace(",", ".") & ","
                    strSQL += " " & gclsCurrentMeasurement.EFMVLFTotalValue(intPosNo).ToString.Replace(",", ".") & ");"

                Else

                    strSQL += " 0.0, 0.0, 0.0);"

                End If

                dbCmnd.CommandText = strSQL
                intRes = dbCmnd.ExecuteNonQuery

            Next

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Creates or upgrades tblBand with non-unique indexes on MeasNo, PosNo and BandNo, and the
    ''' fifteen columns that BandRead and BandWrite use.
    ''' </summary>
    Private Sub tblBandUpdate()

        Const strProcName As String = strModuleName & "_tblBandUpdate"

        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table
        Dim ndxNew1 As New ADOX.Index
        Dim ndxNew2 As New ADOX.Index
        Dim ndxNew3 As New ADOX.Index

        Dim blnTableExists As Boolean = False
        Dim iC As Integer
        Dim iT As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For iT = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(iT).Name = "tblBand" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            ndxNew1.Name = "MeasNo"
            ndxNew1.PrimaryKey = False
            ndxNew1.Columns.Append("MeasNo")
            ndxNew1.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            ndxNew2.Name = "PosNo"
            ndxNew2.PrimaryKey = False
            ndxNew2.Columns.Append("PosNo")
            ndxNew2.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            ndxNew3.Name = "BandNo"
            ndxNew3.PrimaryKey = False
            ndxNew3.Columns.Append("BandNo")
            ndxNew3.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            If blnTableExists = True Then

                tblNew = dbCatalog.Tables("tblBand")

                For iC = 0 To tblNew.Indexes.Count - 1

                    tblNew.Indexes.Delete(0)

                Next

            Else

                tblNew.Name = "tblBand"

                dbCatalog.Tables.Append(tblNew)

            End If

            Call ColumnAppend(tblNew, "MeasNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "PosNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "BandNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "StandardNo", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "LowFreqLimit", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "HighFreqLimit", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "ZoomMode", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "RMSValue", ADOX.DataTypeEnum.adSingle)
            Call ColumnAppend(tblNew, "HighValue", ADOX.DataTypeEnum.adSingle)
            Call ColumnAppend(tblNew, "SecondValue", ADOX.DataTypeEnum.adSingle)
            ' The two frequency values are integer columns, while the measured levels are single
            ' precision.
            Call ColumnAppend(tblNew, "FreqHiValue", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "FreqSecondValue", ADOX.DataTypeEnum.adInteger)
            Call ColumnAppend(tblNew, "EFMELFTotalValue", ADOX.DataTypeEnum.adSingle)
            Call ColumnAppend(tblNew, "FreqEFMELFValue", ADOX.DataTypeEnum.adSingle)
            Call ColumnAppend(tblNew, "EFMVLFTotalValue", ADOX.DataTypeEnum.adSingle)
            ' EFMVLFCrestFactor is appended here and dropped again a few lines below, so after the
            ' call the table does not hold it.
            Call ColumnAppend(tblNew, "EFMVLFCrestFactor", ADOX.DataTypeEnum.adSingle)

            Call IndexAppend(tblNew, ndxNew1)
            Call IndexAppend(tblNew, ndxNew2)
            Call IndexAppend(tblNew, ndxNew3)

            Call ColumnDelete(tblNew, "EFMVLFCrestFactor")

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing
            tblNew = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#End Region


#Region "Functions for MeasValue Table"

    ''' <summary>
    ''' Loads the stored points of the current measurement from tblMeasValue into the
    ''' three-dimensional MeasValue array, indexed by position, band and point. The array is first
    ''' zeroed for positions 1 to PositionsCount, bands 1 and 2 and points 1 to 295. Because
    ''' MeasValueWrite stores only values above 0, a 0 afterwards means that no point was stored.
    ''' PositionsCount must already be set, as PositionsRead does.
    ''' </summary>
    Friend Sub MeasValueRead()

        Const strProcName As String = strModuleName & "_MeasValueRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intPosNo As Integer
        Dim intBandNo As Integer
        Dim intXNo As Integer
        Dim lngTmp As Long

        Dim dbReader As OleDbDataReader
        Dim strSQL As String

        Try

            For lngTmp = 1 To gclsCurrentMeasurement.PositionsCount

                For intBandNo = 1 To 2

                    For intXNo = 1 To 295

                        ' Example: with 3 positions this clears 3 × 2 × 295 = 1770 entries before
                        ' reading.
                        gclsCurrentMeasurement.MeasValue(lngTmp, intBandNo, intXNo) = 0

                    Next

                Next

            Next

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            strSQL = "SELECT * FROM tblMeasValue WHERE ("
            strSQL += "([MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ")"
            ' The sort groups the rows by position and band, in rising point order within each
            ' group.
            strSQL += ") ORDER BY PosNo, BandNo, XindexNo;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            Do While dbReader.Read

                ' A NULL index keeps the number from the previous row, so the value lands next to
                ' that row's point.
                If IsDBNull(dbReader.Item("PosNo")) = False Then intPosNo = dbReader.Item("PosNo")
                If IsDBNull(dbReader.Item("BandNo")) = False Then intBandNo = dbReader.Item("BandNo")
                If IsDBNull(dbReader.Item("XindexNo")) = False Then intXNo = dbReader.Item("XindexNo")
                If IsDBNull(dbReader.Item("MeasValue")) = False Then gclsCurrentMeasurement.MeasValue(intPosNo, intBandNo, intXNo) = dbReader.Item("MeasValue")

            Loop

            dbReader.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()

            dbCmnd = Nothing
            dbConn.Dispose()

            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try
    End Sub

    ''' <summary>
    ''' Loads the EPValue rows of the current measurement, in IndexNo order, into EPValue(1) to
    ''' EPValue(n), numbering them consecutively whatever the stored IndexNo is, and sets
    ''' EPValueCount to n. Slots 1 to 500 are preset to -1 first, and a NULL value keeps that -1.
    ''' Example: rows with IndexNo 1, 2 and 5 fill slots 1, 2 and 3.
    ''' </summary>
    Friend Sub EPValueRead()

        Const strProcName As String = strModuleName & "_EPValueRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String
        Dim intC As Integer

        Try

            For intC = 1 To 500

                gclsCurrentMeasurement.EPValue(intC) = -1

            Next

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            strSQL = "SELECT * FROM tblEPValue WHERE ("
            strSQL += "([MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ")"
            ' Sorting by IndexNo keeps the slot order equal to the stored order.
            strSQL += ") ORDER BY IndexNo;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            intC = 0

            Do While dbReader.Read

                intC += 1
                If IsDBNull(dbReader.Item("EPValue")) = False Then gclsCurrentMeasurement.EPValue(intC) = dbReader.Item("EPValue")

            Loop

            dbReader.Close()

            ' On a failed read this line is skipped and EPValueCount keeps its previous value.
            gclsCurrentMeasurement.EPValueCount = intC

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Rewrites one band of stored points. It deletes all tblMeasValue rows for the current
    ''' measurement and that band, then inserts a row for each position from 1 to PositionsCount and
    ''' each point from 1 to 295 whose value is above 0. Zero and negative values are not stored,
    ''' and MeasValueRead restores them as 0. Each insert is a separate statement, so a failure
    ''' part-way leaves the band partly written and the error is logged.
    ''' </summary>
    Friend Sub MeasValueWrite(ByVal intBandNo As Integer)

        Const strProcName As String = strModuleName & "_MeasValueWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intPosNo As Integer
        Dim intXNo As Integer
        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "DELETE * FROM tblMeasValue WHERE (("
            strSQL += "[MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ")"
            strSQL += " AND([BandNo] = " & intBandNo.ToString.ToString & "));"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            ' Example: with 3 positions the nested loops check 3 × 295 = 885 values, and each
            ' positive one becomes one row.
            For intPosNo = 1 To gclsCurrentMeasurement.PositionsCount

                For intXNo = 1 To 295

                    If gclsCurrentMeasurement.MeasValue(intPosNo, intBandNo, intXNo) > 0 Then

                        strSQL = "INSERT INTO tblMeasValue ([MeasNo],"
                        strSQL += " [PosNo],"
                        strSQL += " [BandNo],"
                        strSQL += " [XindexNo],"
                        strSQL += " [MeasValue])"

                        strSQL += " VALUES(" & gclsCurrentMeasurement.IDNo.ToString & ","
                        strSQL += " " & intPosNo.ToString & ","
                        strSQL += " " & intBandNo.ToString & ","
                        strSQL += " " & intXNo.ToString & ","
                        strSQL += " " & gclsCurrentMeasurement.MeasValue(intPosNo, intBandNo, intXNo).ToString & ");"

                        dbCmnd.CommandText = strSQL
                        intRes = dbCmnd.ExecuteNonQuery

                    End If

                Next

            Next

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Rewrites all EPValue rows of the current measurement. It deletes them, then inserts
    ''' EPValue(1) to EPValue(EPValueCount) with IndexNo equal to the slot, so EPValueRead gets back
    ''' the same order. Unlike MeasValueWrite, every slot is stored, including -1, and a decimal
    ''' comma is replaced by a point as in BandWrite. With EPValueCount 0 the measurement ends up
    ''' with no rows.
    ''' </summary>
    Friend Sub EPValueWrite()

        Const strProcName As String = strModuleName & "_EPValueWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intXNo As Integer
        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "DELETE * FROM tblEPValue WHERE ("
            strSQL += "[MeasNo] = " & gclsCurrentMeasurement.IDNo.ToString & ");"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

            dbConn.Open()

            For intXNo = 1 To gclsCurrentMeasurement.EPValueCount

                ' A new command is created for each row. It carries no parameters, so nothing
                ' needs clearing.
                dbCmnd = New OleDbCommand
                dbCmnd.Connection = dbConn

                strSQL = "INSERT INTO tblEPValue ([MeasNo],"
                strSQL += " [IndexNo],"
                strSQL += " [EPValue])"

                strSQL += " VALUES(" & gclsCurrentMeasurement.IDNo.ToString & ","
                strSQL += " " & intXNo.ToString & ","
                strSQL += " " & gclsCurrentMeasurement.EPValue(intXNo).ToString.Replace(",", ".") & ");"

                dbCmnd.CommandText = strSQL
                intRes = dbCmnd.ExecuteNonQuery

            Next

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbConn.Dispose()

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#End Region

#End Region

#Region "Functions of the Report Table"

    ''' <summary>
    ''' Creates or upgrades tblReport, keyed by ReportNo. Every other column is text, so values such
    ''' as MeasDate and MeasStandardNo are kept here as text, unlike in tblMeasurement.
    ''' </summary>
    Private Sub tblReportUpdate()

        Const strProcName As String = strModuleName & "_tblReportUpdate"

        Dim dbCatalog As New ADOX.Catalog()
        Dim tblNew As New ADOX.Table
        Dim ndxNew As New ADOX.Index

        Dim blnTableExists As Boolean = False
        Dim iT As Integer
        Dim iC As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For iT = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(iT).Name = "tblReport" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            ndxNew.Name = "ReportNo"
            ' The primary key on ReportNo is what makes ReportWrite delete an existing row first
            ' instead of inserting a duplicate.
            ndxNew.PrimaryKey = True
            ndxNew.Columns.Append("ReportNo")
            ndxNew.Columns(0).SortOrder = ADOX.SortOrderEnum.adSortAscending

            If blnTableExists = True Then

                tblNew = dbCatalog.Tables("tblReport")

                For iC = 0 To tblNew.Indexes.Count - 1

                    tblNew.Indexes.Delete(0)

                Next

            Else

                tblNew.Name = "tblReport"

                dbCatalog.Tables.Append(tblNew)

            End If

            Call ColumnAppend(tblNew, "ReportNo", ADOX.DataTypeEnum.adInteger)
            ' Template and FileName allow 100 characters; all other text columns allow 50.
            Call ColumnAppend(tblNew, "Template", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "FileName", ADOX.DataTypeEnum.adVarWChar, 100)
            Call ColumnAppend(tblNew, "MeasDate", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Description", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "CompanyName", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Dept", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Adress", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "City", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Country", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasStandardNo", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectBrand", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectType", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectModel", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectSerialNo", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectElData", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectDescription_1", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectDescription_2", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectDescription_3", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectComment_1", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectComment_2", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasObjectComment_3", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "TestOperator", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "AmbientTemperature", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "AmbientHumidity", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasPosition_1", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasPosition_2", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasPosition_3", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasPosition_4", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MeasDistance", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "CouplingFactor", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "OpConditions_1", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "OpConditions_2", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "OpConditions_3", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "OpConditions_4", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Comments_1", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Comments_2", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "Comments_3", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "TestInstrument_1", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "TestInstrument_2", ADOX.DataTypeEnum.adVarWChar, 50)
            Call ColumnAppend(tblNew, "MaxValuePos", ADOX.DataTypeEnum.adVarWChar, 50)

            Call IndexAppend(tblNew, ndxNew)

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing
            tblNew = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Copies every tblReport row into gclsReport. Slots 1 to n are filled in the unsorted order
    ''' the query returns the rows, and ItemCount is set to n. The default indexer holds the
    ''' ReportNo, and a NULL column leaves the slot's previous value.
    ''' </summary>
    Friend Sub ReportAllRead()

        Const strProcName As String = strModuleName & "_ReportAllRead"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim dbReader As OleDbDataReader
        Dim strSQL As String
        Dim lngI As Integer

        Try

            dbCmnd.Connection = dbConn
            dbCmnd.Connection.ConnectionString = gstructConfig.DatabaseConnectionString
            dbCmnd.Connection.Open()

            strSQL = "SELECT * FROM tblReport;"
            dbCmnd.CommandText = strSQL

            dbReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)

            lngI = 0

            Do While dbReader.Read

                lngI += 1

                If IsDBNull(dbReader.Item("ReportNo")) = False Then gclsReport(lngI) = dbReader.Item("ReportNo")

                If IsDBNull(dbReader.Item("Template")) = False Then gclsReport.TemplateFile(lngI) = dbReader.Item("Template")

                If IsDBNull(dbReader.Item("FileName")) = False Then gclsReport.ReportFile(lngI) = dbReader.Item("FileName")

                If IsDBNull(dbReader.Item("MeasDate")) = False Then gclsReport.MeasDate(lngI) = dbReader.Item("MeasDate")

                If IsDBNull(dbReader.Item("Description")) = False Then gclsReport.Description(lngI) = dbReader.Item("Description")

                If IsDBNull(dbReader.Item("CompanyName")) = False Then gclsReport.CompanyName(lngI) = dbReader.Item("CompanyName")

                If IsDBNull(dbReader.Item("Dept")) = False Then gclsReport.Department(lngI) = dbReader.Item("Dept")

                If IsDBNull(dbReader.Item("Adress")) = False Then gclsReport.Adress(lngI) = dbReader.Item("Adress")

                If IsDBNull(dbReader.Item("City")) = False Then gclsReport.City(lngI) = dbReader.Item("City")

                If IsDBNull(dbReader.Item("Country")) = False Then gclsReport.Country(lngI) = dbReader.Item("Country")

                If IsDBNull(dbReader.Item("MeasStandardNo")) = False Then gclsReport.MeasStandardNo(lngI) = dbReader.Item("MeasStandardNo")

                If IsDBNull(dbReader.Item("MeasObjectBrand")) = False Then gclsReport.MeasObjectBrand(lngI) = dbReader.Item("MeasObjectBrand")

                If IsDBNull(dbReader.Item("MeasObjectType")) = False Then gclsReport.MeasObjectType(lngI) = dbReader.Item("MeasObjectType")

                If IsDBNull(dbReader.Item("MeasObjectModel")) = False Then gclsReport.MeasObjectModel(lngI) = dbReader.Item("MeasObjectModel")

                If IsDBNull(dbReader.Item("MeasObjectSerialNo")) = False Then gclsReport.MeasObjectSerialNo(lngI) = dbReader.Item("MeasObjectSerialNo")

                If IsDBNull(dbReader.Item("MeasObjectElData")) = False Then gclsReport.MeasObjectElData(lngI) = dbReader.Item("MeasObjectElData")

                ' The numbered columns go into two-index properties, with the slot first and the
                ' column number second.
                If IsDBNull(dbReader.Item("MeasObjectDescription_1")) = False Then gclsReport.MeasObjectDescription(lngI, 1) = dbReader.Item("MeasObjectDescription_1")

                If IsDBNull(dbReader.Item("MeasObjectDescription_2")) = False Then gclsReport.MeasObjectDescription(lngI, 2) = dbReader.Item("MeasObjectDescription_2")

                If IsDBNull(dbReader.Item("MeasObjectDescription_3")) = False Then gclsReport.MeasObjectDescription(lngI, 3) = dbReader.Item("MeasObjectDescription_3")

                If IsDBNull(dbReader.Item("MeasObjectComment_1")) = False Then gclsReport.MeasObjectComment(lngI, 1) = dbReader.Item("MeasObjectComment_1")

                If IsDBNull(dbReader.Item("MeasObjectComment_2")) = False Then gclsReport.MeasObjectComment(lngI, 2) = dbReader.Item("MeasObjectComment_2")

                If IsDBNull(dbReader.Item("MeasObjectComment_3")) = False Then gclsReport.MeasObjectComment(lngI, 3) = dbReader.Item("MeasObjectComment_3")

                If IsDBNull(dbReader.Item("TestOperator")) = False Then gclsReport.TestOperator(lngI) = dbReader.Item("TestOperator")

                If IsDBNull(dbReader.Item("AmbientTemperature")) = False Then gclsReport.AmbientTemperature(lngI) = dbReader.Item("AmbientTemperature")

                If IsDBNull(dbReader.Item("AmbientHumidity")) = False Then gclsReport.AmbientHumidity(lngI) = dbReader.Item("AmbientHumidity")

                If IsDBNull(dbReader.Item("MeasPosition_1")) = False Then gclsReport.MeasPosition(lngI, 1) = dbReader.Item("MeasPosition_1")

                If IsDBNull(dbReader.Item("MeasPosition_2")) = False Then gclsReport.MeasPosition(lngI, 2) = dbReader.Item("MeasPosition_2")

                If IsDBNull(dbReader.Item("MeasPosition_3")) = False Then gclsReport.MeasPosition(lngI, 3) = dbReader.Item("MeasPosition_3")

                If IsDBNull(dbReader.Item("MeasPosition_4")) = False Then gclsReport.MeasPosition(lngI, 4) = dbReader.Item("MeasPosition_4")

                If IsDBNull(dbReader.Item("MeasDistance")) = False Then gclsReport.MeasDistance(lngI) = dbReader.Item("MeasDistance")

                If IsDBNull(dbReader.Item("CouplingFactor")) = False Then gclsReport.CouplingFactor(lngI) = dbReader.Item("CouplingFactor")

                If IsDBNull(dbReader.Item("OpConditions_1")) = False Then gclsReport.OpConditions(lngI, 1) = dbReader.Item("OpConditions_1")

                If IsDBNull(dbReader.Item("OpConditions_2")) = False Then gclsReport.OpConditions(lngI, 2) = dbReader.Item("OpConditions_2")

                If IsDBNull(dbReader.Item("OpConditions_3")) = False Then gclsReport.OpConditions(lngI, 3) = dbReader.Item("OpConditions_3")

                If IsDBNull(dbReader.Item("OpConditions_4")) = False Then gclsReport.OpConditions(lngI, 4) = dbReader.Item("OpConditions_4")

                If IsDBNull(dbReader.Item("Comments_1")) = False Then gclsReport.Comments(lngI, 1) = dbReader.Item("Comments_1")

                If IsDBNull(dbReader.Item("Comments_2")) = False Then gclsReport.Comments(lngI, 2) = dbReader.Item("Comments_2")

                If IsDBNull(dbReader.Item("Comments_3")) = False Then gclsReport.Comments(lngI, 3) = dbReader.Item("Comments_3")

                If IsDBNull(dbReader.Item("TestInstrument_1")) = False Then gclsReport.TestInstrument(lngI, 1) = dbReader.Item("TestInstrument_1")

                If IsDBNull(dbReader.Item("TestInstrument_2")) = False Then gclsReport.TestInstrument(lngI, 2) = dbReader.Item("TestInstrument_2")

                If IsDBNull(dbReader.Item("MaxValuePos")) = False Then gclsReport.MaxValuePos(lngI) = dbReader.Item("MaxValuePos")

            Loop

            dbReader.Close()

            ' Skipped when the read fails, in which case ItemCount keeps its previous value.
            gclsReport.ItemCount = lngI

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing
            dbReader = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Stores slot intIndex of gclsReport as one tblReport row. It first deletes the row whose
    ''' ReportNo equals lngMeasNo, then inserts a row whose ReportNo is the number held in the slot.
    ''' The two numbers name the same row only when the caller passes matching values. Forty text
    ''' values follow as positional parameters in column order.
    ''' </summary>
    Friend Sub ReportWrite(ByVal intIndex As Integer, ByVal lngMeasNo As Long)

        Const strProcName As String = strModuleName & "_ReportWrite"

        Dim dbConn As New OleDbConnection
        Dim dbCmnd As New OleDbCommand

        Dim intRes As Integer
        Dim strSQL As String

        Try

            dbConn = New OleDbConnection
            dbConn.ConnectionString = gstructConfig.DatabaseConnectionString
            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "DELETE * FROM tblReport WHERE ("
            strSQL += "[ReportNo] = " & lngMeasNo.ToString & ");"
            dbCmnd.CommandText = strSQL
            ' Deleting first lets the insert below succeed under the ReportNo primary key when a
            ' row with that number already exists.
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

            dbConn.Open()

            dbCmnd = New OleDbCommand
            dbCmnd.Connection = dbConn

            strSQL = "INSERT INTO tblReport ([ReportNo],"
            ' Messdaten
            strSQL += " [Template],"
            strSQL += " [FileName],"
            strSQL += " [MeasDate],"
            strSQL += " [Description],"
            strSQL += " [CompanyName],"
            strSQL += " [Dept],"
            strSQL += " [Adress],"
            strSQL += " [City],"
            strSQL += " [Country],"
            strSQL += " [MeasStandardNo],"
            strSQL += " [MeasObjectBrand],"
            strSQL += " [MeasObjectType],"
            strSQL += " [MeasObjectModel],"
            strSQL += " [MeasObjectSerialNo],"
            strSQL += " [MeasObjectElData],"
            strSQL += " [MeasObjectDescription_1],"
            strSQL += " [MeasObjectDescription_2],"
            strSQL += " [MeasObjectDescription_3],"
            strSQL += " [MeasObjectComment_1],"
            strSQL += " [MeasObjectComment_2],"
            strSQL += " [MeasObjectComment_3],"
            strSQL += " [TestOperator],"
            strSQL += " [AmbientTemperature],"
            strSQL += " [AmbientHumidity],"
            strSQL += " [MeasPosition_1],"
            strSQL += " [MeasPosition_2],"
            strSQL += " [MeasPosition_3],"
            strSQL += " [MeasPosition_4],"
            strSQL += " [MeasDistance],"
            strSQL += " [CouplingFactor],"
            strSQL += " [OpConditions_1],"
            strSQL += " [OpConditions_2],"
            strSQL += " [OpConditions_3],"
            strSQL += " [OpConditions_4],"
            strSQL += " [Comments_1],"
            strSQL += " [Comments_2],"
            strSQL += " [Comments_3],"
            strSQL += " [TestInstrument_1],"
            strSQL += " [TestInstrument_2],"
            strSQL += " [MaxValuePos])"

            ' The key is inlined. All the remaining values are placeholders, so the parameter
            ' order is simply the column order above.
            strSQL += " VALUES(" & gclsReport(intIndex) & ","
            ' Messdaten
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.TemplateFile(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.ReportFile(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasDate(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.Description(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.CompanyName(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.Department(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.Adress(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.City(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.Country(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasStandardNo(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectBrand(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectType(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectModel(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectSerialNo(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectElData(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectDescription(intIndex, 1)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectDescription(intIndex, 2)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectDescription(intIndex, 3)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectComment(intIndex, 1)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectComment(intIndex, 2)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasObjectComment(intIndex, 3)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.TestOperator(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.AmbientTemperature(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.AmbientHumidity(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasPosition(intIndex, 1)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasPosition(intIndex, 2)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasPosition(intIndex, 3)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasPosition(intIndex, 4)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MeasDistance(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.CouplingFactor(intIndex)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.OpConditions(intIndex, 1)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.OpConditions(intIndex, 2)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.OpConditions(intIndex, 3)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.OpConditions(intIndex, 4)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.Comments(intIndex, 1)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.Comments(intIndex, 2)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.Comments(intIndex, 3)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.TestInstrument(intIndex, 1)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.TestInstrument(intIndex, 2)) & ","
            strSQL += " " & SqlTextParameter(dbCmnd, gclsReport.MaxValuePos(intIndex)) & ");"
            dbCmnd.CommandText = strSQL
            intRes = dbCmnd.ExecuteNonQuery

            dbConn.Close()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            If dbConn.State <> ConnectionState.Closed Then dbConn.Close()
            dbCmnd.Dispose()
            dbCmnd = Nothing
            dbConn.Dispose()
            dbConn = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#End Region

#Region "Functions of the StoredBand Table"

    ''' <summary>
    ''' Drops tblStoredBand with all its rows if it is present; nothing replaces it. A missing table
    ''' is not an error, and only catalog failures are logged.
    ''' </summary>
    Private Sub tblStoredBandDelete()

        Const strProcName As String = strModuleName & "_tblStoredBandDelete"

        Dim dbCatalog As New ADOX.Catalog()

        Dim blnTableExists As Boolean = False
        Dim i As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For i = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(i).Name = "tblStoredBand" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            If blnTableExists = True Then

                ' Deleting through the catalog removes the table definition and its data in one
                ' step.
                dbCatalog.Tables.Delete("tblStoredBand")

            End If

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#End Region

#Region "Functions of the StoredMeasurement Table"

    ''' <summary>
    ''' Drops tblStoredMeasurement and its rows when the catalog lists it. When it is absent the
    ''' routine only refreshes the catalog.
    ''' </summary>
    Private Sub tblStoredMeasurementDelete()

        Const strProcName As String = strModuleName & "_tblStoredMeasurementDelete"

        Dim dbCatalog As New ADOX.Catalog()

        Dim blnTableExists As Boolean = False
        Dim i As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For i = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(i).Name = "tblStoredMeasurement" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            If blnTableExists = True Then

                ' The existence check beforehand keeps a missing table from producing a log entry
                ' at every start.
                dbCatalog.Tables.Delete("tblStoredMeasurement")

            End If

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#End Region

#Region "Functions of the StoredMeasValue Table"

    ''' <summary>
    ''' Drops tblStoredMeasValue in the same way as the other Stored tables, as the last step of
    ''' UpdateAccessDatabase.
    ''' </summary>
    Private Sub tblStoredMeasValueDelete()

        Const strProcName As String = strModuleName & "_tblStoredMeasValueDelete"

        Dim dbCatalog As New ADOX.Catalog()

        Dim blnTableExists As Boolean = False
        Dim i As Integer

        Try

            dbCatalog.ActiveConnection = gstructConfig.DatabaseConnectionString

            For i = 0 To dbCatalog.Tables.Count - 1

                If dbCatalog.Tables(i).Name = "tblStoredMeasValue" Then

                    blnTableExists = True

                    Exit For

                End If

            Next

            If blnTableExists = True Then

                ' After this call none of the three Stored tables remains in the file.
                dbCatalog.Tables.Delete("tblStoredMeasValue")

            End If

            dbCatalog.Tables.Refresh()

        Catch ex As Exception

            Call ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        Finally

            dbCatalog = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try

    End Sub

#End Region

#End Region

End Module
