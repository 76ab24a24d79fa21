' Loads, checks and saves manufacturing orders and their lines in SQL Server tables. Most methods
' build a connection from Class_SolretorGlobais.conexao and close it in a Finally block. Shared
' order-level methods find the next document hash, test whether a number exists, list orders from
' the fabrication and assembly headers, and find the next order due on a machine. The nested Linha
' class holds one order line; GetLinhas and GetLinhasFichaProduto build lines from stored rows or
' from a mold's component sheet, and grava chooses insert or update through isNew before saving
' components and packaging. Most failures are caught and show up only as empty, Nothing or False
' results.
Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemFabrico
    Inherits PELVETOR.Class_SolretorOrdem
    Implements ISolretorDocumento

    ''' <summary>
    ''' Returns the hash of the next header of the same company and document type whose number is
    ''' above this order's number, or Nothing when there is none or the query fails.
    ''' </summary>
    Public Function GetNextDoc() As String Implements ISolretorDocumento.GetNextDoc
        Dim result As String = String.Empty
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Try
            cn.Open()
            cmd.Connection = cn
            ' The SUBSTRING skips LEN(strTipoDoc)+1 characters of strNumero and casts the rest to
            ' INT. With type "AB" and number "AB-900042" it starts at position 4 and yields
            ' 900042; the length argument may run past the end, which SUBSTRING allows. Any header
            ' whose remainder is not numeric makes the CAST fail, and the Catch then returns
            ' Nothing. Ties on number are resolved by strAno and then intNumero ascending, so the
            ' lowest following order wins.
            cmd.CommandText = "SELECT TOP 1 strHash " &
                                "FROM Mov_OrdensFabrico_Cab " &
                                "WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND CAST(SUBSTRING(strNumero, LEN(strTipoDoc)+2, LEN(strNumero) - LEN(strTipoDoc)+1) AS INT) > @NumeroEnc " &
                                "ORDER BY strAno ASC, intNumero ASC"

            cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = Me.CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.Int).Value = Me.Ano
            ' The comparison key is this order's year followed by its zero-padded number, built
            ' the same way as the stored number's remainder, then sent as an Int. For year "9" and
            ' number 42 it is "900042", so 900042 is compared against each header.
            cmd.Parameters.Add("@NumeroEnc", SqlDbType.Int).Value = getStrNumero(Me.Ano, Me.Numero_Int)
            ' ExecuteScalar returns Nothing when no row matches, so result stays Nothing in that
            ' case as well.
            result = cmd.ExecuteScalar()

        Catch ex As Exception
            result = Nothing
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Joins the year text with the number padded on the left with zeros to at least five digits.
    ''' For ano "9" and nr 42 the result is "900042". PadLeft never truncates, so nr 123456 keeps
    ''' all six digits and gives "9123456".
    ''' </summary>
    Public Shared Function getStrNumero(ano As String, nr As Integer) As String
        Return ano & nr.ToString.PadLeft(5, "0")
    End Function

    ''' <summary>
    ''' Reports whether any fabrication header has exactly this strNumero. Company and document type
    ''' are not part of the match. A query error also returns False, so a False result can mean
    ''' either absence or failure.
    ''' </summary>
    Public Overloads Shared Function Existe(nr_documento As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim isExiste As Boolean = False
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        cn.Open()
        ' When the caller supplies a connection the query runs on it and can join the caller's
        ' transaction. The local connection is still opened and closed regardless.
        cmd.Connection = If(conn Is Nothing, cn, conn)
        If Not trans Is Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_OrdensFabrico_Cab WHERE strNumero = @Numero) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@Numero", SqlDbType.VarChar).Value = nr_documento
            isExiste = cmd.ExecuteScalar()
        Catch ex As Exception
            isExiste = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return isExiste
    End Function

    ''' <summary>
    ''' Lists orders as base Class_SolretorOrdem objects, newest registration first. The two machine
    ''' flags choose the filter: both true keeps every machine state, only one true keeps orders
    ''' with or without a machine, and both false applies no filter at all. In that last case the
    ''' tipoDoc filter is also dropped.
    ''' </summary>
    Public Shared Function GetLista(comMaquina As Boolean, semMaquina As Boolean, excluirPlnSimplificado As Boolean, Optional tipoDoc As String = "") As List(Of Class_SolretorOrdem)
        Dim lista As New List(Of Class_SolretorOrdem)
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim reader As SqlDataReader
        Dim where As String = String.Empty

        ' With both flags set, where holds only the optional type filter. It may stay empty, and
        ' then the query has no extra condition.
        If comMaquina And semMaquina Then
            where = If(Not String.IsNullOrWhiteSpace(tipoDoc), "strTipoDoc = @TipoDoc", "")
        ElseIf comMaquina Then
            where = "(strMaquina IS NOT NULL AND strMaquina <> '')" & If(Not String.IsNullOrWhiteSpace(tipoDoc), " AND strTipoDoc = @TipoDoc", "")
        ElseIf semMaquina Then
            where = "(strMaquina IS NULL OR strMaquina = '')" & If(Not String.IsNullOrWhiteSpace(tipoDoc), " AND strTipoDoc = @TipoDoc", "")
        End If

        Try
            cn.Open()
            cmd.Connection = cn
            ' @TipoDoc is always added, even when the command text does not reference it. SQL
            ' Server accepts unused parameters.
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc

            ' Types flagged for fabrication planning are read only from the assembly header table.
            ' The excluirPlnSimplificado flag has no effect on this branch.
            If Class_SolretorTiposDocumento.IsDisponivelPlaneamentoFabrico(tipoDoc) Then
                cmd.CommandText = "SELECT intId, strNumero, strHash, strNumExterno, strCodCliente, dtmDataRegisto " &
                                  "FROM Mov_OrdensMontagem_Cab " & If(Not String.IsNullOrWhiteSpace(where), "WHERE " & where & " ", " ") &
                                  "ORDER BY dtmDataRegisto DESC"
            Else
                ' Otherwise fabrication headers are combined with assembly headers. Fabrication
                ' rows whose type is flagged bitDefaultDepOFOM are excluded, and assembly rows are
                ' kept only when their type is flagged bitDispPlanFabrico. UNION drops rows that
                ' are identical across both sets, and the final ORDER BY sorts the combined
                ' result. The same where clause is appended to both halves, so machine and type
                ' filters apply to each table.
                cmd.CommandText = "SELECT intId, strNumero, strHash, strNumExterno, strCodCliente, dtmDataRegisto    FROM Mov_OrdensFabrico_Cab    WHERE strTipoDoc NOT IN (SELECT strAbreviatura FROM Tbl_TiposDocumentos WHERE bitDefaultDepOFOM = 1)" & If(Not String.IsNullOrWhiteSpace(where), "  AND " & where, "") & vbCrLf &
                                  "UNION" & vbCrLf &
                                  "   SELECT intId, strNumero, strHash, strNumExterno, strCodCliente, dtmDataRegisto    FROM Mov_OrdensMontagem_Cab    WHERE strTipoDoc IN (SELECT strAbreviatura FROM Tbl_TiposDocumentos WHERE bitDispPlanFabrico = 1) " & If(excluirPlnSimplificado, " AND bitPlaneamentoSimplificado = 0", "") & If(Not String.IsNullOrWhiteSpace(where), " AND " & where, "") & vbCrLf &
                                  "ORDER BY dtmDataRegisto DESC"
            End If
            reader = cmd.ExecuteReader()

            ' A row that fails to map, for example when strNumero or strHash is NULL, is skipped
            ' by the inner Catch and the loop continues. dtmDataRegisto is read only for ordering
            ' and is not stored on the object.
            While reader.Read()
                Dim ordem As New Class_SolretorOrdem
                With ordem
                    Try
                        .Id = reader("intId")
                        .Numero_Str = reader("strNumero")
                        .NumeroExterno = If(IsDBNull(reader("strNumExterno")), "", reader("strNumExterno"))
                        .Hash = reader("strHash")
                        .Cliente = If(IsDBNull(reader("strCodCliente")), "", reader("strCodCliente"))

                        lista.Add(ordem)
                    Catch exRd As Exception
                    End Try
                End With
            End While
            reader.Close()

        Catch ex As Exception
        Finally
            cn.Close()
            reader = Nothing
            cmd = Nothing
            cn = Nothing
        End Try

        Return lista
    End Function

    ''' <summary>
    ''' Finds the order on a machine whose end date comes first after the given date. It looks at
    ''' header end dates and at interruption end dates of that machine's orders, then loads the full
    ''' order through GetDados.
    ''' </summary>
    Shared Function getProxima(maquina As String, data As Date) As PELVETOR.Class_SolretorOrdemFabrico
        Dim obj As Class_SolretorOrdemFabrico = New Class_SolretorOrdemFabrico
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Try
            cn.Open()
            cmd.Connection = cn

            ' Each inner SELECT picks its own earliest candidate, the UNION merges the two, and
            ' the outer TOP 1 ordered by dtmDataFim keeps the overall earliest. Interruptions are
            ' tied to the machine through the strMaquina of their parent header, looked up by
            ' strHashOF.
            cmd.CommandText = "SELECT TOP 1 [Hash]" & vbCrLf &
                              "FROM (SELECT * FROM (SELECT TOP 1 strHash AS [Hash], dtmDataFim FROM Mov_OrdensFabrico_Cab WHERE strMaquina = @Maquina AND dtmDataFim > @Data ORDER BY dtmDataFim ASC) AS T_Ordens" & vbCrLf &
                              "UNION" & vbCrLf &
                              "SELECT * FROM (SELECT TOP 1 strHashOF AS [Hash], dtmDataFim FROM Mov_OrdensFabrico_Interrupcoes WHERE (SELECT strMaquina FROM Mov_OrdensFabrico_Cab WHERE Mov_OrdensFabrico_Cab.strHash = strHashOF) = @Maquina AND dtmDataFim > @Data ORDER BY dtmDataFim ASC) AS T_Interrupcoes) AS T_Maquinas ORDER BY dtmDataFim ASC"
            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
            ' Typed as Date, the parameter loses its time of day. A call for 10:00 therefore
            ' compares against midnight of that day, and orders ending earlier that same day still
            ' qualify.
            cmd.Parameters.Add("@Data", SqlDbType.Date).Value = data
            ' When nothing matches, ExecuteScalar returns Nothing and Hash is set to Nothing
            ' before GetDados runs.
            obj.Hash = cmd.ExecuteScalar()

            ' obj is replaced by whatever GetDados returns. On an exception the method returns the
            ' object as it stood, possibly holding only Hash.
            obj = obj.GetDados()
        Catch ex As Exception
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return obj
    End Function

    Partial Public Class Linha
        ''' <summary>
        ''' Key fields are Id, company, type, year, number and Artigo. Defaults are 0 or empty
        ''' strings, which let a new line be filled before saving.
        ''' </summary>
        Private _Id As Integer = 0
        Private _CodEmp As String = String.Empty
        Private _TipoDoc As String = String.Empty
        Private _Ano As Integer = 0
        Private _Numero_Int As Integer = 0
        Private _Artigo As String = String.Empty
        Private _DescricaoArtigo As String = String.Empty
        Private _HashCab As String = String.Empty
        Private _Qtd As Decimal = 0
        Private _Cavidades As Integer = 0
        Private _PesoMoldacao As Decimal = 0
        Private _Ciclos As Integer = 0
        ''' <summary>
        ''' Starts as an empty table, so grava can read Rows.Count on a line that never had
        ''' packaging assigned.
        ''' </summary>
        Private _Embalamentos As New DataTable
        Private _ObsInternas As String = String.Empty
        Private _ObsExternas As String = String.Empty
        Private _Incompativel As Boolean = False
        ''' <summary>
        ''' Starts as an empty list, so grava skips component saving when nothing was added.
        ''' </summary>
        Private _Compostos As New List(Of Class_SolretorOrdemFabrico.Composto)
        Private _Selecionado As Boolean = False
        Private _DataRegisto, _DataAlteracao, _DataAnulado As Date
        Private _UserRegisto As String = String.Empty
        Private _UserAlteracao As String = String.Empty
        Private _Anulado As Boolean = False
        Private _UserAnulado As String = String.Empty
        ''' <summary>
        ''' Set when a component save fails, carrying that component's message up to the caller of
        ''' grava.
        ''' </summary>
        Public Property message As String = String.Empty
        ''' <summary>
        ''' Reset to 0 at the start of each grava; only a positive value after the main write lets
        ''' components and packaging be saved.
        ''' </summary>
        Public Property afected_rows As Integer = 0

        Public Property Id As Integer
            Set(value As Integer)
                _Id = value
            End Set
            Get
                Return _Id
            End Get
        End Property
        Public Property CodEmp As String
            Set(value As String)
                _CodEmp = value
            End Set
            Get
                Return _CodEmp
            End Get
        End Property
        Public Property TipoDoc As String
            Set(value As String)
                _TipoDoc = value
            End Set
            Get
                Return _TipoDoc
            End Get
        End Property
        Public Property Ano As Integer
            Set(value As Integer)
                _Ano = value
            End Set
            Get
                Return _Ano
            End Get
        End Property
        Public Property Numero_Int As Integer
            Set(value As Integer)
                _Numero_Int = value
            End Set
            Get
                Return _Numero_Int
            End Get
        End Property
        Public Property Artigo As String
            Set(value As String)
                _Artigo = value
            End Set
            Get
                Return _Artigo
            End Get
        End Property
        Public Property DescricaoArtigo As String
            Set(value As String)
                _DescricaoArtigo = value
            End Set
            Get
                Return _DescricaoArtigo
            End Get
        End Property
        Public Property HashCab As String
            Set(value As String)
                _HashCab = value
            End Set
            Get
                Return _HashCab
            End Get
        End Property
        Public Property Qtd As Decimal
            Set(value As Decimal)
                _Qtd = value
            End Set
            Get
                Return _Qtd
            End Get
        End Property
        Public Property Cavidades As Integer
            Set(value As Integer)
                _Cavidades = value
            End Set
            Get
                Return _Cavidades
            End Get
        End Property
        Public Property PesoMoldacao As Decimal
            Set(value As Decimal)
                _PesoMoldacao = value
            End Set
            Get
                Return _PesoMoldacao
            End Get
        End Property
        Public Property Ciclos As Integer
            Set(value As Integer)
                _Ciclos = value
            End Set
            Get
                Return _Ciclos
            End Get
        End Property
        Public Property Embalamentos As DataTable
            Set(value As DataTable)
                _Embalamentos = value
            End Set
            Get
                Return _Embalamentos
            End Get
        End Property
        Public Property ObsInternas As String
            Set(value As String)
                _ObsInternas = value
            End Set
            Get
                Return _ObsInternas
            End Get
        End Property
        Public Property ObsExternas As String
            Set(value As String)
                _ObsExternas = value
            End Set
            Get
                Return _ObsExternas
            End Get
        End Property
        Public Property Incompativel As Boolean
            Set(value As Boolean)
                _Incompativel = value
            End Set
            Get
                Return _Incompativel
            End Get
        End Property
        Public Property Compostos As List(Of Class_SolretorOrdemFabrico.Composto)
            Set(value As List(Of Class_SolretorOrdemFabrico.Composto))
                _Compostos = value
            End Set
            Get
                Return _Compostos
            End Get
        End Property
        Public Property Selecionado As Boolean
            Set(value As Boolean)
                _Selecionado = value
            End Set
            Get
                Return _Selecionado
            End Get
        End Property
        Public Property DataRegisto As Date
            Set(value As Date)
                _DataRegisto = value
            End Set
            Get
                Return _DataRegisto
            End Get
        End Property
        Public Property UserRegisto As String
            Set(value As String)
                _UserRegisto = value
            End Set
            Get
                Return _UserRegisto
            End Get
        End Property
        Public Property DataAlteracao As Date
            Set(value As Date)
                _DataAlteracao = value
            End Set
            Get
                Return _DataAlteracao
            End Get
        End Property
        Public Property UserAlteracao As String
            Set(value As String)
                _UserAlteracao = value
            End Set
            Get
                Return _UserAlteracao
            End Get
        End Property
        Public Property Anulado As Boolean
            Set(value As Boolean)
                _Anulado = value
            End Set
            Get
                Return _Anulado
            End Get
        End Property
        Public Property DataAnulado As Date
            Set(value As Date)
                _DataAnulado = value
            End Set
            Get
                Return _DataAnulado
            End Get
        End Property
        Public Property UserAnulado As String
            Set(value As String)
                _UserAnulado = value
            End Set
            Get
                Return _UserAnulado
            End Get
        End Property

        ''' <summary>
        ''' Reads the stored lines of one order, by default only those flagged bitSelecionado = 1.
        ''' Each line is then completed through getdata on its own connection, so a large order runs
        ''' one extra round of queries per line.
        ''' </summary>
        Public Shared Function GetLinhas(codEmp As String, tipoDoc As String, ano As String, numero As Integer, Optional ApenasSelecionados As Boolean = True) As List(Of Class_SolretorOrdemFabrico.Linha)
            Dim list As New List(Of Class_SolretorOrdemFabrico.Linha)
            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Dim reader As SqlDataReader

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strArtigo " &
                                  "FROM Mov_OrdensFabrico_Lin WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero" & If(ApenasSelecionados, " AND bitSelecionado = 1", "")
                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = codEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
                ' The integer number is sent as NVarChar and compared with intNumero, so SQL
                ' Server converts it back for the match.
                cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = numero
                reader = cmd.ExecuteReader()

                While reader.Read()
                    Dim linha As New Class_SolretorOrdemFabrico.Linha
                    With linha
                        .Id = reader("intId")
                        .CodEmp = reader("strCodEmp")
                        .TipoDoc = reader("strTipoDoc")
                        ' strAno is stored as text but Ano is an Integer, so VB converts it on
                        ' assignment. A non-numeric year throws and ends the loop, and the lines
                        ' read so far are returned.
                        .Ano = reader("strAno")
                        .Numero_Int = reader("intNumero")
                        .Artigo = reader("strArtigo")
                        .getdata(Nothing, Nothing)
                        list.Add(linha)
                    End With
                End While
                reader.Close()

            Catch ex As Exception
            Finally
                cn.Close()
                reader = Nothing
                cmd = Nothing
                cn = Nothing
            End Try

            Return list
        End Function

        ''' <summary>
        ''' Builds unsaved lines from a mold's component sheet: one per distinct article row of the
        ''' composite with the given code that is not deleted. Company, type, year, number and Id
        ''' keep their defaults.
        ''' </summary>
        Shared Function GetLinhasFichaProduto(molde As String) As List(Of Class_SolretorOrdemFabrico.Linha)
            Dim list As New List(Of Class_SolretorOrdemFabrico.Linha)
            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Dim reader As SqlDataReader

            Try
                cn.Open()
                cmd.Connection = cn
                ' The description comes from a correlated lookup in Tbl_Artigos. When no article
                ' matches it is NULL, the assignment below fails, and the list ends at that row.
                cmd.CommandText = "SELECT DISTINCT strCodArtigo, (SELECT TOP 1 strNomeArtigo FROM Tbl_Artigos WHERE strCodArtigo = Tbl_Artigos_Compostos.strCodArtigo) AS [Descricao], fltQtd, intCavidades, fltPesoMoldacao, fltCiclos " &
                                  "FROM Tbl_Artigos_Compostos " &
                                  "WHERE strCodComposto = @Molde AND bitEliminado = 0"
                cmd.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = molde
                reader = cmd.ExecuteReader()

                While reader.Read()
                    Dim linha As New Class_SolretorOrdemFabrico.Linha
                    With linha
                        .Artigo = reader("strCodArtigo")
                        .DescricaoArtigo = reader("Descricao")
                        .Qtd = reader("fltQtd")
                        .Cavidades = reader("intCavidades")
                        .PesoMoldacao = reader("fltPesoMoldacao")
                        ' Ciclos is an Integer while fltCiclos is a float, so VB rounds on
                        ' assignment using banker's rounding. For example, 2.5 becomes 2 and 3.5
                        ' becomes 4.
                        .Ciclos = reader("fltCiclos")
                        ' Packaging is loaded per article as each line is built, costing one extra
                        ' call per component row.
                        .Embalamentos = Class_SolretorOrdemFabrico.Linha.Embalamento.getListaDaFichaProduto(.Artigo)
                        list.Add(linha)
                    End With
                End While
                reader.Close()

            Catch ex As Exception
            Finally
                cn.Close()
                reader = Nothing
                cmd = Nothing
                cn = Nothing
            End Try

            Return list
        End Function

        ''' <summary>
        ''' Returns the formula components of an order. If any saved formula rows exist for the
        ''' order header, those are returned; otherwise default components for the article are read
        ''' from the mold components view, limited to rows with bitCalculoPercentagem = 1.
        ''' </summary>
        Public Shared Function GetLinhasFormula(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer, Artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Formula.Linha)
            Dim lista As New List(Of Formula.Linha)
            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            cn.Open()
            cmd.Connection = If(conn Is Nothing, cn, conn)
            If Not trans Is Nothing Then cmd.Transaction = trans

            Try
                ' The existence test and the saved-rows query use only company, type, year and
                ' number, not the article. Once any formula row is saved for the order, @Artigo
                ' affects nothing. Both branches alias their columns identically so one reader
                ' loop serves either result.
                cmd.CommandText = "IF EXISTS (SELECT * FROM Mov_OrdensFabrico_Formula WHERE strCodEmp = @CodEmp AND strTipoDoc = @Tipo AND strAno = @Ano AND intNumero = @Numero) BEGIN " &
                                  "SELECT [strTipoComponente] AS [col_consumo_formula_tipo], [strComponente] AS [col_consumo_formula_codigo], [strDescricaoComponente] AS [col_consumo_formula_descricao], [fltPercentagem] AS [col_consumo_formula_percentagem], CONVERT(BIT, [bitEstufar]) AS [col_consumo_formula_estufar], [fltEstufarTemp] AS [col_consumo_formula_temp], [intEstufarDuracao] AS [col_consumo_formula_duracao], CONVERT(BIT, 0) AS [col_consumo_formula_alterado], CONVERT(BIT, [bitEliminado]) AS [col_consumo_formula_eliminado], [updateStamp] AS [col_consumo_formula_timestamp] FROM Mov_OrdensFabrico_Formula WHERE strCodEmp = @CodEmp AND strTipoDoc = @Tipo AND strAno = @Ano AND intNumero = @Numero " &
                                  "END ELSE BEGIN " &
                                  "SELECT [strTipoComponente] AS [col_consumo_formula_tipo], strCodComposto AS [col_consumo_formula_codigo], strNomeArtigo AS [col_consumo_formula_descricao], fltQtdPercentagem AS [col_consumo_formula_percentagem], CONVERT(BIT, [bitEstufa]) AS [col_consumo_formula_estufar], [fltEstufaTemperatura] AS [col_consumo_formula_temp], [intEstufaTempo] AS [col_consumo_formula_duracao], CONVERT(BIT, 0) AS [col_consumo_formula_alterado], CONVERT(BIT, 0) AS [col_consumo_formula_eliminado], NULL AS [col_consumo_formula_timestamp] FROM USR_SOLRETOR3_VIEW_Moldes_Componentes WHERE strCodArtigo = @Artigo AND bitCalculoPercentagem = 1 " &
                                  "END"
                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                cmd.Parameters.Add("@Tipo", SqlDbType.NVarChar).Value = TipoDoc
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim linhaFormula As New Formula.Linha
                        With linhaFormula
                            .TipoComponente = reader("col_consumo_formula_tipo")
                            .Componente = reader("col_consumo_formula_codigo")
                            .DescricaoComponente = reader("col_consumo_formula_descricao")
                            .Percentagem = reader("col_consumo_formula_percentagem")
                            .Estufar = reader("col_consumo_formula_estufar")
                            .EstufarTemperatura = reader("col_consumo_formula_temp")
                            .EstufarDuracao = reader("col_consumo_formula_duracao")
                            .Eliminado = reader("col_consumo_formula_eliminado")
                            ' Default rows have a NULL timestamp, which becomes Nothing here.
                            ' Saved rows carry their updateStamp, so a caller can tell the two
                            ' apart. The always-zero col_consumo_formula_alterado column is not
                            ' read.
                            .Timestamp = If(IsDBNull(reader("col_consumo_formula_timestamp")), Nothing, reader("col_consumo_formula_timestamp"))
                            lista.Add(linhaFormula)
                        End With
                    End While
                    reader.Close()
                End Using

            Catch ex As Exception
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return lista
        End Function

        ''' <summary>
        ''' Returns True when no stored line matches this line's company, type, year, number and
        ''' article, meaning at most one line per article per order is expected. The check runs on
        ''' the local connection, not on conn or trans.
        ''' </summary>
        Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim _isNew As Boolean = True
            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                cn.Open()
                cmd.Connection = cn
                ' The CASE is inverted on purpose: an existing row yields 0 (not new) and a
                ' missing row yields 1 (new).
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_OrdensFabrico_Lin WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strArtigo = @Artigo) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = Me._CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me._TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Me._Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Me._Numero_Int
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = Me._Artigo
                _isNew = cmd.ExecuteScalar()
            Catch ex As Exception
                ' On error the line is treated as existing, so grava takes the update path.
                _isNew = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return _isNew
        End Function

        ''' <summary>
        ''' Saves the line and returns whether every attempted step succeeded. If validation fails,
        ''' it returns False at once without reloading.
        ''' </summary>
        Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim success As Boolean = False

            Me.afected_rows = 0
            If Not validate_save() Then Return success

            ' The insert-or-update choice depends on isNew, which matches by article. Changing
            ' Artigo on a loaded line therefore leads to an insert, not an update of the old row.
            If isNew(conn, trans) Then
                success = insert(conn, trans)
            Else
                success = update(conn, trans)
            End If

            If success Then
                ' Components and packaging are saved only when the main write reported affected
                ' rows. Packaging is saved only when the components saved.
                If Me.afected_rows > 0 Then
                    If Me._Compostos.Count > 0 Then success = TratarCompostos(conn, trans)
                    If success AndAlso Me._Embalamentos.Rows.Count > 0 Then success = TratarEmbalamentos(conn, trans)
                End If
            End If

            ' The line is reloaded from the database whether or not the save succeeded, so its
            ' fields reflect stored values afterwards.
            getdata(conn, trans)

            Return success
        End Function

        ''' <summary>
        ''' Saves each component in list order through the same connection and transaction. It stops
        ''' at the first failure and copies that component's message. Components saved before the
        ''' failure stay written unless the caller's transaction is rolled back. An empty list
        ''' returns True.
        ''' </summary>
        Private Function TratarCompostos(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            For Each composto In Me._Compostos
                If Not composto.grava(conn, trans) Then
                    Me.message = composto.message
                    Return False
                End If
            Next

            Return True
        End Function
    End Class
End Class
