' Stand-in SQL Server engine: one connection's session; runs T-SQL batches (parsed by ScriptDom) statement by statement on SQLite.
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Microsoft.SqlServer.TransactSql.ScriptDom

''' <summary>A T-SQL variable or parameter; Id is its name in the SQLite statement.</summary>
Friend Class Var
    Public Id As String, T As TdsColumn, Value As Object
End Class

Partial Friend Class Session
    Implements ISqlSession, IDisposable
    Friend ReadOnly E As Engine, Cn As SqliteConnection
    Friend ReadOnly Vars As New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase)
    Friend TranCount, RowCount As Integer, PendingError As SqlServerError
    Private lastIdentity As Object = DBNull.Value, scopeIdentity As Object, noCount As Boolean, verb As String, results As List(Of TdsResult)

    Sub New(engine As Engine, file As String)
        E = engine
        Cn = engine.Connect(file, Me)
    End Sub

    Public Function Execute(sql As String, parameters As IList(Of TdsParameter)) As IList(Of TdsResult) Implements ISqlSession.Execute
        results = New List(Of TdsResult)
        scopeIdentity = DBNull.Value
        Vars.Clear()
        For Each p In If(parameters, New List(Of TdsParameter))
            Dim t = ParseType(p.TypeName)
            If t.TypeName = "decimal" AndAlso Not p.TypeName.Contains("(") AndAlso TypeOf p.Value Is Decimal Then t = Ty("decimal", 17, 38, CDec(p.Value).Scale)
            DeclareVar(p.Name, t, p.Value)
        Next
        Dim errs As IList(Of ParseError) = Nothing
        Dim script = CType(New TSql160Parser(True).Parse(New StringReader(sql), errs), TSqlScript)
        ' Every parse error becomes error 102 with ScriptDom's message, where SQL Server also uses
        ' other numbers, such as 156 for a misplaced keyword.
        If errs.Count > 0 Then Throw New SqlServerError(102, errs(0).Message) With {.Results = results}
        ' Any error ends the rest of the batch here, while SQL Server, with XACT_ABORT off, runs
        ' on after statement-level errors such as a duplicate key or a NULL in a NOT NULL column.
        Try
            For Each b In script.Batches
                For Each st In b.Statements
                    If Not Run(st) Then Return results
                Next
            Next
        Catch ex As SqlServerError
            ex.Results = results
            Throw
        Catch ex As SqliteException
            Throw Translate(ex)
        Catch ex As Exception When Not TypeOf ex Is SqlServerError
            Throw New SqlServerError(50000, ex.Message) With {.Results = results}
        End Try
        Return results
    End Function

    ''' <summary>Runs one statement; False after RETURN.</summary>
    Function Run(st As TSqlStatement) As Boolean
        PendingError = Nothing
        Select Case True
            Case TypeOf st Is SelectStatement : RunSelect(CType(st, SelectStatement))
            Case TypeOf st Is InsertStatement : Insert(CType(st, InsertStatement).InsertSpecification)
            Case TypeOf st Is UpdateStatement : Update(CType(st, UpdateStatement).UpdateSpecification)
            Case TypeOf st Is DeleteStatement
                Dim d = CType(st, DeleteStatement).DeleteSpecification, sc As New Scope(Nothing)
                If d.FromClause IsNot Nothing Then Throw NotSupported(d.FromClause)
                verb = "DELETE"
                Done(NonQuery("DELETE FROM " & TableRef(d.Target, sc) & Where(d.WhereClause, sc)))
            Case TypeOf st Is IfStatement
                Dim i = CType(st, IfStatement)
                If Truth(i.Predicate) Then Return Run(i.ThenStatement)
                If i.ElseStatement IsNot Nothing Then Return Run(i.ElseStatement)
            Case TypeOf st Is BeginEndBlockStatement
                For Each s In CType(st, BeginEndBlockStatement).StatementList.Statements
                    If Not Run(s) Then Return False
                Next
            Case TypeOf st Is WhileStatement
                Dim w = CType(st, WhileStatement)
                While Truth(w.Predicate)
                    If Not Run(w.Statement) Then Return False
                End While
            Case TypeOf st Is DeclareVariableStatement
                For Each d In CType(st, DeclareVariableStatement).Declarations
                    DeclareVar(d.VariableName.Value, TypeFrom(d.DataType, 1), Nothing)
                    If d.Value IsNot Nothing Then Assign(d.VariableName.Value, d.Value)
                Next
            Case TypeOf st Is SetVariableStatement
                Dim s = CType(st, SetVariableStatement)
                Assign(s.Variable.Name, s.Expression)
            Case TypeOf st Is ReturnStatement : Return False
            Case TypeOf st Is BeginTransactionStatement : BeginTransaction()
            Case TypeOf st Is CommitTransactionStatement : Commit()
            Case TypeOf st Is RollbackTransactionStatement : Rollback()
            Case TypeOf st Is PredicateSetStatement
                Dim p = CType(st, PredicateSetStatement)
                If p.Options.HasFlag(SetOptions.NoCount) Then noCount = p.IsOn
            ' PRINT sends no message, USE switches nothing, other SET options have no effect, and
            ' SET IDENTITY_INSERT is ignored: explicit identity values are stored whether it is on
            ' or off, where SQL Server rejects them while it is off.
            Case TypeOf st Is PrintStatement, TypeOf st Is SetIdentityInsertStatement, TypeOf st Is UseStatement, TypeOf st Is SetOnOffStatement
            Case TypeOf st Is CreateTableStatement : CreateTable(CType(st, CreateTableStatement))
            Case TypeOf st Is ViewStatementBody : CreateView(CType(st, ViewStatementBody))
            Case TypeOf st Is DropTableStatement, TypeOf st Is DropViewStatement : Drop(CType(st, DropObjectsStatement))
            Case TypeOf st Is CreateIndexStatement : CreateIndex(CType(st, CreateIndexStatement))
            Case TypeOf st Is AlterTableAddTableElementStatement
                Dim a = CType(st, AlterTableAddTableElementStatement), ti = E.Find(a.SchemaObjectName)
                For Each cd In a.Definition.ColumnDefinitions
                    Dim c = ColumnFrom(cd, ti)
                    NonQuery($"ALTER TABLE {Q(ti.Name)} ADD COLUMN {Q(c.Name)} {Affinity(c)}")
                Next
                AddKeys(ti, a.Definition.TableConstraints)
                CreateKeys(ti)
                SaveCatalog(ti)
            ' TRY...CATCH, BREAK, CONTINUE, RAISERROR, THROW, EXEC and other statements SQL Server
            ' runs are not handled and land here.
            Case Else : Throw NotSupported(st)
        End Select
        Return True
    End Function

