' Stand-in SQL Server engine: the database (one SQLite file) and its catalog of SQL Server tables, views and keys.
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Microsoft.SqlServer.TransactSql.ScriptDom

Public Class ColInfo
    Inherits TdsColumn
    Public Identity As Boolean
    ''' <summary>T-SQL text of the column's default</summary>
    Public DefaultSql As String
End Class

Public Class KeyInfo
    ''' <summary>PK, UQ (constraints) or IX (unique index)</summary>
    Public Name As String, Kind As String, Cols As String()
End Class

Public Class TableInfo
    Public Name As String, IsView As Boolean
    Public Columns As New List(Of ColInfo), Keys As New List(Of KeyInfo)

    Public Function Col(name As String) As ColInfo
        Dim c = Columns.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
        If c Is Nothing Then Throw New SqlServerError(207, $"Invalid column name '{name}'.")
        Return c
    End Function
End Class

Public Class Engine
    Friend ReadOnly DataFile As String, DbName As String
    Friend ReadOnly Tables As New Dictionary(Of String, TableInfo)(StringComparer.OrdinalIgnoreCase)
    Private stamp As Long

    ' The catalog tables, and the catalog views the program may query, over them.
    Private Const Bootstrap = "CREATE TABLE __catalog (obj TEXT COLLATE NOCASE, is_view INTEGER, name TEXT, ordinal INTEGER, type TEXT, maxlen INTEGER, prec INTEGER, scale INTEGER, nullable INTEGER, ident INTEGER, dflt TEXT);
