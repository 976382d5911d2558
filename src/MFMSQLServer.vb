' Creates the configured SQL Server database if it is missing, then brings four tables
' (tblMeasurement, tblProject, tblMeasLog, tblMeasConfig) up to the column layout defined here.
' UpdateSQLDatabase is the single entry point: it runs DatabaseCreate first and then one routine
' per table. Each table routine tries CREATE TABLE on its own connection; if the table already
' exists, it passes that still-open connection to SQLColumnAppend once per column, so only missing
' columns are added. Every routine reads the shared gstructConfig.DatabaseName and
' gstrDBConnection and logs failures through ErrorLogWrite instead of raising them.
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Data.SqlClient

Module MFMSQLServer

    Private Const conModuleName As String = "MFMSQLServer"

    ''' <summary>
    ''' Wraps a name in square brackets and doubles any closing bracket, so "Meas]01" becomes
    ''' "[Meas]]01]" and cannot end the identifier early; used for the database name in every USE
    ''' and CREATE DATABASE.
    ''' </summary>
    Private Function SQLQuoteName(ByVal strName As String) As String
        Return "[" & Replace(strName, "]", "]]") & "]"
    End Function

    Private Sub UpdatetblMeasurement()

        ' Passed with each logged message so the error log shows which routine failed.
        Const conRoutine As String = "MFMSQLServer_tblMeasurementUpdate"
        Dim SQLConn As SqlConnection
        Dim SQLCmd As SqlCommand
        Dim strSQL As String
        Dim strTable As String = "tblMeasurement"

        SQLConn = Nothing
        SQLCmd = Nothing

        Try
            ' The batch starts with USE, so the DDL that follows runs in the configured database
            ' whatever database the connection string opens in.
            strSQL = "USE " & SQLQuoteName(gstructConfig.DatabaseName) & " "
            strSQL = strSQL & "CREATE TABLE " & strTable & "("
            ' This column list must stay in step with the list of SQLColumnAppend calls in the
            ' 2714 branch, because only that branch adds new columns to a table that already
            ' exists.
            strSQL &= "SequenceID INTEGER NOT NULL,"
            strSQL &= " Project VARCHAR(50),"
            strSQL &= " Organization VARCHAR(50),"
            strSQL &= " Department VARCHAR(50),"
            strSQL &= " Name VARCHAR(50),"
            strSQL &= " Note VARCHAR(50),"
            strSQL &= " StartMethod VARCHAR(1),"
            strSQL &= " Mode INTEGER,"
            strSQL &= " Store INTEGER,"
            strSQL &= " BurstLength INTEGER,"
            strSQL &= " MeasInterval INTEGER,"
            strSQL &= " SpectrumInterval INTEGER,"
            strSQL &= " WaveInterval INTEGER,"
            strSQL &= " UpperFreq INTEGER,"
            strSQL &= " LowerFreq INTEGER,"
            strSQL &= " StartDate DATETIME,"
            strSQL &= " StopDate DATETIME,"
            strSQL &= " StopReason VARCHAR(50),"
            strSQL &= " Instrument VARCHAR(50),"
            strSQL &= " MeanValue FLOAT,"
            strSQL &= " MinValue FLOAT,"
            strSQL &= " MaxValue FLOAT,"
            strSQL &= " DataCount INTEGER)"

            SQLConn = New SqlConnection(gstrDBConnection)
            SQLCmd = New SqlCommand(strSQL, SQLConn)
            ' The connection is opened before the command runs, so when the server raises 2714 it
            ' is still open and the catch branch can reuse it for the ALTER TABLE calls.
            SQLConn.Open()
            SQLCmd.ExecuteNonQuery()

        Catch ex As SqlException

            Select Case ex.Number

                Case 2714 'table already exists
                    ' Every column is offered again. SQLColumnAppend ignores error 2705 for a
                    ' column that is already present, so only columns missing from an older table
                    ' are actually added.
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "SequenceID INTEGER NOT NULL", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Project VARCHAR(50)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Organization VARCHAR(50)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Department VARCHAR(50)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Name VARCHAR(50)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Note VARCHAR(50)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "StartMethod VARCHAR(1)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Mode INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Store INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "BurstLength INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "MeasInterval INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "SpectrumInterval INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "WaveInterval INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "UpperFreq INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "LowerFreq INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "StartDate DATETIME", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "StopDate DATETIME", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "StopReason VARCHAR(50)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Instrument VARCHAR(50)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "MeanValue FLOAT", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "MinValue FLOAT", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "MaxValue FLOAT", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "DataCount INTEGER", SQLConn)

                Case Else
                    ' A logged message looks like "Source:
                    ' System.Data.SqlClient.SqlException/Number Message", so the server error
                    ' number stays in the log.
                    ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Number.ToString & " " & ex.Message)
            End Select

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            ' The Nothing checks cover the case where the exception came before the connection or
            ' command was created.
            If SQLCmd IsNot Nothing Then SQLCmd.Dispose()
            If SQLConn IsNot Nothing AndAlso SQLConn.State = ConnectionState.Open Then
                SQLConn.Close()
            End If
            If SQLConn IsNot Nothing Then SQLConn.Dispose()
            ' Forces a full garbage collection and waits for pending finalizers at the end of
            ' every routine in this module, including each SQLColumnAppend call, so this cost is
            ' repeated many times during one update.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    Private Sub UpdatetblMeasConfig()

        Const conRoutine As String = "MFMSQLServer_tblMeasConfigUpdate"
        Dim SQLConn As SqlConnection
        Dim SQLCmd As SqlCommand
        Dim strSQL As String
        Dim strTable As String = "tblMeasConfig"

        SQLConn = Nothing
        SQLCmd = Nothing

        Try
            strSQL = "USE " & SQLQuoteName(gstructConfig.DatabaseName) & " "
            strSQL = strSQL & "CREATE TABLE " & strTable & "("
            ' UNIQUE means the server rejects a second configuration row with the same Name.
            strSQL &= "Name VARCHAR(50) NOT NULL UNIQUE,"
            strSQL &= " StartMethod VARCHAR(1),"
            strSQL &= " StartDate DATETIME,"
            strSQL &= " StopDate DATETIME,"
            strSQL &= " MeasInterval INTEGER,"
            strSQL &= " BurstLength INTEGER,"
            strSQL &= " SpectrumInterval INTEGER,"
            strSQL &= " WaveInterval INTEGER,"
            strSQL &= " UpperFreq INTEGER,"
            strSQL &= " LowerFreq INTEGER)"

            SQLConn = New SqlConnection(gstrDBConnection)
            SQLCmd = New SqlCommand(strSQL, SQLConn)
            SQLConn.Open()
            SQLCmd.ExecuteNonQuery()

        Catch ex As SqlException

            Select Case ex.Number

                Case 2714 'table already exists
                    ' The column order here matches the CREATE TABLE above; keep the two lists the
                    ' same when adding a column.
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Name VARCHAR(50) NOT NULL UNIQUE", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "StartMethod VARCHAR(1)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "StartDate DATETIME", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "StopDate DATETIME", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "MeasInterval INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "BurstLength INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "SpectrumInterval INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "WaveInterval INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "UpperFreq INTEGER", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "LowerFreq INTEGER", SQLConn)

                Case Else
                    ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Number.ToString & " " & ex.Message)
            End Select

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            SQLCmd.Dispose()
            If SQLConn.State = ConnectionState.Open Then
                SQLConn.Close()
            End If
            SQLConn.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    Private Sub UpdatetblProject()

        Const conRoutine As String = "MFMSQLServer_tblProjectUpdate"
        Dim SQLConn As SqlConnection
        Dim SQLCmd As SqlCommand
        Dim strSQL As String
        Dim strTable As String = "tblProject"

        SQLConn = Nothing
        SQLCmd = Nothing

        Try
            strSQL = "USE " & SQLQuoteName(gstructConfig.DatabaseName) & " "
            strSQL = strSQL & "CREATE TABLE " & strTable & "("
            ' The table has one column, so the existing-table path needs only one SQLColumnAppend
            ' call.
            strSQL &= "Name VARCHAR(50))"

            SQLConn = New SqlConnection(gstrDBConnection)
            SQLCmd = New SqlCommand(strSQL, SQLConn)
            SQLConn.Open()
            SQLCmd.ExecuteNonQuery()

        Catch ex As SqlException

            Select Case ex.Number

                Case 2714 'table already exists
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Name VARCHAR(50)", SQLConn)

                Case Else
                    ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Number.ToString & " " & ex.Message)
            End Select

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            SQLCmd.Dispose()
            If SQLConn.State = ConnectionState.Open Then
                SQLConn.Close()
            End If
            SQLConn.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    Private Sub UpdatetblMeasLog()

        Const conRoutine As String = "MFMSQLServer_tblMeasLogUpdate"
        Dim SQLConn As SqlConnection
        Dim SQLCmd As SqlCommand
        Dim strSQL As String
        Dim strTable As String = "tblMeasLog"

        SQLConn = Nothing
        SQLCmd = Nothing

        Try
            strSQL = "USE " & SQLQuoteName(gstructConfig.DatabaseName) & " "
            strSQL = strSQL & "CREATE TABLE " & strTable & "("
            ' SequenceID is the only column declared NOT NULL in this table; the other columns
            ' accept nulls.
            strSQL &= "SequenceID INTEGER NOT NULL,"
            strSQL &= " DataType VARCHAR(50),"
            strSQL &= " LogDate DATETIME,"
            strSQL &= " Marker FLOAT,"
            strSQL &= " MeanValue FLOAT,"
            strSQL &= " MinValue FLOAT,"
            strSQL &= " MaxValue FLOAT)"

            SQLConn = New SqlConnection(gstrDBConnection)
            SQLCmd = New SqlCommand(strSQL, SQLConn)
            SQLConn.Open()
            SQLCmd.ExecuteNonQuery()

        Catch ex As SqlException

            Select Case ex.Number

                Case 2714 'table already exists
                    ' Columns are offered in the same order as in CREATE TABLE, and any already
                    ' present are skipped through the 2705 case.
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "SequenceID INTEGER NOT NULL", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "DataType VARCHAR(50)", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "LogDate DATETIME", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "Marker FLOAT", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "MeanValue FLOAT", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "MinValue FLOAT", SQLConn)
                    SQLColumnAppend(gstructConfig.DatabaseName, strTable, "MaxValue FLOAT", SQLConn)

                Case Else
                    ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Number.ToString & " " & ex.Message)
            End Select

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            SQLCmd.Dispose()
            If SQLConn.State = ConnectionState.Open Then
                SQLConn.Close()
            End If
            SQLConn.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Friend entry point that creates the database and then the four tables. Within their Try
    ''' bodies the called routines catch and log their own errors, so a failure in one step is
    ''' normally followed by the next step instead of ending the sequence.
    ''' </summary>
    Friend Sub UpdateSQLDatabase()

        Const conRoutine As String = "MFMSQLServer_UpdateSQLDatabase"

        Try
            ' The database must exist before the table routines run, because each of their batches
            ' begins with USE on that database.
            DatabaseCreate()
            UpdatetblMeasurement()
            UpdatetblProject()
            UpdatetblMeasLog()
            UpdatetblMeasConfig()

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Runs ALTER TABLE ... ADD on the connection the caller passes in. It does not open or check
    ''' that connection, so the caller must hand it over already open, as the 2714 branches do.
    ''' </summary>
    Private Sub SQLColumnAppend(ByVal strDatabase As String, ByVal strTable As String, ByVal strSpecification As String, ByRef SQLConn As SqlConnection)

        Const conRoutine As String = "MFMSQLServer_ColumnAppend"
        Dim SQLCmd As SqlCommand
        Dim strSQL As String

        SQLCmd = Nothing

        Try
            strSQL = "USE " & SQLQuoteName(strDatabase) & " "
            ' strSpecification is a full column definition, for example "Marker FLOAT", which
            ' gives "ALTER TABLE tblMeasLog ADD Marker FLOAT".
            strSQL = strSQL & "ALTER TABLE " & strTable & " ADD " & strSpecification

            SQLCmd = New SqlCommand(strSQL, SQLConn)
            SQLCmd.ExecuteNonQuery()

        Catch ex As SqlException

            Select Case ex.Number

                ' An existing column is the normal case when a table is re-checked, so this error
                ' is swallowed without logging.
                Case 2705
                    'Column names in each table must be unique. Column name <column name> 
                    'in table <table name> is specified more than once.

                Case Else
                    ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Number.ToString & " " & ex.Message)
            End Select

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            SQLCmd.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Drops one column, named in strSpecification, from strTable. Unlike SQLColumnAppend, it does
    ''' nothing when the passed connection is not open.
    ''' </summary>
    Private Sub SQLColumnDelete(ByVal strDatabase As String, ByVal strTable As String, ByVal strSpecification As String, ByRef SQLConn As SqlConnection)

        Const conRoutine As String = "MFMSQLServer_ColumnDelete"
        Dim SQLCmd As New SqlCommand
        Dim strSQL As String

        Try
            If SQLConn.State = ConnectionState.Open Then

                SQLCmd.Connection = SQLConn

                strSQL = "USE " & SQLQuoteName(strDatabase) & " "
                ' Here strSpecification must be only a column name, for example "Marker", not a
                ' name with a type.
                strSQL = strSQL & "ALTER TABLE " & strTable & " DROP COLUMN " & strSpecification

                SQLCmd.CommandText = strSQL
                SQLCmd.ExecuteNonQuery()

            End If

        Catch ex As SqlException
            'errors can be ignored
            Select Case ex.Number

                ' A missing column needs no action, so this number is not logged; any other server
                ' error is.
                Case 4924 'specification not found

                Case Else
                    ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Number.ToString & " " & ex.Message)

            End Select

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            SQLCmd.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Adds a primary key over the columns in strSpecification, which is placed inside the
    ''' parentheses, so "SequenceID" gives "ADD PRIMARY KEY (SequenceID)". It runs only when the
    ''' passed connection is open.
    ''' </summary>
    Private Sub SQLPrimaryKeyAppend(ByVal strDatabase As String, ByVal strTable As String, ByVal strSpecification As String, ByRef SQLConn As SqlConnection)

        Const conRoutine As String = "MFMSQLServer_PrimaryKeyAppend"
        Dim SQLCmd As New SqlCommand
        Dim strSQL As String

        Try
            If SQLConn.State = ConnectionState.Open Then

                SQLCmd.Connection = SQLConn

                strSQL = "USE " & SQLQuoteName(strDatabase) & " "
                strSQL = strSQL & "ALTER TABLE " & strTable & " ADD PRIMARY KEY (" & strSpecification & ")"

                SQLCmd.CommandText = strSQL
                SQLCmd.ExecuteNonQuery()

            End If

        Catch ex As SqlException
            'errors can be ignored
            Select Case ex.Number

                ' A key that is already in place leaves nothing to do, so this case is silent.
                Case 1779 'A column has already been assigned a primary key constraint

                Case Else
                    ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Number.ToString & " " & ex.Message)

            End Select

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            SQLCmd.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Removes the primary key constraint of strTable, whatever its name, on an open connection;
    ''' with no key present the batch does nothing.
    ''' </summary>
    Private Sub SQLPrimaryKeyDelete(ByVal strDatabase As String, ByVal strTable As String, ByVal strSpecification As String, ByRef SQLConn As SqlConnection)

        Const conRoutine As String = "MFMSQLServer_PrimaryKeyDelete"
        Dim SQLCmd As New SqlCommand
        Dim strSQL As String

        Try
            If SQLConn.State = ConnectionState.Open Then

                SQLCmd.Connection = SQLConn

                strSQL = "USE " & SQLQuoteName(strDatabase) & " "
                ' Single quotes in the table name are doubled because the name sits inside an
                ' N'...' literal. The lookup finds the primary key's name through sysobjects rows
                ' of type 'PK' whose parent is the table.
                strSQL = strSQL & "DECLARE @pk sysname, @s nvarchar(4000) SELECT @pk = name FROM sysobjects WHERE xtype = 'PK' AND parent_obj = OBJECT_ID(N'" & Replace(strTable, "'", "''") & "') "
                ' The constraint name is known only at run time, so the DROP statement is built as
                ' a string and run with EXEC, with QUOTENAME bracketing that name.
                strSQL = strSQL & "IF @pk IS NOT NULL BEGIN SET @s = N'ALTER TABLE " & Replace(strTable, "'", "''") & " DROP CONSTRAINT ' + QUOTENAME(@pk) EXEC(@s) END"
                SQLCmd.CommandText = strSQL
                SQLCmd.ExecuteNonQuery()

            End If

        Catch ex As SqlException
            'errors can be ignored
            Select Case ex.Number

                ' Server error 156 is dropped without logging; every other number is written to
                ' the log.
                Case 156

                Case Else
                    ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Number.ToString & " " & ex.Message)

            End Select

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            SQLCmd.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Runs one conditional batch that creates the database only if master..sysdatabases has no
    ''' entry with the configured name, so calling it on every update leaves an existing database
    ''' untouched.
    ''' </summary>
    Private Sub DatabaseCreate()

        Const conRoutine As String = "MFMSQLServer_DatabaseCreate"
        Dim SQLConn As SqlConnection
        Dim SQLCmd As SqlCommand
        Dim strSQL As String

        SQLConn = Nothing

        Try
            strSQL = "IF NOT EXISTS (SELECT * FROM master..sysdatabases "
            ' Quotes in the name are doubled for the string literal, so a name like Meas'01 is
            ' compared as 'Meas''01'.
            strSQL = strSQL & "WHERE Name = '" & Replace(gstructConfig.DatabaseName, "'", "''") & "') "
            strSQL = strSQL & "CREATE DATABASE " & SQLQuoteName(gstructConfig.DatabaseName) & " ON ("
            strSQL = strSQL & "NAME = " & SQLQuoteName(gstructConfig.DatabaseName) & ","
            ' The data file goes in the application's startup folder, named after the database
            ' with .mdf added, for example Meas gives "...\Meas.mdf".
            strSQL = strSQL & "FILENAME = '" & Replace(Application.StartupPath & "\" & gstructConfig.DatabaseName, "'", "''") & ".mdf',"
            ' With no unit given, SQL Server reads these as megabytes: 10 MB initially, a 50 MB
            ' ceiling, and growth in 5 MB steps.
            strSQL = strSQL & "SIZE = 10,"
            strSQL = strSQL & "MAXSIZE = 50,"
            strSQL = strSQL & "FILEGROWTH = 5)"

            SQLConn = New SqlConnection(gstrDBConnection)
            SQLCmd = New SqlCommand(strSQL, SQLConn)
            SQLConn.Open()
            SQLCmd.ExecuteNonQuery()
            ' The connection is closed here on success; the Finally block only disposes it.
            SQLConn.Close()

        Catch ex As Exception
            ErrorLogWrite(conRoutine, ex.Source & ": " & ex.GetType.ToString() & "/" & ex.Message)
        Finally
            If SQLConn IsNot Nothing Then SQLConn.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

End Module
