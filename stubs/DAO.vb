' Stand-in for DAO, the Access (Jet) database engine, which can't be had here. The .mdb file is
' a SQLite database run by Mono.Data.Sqlite; the program's own Jet SQL is handed on, with what
' Jet does where the two differ: "DELETE * FROM", case-blind text compares, field sizes, index
' names per table, and Jet's error numbers (3022 duplicate key, 3010 table exists, 3078 no such
' table, 3024 no such file, 3163 value too long) raised through Err.Raise.
Imports System.Data
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace DAO

    Public Enum DataTypeEnum
        dbLong = 4
        dbText = 10
    End Enum

    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
        dbOpenDynaset = 2
    End Enum

    Public Enum RecordsetOptionEnum
        dbFailOnError = 128
    End Enum

    Public Enum FieldAttributeEnum
        dbFixedField = 1
        dbAutoIncrField = 16
    End Enum

    Public Class DBEngine
        Private ReadOnly _workspace As New Workspace()

        Public ReadOnly Property Workspaces(index As Integer) As Workspace
            Get
                Return _workspace
            End Get
        End Property
    End Class

    Public Class DBEngineClass
        Inherits DBEngine
    End Class

    Public Class Workspace
        ''' <summary>The path as the native engine sees it: backslashes are folders here too.</summary>
        Private Shared Function FullPath(name As String) As String
            Return Path.GetFullPath(name.Replace("\", "/"))
        End Function

        Public Function OpenDatabase(name As String) As Database
            Dim file As String = FullPath(name)
            If Not IO.File.Exists(file) Then Jet.Fail(3024, "Could not find file '" & name & "'.")
            Return New Database(file)
        End Function

        Public Function CreateDatabase(name As String, locale As String) As Database
            Dim file As String = FullPath(name)
            If IO.File.Exists(file) Then Jet.Fail(3204, "Database already exists.")
            SqliteConnection.CreateFile(file)
            Return New Database(file)
        End Function
    End Class

    Friend Module Jet
        Friend Sub Fail(number As Integer, description As String)
            Err.Raise(number, "DAO", description)
        End Sub

        ''' <summary>Runs work on the engine; its failures come back under Jet's numbers.</summary>
        Friend Function Run(Of T)(work As Func(Of T)) As T
            Try
                Return work()
            Catch ex As SqliteException
                Dim text As String = ex.Message
                If text.Contains("UNIQUE") OrElse text.Contains("PRIMARY KEY") Then
                    Fail(3022, "The changes you requested to the table were not successful because they would create duplicate values.")
                ElseIf text.Contains("CHECK") Then
                    Fail(3163, "The field is too small to accept the amount of data you attempted to add.")
                ElseIf text.Contains("already exists") Then
                    Fail(3010, text)
                ElseIf text.Contains("no such table") Then
                    Fail(3078, text)
                End If
                Fail(3000, text)
            End Try
            Return Nothing
        End Function
    End Module

    Public Class Database
        Private ReadOnly conn As SqliteConnection
        Public ReadOnly TableDefs As TableDefs

        Friend Sub New(file As String)
            conn = New SqliteConnection("Data Source=" & file & ";Version=3;")
            conn.Open()
            TableDefs = New TableDefs(Me)
        End Sub

        Friend Function Command(sql As String) As SqliteCommand
            Dim cmd As SqliteCommand = conn.CreateCommand()
            cmd.CommandText = sql
            Return cmd
        End Function

        Friend Function Query(sql As String) As DataTable
            Return Jet.Run(Function()
                               Dim table As New DataTable()
                               Using reader As SqliteDataReader = Command(sql).ExecuteReader()
                                   table.Load(reader)
                               End Using
                               Return table
                           End Function)
        End Function

        Friend Sub Run(cmd As SqliteCommand)
            Jet.Run(Function() cmd.ExecuteNonQuery())
        End Sub

        ''' <summary>Jet's "DELETE * FROM" is SQLite's "DELETE FROM".</summary>
        Public Sub Execute(sql As String, Optional options As Object = Nothing)
            ' The options are ignored, so every failure raises an error, unlike DAO, where without
            ' dbFailOnError a failure on some rows of a statement raises none.
            Run(Command(Regex.Replace(sql, "^\s*DELETE\s+\*\s+FROM", "DELETE FROM", RegexOptions.IgnoreCase)))
        End Sub

        ''' <summary>A bare table name opens the table for AddNew; SQL opens its rows.</summary>
        Public Function OpenRecordset(source As String, Optional type As Object = Nothing) As Recordset
            If Regex.IsMatch(source, "^\s*SELECT\s", RegexOptions.IgnoreCase) Then
                Return New Recordset(Me, Nothing, Query(source))
            End If
            ' A bare table name yields no rows here, whatever type is given, unlike DAO, where a
            ' table opened this way reads all its records.
            Return New Recordset(Me, source, Query("SELECT * FROM [" & source & "] WHERE 0"))
        End Function

        Public Function CreateTableDef(name As String) As TableDef
            Return New TableDef(Me, name)
        End Function

        Public Sub Close()
            conn.Close()
        End Sub
    End Class

    Public Class TableDefs
        Implements IEnumerable

        Private ReadOnly db As Database

        Friend Sub New(db As Database)
            Me.db = db
        End Sub

        ''' <summary>Creates the table with its fields in the order they were appended.</summary>
        Public Sub Append(table As TableDef)
            Dim cols As New List(Of String)
            For Each f As Field In table.Fields
                Dim col As String = "[" & f.Name & "] "
                If (f.Attributes And FieldAttributeEnum.dbAutoIncrField) <> 0 Then
                    col &= "INTEGER PRIMARY KEY AUTOINCREMENT"
                ElseIf f.Type = DataTypeEnum.dbLong Then
                    col &= "INTEGER"
                Else
                    ' AllowZeroLength and dbFixedField are ignored, so an empty string is stored
                    ' even where Jet refuses it.
                    col &= "TEXT COLLATE NOCASE"
                    If f.Size > 0 Then col &= " CHECK(length([" & f.Name & "]) <= " & f.Size & ")"
                End If
                cols.Add(col)
            Next
            db.Execute("CREATE TABLE [" & table.Name & "] (" & String.Join(", ", cols) & ")")
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of TableDef)
            For Each row As DataRow In db.Query("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%'").Rows
                ' Each TableDef listed here has empty Fields, unlike DAO, where a stored table
                ' lists its fields.
                list.Add(New TableDef(db, CStr(row(0))))
            Next
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class TableDef
        Private ReadOnly db As Database
        Public ReadOnly Name As String
        Public ReadOnly Fields As New Fields()
        Public ReadOnly Indexes As Indexes

        Friend Sub New(db As Database, name As String)
            Me.db = db
            Me.Name = name
            Indexes = New Indexes(db, Me)
        End Sub

        Public Function CreateField(name As String, type As DataTypeEnum) As Field
            Return New Field(name, type)
        End Function

        Public Function CreateIndex(name As String) As Index
            Return New Index(name)
        End Function
    End Class

    Public Class Fields
        Implements IEnumerable

        Private ReadOnly list As New List(Of Field)

        Public Sub Append(field As Field)
            list.Add(field)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Field
        Public ReadOnly Name As String
        Public ReadOnly Type As DataTypeEnum
        Public Size As Integer
        Public Attributes As Integer
        Public AllowZeroLength As Boolean
        Private ReadOnly row As DataRow

        Friend Sub New(name As String, type As DataTypeEnum)
            Me.Name = name
            Me.Type = type
        End Sub

        Friend Sub New(row As DataRow, name As String)
            Me.row = row
            Me.Name = name
        End Sub

        ''' <summary>The current row's value: NULL reads as DBNull; Nothing is stored as NULL.</summary>
        Public Property Value As Object
            Get
                Return row(Name)
            End Get
            Set(v As Object)
                ' The value goes straight into the current row with no Edit, unlike DAO, which
                ' raises 3020 for a field set outside AddNew or Edit; changes to read rows are
                ' never saved.
                row(Name) = If(v, DBNull.Value)
            End Set
        End Property
    End Class

    Public Class Index
        Public ReadOnly Name As String
        Public Primary As Boolean
        Public ReadOnly Fields As New Fields()

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public Function CreateField(name As String) As Field
            Return New Field(name, DataTypeEnum.dbText)
        End Function
    End Class

    Public Class Indexes
        Private ReadOnly db As Database
        Private ReadOnly table As TableDef

        Friend Sub New(db As Database, table As TableDef)
            Me.db = db
            Me.table = table
        End Sub

        ''' <summary>An index on the autoincrement row key is that key; any other is made unique.</summary>
        Public Sub Append(index As Index)
            ' An index with any autoincrement field is not made at all, and a Primary index is
            ' only unique, so its fields still take NULL, unlike a Jet primary key.
            Dim cols As New List(Of String)
            For Each f As Field In index.Fields
                For Each c As Field In table.Fields
                    If String.Equals(c.Name, f.Name, StringComparison.OrdinalIgnoreCase) AndAlso
                       (c.Attributes And FieldAttributeEnum.dbAutoIncrField) <> 0 Then Return
                Next
                cols.Add("[" & f.Name & "]")
            Next
            Dim kind As String = If(index.Primary, "UNIQUE INDEX", "INDEX")
            db.Execute("CREATE " & kind & " [" & table.Name & "_" & index.Name & "] ON [" & table.Name & "] (" & String.Join(", ", cols) & ")")
        End Sub
    End Class

    Public Class Recordset
        Private ReadOnly db As Database
        Private ReadOnly tableName As String
        Private ReadOnly rows As DataTable
        Private position As Integer
        Private pending As DataRow

        Friend Sub New(db As Database, tableName As String, rows As DataTable)
            Me.db = db
            Me.tableName = tableName
            Me.rows = rows
            For Each c As DataColumn In rows.Columns
                c.ReadOnly = False
                c.AllowDBNull = True
                c.AutoIncrement = False
                c.MaxLength = -1
            Next
            rows.Constraints.Clear()
            rows.PrimaryKey = Nothing
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return pending Is Nothing AndAlso position >= rows.Rows.Count
            End Get
        End Property

        Private ReadOnly Property Current As DataRow
            Get
                If pending IsNot Nothing Then Return pending
                If position >= rows.Rows.Count Then Jet.Fail(3021, "No current record.")
                Return rows.Rows(position)
            End Get
        End Property

        ''' <summary>A field by its name, whatever its case, or by its ordinal.</summary>
        Public ReadOnly Property Fields(key As Object) As Field
            Get
                Dim column As DataColumn
                If TypeOf key Is String Then
                    column = rows.Columns(CStr(key))
                    If column Is Nothing Then Jet.Fail(3265, "Item not found in this collection: " & CStr(key))
                Else
                    column = rows.Columns(CInt(key))
                End If
                Return New Field(Current, column.ColumnName)
            End Get
        End Property

        Public Sub MoveNext()
            ' There is no end check, unlike DAO, which raises 3021 when MoveNext is called at EOF.
            position += 1
        End Sub

        Public Sub AddNew()
            pending = rows.NewRow()
        End Sub

        ''' <summary>Writes the row begun by AddNew into the table.</summary>
        Public Sub Update()
            Dim row As DataRow = pending
            pending = Nothing
            Dim names As New List(Of String)
            Dim cmd As SqliteCommand = db.Command("")
            For Each c As DataColumn In rows.Columns
                If row.IsNull(c) Then Continue For
                names.Add(c.ColumnName)
                cmd.Parameters.Add(New SqliteParameter("@p" & names.Count, row(c)))
            Next
            Dim marks As New List(Of String)
            For i As Integer = 1 To names.Count
                marks.Add("@p" & i)
            Next
            cmd.CommandText = "INSERT INTO [" & tableName & "] ([" & String.Join("], [", names) & "]) VALUES (" & String.Join(", ", marks) & ")"
            If names.Count = 0 Then cmd.CommandText = "INSERT INTO [" & tableName & "] DEFAULT VALUES"
            db.Run(cmd)
        End Sub

        ''' <summary>
        ''' Close does nothing, and the Recordset stays usable, unlike DAO's.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

End Namespace