CREATE TABLE __keys (obj TEXT COLLATE NOCASE, name TEXT, kind TEXT, cols TEXT);
CREATE VIEW ""sys.objects"" AS SELECT DISTINCT obj AS name, CASE is_view WHEN 1 THEN 'V' ELSE 'U' END AS type FROM __catalog;
CREATE VIEW ""sys.tables"" AS SELECT DISTINCT obj AS name FROM __catalog WHERE is_view = 0;
CREATE VIEW ""sys.views"" AS SELECT DISTINCT obj AS name FROM __catalog WHERE is_view = 1;
CREATE VIEW ""INFORMATION_SCHEMA.TABLES"" AS SELECT DISTINCT @db AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, obj AS TABLE_NAME, CASE is_view WHEN 1 THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM __catalog;
CREATE VIEW ""INFORMATION_SCHEMA.COLUMNS"" AS SELECT @db AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, obj AS TABLE_NAME, name AS COLUMN_NAME, ordinal AS ORDINAL_POSITION,
 dflt AS COLUMN_DEFAULT, CASE nullable WHEN 1 THEN 'YES' ELSE 'NO' END AS IS_NULLABLE, type AS DATA_TYPE,
 CASE WHEN type LIKE '%char' OR type LIKE '%binary' THEN maxlen END AS CHARACTER_MAXIMUM_LENGTH, CASE WHEN prec > 0 THEN prec END AS NUMERIC_PRECISION,
 CASE WHEN prec > 0 THEN scale END AS NUMERIC_SCALE FROM __catalog;"
    ''' <summary>
    ''' Only these columns exist on the catalog views here; SQL Server's versions of these views
    ''' have many more, such as object_id in sys.objects.
    ''' </summary>
    Private Shared ReadOnly Pseudo As String() = {"sys.objects(name sysname, type char(2))", "sys.tables(name sysname)", "sys.views(name sysname)",
        "INFORMATION_SCHEMA.TABLES(TABLE_CATALOG sysname, TABLE_SCHEMA sysname, TABLE_NAME sysname, TABLE_TYPE varchar(10))",
        "INFORMATION_SCHEMA.COLUMNS(TABLE_CATALOG sysname, TABLE_SCHEMA sysname, TABLE_NAME sysname, COLUMN_NAME sysname, ORDINAL_POSITION int, " &
        "COLUMN_DEFAULT nvarchar(4000), IS_NULLABLE varchar(3), DATA_TYPE sysname, CHARACTER_MAXIMUM_LENGTH int, NUMERIC_PRECISION tinyint, NUMERIC_SCALE int)"}

    ''' <summary>Opens the data file; a new one is created by running each folder's *.sql files (by name, batches split on GO).</summary>
    Public Sub New(dataFile As String, schemaFolders As String())
        Me.DataFile = Path.GetFullPath(dataFile)
        DbName = Path.GetFileNameWithoutExtension(dataFile)
        For Each p In Pseudo
            Dim m = Regex.Match(p, "^([\w.]+)\((.*)\)$"), ti As New TableInfo With {.Name = m.Groups(1).Value}
            For Each c In m.Groups(2).Value.Split(", ")
                Dim t = ParseType(c.Split(" "c)(1))
                ti.Columns.Add(New ColInfo With {.Name = c.Split(" "c)(0), .TypeName = t.TypeName, .MaxLength = t.MaxLength})
            Next
            Tables(ti.Name) = ti
        Next
        If File.Exists(Me.DataFile) Then
            Using s As New Session(Me, Me.DataFile)
                Load(s)
            End Using
            Return
        End If
        Dim tmp = Me.DataFile & ".new"
        For Each f In {tmp, tmp & "-wal", tmp & "-shm"}
            File.Delete(f)
        Next
        Using s As New Session(Me, tmp)
            s.Raw(Bootstrap.Replace("@db", Session.Lit(DbName)))
            s.BeginTransaction()
            For Each folder In schemaFolders
                For Each f In Directory.GetFiles(folder, "*.sql").OrderBy(Function(x) Path.GetFileName(x), StringComparer.OrdinalIgnoreCase)
                    For Each batch In Regex.Split(File.ReadAllText(f), "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                        If batch.Trim() = "" Then Continue For
                        Try
                            s.Execute(batch, Nothing)
                        Catch ex As SqlServerError
                            Console.Error.WriteLine($"{Path.GetFileName(f)}: error {ex.Number}: {ex.Message}")
                        End Try
                    Next
                Next
            Next
            s.Commit()
        End Using
        File.Move(tmp, Me.DataFile)
    End Sub

    Public Function OpenSession() As ISqlSession
        Return New Session(Me, DataFile)
    End Function

    Friend Function Connect(file As String, s As Session) As SqliteConnection
        Dim cn As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .Pooling = False, .DefaultTimeout = 30}.ToString())
        cn.Open()
        Register(cn, AddressOf NextStamp, Sub(e) s.PendingError = e)
        Using c = cn.CreateCommand()
            c.CommandText = "PRAGMA journal_mode=WAL; PRAGMA busy_timeout=10000;"
            c.ExecuteNonQuery()
        End Using
        Return cn
    End Function

    ''' <summary>A fresh rowversion value: 8 bytes, big-endian, rising across the database.</summary>
    Function NextStamp() As Byte()
        Dim b = BitConverter.GetBytes(Threading.Interlocked.Increment(stamp))
        Array.Reverse(b)
        Return b
    End Function

    Private Sub Load(s As Session)
        For Each r In s.RawRows("SELECT obj, is_view, name, type, maxlen, prec, scale, nullable, ident, dflt FROM __catalog ORDER BY obj, ordinal")
            Dim ti As TableInfo = Nothing
            If Not Tables.TryGetValue(CStr(r(0)), ti) Then
                ti = New TableInfo With {.Name = CStr(r(0)), .IsView = CLng(r(1)) = 1}
                Tables(ti.Name) = ti
            End If
            ti.Columns.Add(New ColInfo With {.Name = CStr(r(2)), .TypeName = CStr(r(3)), .MaxLength = CInt(r(4)), .Precision = CByte(r(5)), .Scale = CByte(r(6)),
                .Nullable = CLng(r(7)) = 1, .Identity = CLng(r(8)) = 1, .DefaultSql = If(IsNull(r(9)), Nothing, CStr(r(9)))})
        Next
        For Each r In s.RawRows("SELECT obj, name, kind, cols FROM __keys")
            Tables(CStr(r(0))).Keys.Add(New KeyInfo With {.Name = CStr(r(1)), .Kind = CStr(r(2)), .Cols = CStr(r(3)).Split(","c)})
        Next
        For Each ti In Tables.Values
            For Each c In ti.Columns.Where(Function(x) x.TypeName = "timestamp" AndAlso Not ti.IsView)
                Dim v = s.RawRows($"SELECT max({Session.Q(c.Name)}) FROM {Session.Q(ti.Name)}")(0)(0)
                If TypeOf v Is Byte() AndAlso CType(v, Byte()).Length = 8 Then
                    Dim b = CType(CType(v, Byte()).Clone(), Byte())
                    Array.Reverse(b)
                    stamp = Math.Max(stamp, BitConverter.ToInt64(b, 0))
                End If
            Next
        Next
    End Sub

    ''' <summary>The table or view a name refers to (dbo. and the database name are ignored); error 208 when there is none.</summary>
    Friend Function Find(n As SchemaObjectName) As TableInfo
        Dim schema = n.SchemaIdentifier?.Value, ti As TableInfo = Nothing
        ' Any schema other than sys and INFORMATION_SCHEMA is dropped from the key, so names in
        ' different schemas resolve to one table, unlike SQL Server, where each schema holds its
        ' own objects.
        Dim key = If(Session.Eq(schema, "sys") OrElse Session.Eq(schema, "INFORMATION_SCHEMA"), schema & "." & n.BaseIdentifier.Value, n.BaseIdentifier.Value)
        If Tables.TryGetValue(key, ti) Then Return ti
        Throw New SqlServerError(208, $"Invalid object name '{String.Join(".", n.Identifiers.Select(Function(i) i.Value))}'.")
    End Function

    Friend Function Exists(name As String) As Boolean
        Return Tables.ContainsKey(name.Split("."c).Last().Trim("["c, "]"c))
    End Function
End Class
