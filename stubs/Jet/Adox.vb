' Stand-in for the Jet database engine (ADOX/JRO/OleDb), storing into SQLite through Mono.Data.Sqlite:
' ADOX (catalog, tables, columns, indexes) and JRO.JetEngine with only the members the program calls.
' The catalog holds no connection: each call opens the file, does its work in SQL and closes it.
' A column's ADOX type is kept as the SQLite column's declared type (INTEGER, REAL, DATETIME,
' VARCHAR(n)), which is what the OleDb reader returns values by. Index names are per table in Jet
' and global in SQLite, so an index is stored as "<table>__<name>".
Imports System.IO
Imports Mono.Data.Sqlite
Imports JetSqlite = System.Data.OleDb.JetSqlite

Namespace ADOX

    Public Enum DataTypeEnum
        adInteger = 3
        adSingle = 4
        adDate = 7
        adVarWChar = 202
    End Enum

    Public Enum ColumnAttributesEnum
        adColNullable = 2
    End Enum

    Public Enum SortOrderEnum
        adSortAscending = 1
    End Enum

    Public Class Catalog

        Friend DatabasePath As String

        ''' <summary>Set with a connection string: the catalog then works on that file, which must exist.</summary>
        Public Property ActiveConnection As Object
            Get
                Return DatabasePath
            End Get
            Set(ByVal value As Object)
                Dim strPath As String = JetSqlite.DataSource(CStr(value))
                ' Reading the schema once throws for a missing file or one that is not a database.
                JetSqlite.Query(strPath, "SELECT name FROM sqlite_master;")
                DatabasePath = strPath
            End Set
        End Property

        ''' <summary>Makes a new, empty database file; an existing file is refused.</summary>
        Public Function Create(ByVal ConnectString As String) As Object

            Dim strPath As String = JetSqlite.DataSource(ConnectString)

            If File.Exists(strPath) Then Throw New IOException("Database already exists: " & strPath)

            Using conn As SqliteConnection = JetSqlite.OpenFile(strPath, True)
                Using cmd As SqliteCommand = conn.CreateCommand()
                    cmd.CommandText = "PRAGMA user_version = 1;"
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            DatabasePath = strPath

            Return DatabasePath

        End Function

        Public ReadOnly Property Tables As Tables
            Get
                If DatabasePath Is Nothing Then Throw New InvalidOperationException("The catalog has no active connection.")
                Return New Tables(DatabasePath)
            End Get
        End Property

    End Class

    Public Class CatalogClass
        Inherits Catalog
    End Class

    ''' <summary>The user tables of the file, read afresh at each call.</summary>
    Public Class Tables

        Private ReadOnly mstrPath As String

        Friend Sub New(ByVal strPath As String)
            mstrPath = strPath
        End Sub

        Private Function Names() As List(Of String)
            Return JetSqlite.Query(mstrPath, "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' ORDER BY name COLLATE NOCASE;")
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Names.Count
            End Get
        End Property

        ''' <summary>A table by position or by name (any case); a missing one throws.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Table
            Get
                Dim lst As List(Of String) = Names()
                If TypeOf Index Is String Then
                    For Each strName As String In lst
                        If String.Equals(strName, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return New Table With {.Name = strName, .DatabasePath = mstrPath}
                    Next
                    Throw New ArgumentException("Item cannot be found in the collection: " & CStr(Index))
                End If
                Return New Table With {.Name = lst(CInt(Index)), .DatabasePath = mstrPath}
            End Get
        End Property

        ''' <summary>Adds the table to the file. SQLite needs a column, so an empty table is made at its first column.</summary>
        Public Sub Append(ByVal Item As Object)

            Dim tbl As Table = CType(Item, Table)

            For Each strName As String In Names()
                If String.Equals(strName, tbl.Name, StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Table '" & tbl.Name & "' already exists.")
            Next
            tbl.DatabasePath = mstrPath
            If tbl.Columns.Pending.Count > 0 Then
                JetSqlite.Execute(mstrPath, "CREATE TABLE " & JetSqlite.Quote(tbl.Name) & " (" & String.Join(", ", tbl.Columns.Pending) & ");")
                tbl.Columns.Pending.Clear()
            End If

        End Sub

        Public Sub Delete(ByVal Item As Object)

            JetSqlite.Execute(mstrPath, "DROP TABLE " & JetSqlite.Quote(CStr(Item)) & ";")

        End Sub

        Public Sub Refresh()
        End Sub

    End Class

    ''' <summary>A table; once appended (or taken from Tables) its columns and indexes act on the file at once.</summary>
    Public Class Table

        Friend DatabasePath As String
        Private mcolColumns As Columns

        Public Property Name As String

        Public ReadOnly Property Columns As Columns
            Get
                If mcolColumns Is Nothing Then mcolColumns = New Columns(Me)
                Return mcolColumns
            End Get
        End Property

        Public ReadOnly Property Indexes As Indexes
            Get
                Return New Indexes(Me)
            End Get
        End Property

        ''' <summary>Whether the table is in the file (an appended table is made at its first column).</summary>
        Friend Function Exists() As Boolean
            Return DatabasePath IsNot Nothing AndAlso JetSqlite.Query(DatabasePath, "SELECT name FROM sqlite_master WHERE type = 'table' AND name = ?;", Name).Count > 0
        End Function

        Friend Function ColumnNames() As List(Of String)
            If Not Exists() Then Return New List(Of String)
            Return JetSqlite.Query(DatabasePath, "SELECT name FROM pragma_table_info(?);", Name)
        End Function

    End Class

    Public Class Column

        Public Property Name As String
        ' Jet columns hold NULL anyway, so the attribute changes nothing here.
        Public Property Attributes As ColumnAttributesEnum

    End Class

    Public Class Columns

        Private ReadOnly mtbl As Table
        ' Column definitions of a table not yet in a catalog.
        Friend ReadOnly Pending As New List(Of String)

        Friend Sub New(ByVal tbl As Table)
            mtbl = tbl
        End Sub

        ''' <summary>Adds a column; an existing name throws and leaves the column as it is.</summary>
        Public Sub Append(ByVal Item As Object, Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional ByVal DefinedSize As Integer = 0)

            Dim strDef As String = JetSqlite.Quote(CStr(Item)) & " "

            Select Case Type
                Case DataTypeEnum.adInteger : strDef &= "INTEGER"
                Case DataTypeEnum.adSingle : strDef &= "REAL"
                Case DataTypeEnum.adDate : strDef &= "DATETIME"
                Case Else : strDef &= "VARCHAR(" & If(DefinedSize > 0, DefinedSize, 255).ToString & ") COLLATE NOCASE"
            End Select

            If mtbl.DatabasePath Is Nothing Then
                Pending.Add(strDef)
            ElseIf Not mtbl.Exists() Then
                JetSqlite.Execute(mtbl.DatabasePath, "CREATE TABLE " & JetSqlite.Quote(mtbl.Name) & " (" & strDef & ");")
            Else
                JetSqlite.Execute(mtbl.DatabasePath, "ALTER TABLE " & JetSqlite.Quote(mtbl.Name) & " ADD COLUMN " & strDef & ";")
            End If

        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Column
            Get
                For Each strName As String In mtbl.ColumnNames()
                    If String.Equals(strName, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return New Column With {.Name = strName}
                Next
                If mtbl.DatabasePath Is Nothing Then Return New Column With {.Name = CStr(Index)}
                Throw New ArgumentException("Item cannot be found in the collection: " & CStr(Index))
            End Get
        End Property

        ''' <summary>Removes a column; a missing one throws.</summary>
        Public Sub Delete(ByVal Item As Object)

            If mtbl.DatabasePath Is Nothing OrElse Not mtbl.Exists() Then Throw New ArgumentException("Item cannot be found in the collection: " & CStr(Item))

            JetSqlite.Execute(mtbl.DatabasePath, "ALTER TABLE " & JetSqlite.Quote(mtbl.Name) & " DROP COLUMN " & JetSqlite.Quote(CStr(Item)) & ";")

        End Sub

    End Class

    ''' <summary>The indexes of one table, stored in SQLite as "&lt;table&gt;__&lt;name&gt;". A primary key is a unique index.</summary>
    Public Class Indexes

        Private ReadOnly mtbl As Table

        Friend Sub New(ByVal tbl As Table)
            mtbl = tbl
        End Sub

        Private ReadOnly Property Prefix As String
            Get
                Return mtbl.Name & "__"
            End Get
        End Property

        Private Function Names() As List(Of String)
            If Not mtbl.Exists() Then Return New List(Of String)
            Return JetSqlite.Query(mtbl.DatabasePath, "SELECT name FROM sqlite_master WHERE type = 'index' AND tbl_name = ? AND substr(name, 1, ?) = ? ORDER BY name;", mtbl.Name, Prefix.Length, Prefix)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Names.Count
            End Get
        End Property

        Public Sub Append(ByVal Item As Object)

            Dim ndx As Index = CType(Item, Index)
            Dim lstColumns As New List(Of String)

            For Each col As IndexColumn In ndx.Columns.List
                lstColumns.Add(JetSqlite.Quote(col.Name) & " ASC")
            Next

            JetSqlite.Execute(mtbl.DatabasePath, "CREATE " & If(ndx.PrimaryKey, "UNIQUE ", "") & "INDEX " & JetSqlite.Quote(Prefix & ndx.Name) & _
                              " ON " & JetSqlite.Quote(mtbl.Name) & " (" & String.Join(", ", lstColumns) & ");")

        End Sub

        ''' <summary>Drops an index given by position, by name or as an Index object.</summary>
        Public Sub Delete(ByVal Item As Object)

            Dim strName As String

            If TypeOf Item Is Index Then
                strName = Prefix & CType(Item, Index).Name
            ElseIf TypeOf Item Is String Then
                strName = Prefix & CStr(Item)
            Else
                strName = Names()(CInt(Item))
            End If

            JetSqlite.Execute(mtbl.DatabasePath, "DROP INDEX " & JetSqlite.Quote(strName) & ";")

        End Sub

    End Class

    Public Class Index

        Public Property Name As String
        Public Property PrimaryKey As Boolean
        Public ReadOnly Property Columns As New IndexColumns

    End Class

    Public Class IndexColumn

        Public Property Name As String
        Public Property SortOrder As SortOrderEnum = SortOrderEnum.adSortAscending

    End Class

    Public Class IndexColumns

        Friend ReadOnly List As New List(Of IndexColumn)

        Public Sub Append(ByVal Item As Object, Optional ByVal Type As DataTypeEnum = DataTypeEnum.adInteger)
            List.Add(New IndexColumn With {.Name = CStr(Item)})
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As IndexColumn
            Get
                Return List(CInt(Index))
            End Get
        End Property

    End Class

End Namespace

Namespace JRO

    Public Class JetEngine

        ''' <summary>Writes a compacted copy of the source file to the destination, which must not exist yet.</summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)

            Dim strDestination As String = JetSqlite.DataSource(Destconnection)

            If File.Exists(strDestination) Then Throw New IOException("Database already exists: " & strDestination)

            JetSqlite.Execute(JetSqlite.DataSource(SourceConnection), "VACUUM INTO '" & strDestination.Replace("'", "''") & "';")

        End Sub

    End Class

End Namespace
