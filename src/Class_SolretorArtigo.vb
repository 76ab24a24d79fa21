' Loads, saves and queries articles stored in Tbl_Artigos, together with their numbered dimensions
' in Tbl_Artigos_Dimensoes, and evaluates dimension formulas. The outer class carries one
' article's fields. Its grava writes the article row in one batch and then calls GravaDimensoes,
' which clears the article's dimension rows and inserts each Dimensao through that entry's own
' grava. The nested Dimensao class holds one dimension row and a set of shared lookups. It also
' has three formula evaluators that replace bracketed tokens such as [D2] or [DENSIDADE] with
' numbers and hand the resulting text to DataTable.Compute. Most shared methods open a private
' connection per call, catch errors and return a default; those taking optional conn and trans run
' their command on the caller's connection and transaction when these are given.
Imports System.Data.SqlClient
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Text.RegularExpressions
Imports System.Globalization


Public Class Class_SolretorArtigo

    ''' <summary>
    ''' The defaults below are what a new article saves when a field is left unset; GetLista and
    ''' getListaEmbalamento fill only Codigo, Descricao and Eliminado on the instances they return.
    ''' </summary>
    Public Property Id As Integer = 0
    Public Property Codigo As String = String.Empty
    Public Property Descricao As String = String.Empty
    Public Property Abreviatura As String = String.Empty
    Public Property Descritivo As String = String.Empty
    Public Property Amostra As Boolean = False
    Public Property Validado As Boolean = False
    Public Property ReqAprovacaoQual As Boolean = False
    Public Property CodUnidadeStock As String = String.Empty
    Public Property CodUnidadeCompra As String = String.Empty
    Public Property CodUnidadeVenda As String = String.Empty
    Public Property CodFamilia As String = String.Empty
    Public Property PrecoUnitario As Decimal = 0
    Public Property PrecoCompra As Decimal = 0
    Public Property PCU As Decimal = 0
    Public Property PCM As Decimal = 0
    Public Property PVP1 As Decimal = 0
    Public Property PVP2 As Decimal = 0
    Public Property PVP3 As Decimal = 0
    Public Property CodIva As String = String.Empty
    Public Property IvaPerc As Decimal = 0
    Public Property StockMinimo As Decimal = 0
    Public Property Observacoes As String = String.Empty
    Public Property CodBarras As String = String.Empty
    Public Property CodTipoArtigo As String = String.Empty
    Public Property DispCompra As Boolean = False
    Public Property DispVenda As Boolean = False
    Public Property DispMontagem As Boolean = False
    Public Property DispFabrico As Boolean = False
    Public Property CodArmRececao As String = String.Empty
    Public Property CodTipoComponente As String = String.Empty
    ''' <summary>
    ''' Nothing here is written as a database NULL by grava; any value is written as the supplier
    ''' entity id.
    ''' </summary>
    Public Property IdEntidadeFornecedora As Integer? = Nothing
    Public Property CodColoracao As String = String.Empty
    Public Property Cor As String = String.Empty
    Public Property CorPerc As Decimal = 0
    ''' <summary>
    ''' A blank format is saved as an empty string, whereas a blank CodMaterial or CodTipoMaterial
    ''' is saved as NULL (see grava).
    ''' </summary>
    Public Property CodFormato As String = String.Empty
    Public Property CodMaterial As String = String.Empty
    Public Property CodTipoMaterial As String = String.Empty
    ''' <summary>
    ''' Rows written by GravaDimensoes after the article itself. Each entry needs Artigo set and a
    ''' Numero of at least 1, or its grava rejects it. The list is created empty per instance, so
    ''' callers can Add without a null check.
    ''' </summary>
    Public Property Dimensoes As New List(Of Dimensao)
    Public Property DataRegisto As Date
    Public Property UserRegisto As String = String.Empty
    Public Property DataAlteracao As Date? = Nothing
    Public Property UserAlteracao As String = String.Empty
    ''' <summary>
    ''' Mapped to bitInativo: GetLista reads it from there and grava writes it there, stamping the
    ''' inactivity date and user only when the stored flag differs.
    ''' </summary>
    Public Property Eliminado As Boolean = False
    Public Property DataEliminado As Date? = Nothing
    Public Property UserEliminado As String = String.Empty

    ''' <summary>
    ''' One row of Tbl_Artigos_Dimensoes, identified in every lookup here by the article code
    ''' (Artigo) and the dimension number (Numero). The class also hosts the shared dimension
    ''' queries and the formula evaluators.
    ''' </summary>
    Public Class Dimensao
        Public Property Id As Integer = 0
        Public Property Numero As Integer = 0
        Public Property Codigo As String = String.Empty
        Public Property Descricao As String = String.Empty
        Public Property Artigo As String = String.Empty
        Public Property Formato As String = String.Empty
        ''' <summary>
        ''' Numeric value of the dimension; CalcularFormula reads it, CalcularDimensoes creates
        ''' entries with it, and GetData reloads it from fltValor.
        ''' </summary>
        Public Property Valor As Decimal = 0.0
        Public Property Unidade As String = String.Empty
        ''' <summary>
        ''' Saved to bitStock; GetNumDimStock and GetUnidadeDimStock look for the article's row that
        ''' has this flag set.
        ''' </summary>
        Public Property Stock As Boolean = False
        ''' <summary>
        ''' Saved to bitVariavel and read back by IsVariavel and GetDimensoesVariaveis.
        ''' </summary>
        Public Property Variavel As Boolean = False
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty

        ''' <summary>
        ''' Reason for the last failed grava: either a validation text or the exception message. It
        ''' is reset to empty at the start of each grava.
        ''' </summary>
        Public Property message As String = String.Empty
        ''' <summary>
        ''' Row count from the last INSERT; it is 0 before the insert runs and stays 0 when the
        ''' insert fails.
        ''' </summary>
        Public Property afected_rows As Integer = 0

        ''' <summary>
        ''' Validates, inserts a new row and then reloads this instance from the database. It never
        ''' updates, so an Artigo/Numero pair that is already stored ends in an insert error, which
        ''' is why GravaDimensoes deletes first. GetData runs whether or not the insert worked, so
        ''' after a failure the properties may be refreshed from a row already stored with the same
        ''' Artigo and Numero.
        ''' </summary>
        Public Function grava() As Boolean
            Dim result As Boolean = False
            ' Reset first so that a stale count or message from a previous call is not mistaken
            ' for this call's result.
            afected_rows = 0
            message = String.Empty

            ' Failing validation returns False before any database access, and message then holds
            ' the reason.
            If Not validate_save() Then
                Return result
            End If

            result = insert()

            If result Then
                If afected_rows > 0 Then
                End If
            End If

            ' Reloads Id and the stored values, including the server-set dtmDataRegisto, for the
            ' same Artigo and Numero.
            GetData()

            Return result
        End Function

        ''' <summary>
        ''' Only the key fields are checked: Artigo must be non-blank and Numero at least 1, e.g.
        ''' Numero 0 gives "Número não válido". Code, description and value are not checked here.
        ''' </summary>
        Private Function validate_save() As Boolean
            If String.IsNullOrWhiteSpace(_Artigo) Then
                message = "Artigo não válido"
                Return False
            End If

            If _Numero <= 0 Then
                message = "Número não válido"
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Asks whether no row exists yet for this Artigo and Numero. The CASE returns bit 0 when a
        ''' row exists and 1 when none does, so True means new.
        ''' </summary>
        Private Function isNew() As Boolean

            Dim in_new As Boolean? = True
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo AND intNumDimensao = @Numero) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = _Artigo
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = _Formato
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                in_new = cmd.ExecuteScalar()
            Catch ex As Exception
                in_new = Nothing
                message = ex.Message
            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return in_new.Value
        End Function

        ''' <summary>
        ''' Inserts one row with the current properties. intNumDimensao and strCodArtigo come from
        ''' Numero and Artigo, the registration date from the server clock and the user from
        ''' Class_SolretorGlobais.GlobalUtilizador. Returns True only when ExecuteNonQuery
        ''' completes; any exception yields False with its text in message.
        ''' </summary>
        Private Function insert() As Boolean
            Dim ins As Boolean = False
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "INSERT INTO Tbl_Artigos_Dimensoes (intNumDimensao, strCodArtigo, strCodFormato, " & _
                                  "strCodDimensao, strDescDimensao, fltValor, bitStock, bitVariavel, dtmDataRegisto, strUserRegisto) VALUES " & _
                                  "(@Numero, @Artigo, @Formato, @Codigo, @Descricao, @Valor, @Stock, @Variavel, GETDATE(), @User)"

                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = Formato
                cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Codigo
                cmd.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = Descricao
                cmd.Parameters.Add("@Valor", SqlDbType.Decimal).Value = Valor
                cmd.Parameters.Add("@Stock", SqlDbType.Bit).Value = Stock
                cmd.Parameters.Add("@Variavel", SqlDbType.Bit).Value = Variavel
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                afected_rows = cmd.ExecuteNonQuery()
                ins = True
            Catch ex As Exception
                message = ex.Message
                If TypeOf ex Is SqlException Then
                    ' 2627 is SQL Server's error number for a violated primary key or unique
                    ' constraint, so the message gets a clearer explanation in front while keeping
                    ' the server text.
                    If TryCast(ex, SqlException).Number = 2627 Then
                        message = "Já existe um item com a mesma chave primária" & vbNewLine & ex.Message
                    End If
                End If
                ins = False
            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return ins
        End Function


        ''' <summary>
        ''' Overwrites this instance with the first row that matches Artigo and Numero. When nothing
        ''' matches, Read returns False and the first column access throws; the exception is caught
        ''' and the properties stay as they were. grava calls this after every insert attempt.
        ''' </summary>
        Private Sub GetData()
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Dim solretor As SqlDataReader

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT intId, intNumDimensao, strCodArtigo, strCodFormato, strCodDimensao, strDescDimensao, fltValor, bitStock, bitVariavel, " & _
                                  "dtmDataRegisto, strUserRegisto FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo AND intNumDimensao = @Numero"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = Formato
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero


                solretor = cmd.ExecuteReader
                solretor.Read()

                ' The direct assignments expect non-null columns. A NULL column fails its
                ' conversion, the error is caught below, and the fields read before it keep their
                ' new values while the rest stay unchanged.
                Me.Id = solretor("intId")
                Me.Numero = solretor("intNumDimensao")
                Me.Codigo = solretor("strCodDimensao")
                Me.Descricao = solretor("strDescDimensao")
                Me.Artigo = solretor("strCodArtigo")
                Me.Formato = solretor("strCodFormato")
                Me.Valor = solretor("fltValor")
                Me.Stock = solretor("bitStock")
                Me.Variavel = solretor("bitVariavel")
                Me.DataRegisto = solretor("dtmDataRegisto")
                Me.UserRegisto = solretor("strUserRegisto")

                solretor.Close()
            Catch ex As Exception

            Finally
                conn.Close()
                solretor = Nothing
                cmd = Nothing
                conn = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' Deletes every dimension row of the article. Any error is passed on to the caller, and
        ''' nothing is returned.
        ''' </summary>
        Public Shared Sub LimparDimensoes(artigo As String)
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "DELETE FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' Rethrown so that GravaDimensoes can stop before inserting into a table that
                ' still holds the old rows.
                Throw

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Returns the highest intNumDimensao stored for the article, e.g. rows numbered 1, 2 and 4
        ''' give 4. With no rows, MAX yields NULL, and its conversion to Integer throws; the error
        ''' is caught and 0 is returned, as for any other failure.
        ''' </summary>
        Public Shared Function GetNumDimensoes(artigo As String) As Decimal
            Dim numdims As Integer = 0
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT MAX(intNumDimensao) FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
                numdims = cmd.ExecuteScalar
            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return numdims
        End Function

        ''' <summary>
        ''' Looks up the dimension code for one article and dimension number. The private connection
        ''' is opened before the Try, so a failure to connect reaches the caller, while query errors
        ''' are caught. When conn is passed, the command runs on it (and on trans if given), so the
        ''' read sees work not yet committed in the caller's transaction; the private connection is
        ''' still opened and closed.
        ''' </summary>
        Public Shared Function GetCodigoDimensao(artigo As String, NumDimensao As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
            Dim codigo As String = String.Empty
            Dim conexao As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            conexao.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, conexao)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = "SELECT strCodDimensao FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo AND intNumDimensao = @NumDimensao"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
                cmd.Parameters.Add("@NumDimensao", SqlDbType.Int).Value = NumDimensao
                codigo = cmd.ExecuteScalar()
            Catch ex As Exception

            Finally
                conexao.Close()
                cmd = Nothing
                conexao = Nothing
            End Try

            Return codigo
        End Function

        ''' <summary>
        ''' Same lookup as GetCodigoDimensao but for strDescDimensao, and always on a private
        ''' connection; any error leaves the result empty.
        ''' </summary>
        Public Shared Function GetNomeDimensao(artigo As String, NumDimensao As Integer) As String
            Dim codigo As String = String.Empty
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo AND intNumDimensao = @NumDimensao"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
                cmd.Parameters.Add("@NumDimensao", SqlDbType.Int).Value = NumDimensao
                codigo = cmd.ExecuteScalar
            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return codigo
        End Function

        ''' <summary>
        ''' Fills dims with the values of dimensions 1 to 6 of the article, each rounded by the
        ''' server to CasasDecimais places, with a NULL value read as 0. The caller owns dims and
        ''' must size it for up to six entries. An index beyond its end throws inside the loop; the
        ''' error is caught, and the entries already written remain.
        ''' </summary>
        Public Shared Sub GetDimensoes(artigo As String, ByRef dims() As Decimal, Optional CasasDecimais As Integer = 8, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)

            Dim conexao As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            conexao.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, conexao)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Dim solretor As SqlDataReader

            Try
                ' CasasDecimais is an Integer placed into the text to set the scale, e.g. 3 gives
                ' CONVERT(DECIMAL(18, 3), ...), so fltValor 2.34567 comes back as 2.346. UNION
                ' also drops rows that are identical in both number and value.
                cmd.CommandText = "SELECT intNumDimensao, CONVERT(DECIMAL(18, " & CasasDecimais & "), COALESCE(fltValor, 0)) AS [Valor] FROM Tbl_Artigos_Dimensoes " & _
                                  "WHERE strCodArtigo = @Artigo AND intNumDimensao = 1" & vbNewLine & _
                                  "UNION" & vbNewLine & _
                                  "SELECT intNumDimensao, CONVERT(DECIMAL(18, " & CasasDecimais & "), COALESCE(fltValor, 0)) AS [Valor] FROM Tbl_Artigos_Dimensoes " & _
                                  "WHERE strCodArtigo = @Artigo AND intNumDimensao = 2" & vbNewLine & _
                                  "UNION" & vbNewLine & _
                                  "SELECT intNumDimensao, CONVERT(DECIMAL(18, " & CasasDecimais & "), COALESCE(fltValor, 0)) AS [Valor] FROM Tbl_Artigos_Dimensoes " & _
                                  "WHERE strCodArtigo = @Artigo AND intNumDimensao = 3" & vbNewLine & _
                                  "UNION" & vbNewLine & _
                                  "SELECT intNumDimensao, CONVERT(DECIMAL(18, " & CasasDecimais & "), COALESCE(fltValor, 0)) AS [Valor] FROM Tbl_Artigos_Dimensoes " & _
                                  "WHERE strCodArtigo = @Artigo AND intNumDimensao = 4" & vbNewLine & _
                                  "UNION" & vbNewLine & _
                                  "SELECT intNumDimensao, CONVERT(DECIMAL(18, " & CasasDecimais & "), COALESCE(fltValor, 0)) AS [Valor] FROM Tbl_Artigos_Dimensoes " & _
                                  "WHERE strCodArtigo = @Artigo AND intNumDimensao = 5" & vbNewLine & _
                                  "UNION" & vbNewLine & _
                                  "SELECT intNumDimensao, CONVERT(DECIMAL(18, " & CasasDecimais & "), COALESCE(fltValor, 0)) AS [Valor] FROM Tbl_Artigos_Dimensoes " & _
                                  "WHERE strCodArtigo = @Artigo AND intNumDimensao = 6"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo

                solretor = cmd.ExecuteReader
                ' Positions follow the reader's row order, not intNumDimensao. If the article has
                ' only dimensions 1 and 3, dims(0) gets D1 and dims(1) gets D3, and dims(2) onward
                ' keep their previous contents.
                Dim i As Integer = 0

                While solretor.Read
                    dims(i) = solretor("Valor")
                    i += 1
                End While

                solretor.Close()
            Catch ex As Exception

            Finally
                conexao.Close()
                solretor = Nothing
                cmd = Nothing
                conexao = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Evaluates each grid column's unbound expression against one data row and stores the
        ''' result in that row under the column's FieldName. Columns are visited in collection
        ''' order, so a formula can use a field that an earlier column has just written. Returns
        ''' False only for a blank article and True otherwise; an expression that cannot be
        ''' evaluated throws to the caller.
        ''' </summary>
        Public Shared Function CalcularFormulasHoriz(ByRef row As DataRowView, artigo As String, colunas As GridColumnCollection) As Boolean
            If String.IsNullOrWhiteSpace(artigo) Then Return False
            ' Fetched once per call, before the loop, because every [DENSIDADE] token in every
            ' column uses the same value.
            Dim densidade As Decimal = GetDensidade(artigo)
            For Each col As GridColumn In colunas
                Dim formula As String = col.UnboundExpression

                If String.IsNullOrWhiteSpace(formula) Then Continue For

                ' regex that matches allt characters between brackets
                Const myRegex As String = "\[(.*?)\]"
                Dim s As String
                Dim newExpression As Decimal
                Dim m As MatchCollection

                Dim r As New Regex(myRegex)

                ' Expressions with no bracketed token are skipped entirely, and their columns are
                ' not written.
                If Regex.IsMatch(formula, myRegex) Then
                    m = r.Matches(formula)

                    For i As Integer = 0 To m.Count - 1
                        ' Group 1 is the text inside the brackets without them, e.g. [D1] gives
                        ' D1.
                        s = m(i).Groups(1).Value
                        Dim valor As Decimal = 0
                        If s = "DENSIDADE" Then
                            valor = densidade
                        Else
                            ' Any other token names a column of the row, e.g. [D1] reads
                            ' row("D1"); a DBNull or non-numeric value fails the Decimal
                            ' conversion and throws.
                            valor = row(s)
                        End If
                        ' ToString follows the current culture, so a comma decimal separator is
                        ' turned into the dot that DataTable.Compute parses: 2,5 becomes 2.5.
                        ' Replace swaps every occurrence of the token, so a later match of the
                        ' same name finds nothing left to replace.
                        formula = formula.Replace("[" & s & "]", valor.ToString.Replace(",", "."))
                    Next

                    ' Compute evaluates the plain arithmetic text, FormatNumber rounds the result
                    ' to 3 decimals as a string, and that string is converted back to Decimal.
                    ' Example: [D1]*[D2] with D1 = 2,5 and D2 = 4 becomes 2.5*4, which gives 10.
                    newExpression = FormatNumber(New DataTable().Compute(formula, Nothing), 3)
                    row(col.FieldName) = newExpression
                End If
            Next

            Return True
        End Function

        ''' <summary>
        ''' Variant for a grid with one dimension per row, shaped like the result of GetView: each
        ''' row's Fórmula is evaluated and written to that row's Valor. Rows run top to bottom, so a
        ''' formula that refers to a row above sees its freshly computed value, while one that
        ''' refers to a row below sees the old value.
        ''' </summary>
        Public Shared Function CalcularFormulasVert(artigo As String, densidade As Decimal, ByRef grelha As GridView) As Boolean
            If String.IsNullOrWhiteSpace(artigo) Then Return False

            For i As Integer = 0 To grelha.RowCount - 1
                ' A DBNull formula is read as empty, and the row is skipped.
                Dim formula As String = If(IsDBNull(grelha.GetRowCellValue(i, "Fórmula")), "", grelha.GetRowCellValue(i, "Fórmula"))
                If String.IsNullOrWhiteSpace(formula) Then Continue For

                ' regex that matches allt characters between brackets
                Const myRegex As String = "\[(.*?)\]"
                Dim s As String
                Dim newExpression As Decimal
                Dim m As MatchCollection

                Dim r As New Regex(myRegex)

                If Regex.IsMatch(formula, myRegex) Then
                    m = r.Matches(formula)

                    For j As Integer = 0 To m.Count - 1
                        s = m(j).Groups(1).Value
                        Dim valor As Decimal = 0
                        If s = "DENSIDADE" Then
                            valor = densidade
                        Else
                            ' Tokens other than DENSIDADE are expected as one letter followed by a
                            ' number, e.g. [D3] gives 3. The number is matched against the Número
                            ' column, not the row position. A token whose remainder is not numeric
                            ' makes CInt throw to the caller.
                            Dim x As Integer = CInt(s.Substring(1))
                            Dim row As Integer = grelha.LocateByValue("Número", x)
                            ' When no row has that Número, the token is replaced by 0 instead of
                            ' failing.
                            If grelha.IsValidRowHandle(row) Then
                                valor = grelha.GetRowCellValue(row, "Valor")
                            End If
                        End If
                        formula = formula.Replace("[" & s & "]", valor.ToString.Replace(",", "."))
                    Next

                    ' The value is written through the grid, so the new Valor is what the
                    ' following rows' LocateByValue lookups in this same loop read.
                    newExpression = FormatNumber(New DataTable().Compute(formula, Nothing), 3)
                    grelha.SetRowCellValue(i, "Valor", newExpression)
                End If
            Next

            Return True
        End Function

        ''' <summary>
        ''' Variant that works from a list instead of a grid. It fills [DENSIDADE] from densidade
        ''' and each [Dn] token from the entry of dimensoes whose Numero is n, then evaluates the
        ''' text. Returns 0 for a blank formula or one with no tokens. Every Dn token needs a
        ''' matching entry; otherwise Find returns Nothing and reading its Valor throws to the
        ''' caller.
        ''' </summary>
        Public Shared Function CalcularFormula(formula As String, densidade As Decimal, dimensoes As List(Of Dimensao)) As Decimal
            If String.IsNullOrWhiteSpace(formula) Then Return 0
            ' regex that matches allt characters between brackets
            Dim resultado As Decimal = 0
            Const myRegex As String = "\[(.*?)\]"
            Dim s As String
            Dim newExpression As String
            Dim m As MatchCollection

            Dim r As New Regex(myRegex)

            If Regex.IsMatch(formula, myRegex) Then
                m = r.Matches(formula)

                For i As Integer = 0 To m.Count - 1
                    s = m(i).Groups(1).Value
                    Dim valor As Decimal = 0
                    If s = "DENSIDADE" Then
                        valor = densidade
                    Else
                        Dim y As Integer = CInt(s.Substring(1))
                        valor = dimensoes.Find(Function(x) x.Numero = y).Valor
                    End If
                    formula = formula.Replace("[" & s & "]", valor.ToString.Replace(",", "."))
                Next

                ' Example: [D1]*[D2]*[DENSIDADE] with D1 = 100, D2 = 2 and densidade 7,85 becomes
                ' 100*2*7.85, which Compute evaluates to 1570. FormatNumber then rounds this to 3
                ' decimals as a string, which is converted back to Decimal.
                newExpression = FormatNumber(New DataTable().Compute(formula, Nothing), 3)
                resultado = newExpression
            End If

            Return resultado
        End Function

        ''' <summary>
        ''' For each formula defined for the article's format, appends one computed entry to
        ''' dimensoes, using the density of the article's material. Does nothing when the article is
        ''' blank, the list is empty or every value is 0. Entries are added inside the loop, so a
        ''' later formula can refer to a dimension number that an earlier one produced; the list is
        ''' changed in place.
        ''' </summary>
        Public Shared Sub CalcularDimensoes(artigo As String, ByRef dimensoes As List(Of Dimensao), Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
            If String.IsNullOrWhiteSpace(artigo) OrElse dimensoes.Count = 0 OrElse dimensoes.TrueForAll(Function(x) x.Valor = 0) Then Exit Sub
            Dim formato As String = GetFormato(artigo, conn, trans)
            ' Uses Class_SolretorMaterial.Tipo.GetDensidade, which takes conn and trans, instead of
            ' this class's GetDensidade, which does not.
            Dim densidade As Decimal = Class_SolretorMaterial.Tipo.GetDensidade(artigo, conn, trans)
            ' conn and trans are passed on, so the format, density and formulas are all read
            ' within the caller's transaction when one is given.
            Dim formulas As List(Of Class_SolretorFormato.Dimensao) = Class_SolretorFormato.Dimensao.GetListaFormulas(formato, conn, trans)

            For Each x In formulas
                ' Only Numero and Valor are set on the new entries. Artigo and Codigo stay empty,
                ' so validate_save would reject these entries unless Artigo is set later.
                dimensoes.Add(New Dimensao() With {.Numero = x.Numero, .Valor = CalcularFormula(x.Formula, densidade, dimensoes)})
            Next
        End Sub

        ''' <summary>
        ''' True for names that start with D followed by a digit, e.g. "D3" or "D12". "Descrição"
        ''' gives False because its second character is 'e', and so does a lone "D", since Left and
        ''' Right then return "D" itself. An empty string fails StartsWith and returns False.
        ''' </summary>
        Public Shared Function IsColDimensao(coluna As String) As Boolean
            Return coluna.StartsWith("D") AndAlso Char.IsNumber(CChar(Right(Left(coluna, 2), 1)))
        End Function

        ''' <summary>
        ''' True when at least one Tbl_Artigos_Compostos_Dimensoes row links the article and the
        ''' component. There is no Catch, so database errors reach the caller, but the Finally still
        ''' closes the connection.
        ''' </summary>
        Public Shared Function HasDetalhes(Artigo As String, Composto As String) As Boolean
            Dim haspref As Boolean = False
            Dim Conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim Comm As New SqlCommand

            Try
                Conn.Open()
                Comm.Connection = Conn
                Comm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Artigos_Compostos_Dimensoes WHERE strCodArtigo = @Artigo AND strCodComposto = @Composto) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
                Comm.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                Comm.Parameters.Add("@Composto", SqlDbType.NVarChar).Value = Composto
                haspref = Comm.ExecuteScalar()
            Finally
                Conn.Close()
                Comm = Nothing
                Conn = Nothing
            End Try

            Return haspref
        End Function

        ''' <summary>
        ''' Returns the quantity and up to seven dimension columns for the article/component pair,
        ''' each as DECIMAL(16, CasasDecimais). The columns are named D1 to D7, the form
        ''' IsColDimensao recognises. A SqlException is shown in a message box and the empty or
        ''' partly filled table is returned; other exceptions reach the caller.
        ''' </summary>
        Public Shared Function GetDetalhes(Artigo As String, Composto As String, Optional CasasDecimais As Integer = 8) As DataTable
            Dim resultados As New DataTable()
            Dim SqlString As String = "SELECT CONVERT(DECIMAL(16, " & CasasDecimais & "), fltQtd) AS [Qtd.], " & _
                                      "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltDim1) AS [D1], " & _
                                      "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltDim2) AS [D2], " & _
                                      "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltDim3) AS [D3], " & _
                                      "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltDim4) AS [D4], " & _
                                      "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltDim5) AS [D5], " & _
                                      "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltDim6) AS [D6], " & _
                                      "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltDim7) AS [D7] " & _
                                      "FROM Tbl_Artigos_Compostos_Dimensoes WHERE strCodArtigo = @Artigo AND strCodcomposto = @Composto"
            Try
                Dim A As New SqlDataAdapter(SqlString, Class_SolretorGlobais.conexao) 'Apply Connection String
                A.SelectCommand.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                A.SelectCommand.Parameters.Add("@Composto", SqlDbType.NVarChar).Value = Composto
                ' The invariant locale makes the table's string comparisons and sorting
                ' independent of the machine's regional settings.
                resultados.Locale = CultureInfo.InvariantCulture
                A.Fill(resultados)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return resultados

        End Function

        ''' <summary>
        ''' Lists in ascending order every article that has detail rows for the given component,
        ''' with each article appearing once because GROUP BY collapses repeats. A failure part way
        ''' returns the codes read so far.
        ''' </summary>
        Public Shared Function GetArtigosComComposto(Composto As String) As List(Of String)
            Dim retorno As New List(Of String)
            Dim Conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim Comm As New SqlCommand
            Dim resultados As SqlDataReader

            Try
                Conn.Open()
                Comm.Connection = Conn
                Comm.CommandText = "SELECT strCodArtigo FROM Tbl_Artigos_Compostos_Dimensoes WHERE strCodComposto = @Composto " & _
                                   "GROUP BY strCodArtigo ORDER BY strCodArtigo ASC"
                Comm.Parameters.Add("@Composto", SqlDbType.NVarChar).Value = Composto

                resultados = Comm.ExecuteReader()
                Do While resultados.Read()
                    Dim artigo As String = resultados("strCodArtigo")
                    retorno.Add(artigo)
                Loop
                resultados.Close()
            Catch ex As Exception

            Finally
                Conn.Close()
                resultados = Nothing
                Comm = Nothing
                Conn = Nothing
            End Try

            Return retorno
        End Function

        ''' <summary>
        ''' Codes of the article's dimensions flagged bitVariavel, in whatever order the server
        ''' returns them; an error ends the read and returns the codes gathered so far.
        ''' </summary>
        Public Shared Function GetDimensoesVariaveis(artigo As String) As List(Of String)
            Dim retorno As New List(Of String)
            Dim Conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim Comm As New SqlCommand
            Dim resultados As SqlDataReader

            Try
                Conn.Open()
                Comm.Connection = Conn
                Comm.CommandText = "SELECT strCodDimensao FROM Tbl_Artigos_Dimensoes WHERE bitVariavel = 1 AND strCodArtigo = @Artigo"
                Comm.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
                resultados = Comm.ExecuteReader()
                Do While resultados.Read()
                    Dim desc As String = resultados("strCodDimensao")

                    retorno.Add(desc)
                Loop
                resultados.Close()
            Catch ex As Exception

            Finally
                Conn.Close()
                resultados = Nothing
                Comm = Nothing
                Conn = Nothing
            End Try

            Return retorno
        End Function

        ''' <summary>
        ''' Reads bitVariavel for one dimension, with the same conn and trans handling as
        ''' GetCodigoDimensao; False is returned when the query or the conversion fails.
        ''' </summary>
        Public Shared Function IsVariavel(Artigo As String, NumDim As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim variavel As Boolean = False
            Dim conexao As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            conexao.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, conexao)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = "SELECT bitVariavel FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo AND intNumDimensao = @NumDim"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                cmd.Parameters.Add("@NumDim", SqlDbType.Int).Value = NumDim
                variavel = cmd.ExecuteScalar
            Catch ex As Exception

            Finally
                conexao.Close()
                cmd = Nothing
                conexao = Nothing
            End Try

            Return variavel
        End Function

        ''' <summary>
        ''' Number of the article's dimension flagged bitStock. When several are flagged,
        ''' ExecuteScalar takes the first row returned. The initial -1 is kept if the query or its
        ''' conversion fails.
        ''' </summary>
        Public Shared Function GetNumDimStock(Artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer
            Dim numdim As Integer = -1
            Dim conexao As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            conexao.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, conexao)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = "SELECT intNumDimensao FROM Tbl_Artigos_Dimensoes WHERE bitStock = 1 AND strCodArtigo = @Artigo"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                numdim = cmd.ExecuteScalar
            Catch ex As Exception

            Finally
                conexao.Close()
                cmd = Nothing
                conexao = Nothing
            End Try

            Return numdim
        End Function

        ''' <summary>
        ''' Joins the article's stock dimension to Tbl_Dimensoes to get its unit. With no matching
        ''' row, ExecuteScalar returns Nothing and ToString throws; this is caught and an empty
        ''' string is returned.
        ''' </summary>
        Public Shared Function GetUnidadeDimStock(Artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
            Dim unid As String = String.Empty
            Dim conexao As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            conexao.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, conexao)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = "SELECT strCodUnidade FROM Tbl_Dimensoes JOIN Tbl_Artigos_Dimensoes ON strCodigo" & _
                                  " = strCodDimensao WHERE strCodArtigo = @Artigo AND bitStock = 1"
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                unid = cmd.ExecuteScalar.ToString
            Catch ex As Exception

            Finally
                conexao.Close()
                cmd = Nothing
                conexao = Nothing
            End Try

            Return unid
        End Function

        ''' <summary>
        ''' Builds the dimension grid for an article in a given format. The first branch lists the
        ''' dimensions already stored for the article in that format, with their value, flags and
        ''' the format's formula. The second adds the format's dimensions not yet stored, with Valor
        ''' 0 and Stock off. The column names Número, Valor and Fórmula are the ones
        ''' CalcularFormulasVert reads.
        ''' </summary>
        Public Shared Function GetView(artigo As String, formato As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As DataTable

            Dim resultados As New DataTable()
            Dim Conexao As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim Cmd As New SqlCommand()

            ' The private connection is never opened here, because SqlDataAdapter.Fill opens a
            ' closed connection itself and closes it again afterwards; a caller connection that is
            ' already open is left open.
            Cmd.Connection = If(conn IsNot Nothing, conn, Conexao)
            If trans IsNot Nothing Then
                Cmd.Transaction = trans
            End If

            ' The final ORDER BY sorts the combined result of both branches by dimension number,
            ' and UNION removes rows that are identical in every column.
            Cmd.CommandText = "SELECT intNumDimensao AS [Número], strCodDimensao AS [Código], strDescDimensao AS [Descrição], " & _
                        "   CONVERT(DECIMAL(18,3), fltValor) AS [Valor], " & _
                        "   (SELECT strCodUnidade FROM Tbl_Dimensoes WHERE strCodigo = strCodDimensao) AS [Unidade], " & _
                        "   CAST(bitStock AS BIT) AS [Stock], " & _
                        "   CAST(bitVariavel AS BIT) AS [Variável], " & _
                        "   (SELECT strFormula FROM Tbl_Formatos_Dimensoes b WHERE strCodFormato = @Formato AND b.strCodDimensao = a.strCodDimensao) AS [Fórmula] " & _
                        "   FROM Tbl_Artigos_Dimensoes a " & _
                        "   WHERE strCodArtigo = @Artigo AND strCodFormato = @Formato" & vbNewLine & _
                        "UNION" & vbNewLine & _
                        "   SELECT intNumDimensao AS [Número], strCodDimensao AS [Código], strDescDimensao AS [Descrição], " & _
                        "   CONVERT(DECIMAL(18,3), 0) AS [Valor], " & _
                        "   (SELECT strCodUnidade FROM Tbl_Dimensoes WHERE strCodigo = strCodDimensao) AS [Unidade], " & _
                        "   CAST(0 AS BIT) AS [Stock], " & _
                        "   CAST(bitVariavel AS BIT) AS [Variável], " & _
                        "   strFormula AS [Fórmula] " & _
                        "   FROM Tbl_Formatos_Dimensoes " & _
                        "   WHERE strCodFormato = @Formato AND " & _
                        "   NOT strCodDimensao IN (SELECT strCodDimensao FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo AND " & _
                        "   strCodFormato = @Formato) " & _
                        "ORDER BY intNumDimensao ASC"

            ' Each parameter appears several times in the query but is declared once, because SQL
            ' Server matches parameters by name.
            Cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = formato
            Cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
            Try
                Dim A As New SqlDataAdapter(Cmd) 'Apply Connection String
                resultados.Locale = CultureInfo.InvariantCulture
                A.Fill(resultados)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return resultados
        End Function

    End Class

    ''' <summary>
    ''' Lists every article, including inactive ones, ordered by code, filling only Codigo,
    ''' Descricao and Eliminado (from bitInativo). A failure part way returns the articles read so
    ''' far.
    ''' </summary>
    Public Shared Function GetLista() As List(Of Class_SolretorArtigo)
        Dim retorno As New List(Of Class_SolretorArtigo)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim solretor As SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strCodArtigo, strNomeArtigo, bitInativo FROM Tbl_Artigos ORDER BY strCodArtigo ASC"
            solretor = cmd.ExecuteReader
            While solretor.Read
                Dim row As New Class_SolretorArtigo
                With row
                    .Codigo = solretor("strCodArtigo")
                    .Descricao = solretor("strNomeArtigo")
                    .Eliminado = solretor("bitInativo")
                End With
                retorno.Add(row)
            End While
            solretor.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            solretor = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Defaults to True, so a failed query or conversion reports the article as inactive. The
    ''' private connection is opened before the Try, so a failure to connect reaches the caller.
    ''' </summary>
    Public Shared Function IsInativo(Artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim inativo As Boolean = True
        Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        conn1.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, conn1)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "SELECT bitInativo FROM Tbl_Artigos WHERE strCodArtigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Artigo
            inativo = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn1.Close()
            cmd = Nothing
            conn1 = Nothing
        End Try

        Return inativo
    End Function

    ''' <summary>
    ''' Name of the article from strNomeArtigo; an error leaves the result empty.
    ''' </summary>
    Public Shared Function GetDescricao(Artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim descricao As String = String.Empty
        Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        conn1.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, conn1)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "SELECT strNomeArtigo FROM Tbl_Artigos WHERE strCodArtigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Artigo
            descricao = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn1.Close()
            cmd = Nothing
            conn1 = Nothing
        End Try

        Return descricao
    End Function

    ''' <summary>
    ''' Stock unit stored in strCodUnidade, the column that grava fills from CodUnidadeStock.
    ''' </summary>
    Public Shared Function GetUnidadeStock(artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim unid As String = String.Empty
        Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        conn1.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, conn1)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "SELECT strCodUnidade FROM Tbl_Artigos WHERE strCodArtigo = @Artigo"
            cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
            unid = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn1.Close()
            cmd = Nothing
            conn1 = Nothing
        End Try

        Return unid
    End Function

    ''' <summary>
    ''' Sale unit from strCodUnidadeVenda, always read on a private connection; errors leave the
    ''' result empty.
    ''' </summary>
    Public Shared Function GetUnidadeVenda(artigo As String) As String
        Dim unid As String = String.Empty
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strCodUnidadeVenda FROM Tbl_Artigos WHERE strCodArtigo = @Artigo"
            cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
            unid = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return unid
    End Function

    ''' <summary>
    ''' Purchase unit from strCodUnidadeCompra; it accepts the caller's connection and transaction
    ''' like the other lookups.
    ''' </summary>
    Public Shared Function GetUnidadeCompra(artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim unid As String = String.Empty
        Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        conn1.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, conn1)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "SELECT strCodUnidadeCompra FROM Tbl_Artigos WHERE strCodArtigo = @Artigo"
            cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
            unid = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn1.Close()
            cmd = Nothing
            conn1 = Nothing
        End Try

        Return unid
    End Function

    ''' <summary>
    ''' Format code stored in strFormato, which HasFormato and CalcularDimensoes build on; grava
    ''' saves a blank format as an empty string.
    ''' </summary>
    Public Shared Function GetFormato(Artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim formato As String = String.Empty
        Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        conn1.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, conn1)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "SELECT strFormato FROM Tbl_Artigos WHERE strCodArtigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Artigo
            formato = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn1.Close()
            cmd = Nothing
            conn1 = Nothing
        End Try

        Return formato
    End Function

    ''' <summary>
    ''' Density of the article's material type, found by matching both strMaterial and
    ''' strTipoMaterial of the article against Tbl_Materiais_Tipos. Returns 0 when no row joins or
    ''' anything fails.
    ''' </summary>
    Public Shared Function GetDensidade(Artigo As String) As Decimal
        Dim densidade As Decimal = 0
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT fltDensidade FROM Tbl_Materiais_Tipos JOIN Tbl_Artigos ON Tbl_Artigos.strMaterial = Tbl_Materiais_Tipos.strMaterial AND Tbl_Artigos.strTipoMaterial = Tbl_Materiais_Tipos.strCodigo WHERE Tbl_Artigos.strCodArtigo = @Artigo"
            cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
            densidade = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return densidade
    End Function

    ''' <summary>
    ''' Copies the unit, VAT code, type and family of the article with the highest intId whose code
    ''' starts with P. Returns False when there is no such article, because reading after an
    ''' unsuccessful Read throws, or when a column cannot be converted. ByRef arguments assigned
    ''' before the failure keep their new values.
    ''' </summary>
    Public Shared Function GetDadosUltimoArtigoP(ByRef unidade As String, ByRef iva As String, ByRef tipo As String, ByRef familia As String) As Boolean
        Dim success As Boolean = True
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim solretor As SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT TOP(1) strCodUnidade, strCodIVA, strTipoArtigo, strFamilia " & _
                              " FROM Tbl_Artigos WHERE strCodArtigo LIKE 'P%' ORDER BY intId DESC"

            solretor = cmd.ExecuteReader
            solretor.Read()
            unidade = solretor("strCodUnidade")
            iva = solretor("strCodIVA")
            tipo = solretor("strTipoArtigo")
            familia = solretor("strFamilia")
            solretor.Close()
        Catch ex As Exception
            success = False
        Finally
            conn.Close()
            solretor = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Same as GetDadosUltimoArtigoP but searched over all articles, and it also returns the
    ''' supplier entity, which becomes Nothing when the column is NULL.
    ''' </summary>
    Public Shared Function GetDadosUltimoArtigo(ByRef unidade As String, ByRef iva As String, ByRef tipo As String, ByRef familia As String, ByRef entidade As Integer?) As Boolean
        Dim success As Boolean = True
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim solretor As SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT TOP(1) intEntidadeFornecedora, strCodUnidade, strCodIVA, strTipoArtigo, strFamilia " & _
                              " FROM Tbl_Artigos ORDER BY intId DESC"

            solretor = cmd.ExecuteReader
            solretor.Read()
            unidade = solretor("strCodUnidade")
            iva = solretor("strCodIVA")
            tipo = solretor("strTipoArtigo")
            familia = solretor("strFamilia")
            entidade = If(IsDBNull(solretor("intEntidadeFornecedora")), Nothing, solretor("intEntidadeFornecedora"))
            solretor.Close()
        Catch ex As Exception
            success = False
        Finally
            conn.Close()
            solretor = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Path of the most recently registered attachment of the given type that is not marked
    ''' deleted; ExecuteScalar keeps only the first row of the descending sort.
    ''' </summary>
    Public Shared Function GetUltimoAnexo(artigo As String, tipo As String) As String
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Dim ultimo As String = String.Empty

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strPath FROM Tbl_Anexos WHERE strCodArtigo = @Codigo AND bitEliminado = 0 AND strTipo = @Tipo ORDER BY dtmDataRegisto DESC"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = artigo
            cmd.Parameters.Add("@Tipo", SqlDbType.NVarChar).Value = tipo
            ultimo = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return ultimo
    End Function

    Public Shared Function GetUltimoPdf(artigo As String) As String
        Return GetUltimoAnexo(artigo, "PDF")
    End Function

    Public Shared Function GetUltimo2D(artigo As String) As String
        Return GetUltimoAnexo(artigo, "2D")
    End Function

    ''' <summary>
    ''' Saves the article in one batch. It inserts when the code is new and otherwise updates every
    ''' editable column with the change date and user; a last statement then syncs bitInativo. Only
    ''' when that batch succeeds are the dimensions rewritten through GravaDimensoes. The two steps
    ''' use separate connections and no transaction, so a dimension failure leaves the saved article
    ''' row in place. strErro receives an ERROR: message on either failure and is empty on success.
    ''' </summary>
    Public Function grava(ByRef strErro As String) As Boolean
        Dim resultado As Boolean = False
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        ' Cleared first so the caller gets an empty string on success.
        strErro = ""

        Try
            conn.Open()
            cmd.Connection = conn
            ' IF NOT EXISTS chooses between insert and update in one round trip. The insert stamps
            ' dtmDataRegisto and strUserRegisto, while the update stamps only dtmDataAlteracao and
            ' strUserAlteracao, so saving an existing article keeps its registration data.
            cmd.CommandText = "IF NOT EXISTS(SELECT strCodArtigo FROM Tbl_Artigos WHERE strCodArtigo = @CodArtigo) " & _
                              "BEGIN INSERT INTO Tbl_Artigos (strCodArtigo, strNomeArtigo, strCodUnidade, strFamilia, " & _
                              "dtmDataRegisto, strUserRegisto, fltPrecoUnitario, fltPrecoCompra, strCodIVA, fltIVA, strCodUnidadeCompra, " & _
                              "strCodUnidadeVenda, fltPVP1, fltPVP2, fltPVP3, strAbreviatura, strObs, strCodBarras, strTipoArtigo, " & _
                              "bitDispCompra, bitDispVenda, bitDispMontagem, bitDispFabrico, strArmazemRececao, strTipoComponente, " & _
                              "intEntidadeFornecedora, strColoracao, strCor, fltCorPercentagem, " & _
                              "fltStockMinimo, bitValidado, strFormato, strMaterial, strTipoMaterial) VALUES (@CodArtigo, @NomeArtigo, " & _
                              "@CodUnidade, @CodFamilia, GETDATE(), @UserRegisto, @PrecoUni, @PrecoCompra, @CodIva, @Iva, @CodUnidadeCmp, @CodUnidadeVnd, " & _
                              "@PVP1, @PVP2, @PVP3, @Abreviatura, @ObsArtigo, @CodBarras, @TipoArtigo, @BitCompra, " & _
                              "@BitVenda, @BitMontagem, @BitFabrico, @CodArmazem, @TipoComponente, @EntidadeFornecedora, @Coloracao, @Cor, @CorPercentagem, " & _
                              "@StockMinimo, @Validado, @Formato, @Material, @TipoMaterial) END " & vbNewLine & _
                              "ELSE BEGIN UPDATE Tbl_Artigos SET " & _
                              "strNomeArtigo = @NomeArtigo, strCodUnidade = @CodUnidade, strFamilia = @CodFamilia, " & _
                              "fltPrecoUnitario = @PrecoUni, fltPrecoCompra = @PrecoCompra, strCodIVA = @CodIva, fltIVA = @Iva, " & _
                              "strCodUnidadeCompra = @CodUnidadeCmp, strCodUnidadeVenda = @CodUnidadeVnd, " & _
                              "fltPVP1 = @PVP1, fltPVP2 = @PVP2, fltPVP3 = @PVP3, strAbreviatura = @Abreviatura, " & _
                              "strObs = @ObsArtigo, strCodBarras = @CodBarras, strTipoArtigo = @TipoArtigo, bitDispCompra = @BitCompra, " & _
                              "bitDispVenda = @BitVenda, bitDispMontagem = @BitMontagem, bitDispFabrico = @BitFabrico, " & _
                              "strArmazemRececao = @CodArmazem, strTipoComponente = @TipoComponente, " & _
                              "intEntidadeFornecedora = @EntidadeFornecedora, strColoracao = @Coloracao, strCor = @Cor, fltCorPercentagem = @CorPercentagem, " & _
                              "fltStockMinimo = @StockMinimo, dtmDataAlteracao = GETDATE(), strUserAlteracao = @UserAlteracao, " & _
                              "bitValidado = @Validado, strFormato = @Formato, strMaterial = @Material, strTipoMaterial = @TipoMaterial WHERE strCodArtigo = @CodArtigo" & _
                              " END " & vbNewLine

            ' Only one branch is appended, and its WHERE matches only a stored flag opposite to
            ' Eliminado, so the inactivity date and user are stamped only when the state changes.
            ' Eliminado True on an active row sets bitInativo to 1; False on an inactive row sets
            ' it back to 0 and stamps that change.
            If Eliminado Then
                cmd.CommandText &= "UPDATE Tbl_Artigos SET bitInativo = @Inativo, dtmDataInativo = GETDATE(), strUserInativo = @UserInativo " & _
                        "WHERE strCodArtigo = @CodArtigo And bitInativo = 0"
            Else
                cmd.CommandText &= "UPDATE Tbl_Artigos SET bitInativo = @Inativo, dtmDataInativo = GETDATE(), strUserInativo = @UserInativo " & _
                        "WHERE strCodArtigo = @CodArtigo And bitInativo = 1"
            End If

            cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = Codigo
            cmd.Parameters.Add("@NomeArtigo", SqlDbType.VarChar).Value = Descricao
            cmd.Parameters.Add("@CodUnidade", SqlDbType.VarChar).Value = CodUnidadeStock
            cmd.Parameters.Add("@CodFamilia", SqlDbType.VarChar).Value = CodFamilia
            cmd.Parameters.Add("@UserRegisto", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            cmd.Parameters.Add("@PrecoUni", SqlDbType.Decimal).Value = PrecoUnitario
            cmd.Parameters.Add("@PrecoCompra", SqlDbType.Decimal).Value = PrecoCompra
            cmd.Parameters.Add("@CodIva", SqlDbType.VarChar).Value = CodIva
            cmd.Parameters.Add("@Iva", SqlDbType.Decimal).Value = IvaPerc
            cmd.Parameters.Add("@CodUnidadeCmp", SqlDbType.VarChar).Value = CodUnidadeCompra
            cmd.Parameters.Add("@CodUnidadeVnd", SqlDbType.VarChar).Value = CodUnidadeVenda
            cmd.Parameters.Add("@PVP1", SqlDbType.Decimal).Value = PVP1
            cmd.Parameters.Add("@PVP2", SqlDbType.Decimal).Value = PVP2
            cmd.Parameters.Add("@PVP3", SqlDbType.Decimal).Value = PVP3
            ' Left keeps at most the first 20 characters, e.g. a 25-character abbreviation is cut
            ' to its first 20.
            cmd.Parameters.Add("@Abreviatura", SqlDbType.VarChar).Value = Left(Abreviatura, 20)
            cmd.Parameters.Add("@ObsArtigo", SqlDbType.NVarChar).Value = Observacoes
            cmd.Parameters.Add("@CodArmazem", SqlDbType.NVarChar).Value = CodArmRececao
            cmd.Parameters.Add("@CodBarras", SqlDbType.NVarChar).Value = CodBarras
            cmd.Parameters.Add("@TipoArtigo", SqlDbType.NVarChar).Value = CodTipoArtigo
            cmd.Parameters.Add("@BitCompra", SqlDbType.Bit).Value = DispCompra
            cmd.Parameters.Add("@BitVenda", SqlDbType.Bit).Value = DispVenda
            cmd.Parameters.Add("@BitMontagem", SqlDbType.Bit).Value = DispMontagem
            cmd.Parameters.Add("@BitFabrico", SqlDbType.Bit).Value = DispFabrico
            cmd.Parameters.Add("@UserAlteracao", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            cmd.Parameters.Add("@Inativo", SqlDbType.Bit).Value = Eliminado
            cmd.Parameters.Add("@UserInativo", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            ' A blank component type or format is stored as an empty string, whereas a blank
            ' material or material type below becomes NULL.
            cmd.Parameters.Add("@TipoComponente", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(CodTipoComponente), "", CodTipoComponente)
            ' If with an Integer and a DBNull operand yields Object, so the parameter can carry
            ' either the supplier id or a database NULL.
            cmd.Parameters.Add("@EntidadeFornecedora", SqlDbType.Int).Value = If(IdEntidadeFornecedora.HasValue, IdEntidadeFornecedora.GetValueOrDefault(), DBNull.Value)
            cmd.Parameters.Add("@Coloracao", SqlDbType.VarChar).Value = CodColoracao
            cmd.Parameters.Add("@Cor", SqlDbType.VarChar).Value = Cor
            cmd.Parameters.Add("@CorPercentagem", SqlDbType.Decimal).Value = CorPerc
            cmd.Parameters.Add("@StockMinimo", SqlDbType.Decimal).Value = StockMinimo
            cmd.Parameters.Add("@Validado", SqlDbType.Bit).Value = Validado
            cmd.Parameters.Add("@Material", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodMaterial), CodMaterial, DBNull.Value)
            cmd.Parameters.Add("@TipoMaterial", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodTipoMaterial), CodTipoMaterial, DBNull.Value)
            cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = If(String.IsNullOrWhiteSpace(CodFormato), "", CodFormato)

            ' All the statements run as one batch on this command; an error in any of them raises
            ' an exception that is handled below.
            cmd.ExecuteNonQuery()

            resultado = True
        Catch ex As Exception
            strErro = "ERROR: " & ex.Message
            resultado = False
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        ' The dimensions are saved only after the article row has been written, and under the
        ' article's code, because GravaDimensoes deletes by Codigo.
        If resultado Then
            resultado = GravaDimensoes()
            If Not resultado Then strErro = "ERROR: Erro ao gravar as dimensões do artigo"
        End If

        Return resultado
    End Function


    ''' <summary>
    ''' Replaces the article's dimensions. All stored rows for Codigo are deleted first, then each
    ''' entry of Dimensoes is inserted. Dimensao.grava only inserts and never updates, so the old
    ''' rows must be gone before the loop. Returns False when the delete or any insert fails. A
    ''' dimension that fails keeps its reason in its own message.
    ''' </summary>
    Private Function GravaDimensoes() As Boolean
        Try
            Dimensao.LimparDimensoes(Codigo)
        Catch ex As Exception
            Return False
        End Try
        Dim ok As Boolean = True
        ' The loop does not stop at the first failure, so every dimension is attempted and ok
        ' reports whether all of them succeeded.
        For Each d In Dimensoes
            If Not d.grava() Then
                ok = False
            End If
        Next
        Return ok
    End Function


    ''' <summary>
    ''' True when the articles view has a row whose code starts with CodMaterial and whose
    ''' dimensions D1 to D4 fit the requested sizes. A size of 0 or less adds no condition. A fixed
    ''' dimension must lie between the lower and upper bounds, while a variable one only needs to
    ''' reach the lower bound. Failures return False.
    ''' </summary>
    Public Shared Function ExisteArtigoMaterial(CodMaterial As String, D1 As Decimal, D2 As Decimal, D3 As Decimal, D4 As Decimal, Optional Tol As Integer = 0, Optional Cima As Boolean = False, Optional Baixo As Boolean = False) As Boolean
        Dim result As Boolean = False
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        ' Tol widens the range only in the enabled directions. D1 = 100 and Tol = 5 give 100 to
        ' 105 with Cima only, 95 to 100 with Baixo only, 95 to 105 with both, and exactly 100 with
        ' neither. The lower bound never drops below 0, e.g. D1 = 3, Tol = 5 with Baixo gives a
        ' minimum of 0.
        Dim D1MaxTol As Decimal = If(Tol <> 0 AndAlso Cima, D1 + Tol, D1)
        Dim D1MinTol As Decimal = If(Tol <> 0 AndAlso Baixo, Math.Max(D1 - Tol, 0), D1)

        Dim D2MaxTol As Decimal = If(Tol <> 0 AndAlso Cima, D2 + Tol, D2)
        Dim D2MinTol As Decimal = If(Tol <> 0 AndAlso Baixo, Math.Max(D2 - Tol, 0), D2)

        Dim D3MaxTol As Decimal = If(Tol <> 0 AndAlso Cima, D3 + Tol, D3)
        Dim D3MinTol As Decimal = If(Tol <> 0 AndAlso Baixo, Math.Max(D3 - Tol, 0), D3)

        Dim D4MaxTol As Decimal = If(Tol <> 0 AndAlso Cima, D4 + Tol, D4)
        Dim D4MinTol As Decimal = If(Tol <> 0 AndAlso Baixo, Math.Max(D4 - Tol, 0), D4)

        Try
            conn.Open()
            cmd.Connection = conn
            ' A dimension's clause is appended only for a positive size, while all eight bound
            ' parameters are still added. A row whose [Dn Variável] is NULL satisfies neither
            ' branch of that dimension's clause.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM USR_SOLRETOR3_VIEW_ArtigosDimensoes WHERE Código LIKE @Codigo " & _
                              If(D1 > 0, "AND (((D1 BETWEEN @D1Min AND @D1Max) AND [D1 Variável] = 0) OR (D1 >= @D1Min AND [D1 Variável] = 1)) ", " ") & _
                              If(D2 > 0, "AND (((D2 BETWEEN @D2Min AND @D2Max) AND [D2 Variável] = 0) OR (D2 >= @D2Min AND [D2 Variável] = 1)) ", " ") & _
                              If(D3 > 0, "AND (((D3 BETWEEN @D3Min AND @D3Max) AND [D3 Variável] = 0) OR (D3 >= @D3Min AND [D3 Variável] = 1)) ", " ") & _
                              If(D4 > 0, "AND (((D4 BETWEEN @D4Min AND @D4Max) AND [D4 Variável] = 0) OR (D4 >= @D4Min AND [D4 Variável] = 1)) ", " ") & _
                              ") THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            ' The trailing % makes the LIKE a prefix match on the view's Código column, e.g.
            ' CodMaterial "AL" matches "AL100".
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = CodMaterial & "%"
            cmd.Parameters.Add("@D1Min", SqlDbType.Decimal).Value = D1MinTol
            cmd.Parameters.Add("@D1Max", SqlDbType.Decimal).Value = D1MaxTol
            cmd.Parameters.Add("@D2Min", SqlDbType.Decimal).Value = D2MinTol
            cmd.Parameters.Add("@D2Max", SqlDbType.Decimal).Value = D2MaxTol
            cmd.Parameters.Add("@D3Min", SqlDbType.Decimal).Value = D3MinTol
            cmd.Parameters.Add("@D3Max", SqlDbType.Decimal).Value = D3MaxTol
            cmd.Parameters.Add("@D4Min", SqlDbType.Decimal).Value = D4MinTol
            cmd.Parameters.Add("@D4Max", SqlDbType.Decimal).Value = D4MaxTol
            result = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns the article's fltPVP1 value, which grava writes from PVP1; it is 0 when the query or
    ''' conversion fails.
    ''' </summary>
    Public Shared Function GetPrecoUnitario(artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Decimal
        Dim preco As Decimal = 0
        Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        conn1.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, conn1)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "SELECT fltPVP1 FROM Tbl_Artigos WHERE strCodArtigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = artigo
            preco = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn1.Close()
            cmd = Nothing
            conn1 = Nothing
        End Try

        Return preco
    End Function

    ''' <summary>
    ''' Uses the article's own strLocalizacao when the code exists in Tbl_Artigos. Otherwise it
    ''' falls back to the reception location from the reception-warehouse view, so a code that is
    ''' absent from Tbl_Artigos can still get a location.
    ''' </summary>
    Public Shared Function GetLocalizacao(Artigo As String) As String
        Dim localizacao As String = String.Empty
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "IF EXISTS (SELECT TOP 1 * FROM Tbl_Artigos WHERE strCodArtigo = @Artigo) " & _
                              "   SELECT strLocalizacao " & _
                              "   FROM Tbl_Artigos " & _
                              "   WHERE strCodArtigo = @Artigo" & vbNewLine & _
                              "ELSE" & vbNewLine & _
                              "   SELECT StrLocalizacaoRececao " & _
                              "   FROM USR_SOLRETOR3_VIEW_Artigos_ArmazemRececao " & _
                              "   WHERE strCodArtigo = @Artigo"
            cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
            localizacao = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return localizacao
    End Function

    ''' <summary>
    ''' Supplier entity id of the article; it stays Nothing when the query or conversion fails.
    ''' </summary>
    Public Shared Function GetEntidadeFornecedora(Artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer?
        Dim fornecedor As Integer? = Nothing
        Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        conn1.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, conn1)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try

            cmd.CommandText = "SELECT intEntidadeFornecedora " & _
                              "   FROM Tbl_Artigos " & _
                              "   WHERE strCodArtigo = @Artigo"
            cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
            fornecedor = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn1.Close()
            cmd = Nothing
            conn1 = Nothing
        End Try

        Return fornecedor
    End Function

    ''' <summary>
    ''' True when the article has a non-blank format code; a failed query in GetFormato counts as
    ''' having no format.
    ''' </summary>
    Public Shared Function HasFormato(artigo As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(GetFormato(artigo))
    End Function

    ''' <summary>
    ''' Articles whose component type is flagged bitEmbalamento in Tbl_TiposComponente, ordered by
    ''' code; inactive ones are left out unless inativos is True. Each row is read in its own Try,
    ''' so a row that fails conversion is skipped and the rest still load.
    ''' </summary>
    Public Shared Function getListaEmbalamento(Optional inativos As Boolean = False) As List(Of Class_SolretorArtigo)
        Dim retorno As New List(Of Class_SolretorArtigo)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim solretor As SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strCodArtigo, strNomeArtigo, bitInativo FROM Tbl_Artigos WHERE strTipoComponente IN " & _
                              "(SELECT strCodigo FROM Tbl_TiposComponente WHERE bitEmbalamento = 1)" & If(inativos, " ", " AND bitInativo = 0 ") & _
                              "ORDER BY strCodArtigo"
            solretor = cmd.ExecuteReader
            While solretor.Read
                Dim row As New Class_SolretorArtigo
                Try
                    row.Codigo = solretor("strCodArtigo")
                    row.Descricao = solretor("strNomeArtigo")
                    ' A NULL inactivity flag counts as active.
                    row.Eliminado = If(IsDBNull(solretor("bitInativo")), False, solretor("bitInativo"))
                    retorno.Add(row)
                Catch ex As Exception

                Finally
                    row = Nothing
                End Try
            End While
            solretor.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            solretor = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Table of every article code and name under the captions Componente and Descrição, plus an
    ''' Artigo column that holds an empty string on every row. A SqlException is shown in a message
    ''' box, and an empty table is returned.
    ''' </summary>
    Public Shared Function GetListaView() As DataTable
        Dim resultados As New DataTable()
        Dim SqlString As String
        SqlString = "SELECT '' AS [Artigo], strCodArtigo AS [Componente], strNomeArtigo AS [Descrição] FROM Tbl_Artigos " & _
                    "ORDER BY strCodArtigo ASC"
        Try
            Dim A As New SqlDataAdapter(SqlString, Class_SolretorGlobais.conexao) 'Apply Connection String
            resultados.Locale = CultureInfo.InvariantCulture
            A.Fill(resultados)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return resultados
    End Function

    ''' <summary>
    ''' Returns the matching rows themselves, with each dimension's name, value and variable flag.
    ''' It uses the same prefix match, tolerance bounds and per-dimension rules as
    ''' ExisteArtigoMaterial.
    ''' </summary>
    Public Shared Function GetArtigosPorDimensaoView(CodMaterial As String, D1 As Decimal, D2 As Decimal, D3 As Decimal, D4 As Decimal, Optional Tol As Integer = 0, Optional Cima As Boolean = False, Optional Baixo As Boolean = False) As DataTable
        ' The bounds are computed as in ExisteArtigoMaterial, e.g. D2 = 50 and Tol = 2 with both
        ' Baixo and Cima give 48 to 52.
        Dim D1MinTol As Decimal = If(Tol <> 0 AndAlso Baixo, Math.Max(D1 - Tol, 0), D1)
        Dim D1MaxTol As Decimal = If(Tol <> 0 AndAlso Cima, D1 + Tol, D1)
        Dim D2MinTol As Decimal = If(Tol <> 0 AndAlso Baixo, Math.Max(D2 - Tol, 0), D2)
        Dim D2MaxTol As Decimal = If(Tol <> 0 AndAlso Cima, D2 + Tol, D2)
        Dim D3MinTol As Decimal = If(Tol <> 0 AndAlso Baixo, Math.Max(D3 - Tol, 0), D3)
        Dim D3MaxTol As Decimal = If(Tol <> 0 AndAlso Cima, D3 + Tol, D3)
        Dim D4MinTol As Decimal = If(Tol <> 0 AndAlso Baixo, Math.Max(D4 - Tol, 0), D4)
        Dim D4MaxTol As Decimal = If(Tol <> 0 AndAlso Cima, D4 + Tol, D4)

        Dim resultados As New DataTable()
        ' COALESCE turns a NULL variable flag into false only in the output columns; the WHERE
        ' clauses still test the raw view value.
        Dim SqlString As String = "SELECT Código, Descrição, [Nome D1], D1, CAST(COALESCE([D1 Variável], 0) AS BIT) AS [D1 Variável], " & _
                                  "[Nome D2], D2, CAST(COALESCE([D2 Variável], 0) AS BIT) AS [D2 Variável], " & _
                                  "[Nome D3], D3, CAST(COALESCE([D3 Variável], 0) AS BIT) AS [D3 Variável], " & _
                                  "[Nome D4], D4, CAST(COALESCE([D4 Variável], 0) AS BIT) AS [D4 Variável] " & _
                                  "FROM USR_SOLRETOR3_VIEW_ArtigosDimensoes WHERE Código LIKE @Codigo " & _
                                  If(D1 > 0, "AND (((D1 BETWEEN @D1Min AND @D1Max) AND [D1 Variável] = 0) OR (D1 >= @D1Min AND [D1 Variável] = 1)) ", " ") & _
                                  If(D2 > 0, "AND (((D2 BETWEEN @D2Min AND @D2Max) AND [D2 Variável] = 0) OR (D2 >= @D2Min AND [D2 Variável] = 1)) ", " ") & _
                                  If(D3 > 0, "AND (((D3 BETWEEN @D3Min AND @D3Max) AND [D3 Variável] = 0) OR (D3 >= @D3Min AND [D3 Variável] = 1)) ", " ") & _
                                  If(D4 > 0, "AND (((D4 BETWEEN @D4Min AND @D4Max) AND [D4 Variável] = 0) OR (D4 >= @D4Min AND [D4 Variável] = 1)) ", " ")
        Try
            Dim A As New SqlDataAdapter(SqlString, Class_SolretorGlobais.conexao) 'Apply Connection String
            A.SelectCommand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = CodMaterial & "%"
            A.SelectCommand.Parameters.Add("@D1Min", SqlDbType.Decimal).Value = D1MinTol
            A.SelectCommand.Parameters.Add("@D1Max", SqlDbType.Decimal).Value = D1MaxTol
            A.SelectCommand.Parameters.Add("@D2Min", SqlDbType.Decimal).Value = D2MinTol
            A.SelectCommand.Parameters.Add("@D2Max", SqlDbType.Decimal).Value = D2MaxTol
            A.SelectCommand.Parameters.Add("@D3Min", SqlDbType.Decimal).Value = D3MinTol
            A.SelectCommand.Parameters.Add("@D3Max", SqlDbType.Decimal).Value = D3MaxTol
            A.SelectCommand.Parameters.Add("@D4Min", SqlDbType.Decimal).Value = D4MinTol
            A.SelectCommand.Parameters.Add("@D4Max", SqlDbType.Decimal).Value = D4MaxTol
            resultados.Locale = CultureInfo.InvariantCulture
            A.Fill(resultados)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return resultados
    End Function

End Class
