' Stand-in for the Jet database engine (ADOX/JRO/OleDb), storing into SQLite through Mono.Data.Sqlite:
' the shared part. Opens the SQLite file named by a Jet connection string's Data Source, turns the Jet
' SQL the program sends into SQLite SQL, and turns stored values back into Jet's .NET types.
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSqlite

        ' Dates are stored as this text, so that they sort and compare in time order.
        Private Const cstrDateFormat As String = "yyyy-MM-dd HH:mm:ss"

        ''' <summary>The file named by "Data Source" in a Jet connection string.</summary>
        Friend Shared Function DataSource(ByVal strConnectionString As String) As String

            Dim csb As New DbConnectionStringBuilder
            Dim strPath As String

            csb.ConnectionString = strConnectionString
            If Not csb.ContainsKey("Data Source") Then Throw New ArgumentException("The connection string names no Data Source.")
            strPath = CStr(csb("Data Source")).Trim

            ' A backslash in a path (Application.StartupPath & "\TempDB.mdb") is read as Kill and
            ' Rename read it: a folder separator under MONO_IOMAP, a plain character without it.
            If Path.DirectorySeparatorChar = "/"c AndAlso Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("MONO_IOMAP")) Then
                strPath = strPath.Replace("\"c, "/"c)
            End If

            Return strPath

        End Function

        ''' <summary>Opens the SQLite file; a missing file throws unless blnCreate is set.</summary>
        Friend Shared Function OpenFile(ByVal strPath As String, Optional ByVal blnCreate As Boolean = False) As SqliteConnection

            Dim csb As New SqliteConnectionStringBuilder
            Dim conn As SqliteConnection

            If Not blnCreate AndAlso Not File.Exists(strPath) Then Throw New FileNotFoundException("Could not find file '" & strPath & "'.", strPath)

            csb.DataSource = strPath
            csb.Pooling = False
            csb.FailIfMissing = Not blnCreate
            ' Every statement commits on its own, as in Jet; without waiting for the disk on each
            ' commit, the thousands of single-row inserts of a measurement take well under a second.
            csb.SyncMode = SynchronizationModes.Off
            conn = New SqliteConnection(csb.ConnectionString)
            conn.Open()

            Return conn

        End Function

        ''' <summary>Runs one statement on its own connection to the file.</summary>
        Friend Shared Sub Execute(ByVal strPath As String, ByVal strSQL As String)

            Using conn As SqliteConnection = OpenFile(strPath)
                Using cmd As SqliteCommand = conn.CreateCommand()
                    cmd.CommandText = strSQL
                    cmd.ExecuteNonQuery()
                End Using
            End Using

        End Sub

        ''' <summary>The first column of every row a query returns, as text.</summary>
        Friend Shared Function Query(ByVal strPath As String, ByVal strSQL As String, ByVal ParamArray values() As Object) As List(Of String)

            Dim lst As New List(Of String)

            Using conn As SqliteConnection = OpenFile(strPath)
                Using cmd As SqliteCommand = conn.CreateCommand()
                    cmd.CommandText = strSQL
                    For Each v As Object In values
                        cmd.Parameters.Add(New SqliteParameter With {.Value = v})
                    Next
                    Using rdr As SqliteDataReader = cmd.ExecuteReader()
                        Do While rdr.Read
                            lst.Add(Convert.ToString(rdr.GetValue(0), CultureInfo.InvariantCulture))
                        Loop
                    End Using
                End Using
            End Using

            Return lst

        End Function

        ''' <summary>A name in square brackets, as SQLite accepts it.</summary>
        Friend Shared Function Quote(ByVal strName As String) As String

            Return "[" & strName & "]"

        End Function

        ''' <summary>
        ''' The stored form of a date. Jet's day zero is 1899-12-30, so a time of day without a date
        ''' (Date.MinValue plus a time) lands on that day, as in Jet.
        ''' </summary>
        Friend Shared Function DateText(ByVal dte As Date) As String

            If dte.Date = Date.MinValue.Date Then dte = New Date(1899, 12, 30).Add(dte.TimeOfDay)

            Return dte.ToString(cstrDateFormat, CultureInfo.InvariantCulture)

        End Function

        ''' <summary>A parameter value as SQLite stores it: dates in the stored form, Nothing as NULL.</summary>
        Friend Shared Function ParameterValue(ByVal value As Object) As Object

            If value Is Nothing Then Return DBNull.Value
            If TypeOf value Is Date Then Return DateText(CDate(value))

            Return value

        End Function

        ''' <summary>
        ''' Jet SQL as the program sends it, made acceptable to SQLite: "DELETE * FROM" loses its
        ''' star, and #date# literals (month/day/year) become quoted stored dates.
        ''' Text in quotes and names in brackets are left alone.
        ''' </summary>
        Friend Shared Function Translate(ByVal strSQL As String) As String

            Dim sb As New StringBuilder
            Dim i As Integer = 0
            Dim j As Integer
            Dim c As Char

            strSQL = Regex.Replace(strSQL, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)

            Do While i < strSQL.Length

                c = strSQL(i)

                If c = "'"c OrElse c = "["c OrElse c = "#"c Then

                    j = strSQL.IndexOf(If(c = "["c, "]"c, c), i + 1)
                    If j < 0 Then j = strSQL.Length - 1

                    If c = "#"c Then
                        sb.Append("'" & DateText(ParseDate(strSQL.Substring(i + 1, j - i - 1))) & "'")
                    Else
                        sb.Append(strSQL, i, j - i + 1)
                    End If

                    i = j + 1

                Else

                    sb.Append(c)
                    i += 1

                End If

            Loop

            Return sb.ToString

        End Function

        ''' <summary>A date literal in month/day/year form, as Jet reads it; a time alone means Jet's day zero.</summary>
        Private Shared Function ParseDate(ByVal strDate As String) As Date

            Return Date.Parse(strDate, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault)

        End Function

        ''' <summary>
        ''' A stored value as Jet returns it, chosen by the column's declared type (set by ADOX):
        ''' INTEGER -> Int32, REAL -> Single, DATETIME -> DateTime, text -> String, NULL -> DBNull.
        ''' </summary>
        Friend Shared Function JetValue(ByVal rdr As SqliteDataReader, ByVal i As Integer) As Object

            Dim strType As String = If(rdr.GetDataTypeName(i), "").ToUpperInvariant
            Dim value As Object

            If rdr.IsDBNull(i) Then Return DBNull.Value

            value = rdr.GetValue(i)

            If strType.StartsWith("INT") Then Return CInt(Convert.ToDouble(value, CultureInfo.InvariantCulture))
            If strType.StartsWith("REAL") Then Return Convert.ToSingle(value, CultureInfo.InvariantCulture)
            If strType.StartsWith("DATE") Then
                If TypeOf value Is Date Then Return value
                Return Date.ParseExact(CStr(value), cstrDateFormat, CultureInfo.InvariantCulture)
            End If
            If strType.StartsWith("VARCHAR") Then Return Convert.ToString(value, CultureInfo.InvariantCulture)

            Return value

        End Function

    End Class

End Namespace