#Region "Statements"
    Sub DeclareVar(name As String, t As TdsColumn, value As Object)
        ' A DECLARE that runs again, as in a WHILE body, resets the variable to no value, whereas
        ' SQL Server keeps its value; a second DECLARE of the same name, which SQL Server rejects
        ' with error 134, replaces it.
        Vars(name) = New Var With {.Id = "@v" & Vars.Count, .T = t, .Value = value}
    End Sub

    Sub Assign(name As String, e As ScalarExpression)
        Dim x = Expr(e, New Scope(Nothing)), v = Variable(name)
        Vars(name).Value = FromDb(RawRows("SELECT " & x.S)(0)(0), v.T)
    End Sub

    Function Truth(b As BooleanExpression) As Boolean
        Return CLng(RawRows("SELECT CASE WHEN " & Cond(b, New Scope(Nothing)) & " THEN 1 ELSE 0 END")(0)(0)) = 1
    End Function

    Function Where(w As WhereClause, sc As Scope) As String
        Return If(w Is Nothing, "", " WHERE " & Cond(w.SearchCondition, sc))
    End Function

    Sub Done(n As Integer)
        RowCount = n
        If Not noCount Then results.Add(New TdsResult With {.RowsAffected = n})
    End Sub

    Sub RunSelect(st As SelectStatement)
        ' SELECT INTO and WITH common table expressions, which SQL Server accepts, are refused
        ' here; so are INSERT with OUTPUT and UPDATE or DELETE with FROM in their own branches.
        If st.Into IsNot Nothing OrElse st.WithCtesAndXmlNamespaces IsNot Nothing Then Throw NotSupported(st)
        Dim cols As List(Of TdsColumn) = Nothing, assigns As New List(Of String)
        Dim rows = RawRows(Query(st.QueryExpression, Nothing, cols, assigns), cols)
        RowCount = rows.Count
        If assigns.Count = 0 Then
            results.Add(New TdsResult With {.Columns = Typed(cols), .Rows = rows, .RowsAffected = If(noCount, -1, rows.Count)})
        ElseIf rows.Count > 0 Then
            For i = 0 To assigns.Count - 1
                Vars(assigns(i)).Value = FromDb(ToDb(rows.Last()(i), cols(i)), Vars(assigns(i)).T)
            Next
        End If
    End Sub

    ''' <summary>SQL that stores x in column c as SQL Server would convert it.</summary>
    Function Coerce(x As X, c As TdsColumn) As String
        ' A value of the column's own type, or any string into a string column, passes unchanged:
        ' MaxLength is not checked, so an over-long string is stored whole instead of failing with
        ' SQL Server's truncation error.
        If x.T.TypeName = "null" OrElse x.T.TypeName = c.TypeName AndAlso x.T.Scale = c.Scale Then Return x.S
        Select Case True
            Case c.TypeName = "bit" : Return "tobit(" & x.S & ")"
            Case IsDate(c) : Return $"ms_dt({x.S}, '{c.TypeName}', NULL)"
            Case IsInt(c) AndAlso IsInt(x.T) : Return x.S
            Case IsNum(c), IsStr(c) AndAlso Not IsStr(x.T) : Return Cast(x, c, Nothing).S
        End Select
        Return x.S
    End Function

    Function DefaultOf(c As ColInfo) As String
        If c.TypeName = "timestamp" Then Return "nextstamp()"
        Dim errs As IList(Of ParseError) = Nothing
        Return Coerce(Expr(New TSql160Parser(True).ParseExpression(New StringReader(c.DefaultSql), errs), New Scope(Nothing)), c)
    End Function

    Sub Insert(spec As InsertSpecification)
        If spec.OutputClause IsNot Nothing Then Throw NotSupported(spec.OutputClause)
        Dim ti = E.Find(CType(spec.Target, NamedTableReference).SchemaObject), sc As New Scope(Nothing)
        verb = "INSERT"
        Dim cols = If(spec.Columns.Count > 0, spec.Columns.Select(Function(c) ti.Col(c.MultiPartIdentifier.Identifiers.Last().Value)).ToList(),
                      ti.Columns.Where(Function(c) Not c.Identity AndAlso c.TypeName <> "timestamp").ToList())
        Dim extra = ti.Columns.Where(Function(c) Not cols.Contains(c) AndAlso (c.TypeName = "timestamp" OrElse c.DefaultSql IsNot Nothing)).ToList()
        Dim sql = "INSERT INTO " & Q(ti.Name) & " (" & String.Join(", ", cols.Concat(extra).Select(Function(c) Q(c.Name))) & ") "
        Dim extraSql = String.Concat(extra.Select(Function(c) ", " & DefaultOf(c)))
        If TypeOf spec.InsertSource Is SelectInsertSource Then
            Dim qc As List(Of TdsColumn) = Nothing
            Dim q = Query(CType(spec.InsertSource, SelectInsertSource).Select, Nothing, qc)
            If qc.Count <> cols.Count Then Throw New SqlServerError(120, "The select list for the INSERT statement contains fewer or more items than the insert list.")
            sql &= "SELECT *" & extraSql & " FROM (" & q & ")"
        ElseIf TypeOf spec.InsertSource Is ValuesInsertSource Then
            Dim v = CType(spec.InsertSource, ValuesInsertSource)
            If v.IsDefaultValues Then
                sql = If(extra.Count = 0, "INSERT INTO " & Q(ti.Name) & " DEFAULT VALUES", sql & "VALUES (" & extraSql.Substring(2) & ")")
            Else
                sql &= "VALUES " & String.Join(", ", v.RowValues.Select(
                    Function(r)
                        If r.ColumnValues.Count <> cols.Count Then Throw New SqlServerError(110, "There are fewer columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.")
                        Return "(" & String.Join(", ", r.ColumnValues.Select(Function(e, i) If(TypeOf e Is DefaultLiteral,
                            If(cols(i).DefaultSql Is Nothing, "NULL", DefaultOf(cols(i))), Coerce(Expr(e, sc), cols(i))))) & extraSql & ")"
                    End Function))
            End If
        Else
            Throw NotSupported(spec.InsertSource)
        End If
        Dim n = NonQuery(sql)
        If n > 0 AndAlso ti.Columns.Any(Function(c) c.Identity) Then
            lastIdentity = RawRows("SELECT last_insert_rowid()")(0)(0)
            scopeIdentity = lastIdentity
        End If
        Done(n)
    End Sub

    Sub Update(spec As UpdateSpecification)
        If spec.FromClause IsNot Nothing Then Throw NotSupported(spec.FromClause)
        Dim sc As New Scope(Nothing), target = TableRef(spec.Target, sc), ti = E.Find(CType(spec.Target, NamedTableReference).SchemaObject)
        verb = "UPDATE"
        Dim ops = {AssignmentKind.AddEquals, AssignmentKind.SubtractEquals, AssignmentKind.MultiplyEquals, AssignmentKind.DivideEquals}
        Dim sets = spec.SetClauses.Select(
            Function(s)
                Dim a = TryCast(s, AssignmentSetClause)
                If a Is Nothing OrElse a.Variable IsNot Nothing OrElse a.Column Is Nothing Then Throw NotSupported(s)
                Dim c = ti.Col(a.Column.MultiPartIdentifier.Identifiers.Last().Value), value = a.NewValue
                If ops.Contains(a.AssignmentKind) Then
                    value = New BinaryExpression With {.FirstExpression = a.Column, .SecondExpression = a.NewValue,
                        .BinaryExpressionType = {BinaryExpressionType.Add, BinaryExpressionType.Subtract, BinaryExpressionType.Multiply, BinaryExpressionType.Divide}(Array.IndexOf(ops, a.AssignmentKind))}
                End If
                Return Q(c.Name) & " = " & If(TypeOf value Is DefaultLiteral, If(c.DefaultSql Is Nothing, "NULL", DefaultOf(c)), Coerce(Expr(value, sc), c))
            End Function).ToList()
        sets.AddRange(ti.Columns.Where(Function(c) c.TypeName = "timestamp").Select(Function(c) Q(c.Name) & " = nextstamp()"))
        Done(NonQuery("UPDATE " & target & " SET " & String.Join(", ", sets) & Where(spec.WhereClause, sc)))
    End Sub
#End Region

#Region "Schema"
    Function ColumnFrom(cd As ColumnDefinition, ti As TableInfo) As ColInfo
        If cd.DataType Is Nothing Then Throw NotSupported(cd)
        Dim t = TypeFrom(cd.DataType, 1)
        Dim c As New ColInfo With {.Name = cd.ColumnIdentifier.Value, .TypeName = t.TypeName, .MaxLength = t.MaxLength, .Precision = t.Precision, .Scale = t.Scale,
            .Identity = cd.IdentityOptions IsNot Nothing, .DefaultSql = If(cd.DefaultConstraint Is Nothing, Nothing, Script(cd.DefaultConstraint.Expression))}
        For Each k In cd.Constraints
            If TypeOf k Is NullableConstraintDefinition Then c.Nullable = CType(k, NullableConstraintDefinition).Nullable
            If TypeOf k Is UniqueConstraintDefinition Then AddKey(ti, CType(k, UniqueConstraintDefinition), {c.Name})
        Next
        If c.Identity OrElse c.TypeName = "timestamp" Then c.Nullable = False
        ti.Columns.Add(c)
        Return c
    End Function

    Sub AddKey(ti As TableInfo, u As UniqueConstraintDefinition, cols As String())
        Dim kind = If(u.IsPrimaryKey, "PK", "UQ")
        ti.Keys.Add(New KeyInfo With {.Kind = kind, .Cols = cols, .Name = If(u.ConstraintIdentifier?.Value, kind & "__" & ti.Name & "__" & String.Join("_", cols))})
    End Sub

    ''' <summary>Table constraints: keys become unique indexes, defaults go to the catalog; foreign keys and checks are not enforced.</summary>
    Sub AddKeys(ti As TableInfo, constraints As IEnumerable(Of ConstraintDefinition))
        For Each k In constraints
            If TypeOf k Is UniqueConstraintDefinition Then
                AddKey(ti, CType(k, UniqueConstraintDefinition), CType(k, UniqueConstraintDefinition).Columns.Select(Function(c) c.Column.MultiPartIdentifier.Identifiers.Last().Value).ToArray())
            ElseIf TypeOf k Is DefaultConstraintDefinition Then
                Dim d = CType(k, DefaultConstraintDefinition)
                ti.Col(d.Column.Value).DefaultSql = Script(d.Expression)
            End If
        Next
    End Sub

    Sub CreateKeys(ti As TableInfo)
        For Each k In ti.Keys
            If k.Kind = "PK" AndAlso k.Cols.Length = 1 AndAlso ti.Col(k.Cols(0)).Identity Then Continue For
            NonQuery($"CREATE UNIQUE INDEX IF NOT EXISTS {Q(ti.Name & "." & k.Name)} ON {Q(ti.Name)} ({String.Join(", ", k.Cols.Select(AddressOf Q))})")
        Next
    End Sub

    Sub CreateTable(st As CreateTableStatement)
        Dim name = st.SchemaObjectName.BaseIdentifier.Value
        ' Names starting with # are not treated as temporary: the table goes into the shared data
        ' file, is seen by every session and outlives this one, unlike a SQL Server temporary
        ' table.
        If E.Tables.ContainsKey(name) Then Throw New SqlServerError(2714, $"There is already an object named '{name}' in the database.")
        Dim ti As New TableInfo With {.Name = name}
        Dim cds = st.Definition.ColumnDefinitions.ToList()
        cds.ForEach(Sub(cd) ColumnFrom(cd, ti))
        AddKeys(ti, st.Definition.TableConstraints)
        For Each k In ti.Keys.Where(Function(x) x.Kind = "PK")
            k.Cols.ToList().ForEach(Sub(c) ti.Col(c).Nullable = False)
        Next
        NonQuery("CREATE TABLE " & Q(name) & " (" & String.Join(", ", ti.Columns.Select(Function(c) Q(c.Name) & " " &
            If(c.Identity, "INTEGER PRIMARY KEY AUTOINCREMENT", Affinity(c) & If(c.Nullable, "", " NOT NULL")))) & ")")
        CreateKeys(ti)
        Dim ident = cds.FirstOrDefault(Function(cd) cd.IdentityOptions?.IdentitySeed IsNot Nothing)
        ' Only the seed is applied; the IDENTITY increment is never read, and SQLite's
        ' AUTOINCREMENT always steps by one.
        If ident IsNot Nothing Then NonQuery($"INSERT INTO sqlite_sequence (name, seq) VALUES ({Lit(name)}, {Expr(ident.IdentityOptions.IdentitySeed, New Scope(Nothing)).S} - 1)")
        SaveCatalog(ti)
    End Sub

    Sub CreateView(st As ViewStatementBody)
        Dim name = st.SchemaObjectName.BaseIdentifier.Value
        If E.Tables.ContainsKey(name) Then
            If TypeOf st Is CreateViewStatement Then Throw New SqlServerError(2714, $"There is already an object named '{name}' in the database.")
            NonQuery("DROP VIEW " & Q(name))
        End If
        Dim cols As List(Of TdsColumn) = Nothing
        Dim sql = Query(st.SelectStatement.QueryExpression, Nothing, cols)
        Typed(cols)
        For i = 0 To Math.Min(st.Columns.Count, cols.Count) - 1
            cols(i).Name = st.Columns(i).Value
        Next
        NonQuery("CREATE VIEW " & Q(name) & " (" & String.Join(", ", cols.Select(Function(c) Q(c.Name))) & ") AS " & sql)
        SaveCatalog(New TableInfo With {.Name = name, .IsView = True, .Columns = cols.Select(Function(c) New ColInfo With {.Name = c.Name,
            .TypeName = c.TypeName, .MaxLength = c.MaxLength, .Precision = c.Precision, .Scale = c.Scale, .Nullable = c.Nullable}).ToList()})
    End Sub

    Sub CreateIndex(st As CreateIndexStatement)
        Dim ti = E.Find(st.OnName), cols = st.Columns.Select(Function(c) c.Column.MultiPartIdentifier.Identifiers.Last().Value).ToArray()
        If Not st.Unique Then
            NonQuery($"CREATE INDEX {Q(ti.Name & "." & st.Name.Value)} ON {Q(ti.Name)} ({String.Join(", ", cols.Select(AddressOf Q))})")
            Return
        End If
        ti.Keys.Add(New KeyInfo With {.Name = st.Name.Value, .Kind = "IX", .Cols = cols})
        CreateKeys(ti)
        SaveCatalog(ti)
    End Sub

    Sub Drop(st As DropObjectsStatement)
        For Each o In st.Objects
            If Not E.Tables.ContainsKey(o.BaseIdentifier.Value) AndAlso st.IsIfExists Then Continue For
            Dim ti = E.Find(o)
            If ti.IsView <> TypeOf st Is DropViewStatement Then Throw New SqlServerError(3701, $"Cannot drop the {If(ti.IsView, "table", "view")} '{o.BaseIdentifier.Value}', because it does not exist or you do not have permission.")
            NonQuery("DROP " & If(ti.IsView, "VIEW ", "TABLE ") & Q(ti.Name))
            Raw("DELETE FROM __catalog WHERE obj = @p0; DELETE FROM __keys WHERE obj = @p0", ti.Name)
            SyncLock E.Tables
                E.Tables.Remove(ti.Name)
            End SyncLock
        Next
    End Sub

    Sub SaveCatalog(ti As TableInfo)
        Raw("DELETE FROM __catalog WHERE obj = @p0; DELETE FROM __keys WHERE obj = @p0", ti.Name)
        For i = 0 To ti.Columns.Count - 1
            Dim c = ti.Columns(i)
            Raw("INSERT INTO __catalog VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)", ti.Name, ti.IsView, c.Name, i + 1, c.TypeName, c.MaxLength,
                c.Precision, c.Scale, c.Nullable, c.Identity, c.DefaultSql)
        Next
        For Each k In ti.Keys
            Raw("INSERT INTO __keys VALUES (@p0, @p1, @p2, @p3)", ti.Name, k.Name, k.Kind, String.Join(",", k.Cols))
        Next
        SyncLock E.Tables
            E.Tables(ti.Name) = ti
        End SyncLock
    End Sub

    Shared Function Script(f As TSqlFragment) As String
        Dim s As String = Nothing
        Call New Sql160ScriptGenerator().GenerateScript(f, s)
        Return s
    End Function
