' Stand-in SQL Server engine: T-SQL queries and expressions (ScriptDom) translated to SQLite, with SQL Server's types.
Imports Microsoft.SqlServer.TransactSql.ScriptDom

''' <summary>Translated SQL and its SQL Server type.</summary>
Friend Class X
    Public S As String, T As TdsColumn
    Sub New(s As String, t As TdsColumn)
        Me.S = s : Me.T = t
    End Sub
End Class

''' <summary>A table, view or derived table in a FROM clause.</summary>
Friend Class Src
    Public Name As String, Cols As List(Of TdsColumn)
End Class

''' <summary>The sources of one query level; Aliases are the select list while ORDER BY is read.</summary>
Friend Class Scope
    Public Srcs As New List(Of Src), Parent As Scope, Aliases As List(Of TdsColumn), AliasSql As List(Of String)
    Sub New(parent As Scope)
        Me.Parent = parent
    End Sub
End Class

Partial Friend Class Session
    Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

#Region "Queries"
    ''' <summary>A SELECT's query as SQLite SQL; cols gets its result columns. Assignments (SELECT @v = ...) go to assigns.</summary>
    Function Query(qe As QueryExpression, parent As Scope, ByRef cols As List(Of TdsColumn), Optional assigns As List(Of String) = Nothing) As String
        If TypeOf qe Is QuerySpecification Then Return Spec(CType(qe, QuerySpecification), parent, cols, assigns)
        Dim sql As String
        If TypeOf qe Is QueryParenthesisExpression Then
            sql = "SELECT * FROM (" & Query(CType(qe, QueryParenthesisExpression).QueryExpression, parent, cols) & ")"
        Else
            Dim b = CType(qe, BinaryQueryExpression), c2 As List(Of TdsColumn) = Nothing
            Dim a = Member(b.FirstQueryExpression, parent, cols), z = Member(b.SecondQueryExpression, parent, c2)
            If cols.Count <> c2.Count Then Throw New SqlServerError(205, "All queries combined using a UNION, INTERSECT or EXCEPT operator must have an equal number of expressions in their target lists.")
            cols = cols.Select(Function(c, i) Named(Merge(c, c2(i)), c.Name)).ToList()
            Dim op = If(b.BinaryQueryExpressionType = BinaryQueryExpressionType.Union, "UNION", b.BinaryQueryExpressionType.ToString().ToUpperInvariant())
            sql = a & " " & op & If(b.All, " ALL ", " ") & z
        End If
        ' ORDER BY of a UNION may also name the columns the first query's select list reads.
        Dim sc As New Scope(Nothing) With {.Aliases = cols.ToList(), .AliasSql = cols.Select(Function(c) Q(c.Name)).ToList()}
        Dim first = qe
        While TypeOf first Is BinaryQueryExpression
            first = CType(first, BinaryQueryExpression).FirstQueryExpression
        End While
        If TypeOf first Is QuerySpecification Then
            Dim els = CType(first, QuerySpecification).SelectElements
            For i = 0 To Math.Min(els.Count, cols.Count) - 1
                Dim c = TryCast(TryCast(els(i), SelectScalarExpression)?.Expression, ColumnReferenceExpression)
                If c IsNot Nothing Then sc.Aliases.Add(Named(cols(i), c.MultiPartIdentifier.Identifiers.Last().Value)) : sc.AliasSql.Add(Q(cols(i).Name))
            Next
        End If
        Return sql & OrderAndLimit(qe, sc, Nothing)
    End Function

    Function Member(q As QueryExpression, parent As Scope, ByRef cols As List(Of TdsColumn)) As String
        Dim s = Query(q, parent, cols)
        Dim simple = TypeOf q Is QuerySpecification AndAlso q.OrderByClause Is Nothing AndAlso CType(q, QuerySpecification).TopRowFilter Is Nothing
        Return If(simple, s, "SELECT * FROM (" & s & ")")
    End Function

    Function Spec(qs As QuerySpecification, parent As Scope, ByRef cols As List(Of TdsColumn), assigns As List(Of String)) As String
        Dim sc As New Scope(parent), items As New List(Of String)
        cols = New List(Of TdsColumn)
        Dim from = ""
        If qs.FromClause IsNot Nothing Then from = " FROM " & String.Join(", ", qs.FromClause.TableReferences.Select(Function(t) TableRef(t, sc)))
        For Each el In qs.SelectElements
            If TypeOf el Is SelectStarExpression Then
                Dim qual = CType(el, SelectStarExpression).Qualifier
                For Each s In sc.Srcs.Where(Function(x) qual Is Nothing OrElse Eq(x.Name, qual.Identifiers.Last().Value))
                    For Each c In s.Cols
                        items.Add(Q(s.Name) & "." & Q(c.Name)) : cols.Add(Named(c, c.Name))
                    Next
                Next
            ElseIf TypeOf el Is SelectSetVariable Then
                Dim sv = CType(el, SelectSetVariable), x = Expr(sv.Expression, sc)
                If assigns Is Nothing Then Throw New SqlServerError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.")
                assigns.Add(sv.Variable.Name)
                items.Add(x.S) : cols.Add(Named(x.T, ""))
            Else
                Dim ss = CType(el, SelectScalarExpression), x = Expr(ss.Expression, sc)
                Dim name = If(ss.ColumnName IsNot Nothing, ss.ColumnName.Value,
                    If(TypeOf ss.Expression Is ColumnReferenceExpression, CType(ss.Expression, ColumnReferenceExpression).MultiPartIdentifier?.Identifiers.Last().Value, ""))
                items.Add(x.S & If(name <> "", " AS " & Q(name), "")) : cols.Add(Named(x.T, name))
            End If
        Next
        If items.Count = 0 Then Throw New SqlServerError(263, "Must specify table to select from.")
        Dim sql = "SELECT " & If(qs.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "") & String.Join(", ", items) & from
        If qs.WhereClause IsNot Nothing Then sql &= " WHERE " & Cond(qs.WhereClause.SearchCondition, sc)
        If qs.GroupByClause IsNot Nothing Then
            sql &= " GROUP BY " & String.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(Function(g) Expr(CType(g, ExpressionGroupingSpecification).Expression, sc).S))
        End If
        If qs.HavingClause IsNot Nothing Then sql &= " HAVING " & Cond(qs.HavingClause.SearchCondition, sc)
        sc.Aliases = cols
        Return sql & OrderAndLimit(qs, sc, qs.TopRowFilter)
    End Function

    Function OrderAndLimit(q As QueryExpression, sc As Scope, top As TopRowFilter) As String
        Dim sql = ""
        If q.OrderByClause IsNot Nothing Then
            sql = " ORDER BY " & String.Join(", ", q.OrderByClause.OrderByElements.Select(
                Function(o)
                    Dim x = Expr(o.Expression, sc)
                    Return x.S & If(IsStr(x.T), " COLLATE NOCASE", "") & If(o.SortOrder = SortOrder.Descending, " DESC", "")
                End Function))
        End If
        ' TOP ... PERCENT adds no LIMIT here, so every row comes back. SQL Server returns only
        ' that percentage of the rows.
        If top IsNot Nothing AndAlso Not top.Percent Then sql &= " LIMIT " & Expr(top.Expression, sc).S
        If q.OffsetClause IsNot Nothing Then
            sql &= " LIMIT " & If(q.OffsetClause.FetchExpression Is Nothing, "-1", Expr(q.OffsetClause.FetchExpression, sc).S) & " OFFSET " & Expr(q.OffsetClause.OffsetExpression, sc).S
        End If
        Return sql
    End Function

    Function TableRef(t As TableReference, sc As Scope) As String
        Select Case True
            Case TypeOf t Is NamedTableReference
                Dim n = CType(t, NamedTableReference), ti = E.Find(n.SchemaObject)
                Dim s As New Src With {.Name = If(n.Alias?.Value, ti.Name), .Cols = ti.Columns.Cast(Of TdsColumn).ToList()}
                sc.Srcs.Add(s)
                Return Q(ti.Name) & If(n.Alias IsNot Nothing, " AS " & Q(s.Name), "")
            Case TypeOf t Is QueryDerivedTable
                Dim d = CType(t, QueryDerivedTable), cols As List(Of TdsColumn) = Nothing
                Dim sql = Query(d.QueryExpression, sc.Parent, cols)
                For i = 0 To Math.Min(d.Columns.Count, cols.Count) - 1
                    cols(i) = Named(cols(i), d.Columns(i).Value)
                Next
                If d.Columns.Count > 0 Then sql = "WITH d(" & String.Join(", ", cols.Select(Function(c) Q(c.Name))) & ") AS (" & sql & ") SELECT * FROM d"
                sc.Srcs.Add(New Src With {.Name = d.Alias.Value, .Cols = cols})
                Return "(" & sql & ") AS " & Q(d.Alias.Value)
            Case TypeOf t Is QualifiedJoin
                Dim j = CType(t, QualifiedJoin)
                Dim a = TableRef(j.FirstTableReference, sc), b = TableRef(j.SecondTableReference, sc)
                Dim kind = Split("JOIN,LEFT JOIN,RIGHT JOIN,FULL JOIN", ",")(Array.IndexOf({QualifiedJoinType.Inner, QualifiedJoinType.LeftOuter, QualifiedJoinType.RightOuter, QualifiedJoinType.FullOuter}, j.QualifiedJoinType))
                Return a & " " & kind & " " & b & " ON " & Cond(j.SearchCondition, sc)
            Case TypeOf t Is UnqualifiedJoin AndAlso CType(t, UnqualifiedJoin).UnqualifiedJoinType = UnqualifiedJoinType.CrossJoin
                Dim j = CType(t, UnqualifiedJoin)
                Return TableRef(j.FirstTableReference, sc) & " CROSS JOIN " & TableRef(j.SecondTableReference, sc)
            Case TypeOf t Is JoinParenthesisTableReference
                Return "(" & TableRef(CType(t, JoinParenthesisTableReference).Join, sc) & ")"
        End Select
        Throw NotSupported(t)
    End Function

    Shared Function NotSupported(f As TSqlFragment) As SqlServerError
        Return New SqlServerError(40000, $"The stand-in SQL Server does not support {f.GetType().Name} (line {f.StartLine}).")
    End Function

    Shared Function Eq(a As String, b As String) As Boolean
        Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
    End Function
