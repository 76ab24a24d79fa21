' Stand-in SQL Server engine: SQL Server types and values, and the T-SQL functions SQLite lacks.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

''' <summary>
''' Maps SQL Server type names to column descriptions and SQLite storage types, converts values both
''' ways between .NET and SQLite, and reimplements T-SQL conversions, LIKE, date arithmetic and
''' string functions. Register installs a NOCASE collation and these functions on a SQLite
''' connection, so translated SQL can call them. Functions wrapped through g pass a SqlServerError
''' to onError before rethrowing it. Dates travel as invariant text written by DtText and read back
''' by ParseDate.
''' </summary>
Friend Module EngineValues
    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Const DtFormat = "yyyy-MM-dd HH:mm:ss.fff"
    ' Data type precedence, lowest first ("null" is an untyped NULL).
    ReadOnly Precedence As String() = {"null", "binary", "varbinary", "char", "varchar", "nchar", "nvarchar", "uniqueidentifier",
        "timestamp", "image", "text", "ntext", "bit", "tinyint", "smallint", "int", "bigint", "smallmoney", "money", "decimal",
        "numeric", "real", "float", "time", "date", "smalldatetime", "datetime", "datetime2"}

    Function Ty(name As String, Optional len As Integer = 0, Optional prec As Integer = 0, Optional scale As Integer = 0, Optional colName As String = "") As TdsColumn
        Return New TdsColumn With {.Name = colName, .TypeName = name, .MaxLength = len, .Precision = CByte(prec), .Scale = CByte(scale)}
    End Function

    Function Named(t As TdsColumn, name As String) As TdsColumn
        Return New TdsColumn With {.Name = name, .TypeName = t.TypeName, .MaxLength = t.MaxLength,
            .Precision = t.Precision, .Scale = t.Scale, .Nullable = t.Nullable}
    End Function

    ''' <summary>Result columns: an untyped NULL is an int, as SQL Server sends it.</summary>
    Function Typed(cols As List(Of TdsColumn)) As List(Of TdsColumn)
        cols.ForEach(Sub(c) If c.TypeName = "null" Then c.TypeName = "int")
        Return cols
    End Function

    ''' <summary>"nvarchar", "decimal(18,3)", "varchar(max)", "rowversion", "sysname"... as a SQL Server type.</summary>
    Function ParseType(text As String) As TdsColumn
        Dim m = Regex.Match(If(text, "nvarchar").Trim().ToLowerInvariant(), "^(\w+)\s*(?:\(\s*(\w+)\s*(?:,\s*(\d+)\s*)?\))?")
        Dim name = m.Groups(1).Value, a = m.Groups(2).Value, b = m.Groups(3).Value
        Select Case name
            Case "rowversion" : name = "timestamp"
            Case "sysname" : Return Ty("nvarchar", 128)
            Case "numeric" : name = "decimal"
        End Select
        Dim n = If(a = "max", -1, If(a = "", 0, CInt(a)))
        Select Case name
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                ' An omitted length gives 8000, or 4000 for n types, whereas SQL Server gives 1 in
                ' a declaration and 30 in CAST or CONVERT.
                Return Ty(name, If(a = "", If(name.StartsWith("n"), 4000, 8000), n))
            Case "decimal" : Return Ty(name, 17, If(a = "", 18, n), If(b = "", 0, CInt(b)))
            Case "money" : Return Ty(name, 8, 19, 4)
            Case "smallmoney" : Return Ty(name, 4, 10, 4)
            Case "text", "ntext", "image" : Return Ty(name, -1)
            Case "timestamp" : Return Ty(name, 8)
        End Select
        ' float(n) stays float for every n, while SQL Server makes float(1) to float(24) a real;
        ' datetime2 and time lose their precision argument.
        Return Ty(name)
    End Function

    ''' <summary>
    ''' A name missing from Precedence, such as datetimeoffset, ranks -1 here, below an untyped
    ''' NULL, while SQL Server ranks datetimeoffset above datetime2.
    ''' </summary>
    Function Rank(t As TdsColumn) As Integer
        Return Array.IndexOf(Precedence, t.TypeName)
    End Function

    Function IsStr(t As TdsColumn) As Boolean
        Return t.TypeName Like "*char" OrElse t.TypeName Like "*text"
    End Function

    Function IsDate(t As TdsColumn) As Boolean
        Return t.TypeName Like "*date*" OrElse t.TypeName = "time"
    End Function

    Function IsNum(t As TdsColumn) As Boolean
        Dim r = Rank(t)
        Return r >= Rank(Ty("bit")) AndAlso r <= Rank(Ty("float"))
    End Function

    Function IsInt(t As TdsColumn) As Boolean
        Return t.TypeName Like "*int" OrElse t.TypeName = "bit"
    End Function

    ''' <summary>The column type SQLite stores a SQL Server type in.</summary>
    Function Affinity(t As TdsColumn) As String
        If IsInt(t) Then Return "INTEGER"
        If IsNum(t) Then Return "REAL"
        If IsStr(t) OrElse t.TypeName = "uniqueidentifier" Then Return "TEXT COLLATE NOCASE"
        If IsDate(t) Then Return "TEXT"
        Return "BLOB"
    End Function

    Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    ''' <summary>A .NET value as SQLite stores it for the given type.</summary>
    Function ToDb(v As Object, t As TdsColumn) As Object
        If IsNull(v) Then Return DBNull.Value
        Select Case True
            Case TypeOf v Is Boolean : Return If(CBool(v), 1L, 0L)
            ' Decimals are stored as doubles, so only about 15 significant digits survive, where
            ' SQL Server keeps up to 38 exact digits.
            Case TypeOf v Is Decimal : Return CDbl(v)
            Case TypeOf v Is DateTime, TypeOf v Is TimeSpan, TypeOf v Is DateTimeOffset
                Return DtText(ParseDate(v, Nothing), If(t IsNot Nothing AndAlso IsDate(t), t.TypeName, If(TypeOf v Is TimeSpan, "time", "datetime")))
            Case TypeOf v Is Guid, TypeOf v Is Char : Return v.ToString()
        End Select
        Return v
    End Function

    ''' <summary>A SQLite value as the .NET value of the given SQL Server type.</summary>
    Function FromDb(v As Object, t As TdsColumn) As Object
        If IsNull(v) Then Return DBNull.Value
        Try
            Select Case t.TypeName
                Case "bit" : Return CLng(ToBit(v)) <> 0
                Case "int" : Return CInt(ToNum(v, True))
                Case "bigint" : Return CLng(ToNum(v, True))
                Case "smallint" : Return CShort(ToNum(v, True))
                Case "tinyint" : Return CByte(ToNum(v, True))
                Case "decimal", "numeric", "money", "smallmoney" : Return Math.Round(CDec(ToNum(v, False)), Math.Min(CInt(t.Scale), 28), MidpointRounding.AwayFromZero)
                Case "float" : Return CDbl(ToNum(v, False))
                Case "real" : Return CSng(ToNum(v, False))
                Case "datetime", "smalldatetime", "datetime2" : Return ParseDate(v, Nothing)
                Case "date" : Return ParseDate(v, Nothing).Date
                Case "time" : Return ParseDate(v, Nothing).TimeOfDay
                Case "uniqueidentifier" : Return Guid.Parse(CStr(v))
                Case "varbinary", "binary", "image", "timestamp"
                    Return If(TypeOf v Is Byte(), v, Encoding.UTF8.GetBytes(Text(v)))
            End Select
            Return Text(v)
        Catch ex As Exception When Not TypeOf ex Is SqlServerError
            ' An out-of-range value, such as 3000000000 read as int, becomes error 245 here, where
            ' SQL Server reports arithmetic overflow, error 8115.
            Throw New SqlServerError(245, $"Conversion failed when converting the value '{Text(v)}' to data type {t.TypeName}.")
        End Try
    End Function

    Function Text(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function

    Function ToNum(v As Object, whole As Boolean) As Object
        Dim d As Double
        If TypeOf v Is Long Then Return v
        If TypeOf v Is String Then
            d = Double.Parse(CStr(v).Trim(), NumberStyles.Float, Inv)
        Else
            d = Convert.ToDouble(v, Inv)
        End If
        Return If(whole, CObj(Math.Truncate(d)), d)
    End Function

    Function ToBit(v As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim()
            If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1L
            If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0L
            Dim d As Double
            If Not Double.TryParse(s, NumberStyles.Float, Inv, d) Then Throw New SqlServerError(245, $"Conversion failed when converting the varchar value '{s}' to data type bit.")
            Return If(d <> 0, 1L, 0L)
        End If
        Return If(Convert.ToDouble(v, Inv) <> 0, 1L, 0L)
    End Function

    ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm", "yyyy-MM-dd",
        "yyyyMMdd", "yyyyMMdd HH:mm:ss.FFFFFFF", "HH:mm:ss.FFFFFFF", "HH:mm"}

    Function ParseDate(v As Object, style As Object) As DateTime
        Select Case True
            Case TypeOf v Is DateTime : Return CDate(v)
            Case TypeOf v Is DateTimeOffset : Return CType(v, DateTimeOffset).DateTime
            Case TypeOf v Is TimeSpan : Return New DateTime(1900, 1, 1).Add(CType(v, TimeSpan))
            Case TypeOf v Is Long, TypeOf v Is Double : Return New DateTime(1900, 1, 1).AddDays(CDbl(v))
        End Select
        Dim s = Text(v).Trim(), d As DateTime
        If s = "" Then Return New DateTime(1900, 1, 1) ' as SQL Server converts an empty string
        Dim st = If(IsNull(style), 0, CInt(style))
        Dim formats = If(st = 103, {"dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss.FFFFFFF", "d/M/yyyy"}, DateFormats)
        If DateTime.TryParseExact(s, formats, Inv, DateTimeStyles.NoCurrentDateDefault, d) Then
            Return If(d.Year = 1, New DateTime(1900, 1, 1).Add(d.TimeOfDay), d)
        End If
        If st <> 103 AndAlso DateTime.TryParse(s, Inv, DateTimeStyles.None, d) Then Return d
        Throw New SqlServerError(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    Function DtText(d As DateTime, kind As String) As String
        Select Case kind
            Case "date" : Return d.ToString("yyyy-MM-dd", Inv)
            Case "time" : Return d.ToString("HH:mm:ss.fffffff", Inv)
            Case "smalldatetime" : Return New DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0).AddMinutes(If(d.Second >= 30, 1, 0)).ToString(DtFormat, Inv)
            Case "datetime2" : Return d.ToString("yyyy-MM-dd HH:mm:ss.fffffff", Inv)
        End Select
        ' datetime keeps exact milliseconds, while SQL Server rounds them to steps of .000, .003
        ' or .007.
        Return d.ToString(DtFormat, Inv)
    End Function

    ''' <summary>CAST/CONVERT to a date or time type (style 103 = dd/mm/yyyy).</summary>
    Function ToDate(v As Object, kind As String, style As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        Return DtText(ParseDate(v, style), kind)
    End Function

    ''' <summary>CAST/CONVERT to a character type, formatted as SQL Server does for the source type.</summary>
    Function ToText(v As Object, src As String, style As Object, scale As Object, len As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        Dim s As String, st = If(IsNull(style), 0, CInt(style))
        Select Case src
            Case "datetime", "smalldatetime", "datetime2", "date", "time"
                Dim d = ParseDate(v, Nothing)
                Select Case st
                    Case 103 : s = d.ToString("dd/MM/yyyy", Inv)
                    Case 120, 20 : s = d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
                    Case 121, 21 : s = d.ToString(DtFormat, Inv)
                    Case 126 : s = d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv)
                    Case 108, 8 : s = d.ToString("HH:mm:ss", Inv)
                    Case 112 : s = d.ToString("yyyyMMdd", Inv)
                    Case Else
                        If src = "date" OrElse src = "time" Then
                            s = DtText(d, src)
                        Else
                            s = d.ToString("MMM ", Inv) & d.Day.ToString().PadLeft(2) & d.ToString(" yyyy ", Inv) &
                                d.ToString("h:mm", Inv).PadLeft(5) & d.ToString("tt", Inv)
                        End If
                End Select
            Case "decimal", "numeric", "money", "smallmoney"
                s = CDec(ToNum(v, False)).ToString("F" & If(IsNull(scale), 0, CInt(scale)), Inv)
            Case "float", "real"
                s = CDbl(ToNum(v, False)).ToString("G6", Inv).Replace("E+0", "e+00").Replace("E-0", "e-00")
            Case "bit" : s = CStr(ToBit(v))
            Case Else : s = Text(v)
        End Select
        Dim n = If(IsNull(len), 0, CInt(len))
        Return If(n > 0 AndAlso s.Length > n, s.Substring(0, n), s)
    End Function

    ' SQL Server LIKE: % _ [abc] [^abc], case-insensitive.
    ReadOnly LikeCache As New Concurrent.ConcurrentDictionary(Of String, Regex)

    Function SqlLike(pattern As Object, value As Object, escape As Object) As Object
        If IsNull(pattern) OrElse IsNull(value) Then Return DBNull.Value
        Dim p = Text(pattern), esc = If(IsNull(escape), "", Text(escape))
        Dim rx = LikeCache.GetOrAdd(esc & ChrW(0) & p,
            Function(k)
                Dim sb As New StringBuilder("^")
                Dim i = 0
                While i < p.Length
                    Dim c = p(i)
                    If esc <> "" AndAlso c = esc(0) AndAlso i + 1 < p.Length Then
                        i += 1 : sb.Append(Regex.Escape(p(i)))
                    ElseIf c = "%"c Then
                        sb.Append(".*")
                    ElseIf c = "_"c Then
                        sb.Append(".")
                    ElseIf c = "["c AndAlso p.IndexOf("]"c, i + 1) > i Then
                        Dim j = p.IndexOf("]"c, i + 1), body = p.Substring(i + 1, j - i - 1)
                        sb.Append("[" & If(body.StartsWith("^"), "^" & body.Substring(1).Replace("\", "\\"), body.Replace("\", "\\")) & "]")
                        i = j
                    Else
                        sb.Append(Regex.Escape(c))
                    End If
                    i += 1
                End While
                Return New Regex(sb.Append("$").ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
            End Function)
        ' Matching is always case-insensitive, whereas in SQL Server it follows the collation.
        Return If(rx.IsMatch(Text(value).TrimEnd(" "c)) OrElse rx.IsMatch(Text(value)), 1L, 0L)
    End Function

    Function DatePart(part As String, v As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        Dim d = ParseDate(v, Nothing)
        Select Case part.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return CLng(d.Year)
            Case "quarter", "qq", "q" : Return CLng((d.Month + 2) \ 3)
            Case "month", "mm", "m" : Return CLng(d.Month)
            Case "dayofyear", "dy", "y" : Return CLng(d.DayOfYear)
            Case "day", "dd", "d" : Return CLng(d.Day)
            ' Weeks and weekdays always take Sunday as the first day, which is SQL Server's
            ' default US setting, and ignore SET DATEFIRST.
            Case "week", "wk", "ww" : Return CLng((d.DayOfYear + CInt(New DateTime(d.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1)
            Case "weekday", "dw" : Return CLng(d.DayOfWeek) + 1
            Case "hour", "hh" : Return CLng(d.Hour)
            Case "minute", "mi", "n" : Return CLng(d.Minute)
            Case "second", "ss", "s" : Return CLng(d.Second)
            Case "millisecond", "ms" : Return CLng(d.Millisecond)
        End Select
        Throw New SqlServerError(155, $"'{part}' is not a recognized datepart option.")
    End Function

    Function DateAdd(part As String, n As Object, v As Object, kind As String) As Object
        If IsNull(v) OrElse IsNull(n) Then Return DBNull.Value
        Dim d = ParseDate(v, Nothing), k = CInt(ToNum(n, True))
        Select Case part.ToLowerInvariant()
            Case "year", "yy", "yyyy" : d = d.AddYears(k)
            Case "quarter", "qq", "q" : d = d.AddMonths(3 * k)
            Case "month", "mm", "m" : d = d.AddMonths(k)
            Case "week", "wk", "ww" : d = d.AddDays(7 * k)
            Case "hour", "hh" : d = d.AddHours(k)
            Case "minute", "mi", "n" : d = d.AddMinutes(k)
            Case "second", "ss", "s" : d = d.AddSeconds(k)
            Case "millisecond", "ms" : d = d.AddMilliseconds(k)
            ' An unknown datepart adds days here, while SQL Server rejects it with error 155.
            Case Else : d = d.AddDays(k)
        End Select
        Return DtText(d, kind)
    End Function

    Function DateDiff(part As String, a As Object, b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return DBNull.Value
        Dim x = ParseDate(a, Nothing), y = ParseDate(b, Nothing)
        Select Case part.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return CLng(y.Year - x.Year)
            Case "quarter", "qq", "q" : Return CLng((y.Year - x.Year) * 4 + (y.Month - 1) \ 3 - (x.Month - 1) \ 3)
            Case "month", "mm", "m" : Return CLng((y.Year - x.Year) * 12 + y.Month - x.Month)
            Case "week", "wk", "ww" : Return CLng((y.Date.AddDays(-CInt(y.DayOfWeek)) - x.Date.AddDays(-CInt(x.DayOfWeek))).Days \ 7)
            Case "hour", "hh" : Return CLng(Math.Floor((y - x.Date).TotalHours) - x.Hour)
            Case "minute", "mi", "n" : Return CLng(Math.Floor(y.Subtract(x.Date).TotalMinutes) - Math.Floor(x.TimeOfDay.TotalMinutes))
            Case "second", "ss", "s" : Return CLng(Math.Floor(y.Subtract(x.Date).TotalSeconds) - Math.Floor(x.TimeOfDay.TotalSeconds))
            Case "millisecond", "ms" : Return CLng((y - x).TotalMilliseconds)
        End Select
        ' An unknown datepart counts days here, while SQL Server rejects it.
        Return CLng((y.Date - x.Date).Days)
    End Function

    ''' <summary>Registers the collation and functions the translated SQL calls; errors go to onError first.</summary>
    Sub Register(c As SqliteConnection, nextStamp As Func(Of Byte()), onError As Action(Of SqlServerError))
        c.CreateCollation("NOCASE", Function(a As String, b As String) String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), Inv, CompareOptions.IgnoreCase))
        Dim g = Function(f As Func(Of Object)) As Object
                    Try
                        Return f()
                    Catch ex As SqlServerError
                        onError(ex) : Throw
                    End Try
                End Function
        c.CreateFunction("getdate", Function() DtText(DateTime.Now, "datetime"))
        c.CreateFunction("nextstamp", Function() nextStamp())
        c.CreateFunction("ms_newid", Function() Guid.NewGuid().ToString().ToUpperInvariant())
        c.CreateFunction("tobit", Function(v As Object) g(Function() ToBit(v)))
        c.CreateFunction("ms_dt", Function(v As Object, k As String, st As Object) g(Function() ToDate(v, k, st)))
        c.CreateFunction("ms_str", Function(v As Object, src As String, st As Object, sc As Object, n As Object) g(Function() ToText(v, src, st, sc, n)))
        c.CreateFunction("like", Function(p As Object, v As Object) SqlLike(p, v, Nothing))
        c.CreateFunction("like", Function(p As Object, v As Object, e As Object) SqlLike(p, v, e))
        c.CreateFunction("ms_upper", Function(v As Object) If(IsNull(v), DBNull.Value, CObj(Text(v).ToUpperInvariant())))
        c.CreateFunction("ms_lower", Function(v As Object) If(IsNull(v), DBNull.Value, CObj(Text(v).ToLowerInvariant())))
        c.CreateFunction("ms_replace", Function(v As Object, a As Object, b As Object) _
            If(IsNull(v) OrElse IsNull(a) OrElse IsNull(b), DBNull.Value, CObj(If(Text(a) = "", Text(v), Text(v).Replace(Text(a), Text(b), StringComparison.InvariantCultureIgnoreCase)))))
        c.CreateFunction("ms_charindex", Function(a As Object, v As Object, st As Object) _
            If(IsNull(a) OrElse IsNull(v), DBNull.Value, CObj(CLng(Text(v).IndexOf(Text(a), Math.Max(0, Math.Min(Text(v).Length, If(IsNull(st), 0, CInt(st) - 1))), StringComparison.InvariantCultureIgnoreCase) + 1))))
        c.CreateFunction("ms_datepart", Function(p As String, v As Object) g(Function() DatePart(p, v)))
        c.CreateFunction("ms_dateadd", Function(p As String, n As Object, v As Object, k As String) g(Function() DateAdd(p, n, v, k)))
        c.CreateFunction("ms_datediff", Function(p As String, a As Object, b As Object) g(Function() DateDiff(p, a, b)))
        c.CreateFunction("ms_isnumeric", Function(v As Object) If(Not IsNull(v) AndAlso Double.TryParse(Text(v), NumberStyles.Any, Inv, Nothing), 1L, 0L))
        c.CreateFunction("ms_format", Function(v As Object, f As String, src As String) _
            If(IsNull(v), DBNull.Value, CObj(If(IsDate(Ty(src)), ParseDate(v, Nothing).ToString(f, Inv), CDec(ToNum(v, False)).ToString(f, Inv)))))
    End Sub
End Module