#End Region

#Region "SQLite"
    Function Command(sql As String) As SqliteCommand
        Dim cmd = Cn.CreateCommand()
        cmd.CommandText = sql
        For Each v In Vars.Values
            cmd.Parameters.AddWithValue(v.Id, ToDb(v.Value, v.T))
        Next
        cmd.Parameters.AddWithValue("@__ident", lastIdentity)
        cmd.Parameters.AddWithValue("@__scope", If(scopeIdentity, DBNull.Value))
        Return cmd
    End Function

    Function NonQuery(sql As String) As Integer
        Using cmd = Command(sql)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Rows of a query, as .NET values of the given SQL Server types (raw SQLite values without types).</summary>
    Function RawRows(sql As String, Optional cols As List(Of TdsColumn) = Nothing) As List(Of Object())
        Dim rows As New List(Of Object())
        Using cmd = Command(sql), r = cmd.ExecuteReader()
            While r.Read()
                Dim row(r.FieldCount - 1) As Object
                For i = 0 To row.Length - 1
                    row(i) = If(cols Is Nothing, r.GetValue(i), FromDb(r.GetValue(i), cols(i)))
                Next
                rows.Add(row)
            End While
        End Using
        Return rows
    End Function

    ''' <summary>Plain SQLite statements with positional parameters @p0, @p1...</summary>
    Sub Raw(sql As String, ParamArray args As Object())
        Using cmd = Cn.CreateCommand()
            cmd.CommandText = sql
            For i = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, ToDb(args(i), Nothing))
            Next
            Try
                cmd.ExecuteNonQuery()
            Catch ex As SqliteException
                Throw Translate(ex)
            End Try
        End Using
    End Sub

    ''' <summary>A SQLite error as SQL Server would report it.</summary>
    Function Translate(ex As SqliteException) As SqlServerError
        Dim err = PendingError, m = Regex.Match(ex.Message, "'(.*)'")
        Dim msg = If(m.Success, m.Groups(1).Value, ex.Message)
        If err Is Nothing Then
            m = Regex.Match(msg, "^(UNIQUE|NOT NULL) constraint failed: ([^.]+)\.(.*)$")
            If m.Success Then
                Dim table = m.Groups(2).Value, cols = m.Groups(3).Value.Split(", ").Select(Function(c) c.Split("."c).Last()).ToArray()
                If m.Groups(1).Value = "NOT NULL" Then
                    err = New SqlServerError(515, $"Cannot insert the value NULL into column '{cols(0)}', table '{E.DbName}.dbo.{table}'; column does not allow nulls. {verb} fails.")
                Else
                    Dim k = E.Tables(table).Keys.FirstOrDefault(Function(x) x.Cols.Length = cols.Length AndAlso x.Cols.All(Function(c) cols.Contains(c, StringComparer.OrdinalIgnoreCase)))
                    err = If(k IsNot Nothing AndAlso k.Kind = "IX",
                        New SqlServerError(2601, $"Cannot insert duplicate key row in object 'dbo.{table}' with unique index '{k.Name}'."),
                        New SqlServerError(2627, $"Violation of {If(k?.Kind = "UQ", "UNIQUE KEY", "PRIMARY KEY")} constraint '{If(k?.Name, "PK__" & table)}'. Cannot insert duplicate key in object 'dbo.{table}'."))
                End If
            ElseIf ex.SqliteErrorCode = SQLitePCL.raw.SQLITE_BUSY OrElse ex.SqliteErrorCode = SQLitePCL.raw.SQLITE_LOCKED Then
                err = New SqlServerError(1222, "Lock request time out period exceeded.")
            Else
                m = Regex.Match(msg, "^(no such table|no such column|ambiguous column name): (.*)$")
                Dim n = If(Not m.Success, 50000, If(m.Groups(1).Value = "no such table", 208, If(m.Groups(1).Value = "no such column", 207, 209)))
                err = New SqlServerError(n, If(n = 50000, msg, $"{If(n = 208, "Invalid object name", If(n = 207, "Invalid column name", "Ambiguous column name"))} '{m.Groups(2).Value}'."))
            End If
        End If
        PendingError = Nothing
        If results IsNot Nothing Then err.Results = results
        Return err
    End Function
