' Copies measurement records from the Access file test.mdb, which sits beside the executable, into
' SQL Server tables. Each reader fills the module-level parallel arrays from one Access table, one
' row per index starting at 1. A matching writer then walks the same indexes and inserts one SQL
' row per slot, stopping at the first idSeq of 0. ReadFD3Main feeds tblMeasurementWrite, and
' FD3Convert runs that pair in order. ReadFD3Log feeds tblMeasLogWrite, and both readers overwrite
' idSeq, sngMean, sngMin and sngMax, so each read has to be written before the next read starts.
' Failures are logged through ErrorLogWrite instead of being thrown to the caller.
Option Strict Off
Option Explicit On 
Imports System.Data.OleDb
Imports System.Data.SqlClient
Module AccessImport
	
    ''' <summary>
    ''' Passed as the source name to ErrorLogWrite in every Catch block of this module.
    ''' </summary>
    Private Const Me_Name As String = "AccessImport"
	
    ''' <summary>
    ''' Each array below is declared with upper bound ArraySize, so it holds indexes 0 to 100000.
    ''' Index 0 is never used, because the readers start at 1 and the writers loop from 1 to
    ''' ArraySize.
    ''' </summary>
    Private ArraySize As Integer = 100000
    ''' <summary>
    ''' Holds SEQID for both tables and also marks where the data ends: a writer stops at the first
    ''' slot holding 0.
    ''' </summary>
    Private idSeq(ArraySize) As Long
    Private strProject(ArraySize) As String
    Private strCompany(ArraySize) As String
    Private strDepartment(ArraySize) As String
    Private strName(ArraySize) As String
    Private strNote(ArraySize) As String
    Private lngStartStop(ArraySize) As Integer
    Private lngMode(ArraySize) As Integer
    Private lngStore(ArraySize) As Integer
    Private lngBurst(ArraySize) As Integer
    Private lngInterval(ArraySize) As Integer
    ''' <summary>
    ''' Each holds the date column combined with the hour, minute and second of the matching time
    ''' column, so it is one full timestamp.
    ''' </summary>
    Private datStartDate(ArraySize) As Date
    Private datStopDate(ArraySize) As Date
    Private strStopReason(ArraySize) As String
    Private lngDeviceID(ArraySize) As Long
    ''' <summary>
    ''' The mean, min and max arrays are filled by both ReadFD3Main and ReadFD3Log, so a log read
    ''' replaces the values a main read left here.
    ''' </summary>
    Private sngMean(ArraySize) As Single
    Private sngMin(ArraySize) As Single
    Private sngMax(ArraySize) As Single
    Private lngDataCount(ArraySize) As Long
    ''' <summary>
    ''' strDataType, datDateTime and sngMarker are filled only by ReadFD3Log and read only by
    ''' tblMeasLogWrite.
    ''' </summary>
    Private strDataType(ArraySize) As String
    Private datDateTime(ArraySize) As Date
    Private sngMarker(ArraySize) As Single
	
    ''' <summary>
    ''' The Boolean from ReadFD3Main is not checked, so the write still runs on whatever the arrays
    ''' hold if the read stops partway.
    ''' </summary>
    Friend Sub FD3Convert()

        ReadFD3Main()
        tblMeasurementWrite()

    End Sub
	
    ''' <summary>
    ''' Reads every row of fd3main in SEQID order into the arrays. Null columns become 0, an empty
    ''' string or 2001-01-01. Returns True once the reader is exhausted and False if any step
    ''' throws.
    ''' </summary>
    Friend Function ReadFD3Main() As Boolean

        Dim i As Integer
        Dim strConnect As String = Nothing
        Dim objConnectJet As New OleDbConnection
        Dim cmdJet As New OleDbCommand
        Dim dreader As OleDbDataReader

        Try
            'Connection to Access
            ' DAO 3.6 compatible OLE DB Provider for Microsoft Jet 4.0
            strConnect = "Provider=Microsoft.Jet.OLEDB.4.0;"

            ' Written without password protection
            strConnect += "Password=""" & """;"

            'Written with User ID="Admin" but no password
            strConnect += "User ID=Admin;"

            'Source Name
            strConnect += "Data Source= " & Application.StartupPath & "\test.mdb;"

            'Need to specify Mode (Access2000 Bug!)
            strConnect += "Mode=Share Deny None;"


            'Following needs to be added to the Connect String for each new connection.Only then the connection
            'Settings in "Tools/Options" in MS Access installations of the machine currently on,

            strConnect += "Extended Properties="""";"
            strConnect += "Jet OLEDB:System database="""";"
            strConnect += "Jet OLEDB:Registry Path="""";"
            strConnect += "Jet OLEDB:Database Password="""";"
            strConnect += "Jet OLEDB:Engine Type=5;"
            strConnect += "Jet OLEDB:Database Locking Mode=1;"
            strConnect += "Jet OLEDB:Global Partial Bulk Ops=2;"
            strConnect += "Jet OLEDB:Global Bulk Transactions=1;"
            strConnect += "Jet OLEDB:New Database Password="""";"
            strConnect += "Jet OLEDB:Create System Database=False;"
            strConnect += "Jet OLEDB:Encrypt Database=False;"
            strConnect += "Jet OLEDB:Don't Copy Locale on Compact=False;"
            strConnect += "Jet OLEDB:Compact Without Replica Repair=False;"
            strConnect += "Jet OLEDB:SFP=False"


            'SQL to Get Access Table 
            Dim strTable As String = "SELECT * FROM fd3main ORDER BY [SEQID];"

            'Define the connection string properties of the command object
            cmdJet.Connection = objConnectJet
            ' cmdJet.Connection is objConnectJet, so the connection string and Open apply to the
            ' object that Finally closes and disposes.
            cmdJet.Connection.ConnectionString = strConnect
            cmdJet.Connection.Open()

            'Associate the SQL to the command object
            cmdJet.CommandText = strTable

            'Get Table in the data reader
            dreader = cmdJet.ExecuteReader(CommandBehavior.Default)

            'Init values
            For i = 1 To UBound(idSeq)
                ' Only idSeq is cleared. The other arrays keep values from earlier reads, and the
                ' writers never reach those slots because they stop at the first 0 id. The clear
                ' runs after Open and ExecuteReader, so if either throws, idSeq keeps its earlier
                ' contents.
                idSeq(i) = 0
            Next i

            ' Rows go in from index 1 to match the writers' loops. After the loop, i is one past
            ' the last row filled.
            i = 1
            Do While dreader.Read
                'Populate the array with data rows
                If Not IsDBNull(dreader.Item("SEQID")) Then
                    idSeq(i) = CType(dreader.Item("SEQID"), Long)
                Else
                    ' A null SEQID is stored as 0, so tblMeasurementWrite ends at this row and
                    ' writes none of the rows after it.
                    idSeq(i) = 0
                End If
                If Not IsDBNull(dreader.Item("PROJECT")) Then
                    strProject(i) = CType(dreader.Item("PROJECT"), String)
                Else
                    ' A null text column becomes an empty string here. Slots that were never
                    ' filled still hold Nothing, which the writers turn into "".
                    strProject(i) = ""
                End If
                If Not IsDBNull(dreader.Item("COMPANY")) Then
                    strCompany(i) = CType(dreader.Item("COMPANY"), String)
                Else
                    strCompany(i) = ""
                End If
                If Not IsDBNull(dreader.Item("DEPARTMENT")) Then
                    strDepartment(i) = CType(dreader.Item("DEPARTMENT"), String)
                Else
                    strDepartment(i) = ""
                End If
                If Not IsDBNull(dreader.Item("NAME")) Then
                    strName(i) = CType(dreader.Item("NAME"), String)
                Else
                    strName(i) = ""
                End If
                If Not IsDBNull(dreader.Item("NOTE")) Then
                    strNote(i) = CType(dreader.Item("NOTE"), String)
                Else
                    strNote(i) = ""
                End If
                If Not IsDBNull(dreader.Item("STARTSTOP")) Then
                    lngStartStop(i) = CType(dreader.Item("STARTSTOP"), Integer)
                Else
                    lngStartStop(i) = 0
                End If
                If Not IsDBNull(dreader.Item("MODE")) Then
                    lngMode(i) = CType(dreader.Item("MODE"), Integer)
                Else
                    lngMode(i) = 0
                End If
                If Not IsDBNull(dreader.Item("STORE")) Then
                    lngStore(i) = CType(dreader.Item("STORE"), Integer)
                Else
                    lngStore(i) = 0
                End If
                If Not IsDBNull(dreader.Item("BURST")) Then
                    lngBurst(i) = CType(dreader.Item("BURST"), Integer)
                Else
                    lngBurst(i) = 0
                End If
                If Not IsDBNull(dreader.Item("INTERVAL")) Then
                    lngInterval(i) = CType(dreader.Item("INTERVAL"), Integer)
                Else
                    lngInterval(i) = 0
                End If
                If Not IsDBNull(dreader.Item("STARTDATE")) Then
                    datStartDate(i) = CType(dreader.Item("STARTDATE"), Date)
                Else
                    ' A null STARTDATE becomes midnight on 2001-01-01. STARTTIME is still added to
                    ' it below when present.
                    datStartDate(i) = CDate("2001-01-01")
                End If
                If Not IsDBNull(dreader.Item("STARTTIME")) Then
                    ' Only the time-of-day parts of STARTTIME are added, and its date part is
                    ' dropped. For example, STARTDATE 2004-03-05 00:00:00 plus STARTTIME 14:07:09
                    ' gives 2004-03-05 14:07:09. Any time already stored in STARTDATE is kept and
                    ' the new parts are added on top.
                    datStartDate(i) = DateAdd(DateInterval.Hour, Hour(CType(dreader.Item("STARTTIME"), Date)), datStartDate(i))
                    datStartDate(i) = DateAdd(DateInterval.Minute, Minute(CType(dreader.Item("STARTTIME"), Date)), datStartDate(i))
                    datStartDate(i) = DateAdd(DateInterval.Second, Second(CType(dreader.Item("STARTTIME"), Date)), datStartDate(i))
                End If
                If Not IsDBNull(dreader.Item("STOPDATE")) Then
                    ' Same rule as the start date: a null STOPDATE defaults to 2001-01-01, and
                    ' STOPTIME is merged in below.
                    datStopDate(i) = CType(dreader.Item("STOPDATE"), Date)
                Else
                    datStopDate(i) = CDate("2001-01-01")
                End If
                If Not IsDBNull(dreader.Item("STOPTIME")) Then
                    datStopDate(i) = DateAdd(DateInterval.Hour, Hour(CType(dreader.Item("STOPTIME"), Date)), datStopDate(i))
                    datStopDate(i) = DateAdd(DateInterval.Minute, Minute(CType(dreader.Item("STOPTIME"), Date)), datStopDate(i))
                    datStopDate(i) = DateAdd(DateInterval.Second, Second(CType(dreader.Item("STOPTIME"), Date)), datStopDate(i))
                End If
                If Not IsDBNull(dreader.Item("STOPREASON")) Then
                    strStopReason(i) = CType(dreader.Item("STOPREASON"), String)
                Else
                    strStopReason(i) = ""
                End If
                If Not IsDBNull(dreader.Item("INSTRUMENT")) Then
                    ' The INSTRUMENT column goes into lngDeviceID, which tblMeasurementWrite
                    ' writes to the Instrument column.
                    lngDeviceID(i) = CType(dreader.Item("INSTRUMENT"), Long)
                Else
                    lngDeviceID(i) = 0
                End If
                If Not IsDBNull(dreader.Item("MEANVALUE")) Then
                    sngMean(i) = CType(dreader.Item("MEANVALUE"), Single)
                Else
                    sngMean(i) = 0
                End If
                If Not IsDBNull(dreader.Item("MINVALUE")) Then
                    sngMin(i) = CType(dreader.Item("MINVALUE"), Single)
                Else
                    sngMin(i) = 0
                End If
                If Not IsDBNull(dreader.Item("MAXVALUE")) Then
                    sngMax(i) = CType(dreader.Item("MAXVALUE"), Single)
                Else
                    sngMax(i) = 0
                End If
                If Not IsDBNull(dreader.Item("DATACOUNT")) Then
                    lngDataCount(i) = CType(dreader.Item("DATACOUNT"), Long)
                Else
                    lngDataCount(i) = 0
                End If

                ' More than 100000 rows would push i past the array bound. The next assignment
                ' would then throw, and the Catch would return False with the first 100000 rows
                ' loaded.
                i = i + 1

            Loop
            dreader.Close()

            ' Closed here on success. Finally checks State, so closing again there is skipped when
            ' the connection is already closed.
            objConnectJet.Close()

            Return True

        Catch excp As Exception

            ' The log line is the function name, then the exception source, then its type and
            ' message.
            ErrorLogWrite(Me_Name, "ReadFD3Main: " & excp.Source & ": " & excp.GetType.ToString & "/" & excp.Message)

            ' Rows read before the failure stay in the arrays, and idSeq holds their ids.
            Return False

        Finally

            If objConnectJet.State <> ConnectionState.Closed Then
                objConnectJet.Close()
            End If
            cmdJet.Dispose()
            objConnectJet.Dispose()
            ' A full garbage collection plus a wait for finalizers runs at the end of every call,
            ' whether it succeeded or failed.
            GC.Collect()
            GC.WaitForPendingFinalizers()

        End Try

    End Function
	
    ' Read one MeasurementLog table of the Access database
    Friend Function ReadFD3Log(ByVal strTableName As String) As Boolean

        Dim i As Integer
        Dim strConnect As String = Nothing
        Dim objConnectJet As New OleDbConnection
        Dim cmdJet As New OleDbCommand
        Dim dreader As OleDbDataReader

        Try

            'Init values
            For i = 1 To UBound(idSeq)
                ' Unlike ReadFD3Main, idSeq is cleared here before connecting. A failed open
                ' therefore leaves no ids behind for tblMeasLogWrite.
                idSeq(i) = 0
            Next i

            'Connection to Access
            ' DAO 3.6 compatible OLE DB Provider for Microsoft Jet 4.0
            strConnect = "Provider=Microsoft.Jet.OLEDB.4.0;"

            ' Written without password protection
            strConnect += "Password=""" & """;"

            'Written with User ID="Admin" but no password
            strConnect += "User ID=Admin;"

            'Source Name
            strConnect += "Data Source= " & Application.StartupPath & "\test.mdb;"

            'Need to specify Mode (Access2000 Bug!)
            strConnect += "Mode=Share Deny None;"


            'Following needs to be added to the Connect String for each new connection.Only then the connection
            'Settings in "Tools/Options" in MS Access installations of the machine currently on,

            strConnect += "Extended Properties="""";"
            strConnect += "Jet OLEDB:System database="""";"
            strConnect += "Jet OLEDB:Registry Path="""";"
            strConnect += "Jet OLEDB:Database Password="""";"
            strConnect += "Jet OLEDB:Engine Type=5;"
            strConnect += "Jet OLEDB:Database Locking Mode=1;"
            strConnect += "Jet OLEDB:Global Partial Bulk Ops=2;"
            strConnect += "Jet OLEDB:Global Bulk Transactions=1;"
            strConnect += "Jet OLEDB:New Database Password="""";"
            strConnect += "Jet OLEDB:Create System Database=False;"
            strConnect += "Jet OLEDB:Encrypt Database=False;"
            strConnect += "Jet OLEDB:Don't Copy Locale on Compact=False;"
            strConnect += "Jet OLEDB:Compact Without Replica Repair=False;"
            strConnect += "Jet OLEDB:SFP=False"


            'SQL to Get Access Table 
            Dim strTable As String = "SELECT * FROM [" & strTableName.Replace("]", "]]") & "] ORDER BY [DATE];"

            'Define the connection string properties of the command object
            cmdJet.Connection = objConnectJet
            ' The table name above goes inside square brackets with each "]" doubled, so a name
            ' such as Log]1 becomes [Log]]1] and stays one identifier. Rows are ordered by DATE.
            cmdJet.Connection.ConnectionString = strConnect
            cmdJet.Connection.Open()

            'Associate the SQL to the command object
            cmdJet.CommandText = strTable

            'Get Table in the data reader
            dreader = cmdJet.ExecuteReader(CommandBehavior.Default)

            ' Rows fill from index 1, overwriting the slots a main read may have used.
            i = 1
            Do While dreader.Read

                'Populate the array with data rows
                If Not IsDBNull(dreader.Item("SEQID")) Then
                    idSeq(i) = CType(dreader.Item("SEQID"), Long)
                Else
                    ' A null SEQID stored as 0 ends tblMeasLogWrite at this row.
                    idSeq(i) = 0
                End If
                If Not IsDBNull(dreader.Item("DATATYPE")) Then
                    strDataType(i) = CType(dreader.Item("DATATYPE"), String)
                Else
                    strDataType(i) = ""
                End If
                If Not IsDBNull(dreader.Item("DATE")) Then
                    datDateTime(i) = CType(dreader.Item("DATE"), Date)
                    ' TIME is merged only when DATE is present. A null DATE gives midnight on
                    ' 2001-01-01 and ignores TIME, whereas ReadFD3Main adds the time to its
                    ' default date.
                    If Not IsDBNull(dreader.Item("TIME")) Then
                        datDateTime(i) = DateAdd(DateInterval.Hour, Hour(CType(dreader.Item("TIME"), Date)), datDateTime(i))
                        datDateTime(i) = DateAdd(DateInterval.Minute, Minute(CType(dreader.Item("TIME"), Date)), datDateTime(i))
                        datDateTime(i) = DateAdd(DateInterval.Second, Second(CType(dreader.Item("TIME"), Date)), datDateTime(i))
                    End If
                Else
                    ' This default keeps the slot's timestamp valid when DATE is null.
                    datDateTime(i) = CDate("2001-01-01")
                End If
                If Not IsDBNull(dreader.Item("MARKER")) Then
                    ' A null MARKER becomes 0, the same as the value columns below.
                    sngMarker(i) = CType(dreader.Item("MARKER"), Single)
                Else
                    sngMarker(i) = 0
                End If
                If Not IsDBNull(dreader.Item("MEANVALUE")) Then
                    sngMean(i) = CType(dreader.Item("MEANVALUE"), Single)
                Else
                    sngMean(i) = 0
                End If
                If Not IsDBNull(dreader.Item("MINVALUE")) Then
                    sngMin(i) = CType(dreader.Item("MINVALUE"), Single)
                Else
                    sngMin(i) = 0
                End If
                If Not IsDBNull(dreader.Item("MAXVALUE")) Then
                    sngMax(i) = CType(dreader.Item("MAXVALUE"), Single)
                Else
                    sngMax(i) = 0
                End If

                i = i + 1

            Loop
            ' The same row limit applies as in ReadFD3Main: more than 100000 rows throws into the
            ' Catch.
            dreader.Close()

            objConnectJet.Close()

            Return True

        Catch excp As Exception

            ' The function's own name is used as the prefix, so log lines show which reader
            ' failed.
            ErrorLogWrite(Me_Name, "ReadFD3Log: " & excp.Source & ": " & excp.GetType.ToString & "/" & excp.Message)

            Return False

        Finally

            If objConnectJet.State <> ConnectionState.Closed Then
                objConnectJet.Close()
            End If
            cmdJet.Dispose()
            objConnectJet.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()

        End Try

    End Function

    ''' <summary>
    ''' Inserts one tblMeasurement row per array slot from index 1 up to the first 0 id. Each row
    ''' uses its own connection opened from gstrDBConnection. Any failure is logged and ends the
    ''' whole run.
    ''' </summary>
    Friend Sub tblMeasurementWrite()

        Dim i As Integer
        Dim strSQL As String
        Dim dbconnectToDB As SqlConnection = Nothing
        Dim dbcommand As SqlCommand = Nothing

        Try

            ' With 100000 rows loaded and no 0 id, the loop ends at ArraySize without reading past
            ' the arrays.
            For i = 1 To ArraySize

                ' This is the only end test. Rows after a 0 id are never written, even if the
                ' reader filled them.
                If idSeq(i) = 0 Then Exit For

                ' The USE prefix runs in the same batch as the INSERT, so the row goes into
                ' gstructConfig.DatabaseName whatever database the connection string names.
                strSQL = "USE " & gstructConfig.DatabaseName & " "

                strSQL += "INSERT INTO tblMeasurement ("
                strSQL += " [SequenceID],"
                strSQL += " [Project],"
                strSQL += " [Organization],"
                strSQL += " [Department],"
                strSQL += " [Name],"
                strSQL += " [Note],"
                strSQL += " [StartMethod],"
                strSQL += " [Mode],"
                strSQL += " [Store],"
                strSQL += " [BurstLength],"
                strSQL += " [MeasInterval],"
                strSQL += " [StartDate],"
                strSQL += " [StopDate],"
                strSQL += " [StopReason],"
                strSQL += " [Instrument],"
                strSQL += " [MeanValue],"
                strSQL += " [MinValue],"
                strSQL += " [MaxValue],"
                strSQL += " [DataCount])"
                ' Numbers and dates are written into the SQL text, while the text fields are
                ' passed as the @ parameters added below.
                strSQL += " VALUES(" & idSeq(i).ToString & ","
                strSQL += " @Project,"
                strSQL += " @Organization,"
                strSQL += " @Department,"
                strSQL += " @Name,"
                strSQL += " @Note,"
                ' Integer values go into the text via ToString, and their digit strings contain no
                ' separators.
                strSQL += " " & lngStartStop(i).ToString & ","
                strSQL += " " & lngMode(i).ToString & ","
                strSQL += " " & lngStore(i).ToString & ","
                strSQL += " " & lngBurst(i).ToString & ","
                strSQL += " " & lngInterval(i).ToString & ","
                ' yyyyMMdd has no separators, so SQL Server reads it the same under any language
                ' setting. For example, 2004-03-05 14:07:09 becomes '20040305 14:07:09'.
                strSQL += " '" & Format(datStartDate(i), "yyyyMMdd HH:mm:ss") & "',"
                strSQL += " '" & Format(datStopDate(i), "yyyyMMdd HH:mm:ss") & "',"
                strSQL += " @StopReason,"
                strSQL += " " & lngDeviceID(i).ToString & ","
                ' Single.ToString follows the current culture, so a comma decimal separator is
                ' replaced with a dot. For example, 1,5 becomes 1.5, which SQL reads as one number
                ' rather than two values.
                strSQL += " " & sngMean(i).ToString.Replace(",", ".") & ","
                strSQL += " " & sngMin(i).ToString.Replace(",", ".") & ","
                strSQL += " " & sngMax(i).ToString.Replace(",", ".") & ","
                strSQL += " " & lngDataCount(i).ToString & ")"

                ' A new connection and command are made for every row. Each connection is closed
                ' after its insert, but only the last ones are disposed in Finally.
                dbconnectToDB = New SqlConnection(gstrDBConnection)
                dbcommand = New SqlCommand(strSQL, dbconnectToDB)
                ' If(x, "") turns a Nothing slot into an empty string, so every parameter has a
                ' value.
                dbcommand.Parameters.AddWithValue("@Project", If(strProject(i), ""))
                dbcommand.Parameters.AddWithValue("@Organization", If(strCompany(i), ""))
                dbcommand.Parameters.AddWithValue("@Department", If(strDepartment(i), ""))
                dbcommand.Parameters.AddWithValue("@Name", If(strName(i), ""))
                dbcommand.Parameters.AddWithValue("@Note", If(strNote(i), ""))
                dbcommand.Parameters.AddWithValue("@StopReason", If(strStopReason(i), ""))
                dbconnectToDB.Open()
                ' A failing insert jumps to the Catch and ends the loop. Rows inserted before it
                ' stay in the table.
                dbcommand.ExecuteNonQuery()

                dbconnectToDB.Close()

            Next i

        Catch excp As Exception

            ' Nothing is returned, so callers cannot see the failure except in the log.
            ErrorLogWrite(Me_Name, "tblMeasurementWrite: " & excp.Source & ": " & excp.GetType.ToString & "/" & excp.Message)

        Finally

            ' The checks for Nothing cover the case where the loop exits at once because idSeq(1)
            ' is 0, so no connection was ever created.
            If Not dbconnectToDB Is Nothing AndAlso dbconnectToDB.State <> ConnectionState.Closed Then
                dbconnectToDB.Close()
            End If
            If Not dbcommand Is Nothing Then dbcommand.Dispose()
            If Not dbconnectToDB Is Nothing Then dbconnectToDB.Dispose()
            ' A collection and a finalizer wait run after every run, as in the readers.
            GC.Collect()
            GC.WaitForPendingFinalizers()

        End Try

    End Sub

    ''' <summary>
    ''' Inserts one tblMeasLog row per slot filled by ReadFD3Log, up to the first 0 id, opening a
    ''' connection for each row.
    ''' </summary>
    Friend Sub tblMeasLogWrite()

        Dim i As Integer
        Dim strSQL As String
        Dim dbconnectToDB As SqlConnection = Nothing
        Dim dbcommand As SqlCommand = Nothing

        Try

            For i = 1 To ArraySize

                ' A log read with zero rows leaves idSeq(1) at 0, so nothing is written.
                If idSeq(i) = 0 Then Exit For

                strSQL = "USE " & gstructConfig.DatabaseName & " "

                strSQL += "INSERT INTO tblMeasLog ("
                strSQL += " [SequenceID],"
                strSQL += " [DataType],"
                strSQL += " [LogDate],"
                strSQL += " [Marker],"
                strSQL += " [MeanValue],"
                strSQL += " [MinValue],"
                strSQL += " [MaxValue])"
                ' SequenceID goes into the SQL text directly. DataType is passed as @DataType.
                strSQL += " VALUES(" & idSeq(i).ToString & ","
                strSQL += " @DataType,"
                ' The merged date and time are written in the same separator-free format as
                ' tblMeasurementWrite, for example '20040305 14:07:09'.
                strSQL += " '" & Format(datDateTime(i), "yyyyMMdd HH:mm:ss") & "',"
                ' Marker and the three value columns have comma decimals turned into dots, so a
                ' value such as 0,25 is written as 0.25.
                strSQL += " " & sngMarker(i).ToString.Replace(",", ".") & ","
                strSQL += " " & sngMean(i).ToString.Replace(",", ".") & ","
                strSQL += " " & sngMin(i).ToString.Replace(",", ".") & ","
                strSQL += " " & sngMax(i).ToString.Replace(",", ".") & ")"

                ' The row's connection opens only after its command and parameter are built.
                dbconnectToDB = New SqlConnection(gstrDBConnection)
                dbcommand = New SqlCommand(strSQL, dbconnectToDB)
                ' A slot never filled, or a null DATATYPE, sends an empty string.
                dbcommand.Parameters.AddWithValue("@DataType", If(strDataType(i), ""))
                dbconnectToDB.Open()
                ' An exception here stops the remaining slots. Rows already inserted are kept.
                dbcommand.ExecuteNonQuery()

                dbconnectToDB.Close()

            Next i

        Catch excp As Exception

            ' Logged under tblMeasLogWrite so it can be told apart from the measurement insert.
            ErrorLogWrite(Me_Name, "tblMeasLogWrite: " & excp.Source & ": " & excp.GetType.ToString & "/" & excp.Message)

        Finally

            ' Only the connection from the last row attempted can still be open here.
            If Not dbconnectToDB Is Nothing AndAlso dbconnectToDB.State <> ConnectionState.Closed Then
                dbconnectToDB.Close()
            End If
            If Not dbcommand Is Nothing Then dbcommand.Dispose()
            If Not dbconnectToDB Is Nothing Then dbconnectToDB.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()

        End Try

    End Sub

End Module
