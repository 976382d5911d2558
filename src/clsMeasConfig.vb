' Keeps the rows of tblMeasConfig in memory as parallel arrays, one per column, with entry i in
' every array describing the same configuration. Constructing an instance sizes the arrays to
' indices 0 to 100 and loads them at once through DBRead, which fills entries from 1 upward in
' Name order. Callers change entries through the indexed properties and then call DBUpdate to
' write the whole set back in place of the table's rows. Both database methods open and close
' their own connection from gstrDBConnection, prefix their SQL with USE and
' gstructConfig.DatabaseName, log exceptions through ErrorLogWrite and return False on failure.
Imports BelreRio.PelsalixGlobal

Class clsMeasConfig
    Private Const mstrMODULENAME As String = "clsMeasConfig"

    ' local variable(s) to hold property value(s)
    Private mstrName() As String 'local copy
    ''' <summary>
    ''' Together with mstrName above, each array here holds one column; the same index across all of
    ''' them is one configuration, and DBRead and DBUpdate touch only indices from 1 upward.
    ''' </summary>
    Private mintWaveInterval() As Integer
    Private mintSpectrumInterval() As Integer
    Private mstrStartMethod() As String 'local copy
    Private mdatStartDate() As Date
    Private mdatStopDate() As Date
    Private mintUpperFreq() As Integer
    Private mintLowerFreq() As Integer
    Private mintBurstLength() As Integer
    Private mintMeasInterval() As Integer

    ''' <summary>
    ''' Default, so obj(i) on an instance means Name(i).
    ''' </summary>
    Default Friend Property Name(ByVal intIndex As Integer) As String
        Get
            ' Returned as stored with no 100-character cut, so an unset slot gives Nothing, while
            ' StartMethod's getter turns Nothing into an empty string through Left.
            Name = mstrName(intIndex)
        End Get
        Set(ByVal Value As String)
            mstrName(intIndex) = Value
        End Set
    End Property


    Friend Property SpectrumInterval(ByVal intIndex As Integer) As Integer
        Get
            SpectrumInterval = mintSpectrumInterval(intIndex)
        End Get
        Set(ByVal Value As Integer)
            mintSpectrumInterval(intIndex) = Value
        End Set
    End Property

    Friend Property WaveInterval(ByVal intIndex As Integer) As Integer
        Get
            WaveInterval = mintWaveInterval(intIndex)
        End Get
        Set(ByVal Value As Integer)
            mintWaveInterval(intIndex) = Value
        End Set
    End Property

    Friend Property StartMethod(ByVal intIndex As Integer) As String
        Get
            StartMethod = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrStartMethod(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrStartMethod(intIndex) = Value
        End Set
    End Property

    Friend Property StartDate(ByVal intIndex As Integer) As Date
        Get
            StartDate = mdatStartDate(intIndex)
        End Get
        Set(ByVal Value As Date)
            mdatStartDate(intIndex) = Value
        End Set
    End Property

    Friend Property StopDate(ByVal intIndex As Integer) As Date
        Get
            StopDate = mdatStopDate(intIndex)
        End Get
        Set(ByVal Value As Date)
            mdatStopDate(intIndex) = Value
        End Set
    End Property

    Friend Property UpperFreq(ByVal intIndex As Integer) As Integer
        Get
            UpperFreq = mintUpperFreq(intIndex)
        End Get
        Set(ByVal Value As Integer)
            mintUpperFreq(intIndex) = Value
        End Set
    End Property

    Friend Property LowerFreq(ByVal intIndex As Integer) As Integer
        Get
            LowerFreq = mintLowerFreq(intIndex)
        End Get
        Set(ByVal Value As Integer)
            mintLowerFreq(intIndex) = Value
        End Set
    End Property

    Friend Property BurstLength(ByVal intIndex As Integer) As Integer
        Get
            BurstLength = mintBurstLength(intIndex)
        End Get
        Set(ByVal Value As Integer)
            mintBurstLength(intIndex) = Value
        End Set
    End Property

    Friend Property MeasInterval(ByVal intIndex As Integer) As Integer
        Get
            MeasInterval = mintMeasInterval(intIndex)
        End Get
        Set(ByVal Value As Integer)
            mintMeasInterval(intIndex) = Value
        End Set
    End Property

    Friend Function DBRead() As Boolean
        Const mstrMETHODNAME As String = "clsMeasConfig_DBRead"
        Dim cnDb As New SqlClient.SqlConnection
        Dim cmdDb As New SqlClient.SqlCommand
        Dim strSQL As String
        Dim drData As SqlClient.SqlDataReader = Nothing
        Dim intCnt As Integer = 0

        Try

            ' The USE prefix runs the SELECT in the configured database whatever default database
            ' the connection string names; ORDER BY [Name] decides which row lands at which index.
            strSQL = "USE " & gstructConfig.DatabaseName
            strSQL = strSQL & " SELECT *"
            strSQL = strSQL & " FROM tblMeasConfig"
            strSQL = strSQL & " ORDER BY [Name];"

            cmdDb.Connection = cnDb
            ' cmdDb.Connection is cnDb, so this sets the connection string on, and then opens, the
            ' same object the Finally block closes and disposes.
            cmdDb.Connection.ConnectionString = gstrDBConnection
            cmdDb.Connection.Open()

            cmdDb.CommandText = strSQL

            drData = cmdDb.ExecuteReader()

            Do While drData.Read
                ' Incrementing before storing puts the first row at index 1 and leaves index 0
                ' untouched. With 100 rows intCnt ends at 100; a 101st row would index past the
                ' upper bound and throw into the Catch, which logs it and returns False with the
                ' first 100 rows already stored.
                intCnt = intCnt + 1

                ' A NULL column gets a placeholder instead of DBNull: "?" for text, Now() for
                ' dates, 0 for numbers. A NULL Name thus becomes "?", which is non-empty, so the
                ' next DBUpdate writes a row named "?" back.
                If Not IsDBNull(drData("Name")) Then
                    mstrName(intCnt) = drData("Name")
                Else
                    mstrName(intCnt) = "?"
                End If
                If Not IsDBNull(drData("StartMethod")) Then
                    mstrStartMethod(intCnt) = drData("StartMethod")
                Else
                    mstrStartMethod(intCnt) = "?"
                End If
                If Not IsDBNull(drData("StartDate")) Then
                    mdatStartDate(intCnt) = drData("StartDate")
                Else
                    ' Now() is taken per row at read time, so NULL dates in one load can differ
                    ' slightly, and a later DBUpdate stores these times where the table had NULL.
                    mdatStartDate(intCnt) = Now()
                End If
                If Not IsDBNull(drData("StopDate")) Then
                    mdatStopDate(intCnt) = drData("StopDate")
                Else
                    mdatStopDate(intCnt) = Now()
                End If
                If Not IsDBNull(drData("MeasInterval")) Then
                    mintMeasInterval(intCnt) = drData("MeasInterval")
                Else
                    mintMeasInterval(intCnt) = 0
                End If
                If Not IsDBNull(drData("BurstLength")) Then
                    mintBurstLength(intCnt) = drData("BurstLength")
                Else
                    mintBurstLength(intCnt) = 0
                End If
                If Not IsDBNull(drData("SpectrumInterval")) Then
                    mintSpectrumInterval(intCnt) = drData("SpectrumInterval")
                Else
                    mintSpectrumInterval(intCnt) = 0
                End If
                If Not IsDBNull(drData("WaveInterval")) Then
                    mintWaveInterval(intCnt) = drData("WaveInterval")
                Else
                    mintWaveInterval(intCnt) = 0
                End If
                If Not IsDBNull(drData("UpperFreq")) Then
                    mintUpperFreq(intCnt) = drData("UpperFreq")
                Else
                    mintUpperFreq(intCnt) = 0
                End If
                If Not IsDBNull(drData("LowerFreq")) Then
                    mintLowerFreq(intCnt) = drData("LowerFreq")
                Else
                    mintLowerFreq(intCnt) = 0
                End If

            Loop

            ' DBRead never clears slots past the last row read, so on a repeated call after the
            ' table shrank, older entries remain at the higher indices.
            drData.Close()
            cnDb.Close()

            DBRead = True

        Catch exApp As Exception

            ' The logged text has the form Source: ExceptionType/Message, tagged with the method
            ' constant.
            ErrorLogWrite(mstrMETHODNAME, exApp.Source & ": " & exApp.GetType.ToString & "/" & exApp.Message)

            DBRead = False

        Finally


            ' After an exception the Close calls in the Try are skipped, so the connection may
            ' still be open here; this check closes it before both objects are disposed.
            If (cnDb.State <> ConnectionState.Closed) Then
                cnDb.Close()
            End If
            cmdDb.Dispose()
            cnDb.Dispose()

            ' Forces a full collection and waits for pending finalizers on every call, so each
            ' read also pays for a blocking garbage collection.
            GC.Collect()
            GC.WaitForPendingFinalizers()

        End Try

    End Function

    ''' <summary>
    ''' Replaces the whole table. It deletes every row, then inserts one row for each entry 1 to 100
    ''' whose Name is not empty; Len of Nothing is 0, so unset entries are skipped. The delete and
    ''' the inserts run in one transaction. If an insert fails, the transaction is rolled back so the
    ''' table keeps its previous rows, the error is logged and False is returned.
    ''' </summary>
    Friend Function DBUpdate() As Boolean

        Const mstrMETHODNAME As String = "clsMeasConfig_DBUpdate"
        Dim cnDb As New SqlClient.SqlConnection
        Dim cmdDb As New SqlClient.SqlCommand
        Dim strSQL As String

        Dim drData As SqlClient.SqlDataReader = Nothing
        Dim intCnt As Integer = 0
        Dim txDb As SqlClient.SqlTransaction = Nothing

        Try

            cmdDb.Connection = cnDb
            cmdDb.Connection.ConnectionString = gstrDBConnection
            cmdDb.Connection.Open()
            ' SqlClient requires a command on a connection with an open local transaction to carry
            ' that transaction; without the next assignment ExecuteNonQuery would throw.
            txDb = cnDb.BeginTransaction()
            cmdDb.Transaction = txDb

            strSQL = "USE " & gstructConfig.DatabaseName & " "
            strSQL = strSQL & "DELETE FROM tblMeasConfig;"


            cmdDb.CommandText = strSQL
            cmdDb.ExecuteNonQuery()

            For intCnt = 1 To 100
                If Len(mstrName(intCnt)) > 0 Then

                    strSQL = "USE " & gstructConfig.DatabaseName & " "
                    strSQL = strSQL & "INSERT INTO tblMeasConfig("
                    strSQL = strSQL & " [Name],"
                    strSQL = strSQL & " [StartMethod],"
                    strSQL = strSQL & " [StartDate],"
                    strSQL = strSQL & " [StopDate],"
                    strSQL = strSQL & " [MeasInterval],"
                    strSQL = strSQL & " [BurstLength],"
                    strSQL = strSQL & " [SpectrumInterval],"
                    strSQL = strSQL & " [WaveInterval],"
                    strSQL = strSQL & " [UpperFreq],"
                    strSQL = strSQL & " [LowerFreq])"
                    strSQL = strSQL & " VALUES(@Name,"
                    strSQL = strSQL & " @StartMethod,"
                    ' Dates are inlined as quoted text: four-digit year, two-digit month and day
                    ' with no separators, a space, then 24-hour time; SQL Server reads the
                    ' unseparated yyyyMMdd form the same under every language setting.
                    strSQL = strSQL & " '" & Format(mdatStartDate(intCnt), "yyyyMMdd HH:mm:ss") & "',"
                    strSQL = strSQL & " '" & Format(mdatStopDate(intCnt), "yyyyMMdd HH:mm:ss") & "',"
                    ' The six Integer columns are inlined through ToString, so a 0 that DBRead
                    ' substituted for NULL is stored as 0, not NULL.
                    strSQL = strSQL & " " & mintMeasInterval(intCnt).ToString & ","
                    strSQL = strSQL & " " & mintBurstLength(intCnt).ToString & ","
                    strSQL = strSQL & " " & mintSpectrumInterval(intCnt).ToString & ","
                    strSQL = strSQL & " " & mintWaveInterval(intCnt).ToString & ","
                    strSQL = strSQL & " " & mintUpperFreq(intCnt).ToString & ","
                    strSQL = strSQL & " " & mintLowerFreq(intCnt).ToString & ");"


                    cmdDb.CommandText = strSQL
                    ' The same command object serves every row, so the previous row's @Name and
                    ' @StartMethod must be removed first; otherwise adding them again would give
                    ' the command duplicate parameter names.
                    cmdDb.Parameters.Clear()
                    cmdDb.Parameters.AddWithValue("@Name", mstrName(intCnt))
                    ' If(...) substitutes an empty string for an unset StartMethod, because a
                    ' parameter whose value is Nothing counts as not supplied and the INSERT would
                    ' fail.
                    cmdDb.Parameters.AddWithValue("@StartMethod", If(mstrStartMethod(intCnt), ""))
                    cmdDb.ExecuteNonQuery()

                End If
            Next intCnt

            ' Reached only after the DELETE and every INSERT succeed; any failure jumps to the
            ' Catch before this line.
            txDb.Commit()

            DBUpdate = True

        Catch exApp As Exception

            ErrorLogWrite(mstrMETHODNAME, exApp.Source & ": " & exApp.GetType.ToString & "/" & exApp.Message)

            If txDb IsNot Nothing Then
                ' Rollback can itself throw, for example when the connection has already failed;
                ' the empty Catch keeps that from hiding the logged error or skipping the False
                ' result.
                Try
                    txDb.Rollback()
                Catch
                End Try
            End If

            DBUpdate = False

        Finally


            If (cnDb.State <> ConnectionState.Closed) Then
                cnDb.Close()
            End If
            cmdDb.Dispose()
            cnDb.Dispose()

            GC.Collect()
            GC.WaitForPendingFinalizers()

        End Try

    End Function

    Friend Sub New()
        ' Each array gets indices 0 to 100; the loops in DBRead and DBUpdate start at 1.
        ReDim mstrName(100)
        ReDim mintWaveInterval(100)
        ReDim mintSpectrumInterval(100)
        ReDim mstrStartMethod(100)
        ReDim mdatStartDate(100)
        ReDim mdatStopDate(100)
        ReDim mintUpperFreq(100)
        ReDim mintLowerFreq(100)
        ReDim mintBurstLength(100)
        ReDim mintMeasInterval(100)

        ' The Boolean result is discarded, so a failed load still yields an instance whose entries
        ' are empty or partly filled, and the failure shows only in the error log.
        DBRead()
    End Sub
End Class