#End Region

#Region "Transactions"
    Public Sub BeginTransaction() Implements ISqlSession.BeginTransaction
        ' BEGIN IMMEDIATE takes SQLite's single database-wide write lock at once, so another
        ' session's BEGIN TRANSACTION waits, up to the busy timeout, until this one ends, while
        ' SQL Server locks only what each statement touches.
        If TranCount = 0 Then Raw("BEGIN IMMEDIATE")
        TranCount += 1
    End Sub

    Public Sub Commit() Implements ISqlSession.Commit
        If TranCount = 0 Then Throw New SqlServerError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranCount -= 1
        If TranCount = 0 Then Raw("COMMIT")
    End Sub

    Public Sub Rollback() Implements ISqlSession.Rollback
        If TranCount = 0 Then Throw New SqlServerError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranCount = 0
        Try
            Raw("ROLLBACK")
        Catch ex As SqlServerError ' SQLite already rolled back after the error
        End Try
    End Sub

    Public ReadOnly Property InTransaction As Boolean Implements ISqlSession.InTransaction
        Get
            Return TranCount > 0
        End Get
    End Property

    Public Sub Reset() Implements ISqlSession.Reset
        If TranCount > 0 Then Rollback()
        lastIdentity = DBNull.Value
        noCount = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If TranCount > 0 Then Rollback()
        Cn.Dispose()
    End Sub
#End Region
End Class