#End Region

#Region "Expressions"
    Function Column(c As ColumnReferenceExpression, sc As Scope) As X
        Dim ids = c.MultiPartIdentifier.Identifiers
        Dim name = ids.Last().Value, qual = If(ids.Count > 1, ids(ids.Count - 2).Value, Nothing)
        Dim s = sc
        While s IsNot Nothing
            If qual Is Nothing AndAlso s.Aliases IsNot Nothing Then
                Dim a = s.Aliases.FindIndex(Function(x) Eq(x.Name, name))
                If a >= 0 Then Return New X(If(s.AliasSql?(a), Q(name)), s.Aliases(a))
            End If
            Dim found = (From src In s.Srcs Where qual Is Nothing OrElse Eq(src.Name, qual)
                         From col In src.Cols Where Eq(col.Name, name) Select col).ToList()
            If found.Count > 1 AndAlso qual Is Nothing Then Throw New SqlServerError(209, $"Ambiguous column name '{name}'.")
            If found.Count > 0 Then Return New X(If(qual Is Nothing, "", Q(qual) & ".") & Q(name), found(0))
            s = s.Parent
        End While
        If qual IsNot Nothing AndAlso Not AnySrc(sc, qual) Then Throw New SqlServerError(4104, $"The multi-part identifier ""{String.Join(".", ids.Select(Function(i) i.Value))}"" could not be bound.")
        Throw New SqlServerError(207, $"Invalid column name '{name}'.")
    End Function

    Shared Function AnySrc(sc As Scope, name As String) As Boolean
        Return sc IsNot Nothing AndAlso (sc.Srcs.Any(Function(s) Eq(s.Name, name)) OrElse AnySrc(sc.Parent, name))
    End Function

    Function Expr(e As ScalarExpression, sc As Scope) As X
        Select Case True
            Case TypeOf e Is ColumnReferenceExpression : Return Column(CType(e, ColumnReferenceExpression), sc)
            Case TypeOf e Is IntegerLiteral
                Dim v = CType(e, Literal).Value
                ' An integer literal beyond the int range is typed bigint here. SQL Server types
                ' such a constant as numeric.
                Return New X(v, Ty(If(Long.Parse(v) > Integer.MaxValue, "bigint", "int")))
            Case TypeOf e Is NumericLiteral
                Dim v = CType(e, Literal).Value, dot = v.IndexOf("."c)
                Dim scale = If(dot < 0, 0, v.Length - dot - 1)
                Return New X(v, Ty("decimal", 17, Math.Max(v.Replace(".", "").TrimStart("0"c).Length, scale + 1), scale))
            Case TypeOf e Is RealLiteral : Return New X(CType(e, Literal).Value, Ty("float"))
            Case TypeOf e Is MoneyLiteral : Return New X(CType(e, Literal).Value.TrimStart("$"c), Ty("money", 8, 19, 4))
            Case TypeOf e Is StringLiteral
                Dim l = CType(e, StringLiteral)
                Return New X(Lit(l.Value), Ty(If(l.IsNational, "nvarchar", "varchar"), Math.Max(1, l.Value.Length)))
            Case TypeOf e Is NullLiteral : Return New X("NULL", Ty("null"))
            Case TypeOf e Is BinaryLiteral
                Dim v = CType(e, Literal).Value.Substring(2)
                Return New X("X'" & If(v.Length Mod 2 = 1, "0", "") & v & "'", Ty("varbinary", Math.Max(1, (v.Length + 1) \ 2)))
            Case TypeOf e Is VariableReference : Return Variable(CType(e, VariableReference).Name)
            Case TypeOf e Is GlobalVariableExpression : Return GlobalVar(CType(e, GlobalVariableExpression).Name)
            Case TypeOf e Is ParameterlessCall
                If CType(e, ParameterlessCall).ParameterlessCallType = ParameterlessCallType.CurrentTimestamp Then Return New X("getdate()", Ty("datetime"))
                ' CURRENT_USER, SESSION_USER, SYSTEM_USER and USER all give the fixed text 'dbo'
                ' here. SQL Server returns the current user or login name.
                Return New X("'dbo'", Ty("nvarchar", 128))
            Case TypeOf e Is ParenthesisExpression
                Dim x = Expr(CType(e, ParenthesisExpression).Expression, sc)
                Return New X("(" & x.S & ")", x.T)
            Case TypeOf e Is UnaryExpression
                Dim u = CType(e, UnaryExpression), x = Expr(u.Expression, sc)
                Return New X(If(u.UnaryExpressionType = UnaryExpressionType.Negative, "-", If(u.UnaryExpressionType = UnaryExpressionType.BitwiseNot, "~", "+")) & x.S, x.T)
            Case TypeOf e Is BinaryExpression : Return Arith(CType(e, BinaryExpression), sc)
            Case TypeOf e Is FunctionCall : Return Func(CType(e, FunctionCall), sc)
            Case TypeOf e Is LeftFunctionCall
                Dim p = CType(e, LeftFunctionCall).Parameters, a = Expr(p(0), sc)
                Return New X("substr(" & a.S & ", 1, " & Expr(p(1), sc).S & ")", StrType(a.T))
            Case TypeOf e Is RightFunctionCall
                Dim p = CType(e, RightFunctionCall).Parameters, a = Expr(p(0), sc)
                Return New X($"substr({a.S}, max(length({a.S}) - ({Expr(p(1), sc).S}) + 1, 1))", StrType(a.T))
            Case TypeOf e Is CastCall
                Dim c = CType(e, CastCall)
                Return Cast(Expr(c.Parameter, sc), TypeFrom(c.DataType, 30), Nothing)
            Case TypeOf e Is ConvertCall
                Dim c = CType(e, ConvertCall)
                Return Cast(Expr(c.Parameter, sc), TypeFrom(c.DataType, 30), If(c.Style Is Nothing, Nothing, Expr(c.Style, sc).S))
            Case TypeOf e Is CoalesceExpression
                Dim xs = CType(e, CoalesceExpression).Expressions.Select(Function(a) Expr(a, sc)).ToList()
                Return New X("coalesce(" & String.Join(", ", xs.Select(Function(a) a.S)) & ")", xs.Select(Function(a) a.T).Aggregate(AddressOf Merge))
            Case TypeOf e Is NullIfExpression
                Dim n = CType(e, NullIfExpression), a = Expr(n.FirstExpression, sc)
                Return New X("nullif(" & a.S & ", " & Expr(n.SecondExpression, sc).S & ")", a.T)
            Case TypeOf e Is IIfCall
                Dim i = CType(e, IIfCall), a = Expr(i.ThenExpression, sc), b = Expr(i.ElseExpression, sc)
                Return New X($"(CASE WHEN {Cond(i.Predicate, sc)} THEN {a.S} ELSE {b.S} END)", Merge(a.T, b.T))
            Case TypeOf e Is SearchedCaseExpression
                Dim c = CType(e, SearchedCaseExpression)
                Return CaseOf(c.WhenClauses.Select(Function(w) Tuple.Create(Cond(w.WhenExpression, sc), Expr(w.ThenExpression, sc))), c.ElseExpression, sc)
            Case TypeOf e Is SimpleCaseExpression
                Dim c = CType(e, SimpleCaseExpression), inp = Expr(c.InputExpression, sc)
                Return CaseOf(c.WhenClauses.Select(Function(w) Tuple.Create(Compare(inp, Expr(w.WhenExpression, sc), "="), Expr(w.ThenExpression, sc))), c.ElseExpression, sc)
            Case TypeOf e Is ScalarSubquery
                Dim cols As List(Of TdsColumn) = Nothing
                Dim sql = Query(CType(e, ScalarSubquery).QueryExpression, sc, cols)
                Return New X("(" & sql & ")", cols(0))
        End Select
        Throw NotSupported(e)
    End Function

    Function CaseOf(whens As IEnumerable(Of Tuple(Of String, X)), els As ScalarExpression, sc As Scope) As X
        Dim w = whens.ToList(), t = w.Select(Function(p) p.Item2.T).Aggregate(AddressOf Merge)
        Dim sql = "(CASE" & String.Concat(w.Select(Function(p) " WHEN " & p.Item1 & " THEN " & p.Item2.S))
        If els IsNot Nothing Then
            Dim x = Expr(els, sc)
            sql &= " ELSE " & x.S : t = Merge(t, x.T)
        End If
        Return New X(sql & " END)", t)
    End Function

    Function Variable(name As String) As X
        Dim v As Var = Nothing
        If Not Vars.TryGetValue(name, v) Then Throw New SqlServerError(137, $"Must declare the scalar variable ""{name}"".")
        Return New X(v.Id, v.T)
    End Function

    Function GlobalVar(name As String) As X
        Select Case name.ToUpperInvariant()
            Case "@@IDENTITY" : Return New X("@__ident", Ty("decimal", 17, 38, 0))
            Case "@@ROWCOUNT" : Return New X(CStr(RowCount), Ty("int"))
            Case "@@TRANCOUNT" : Return New X(CStr(TranCount), Ty("int"))
            ' @@ERROR is always 0 here. SQL Server gives the error number of the last statement,
            ' and 0 only after it succeeded.
            Case "@@ERROR" : Return New X("0", Ty("int"))
            Case "@@VERSION" : Return New X("'Microsoft SQL Server (stand-in on SQLite)'", Ty("nvarchar", 300))
        End Select
        Throw New SqlServerError(137, $"Must declare the scalar variable ""{name}"".")
    End Function

    ''' <summary>The wider of two types, as CASE, COALESCE and UNION type their results.</summary>
    Shared Function Merge(a As TdsColumn, b As TdsColumn) As TdsColumn
        If IsStr(a) AndAlso IsStr(b) Then
            Dim n = a.TypeName.StartsWith("n") OrElse b.TypeName.StartsWith("n")
            Return Ty(If(n, "nvarchar", "varchar"), If(a.MaxLength < 0 OrElse b.MaxLength < 0, -1, Math.Max(a.MaxLength, b.MaxLength)))
        End If
        If a.TypeName = "decimal" AndAlso b.TypeName = "decimal" Then
            Dim s = Math.Max(a.Scale, b.Scale)
            Return Ty("decimal", 17, Math.Min(38, Math.Max(a.Precision - a.Scale, b.Precision - b.Scale) + s), s)
        End If
        Return If(Rank(b) > Rank(a), b, a)
    End Function

    Shared Function StrType(t As TdsColumn) As TdsColumn
        Return If(IsStr(t), Ty(If(t.TypeName.StartsWith("n"), "nvarchar", "varchar"), t.MaxLength), Ty("varchar", 8000))
    End Function

    Function Arith(b As BinaryExpression, sc As Scope) As X
        Dim x = Expr(b.FirstExpression, sc), y = Expr(b.SecondExpression, sc)
        Dim op = b.BinaryExpressionType
        If op = BinaryExpressionType.Add AndAlso (IsStr(x.T) OrElse x.T.TypeName = "null") AndAlso (IsStr(y.T) OrElse y.T.TypeName = "null") Then
            Dim t = Merge(StrType(x.T), StrType(y.T))
            t.MaxLength = If(x.T.MaxLength < 0 OrElse y.T.MaxLength < 0, -1, Math.Min(If(t.TypeName = "nvarchar", 4000, 8000), x.T.MaxLength + y.T.MaxLength))
            Return New X("(" & x.S & " || " & y.S & ")", t)
        End If
        If IsDate(x.T) AndAlso (op = BinaryExpressionType.Add OrElse op = BinaryExpressionType.Subtract) AndAlso IsNum(y.T) Then
            ' Every date type takes + or - a number as days here. SQL Server allows this only for
            ' datetime and smalldatetime, and raises an operand type clash for date, time,
            ' datetime2 and datetimeoffset.
            Return New X($"ms_dateadd('day', {If(op = BinaryExpressionType.Subtract, "-", "")}({y.S}), {x.S}, '{x.T.TypeName}')", x.T)
        End If
        If IsStr(x.T) Then x = Cast(x, If(IsNum(y.T), y.T, Ty("int")), Nothing)
        If IsStr(y.T) Then y = Cast(y, If(IsNum(x.T), x.T, Ty("int")), Nothing)
        Dim rt = If(Rank(y.T) > Rank(x.T), y.T, x.T)
        If rt.TypeName = "bit" Then rt = Ty("int")
        If x.T.TypeName = "decimal" OrElse y.T.TypeName = "decimal" Then
            Dim p1 = If(x.T.TypeName = "decimal", x.T.Precision, 10), s1 = If(x.T.TypeName = "decimal", x.T.Scale, 0)
            Dim p2 = If(y.T.TypeName = "decimal", y.T.Precision, 10), s2 = If(y.T.TypeName = "decimal", y.T.Scale, 0)
            If rt.TypeName = "decimal" OrElse rt.TypeName Like "*int" Then
                Dim s As Integer, p As Integer
                Select Case op
                    Case BinaryExpressionType.Multiply : s = s1 + s2 : p = p1 + p2 + 1
                    Case BinaryExpressionType.Divide : s = Math.Max(6, s1 + p2 + 1) : p = p1 - s1 + s2 + s
                    Case Else : s = Math.Max(s1, s2) : p = Math.Max(p1 - s1, p2 - s2) + s + 1
                End Select
                If p > 38 Then s = Math.Max(Math.Min(s, 6), s - (p - 38)) : p = 38
                rt = Ty("decimal", 17, p, s)
            End If
        End If
        Dim sym = Split("+,-,*,/,%,&,|", ",")(Array.IndexOf({BinaryExpressionType.Add, BinaryExpressionType.Subtract, BinaryExpressionType.Multiply,
            BinaryExpressionType.Divide, BinaryExpressionType.Modulo, BinaryExpressionType.BitwiseAnd, BinaryExpressionType.BitwiseOr}, op))
        Return New X("(" & x.S & " " & sym & " " & y.S & ")", rt)
    End Function

    ''' <summary>CAST/CONVERT; style is SQL text or Nothing.</summary>
    Function Cast(x As X, t As TdsColumn, style As String) As X
        Dim st = If(style, "NULL")
        Select Case True
            Case t.TypeName = "bit" : Return New X("tobit(" & x.S & ")", t)
            ' SQLite's CAST to INTEGER turns text that is not a number into a number: 'abc'
            ' becomes 0 and '12abc' becomes 12. SQL Server raises a conversion error instead.
            Case IsInt(t) : Return New X("CAST(" & x.S & " AS INTEGER)", t)
            ' decimal and money values become rounded doubles here, so digits beyond double
            ' precision are lost, and nothing is checked against the precision. SQL Server keeps
            ' exact decimal digits and raises an arithmetic overflow error when a value does not
            ' fit.
            Case t.TypeName = "decimal" OrElse t.TypeName Like "*money" : Return New X($"round(CAST({x.S} AS REAL), {t.Scale})", t)
            Case IsNum(t) : Return New X("CAST(" & x.S & " AS REAL)", t)
            Case IsDate(t) : Return New X($"ms_dt({x.S}, '{t.TypeName}', {st})", t)
            Case IsStr(t) AndAlso IsStr(x.T)
                Return New X(If(t.MaxLength > 0, $"substr({x.S}, 1, {t.MaxLength})", x.S), t)
            Case IsStr(t) : Return New X($"ms_str({x.S}, '{x.T.TypeName}', {st}, {x.T.Scale}, {t.MaxLength})", t)
        End Select
        Return New X(x.S, t)
    End Function

    ''' <summary>The SQL Server type a DataTypeReference names; defLen for (n)(var)char without a length.</summary>
    Shared Function TypeFrom(dt As DataTypeReference, defLen As Integer) As TdsColumn
        Dim p = CType(dt, ParameterizedDataTypeReference).Parameters.Select(Function(l) l.Value).ToList()
        Dim name = If(TypeOf dt Is SqlDataTypeReference, CType(dt, SqlDataTypeReference).SqlDataTypeOption.ToString(), dt.Name.BaseIdentifier.Value)
        Dim t = ParseType(name & If(p.Count > 0, "(" & String.Join(",", p) & ")", ""))
        If p.Count = 0 AndAlso (IsStr(t) AndAlso t.MaxLength > 0 OrElse t.TypeName Like "*binary") Then t.MaxLength = defLen
        Return t
    End Function

    Function Func(f As FunctionCall, sc As Scope) As X
        Dim name = f.FunctionName.Value.ToUpperInvariant()
        Dim a = f.Parameters.Select(Function(p) If(TypeOf p Is ColumnReferenceExpression AndAlso CType(p, ColumnReferenceExpression).ColumnType = ColumnType.Wildcard, New X("*", Ty("int")), Nothing)).ToList()
        Dim arg = Function(i As Integer) If(a(i), Expr(f.Parameters(i), sc))
        Dim part = Function() "'" & If(TryCast(f.Parameters(0), ColumnReferenceExpression)?.MultiPartIdentifier.Identifiers.Last().Value, TryCast(f.Parameters(0), Literal)?.Value) & "'"
        Dim x As X
        Select Case name
            Case "COUNT", "COUNT_BIG"
                x = New X("count(" & If(f.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "") & arg(0).S & ")", Ty(If(name = "COUNT", "int", "bigint")))
            Case "SUM", "AVG", "MIN", "MAX"
                Dim v = arg(0), t = v.T
                If name <> "MIN" AndAlso name <> "MAX" Then
                    t = If(t.TypeName = "decimal", Ty("decimal", 17, 38, t.Scale), If(IsInt(t), Ty(If(t.TypeName = "bigint", "bigint", "int")), If(t.TypeName = "real", Ty("float"), t)))
                End If
                x = New X(name.ToLowerInvariant() & "(" & If(f.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "") & v.S & ")", t)
                If name = "AVG" AndAlso IsInt(t) Then x.S = "CAST(" & x.S & " AS INTEGER)"
            Case "ISNULL" : x = New X("ifnull(" & arg(0).S & ", " & arg(1).S & ")", If(arg(0).T.TypeName = "null", arg(1).T, arg(0).T))
            Case "LEN" : x = New X("length(rtrim(" & arg(0).S & ", ' '))", Ty("int"))
            ' DATALENGTH counts the bytes of SQLite's text form here, so in a UTF-8 database
            ' N'abc' gives 3 and the int 123 gives 3. SQL Server gives 6 and 4: two bytes per
            ' nvarchar character, and the fixed size of the type.
            Case "DATALENGTH" : x = New X("length(CAST(" & arg(0).S & " AS BLOB))", Ty("int"))
            Case "SUBSTRING" : x = New X($"substr({arg(0).S}, {arg(1).S}, {arg(2).S})", StrType(arg(0).T))
            Case "UPPER", "LOWER" : x = New X($"ms_{name.ToLowerInvariant()}({arg(0).S})", StrType(arg(0).T))
            Case "LTRIM", "RTRIM", "TRIM" : x = New X($"{name.ToLowerInvariant()}({arg(0).S}, ' ')", StrType(arg(0).T))
            Case "REPLACE"
                Dim t = Merge(Merge(StrType(arg(0).T), StrType(arg(1).T)), StrType(arg(2).T))
                x = New X($"ms_replace({arg(0).S}, {arg(1).S}, {arg(2).S})", Ty(t.TypeName, If(t.TypeName = "nvarchar", 4000, 8000)))
            Case "CHARINDEX" : x = New X($"ms_charindex({arg(0).S}, {arg(1).S}, {If(a.Count > 2, arg(2).S, "NULL")})", Ty("int"))
            Case "CONCAT"
                Dim xs = Enumerable.Range(0, a.Count).Select(Function(i) arg(i)).ToList()
                x = New X("(" & String.Join(" || ", xs.Select(Function(v) "coalesce(" & If(IsStr(v.T), v.S, Cast(v, Ty("nvarchar", 4000), Nothing).S) & ", '')")) & ")",
                          Ty(If(xs.Any(Function(v) v.T.TypeName.StartsWith("n")), "nvarchar", "varchar"), 4000))
            ' GETUTCDATE gives the same expression as GETDATE here. SQL Server returns the current
            ' time in UTC.
            Case "GETDATE", "SYSDATETIME", "GETUTCDATE" : x = New X("getdate()", Ty(If(name = "SYSDATETIME", "datetime2", "datetime")))
            Case "YEAR", "MONTH", "DAY" : x = New X($"ms_datepart('{name}', {arg(0).S})", Ty("int"))
            Case "DATEPART" : x = New X($"ms_datepart({part()}, {arg(1).S})", Ty("int"))
            Case "DATEDIFF" : x = New X($"ms_datediff({part()}, {arg(1).S}, {arg(2).S})", Ty("int"))
            Case "DATEADD"
                Dim d = arg(2), t = If(IsDate(d.T), d.T, Ty("datetime"))
                x = New X($"ms_dateadd({part()}, {arg(1).S}, {d.S}, '{t.TypeName}')", t)
            Case "ROUND", "ABS", "FLOOR", "CEILING"
                Dim v = arg(0)
                x = New X(If(name = "CEILING", "ceil", name.ToLowerInvariant()) & "(" & v.S & If(name = "ROUND", ", " & arg(1).S, "") & ")", v.T)
                ' ROUND of an integer returns the value unchanged here. SQL Server also rounds
                ' integers when the length is negative, so ROUND(125, -1) gives 130.
                If name <> "ABS" AndAlso IsInt(v.T) Then x.S = v.S
            ' POWER is always typed float here. SQL Server gives POWER the type of its first
            ' argument, so POWER(2, 3) is the int 8.
            Case "POWER", "SQRT" : x = New X(If(name = "POWER", "pow(", "sqrt(") & String.Join(", ", Enumerable.Range(0, a.Count).Select(Function(i) arg(i).S)) & ")", Ty("float"))
            Case "NEWID" : x = New X("ms_newid()", Ty("uniqueidentifier"))
            Case "ISNUMERIC" : x = New X("ms_isnumeric(" & arg(0).S & ")", Ty("int"))
            Case "FORMAT" : x = New X($"ms_format({arg(0).S}, {arg(1).S}, '{arg(0).T.TypeName}')", Ty("nvarchar", 4000))
            Case "SCOPE_IDENTITY" : x = New X("@__scope", Ty("decimal", 17, 38, 0))
            Case "OBJECT_ID"
                Dim n = TryCast(f.Parameters(0), StringLiteral)?.Value
                ' The id here comes from a hash of the lower-cased name text, and any second
                ' argument is ignored. Different spellings of one object's name therefore give
                ' different numbers. SQL Server returns the object's catalog id and filters by the
                ' object type given.
                x = New X(If(n IsNot Nothing AndAlso E.Exists(n), CStr(Math.Abs(n.ToLowerInvariant().GetHashCode() Mod 1000000000)), "NULL"), Ty("int"))
            ' DB_NAME ignores any argument and always names the current database. SQL Server's
            ' DB_NAME(id) names the database with that id.
            Case "DB_NAME" : x = New X(Lit(E.DbName), Ty("nvarchar", 128))
            Case "ROW_NUMBER", "RANK", "DENSE_RANK" : x = New X(name.ToLowerInvariant() & "()", Ty("bigint"))
            Case Else : Throw New SqlServerError(195, $"'{f.FunctionName.Value}' is not a recognized built-in function name.")
        End Select
        If f.OverClause IsNot Nothing Then
            Dim o = f.OverClause, parts As New List(Of String)
            If o.Partitions.Count > 0 Then parts.Add("PARTITION BY " & String.Join(", ", o.Partitions.Select(Function(p) Expr(p, sc).S)))
            If o.OrderByClause IsNot Nothing Then
                parts.Add("ORDER BY " & String.Join(", ", o.OrderByClause.OrderByElements.Select(Function(el) Expr(el.Expression, sc).S & If(el.SortOrder = SortOrder.Descending, " DESC", ""))))
            End If
            x.S &= " OVER (" & String.Join(" ", parts) & ")"
        End If
        Return x
    End Function
#End Region

#Region "Conditions"
    Function Cond(b As BooleanExpression, sc As Scope) As String
        Select Case True
            Case TypeOf b Is BooleanBinaryExpression
                Dim e = CType(b, BooleanBinaryExpression)
                Return "(" & Cond(e.FirstExpression, sc) & If(e.BinaryExpressionType = BooleanBinaryExpressionType.And, " AND ", " OR ") & Cond(e.SecondExpression, sc) & ")"
            Case TypeOf b Is BooleanNotExpression : Return "NOT (" & Cond(CType(b, BooleanNotExpression).Expression, sc) & ")"
            Case TypeOf b Is BooleanParenthesisExpression : Return "(" & Cond(CType(b, BooleanParenthesisExpression).Expression, sc) & ")"
            Case TypeOf b Is BooleanComparisonExpression
                Dim e = CType(b, BooleanComparisonExpression)
                Dim op = Split("=,>,<,>=,<=,<>,<>,<=,>=", ",")(Array.IndexOf({BooleanComparisonType.Equals, BooleanComparisonType.GreaterThan, BooleanComparisonType.LessThan,
                    BooleanComparisonType.GreaterThanOrEqualTo, BooleanComparisonType.LessThanOrEqualTo, BooleanComparisonType.NotEqualToBrackets,
                    BooleanComparisonType.NotEqualToExclamation, BooleanComparisonType.NotGreaterThan, BooleanComparisonType.NotLessThan}, e.ComparisonType))
                Return Compare(Expr(e.FirstExpression, sc), Expr(e.SecondExpression, sc), op)
            Case TypeOf b Is BooleanIsNullExpression
                Dim e = CType(b, BooleanIsNullExpression)
                Return Expr(e.Expression, sc).S & If(e.IsNot, " IS NOT NULL", " IS NULL")
            Case TypeOf b Is LikePredicate
                Dim e = CType(b, LikePredicate)
                ' The pattern goes to SQLite's LIKE unchanged, where [a-c] and [^a-c] are literal
                ' characters. SQL Server reads them as character sets to match.
                Return Expr(e.FirstExpression, sc).S & If(e.NotDefined, " NOT LIKE ", " LIKE ") & Expr(e.SecondExpression, sc).S &
                    If(e.EscapeExpression Is Nothing, "", " ESCAPE " & Expr(e.EscapeExpression, sc).S)
            Case TypeOf b Is InPredicate
                Dim e = CType(b, InPredicate), x = Expr(e.Expression, sc), list As String
                If e.Subquery IsNot Nothing Then
                    Dim cols As List(Of TdsColumn) = Nothing
                    list = Query(e.Subquery.QueryExpression, sc, cols)
                Else
                    list = String.Join(", ", e.Values.Select(Function(v) Operand(Expr(v, sc), x.T)))
                End If
                Return x.S & If(IsStr(x.T), " COLLATE NOCASE", "") & If(e.NotDefined, " NOT IN (", " IN (") & list & ")"
            Case TypeOf b Is ExistsPredicate
                Dim cols As List(Of TdsColumn) = Nothing
                Return "EXISTS (" & Query(CType(b, ExistsPredicate).Subquery.QueryExpression, sc, cols) & ")"
            Case TypeOf b Is BooleanTernaryExpression
                Dim e = CType(b, BooleanTernaryExpression)
                Dim x = Expr(e.FirstExpression, sc), lo = Expr(e.SecondExpression, sc), hi = Expr(e.ThirdExpression, sc)
                Dim r = "(" & Compare(x, lo, ">=") & " AND " & Compare(x, hi, "<=") & ")"
                Return If(e.TernaryExpressionType = BooleanTernaryExpressionType.NotBetween, "NOT " & r, r)
        End Select
        Throw NotSupported(b)
    End Function

    ''' <summary>A comparison with SQL Server's conversions: 'True' to bit, text to dates and numbers, case-insensitive text.</summary>
    Function Compare(a As X, b As X, op As String) As String
        If IsDate(a.T) OrElse IsDate(b.T) Then
            If a.T.TypeName <> b.T.TypeName Then
                Dim k = If(IsDate(a.T), a.T, b.T).TypeName
                If k <> "time" Then k = "datetime2"
                Return $"ms_dt({a.S}, '{k}', NULL) {op} ms_dt({b.S}, '{k}', NULL)"
            End If
            Return a.S & " " & op & " " & b.S
        End If
        Dim collate = If(IsStr(a.T) AndAlso IsStr(b.T), " COLLATE NOCASE", "")
        Return Operand(a, b.T) & " " & op & " " & Operand(b, a.T) & collate
    End Function

    ''' <summary>x converted the way SQL Server converts it to compare with a value of type other.</summary>
    Function Operand(x As X, other As TdsColumn) As String
        If IsStr(x.T) AndAlso other.TypeName = "bit" Then Return "tobit(" & x.S & ")"
        ' Text compared with a number is cast to NUMERIC, which SQLite turns into 0 for text such
        ' as 'abc'. SQL Server raises a conversion error instead.
        If IsStr(x.T) AndAlso IsNum(other) Then Return "CAST(" & x.S & " AS NUMERIC)"
        Return x.S
    End Function
#End Region
End Class
