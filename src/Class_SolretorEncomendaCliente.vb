' Reads customer order data from SQL Server views and tables for a Windows Forms client, through
' shared functions that each open their own connection from the connection string in
' Class_SolretorGlobais.conexao. Most functions fill a DataTable with culture-invariant locale and
' columns already renamed for display, while GetArtigo and Linha.GetQtd return a single value. The
' nested Linha and Linha.Sublinha classes narrow the lookups to order lines and their
' sub-positions. In the table functions, SQL errors are shown in a message box and the table is
' returned empty or partly filled.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows.Forms

Public Class Class_SolretorEncomendaCliente

    ''' <summary>
    ''' Returns the article code of one order line, found by order number and position. Any
    ''' exception is caught without a message and the empty string is returned. When no row matches,
    ''' ExecuteScalar yields Nothing, so the result is Nothing rather than empty.
    ''' </summary>
    Public Shared Function GetArtigo(NumDoc As String, PosDoc As Integer) As String
        Dim _artigo = String.Empty
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strCodArtigo FROM USR_SOLRETOR3_VIEW_EncomendasCliente WHERE strNumero = @NumDoc AND intPosicao = @PosDoc"
            cmd.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
            cmd.Parameters.Add("@PosDoc", SqlDbType.Int).Value = PosDoc
            _artigo = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return _artigo
    End Function

    Public Shared Function GetEncomendasView(Optional Artigo As String = "") As DataTable
        ' The first column joins number and position with a dot, so order "A1" at position 3
        ' becomes "A1.3". The WHERE clause is only added when Artigo has text.
        Dim sql As String = "SELECT (strNumero + '.' + CONVERT(VARCHAR, intPosicao)) AS [Nº Posição], strNumero AS [Nº Encomenda], intPosicao AS [Posição], strCodArtigo AS [Artigo Encomendado], strNumExterno AS [Nº Externo], dtmDataRegisto AS [Data], bitEliminado AS [Inativo] " &
            "FROM USR_SOLRETOR3_VIEW_EncomendasCliente " & If(String.IsNullOrWhiteSpace(Artigo), "", "WHERE strCodArtigo = @Artigo")
        Dim _dataTable As New DataTable

        Try
            Dim adapt As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            ' The parameter is always added, even when the SQL has no WHERE; SQL Server ignores a
            ' parameter the text does not use.
            adapt.SelectCommand.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = If(Artigo, String.Empty)
            ' The invariant locale makes sorting, filtering and string comparison on the table
            ' behave the same on any client culture.
            _dataTable.Locale = CultureInfo.InvariantCulture
            adapt.Fill(_dataTable)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return _dataTable
    End Function

    Public Shared Function GetArtigosEncomendasView(Optional Artigo As String = "") As DataTable
        ' Lists each ordered article code once, optionally limited to one code with the same rule
        ' as GetEncomendasView.
        Dim sql As String = "SELECT DISTINCT strCodArtigo AS [Artigo Encomendado] " &
            "FROM USR_SOLRETOR3_VIEW_EncomendasCliente " & If(String.IsNullOrWhiteSpace(Artigo), "", "WHERE strCodArtigo = @Artigo")
        Dim _dataTable As New DataTable

        Try
            Dim adapt As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            adapt.SelectCommand.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = If(Artigo, String.Empty)
            _dataTable.Locale = CultureInfo.InvariantCulture
            adapt.Fill(_dataTable)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return _dataTable
    End Function

    ''' <summary>
    ''' Lists the components of one order line.
    ''' </summary>
    Public Shared Function GetListaLinhaComponentesView(NumDoc As String, Posicao As Integer?) As DataTable
        Dim sql As String = "SELECT CodPai AS [Artigo], CodComponente AS [Componente], DescComponente AS [Descrição] " &
            "FROM USR_SOLRETOR3_VIEW_RequisicoesArtigos " &
            "WHERE NumDoc = @NumDoc AND Posicao = @Posicao"
        Dim _dataTable As New DataTable

        Try
            Dim adapt As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            adapt.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = If(NumDoc, String.Empty)
            ' A missing position is sent as NULL, and an equality test against NULL matches no row
            ' under default ANSI_NULLS, so the table comes back empty.
            adapt.SelectCommand.Parameters.Add("@Posicao", SqlDbType.Int).Value = If(Posicao.HasValue, CObj(Posicao.Value), DBNull.Value)
            _dataTable.Locale = CultureInfo.InvariantCulture
            adapt.Fill(_dataTable)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return _dataTable
    End Function

    Public Shared Function GetLinhaComponentesView(NumDoc As String, Posicao As Integer, Optional PosicaoInicial As Integer = 0, Optional CasasDecimais As Integer = 8) As DataTable
        ' Row numbers are ordered by component code and offset by PosicaoInicial, so an offset of
        ' 10 with three components gives positions 11, 12 and 13. The quantity is order quantity
        ' times tree quantity, rounded to CasasDecimais places; the value must fit DECIMAL(16, n),
        ' that is 0 to 16. Fixed columns add an empty quote request, a false deleted flag and the
        ' order number and position echoed back.
        Dim sql As String = "SELECT (ROW_NUMBER() OVER (ORDER BY CodComponente)) + " & PosicaoInicial & " AS [Posição], CodPai AS [Artigo Encomendado], CodComponente AS [Código], DescComponente AS [Descrição], CONVERT(DECIMAL(16, " & CasasDecimais & "), QtdEncomenda*QtdArvore) As [Qtd.], " &
            "Unidade As [Un.], DataCliente AS [Data Limite], '' AS [Pedido Cotação], CAST(0 AS BIT) AS [Eliminado], @NumDoc AS [Nº Encomenda], " & Posicao & " AS [Pos. Enc.] " &
            "FROM USR_SOLRETOR3_VIEW_RequisicoesArtigos " &
            "WHERE NumDoc = @NumDoc AND Posicao = " & Posicao
        Dim _dataTable As New DataTable

        Try
            Dim adapt As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            adapt.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = If(NumDoc, String.Empty)
            _dataTable.Locale = CultureInfo.InvariantCulture
            adapt.Fill(_dataTable)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return _dataTable
    End Function

    Public Shared Function GetLinhaComponentesByCodPaiView(CodPai As String, Optional PosicaoInicial As Integer = 0, Optional CasasDecimais As Integer = 8) As DataTable
        ' Produces the same columns in the same order as GetLinhaComponentesView, but selects by
        ' parent article and fills the order column with 'STOCK' and the order position with NULL.
        Dim sql As String = "SELECT (ROW_NUMBER() OVER (ORDER BY CodComponente)) + " & PosicaoInicial & " AS [Posição], CodPai AS [Artigo Encomendado], CodComponente AS [Código], DescComponente AS [Descrição], CONVERT(DECIMAL(16, " & CasasDecimais & "), QtdEncomenda*QtdArvore) As [Qtd.], " &
            "Unidade As [Un.], DataCliente AS [Data Limite], '' AS [Pedido Cotação], CAST(0 AS BIT) AS [Eliminado], 'STOCK' AS [Nº Encomenda], NULL AS [Pos. Enc.] " &
            "FROM USR_SOLRETOR3_VIEW_RequisicoesArtigos " &
            "WHERE CodPai = @CodPai"
        Dim _dataTable As New DataTable

        Try
            Dim adapt As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            adapt.SelectCommand.Parameters.Add("@CodPai", SqlDbType.NVarChar).Value = If(CodPai, String.Empty)
            _dataTable.Locale = CultureInfo.InvariantCulture
            adapt.Fill(_dataTable)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return _dataTable
    End Function

    Public Class Linha

        ''' <summary>
        ''' Returns the open quantity (ordered minus cancelled) of one line of an order table.
        ''' NumDoc is split from its end: the last four characters are the number, the two before
        ''' the separator are the year, and everything ahead of the last seven is the document type.
        ''' For "XX25-0042" this gives type "XX", year "25" and number 42.
        ''' </summary>
        Public Shared Function GetQtd(NumDoc As String, PosDoc As Integer, Optional CasasDecimais As Integer = 8) As Decimal
            Dim _qtd As Decimal = 0
            ' These splits run before the Try, so a NumDoc shorter than seven characters or a
            ' non-numeric ending raises an exception to the caller instead of returning 0.
            Dim _tipodoc = Left(NumDoc, NumDoc.Length - 7)
            Dim _ano = Left(Right(NumDoc, 7), 2)
            Dim _numero = CInt(Right(NumDoc, 4))
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT CONVERT(DECIMAL(16, " & CasasDecimais & "), (fltQtd - fltQtdAnulada)) AS [Qtd] " &
                    "FROM Mov_EncomendasCliente_Lin " &
                    "WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = " & _numero & " AND intPosicao = " & PosDoc
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _tipodoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _ano
                ' With no matching line the result is Nothing and _qtd stays 0. A NULL value or
                ' any failure is caught, its message is shown and 0 is returned.
                _qtd = cmd.ExecuteScalar
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return _qtd
        End Function

        ''' <summary>
        ''' Lets a caller run the query inside its own connection and transaction; without them the
        ''' query uses a new connection of its own.
        ''' </summary>
        Public Shared Function GetArtigosSemArvoreView(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As DataTable
            Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand()
            ' Fill opens a closed connection and closes it again afterwards, but leaves an already
            ' open caller connection open.
            cmd.Connection = If(conn IsNot Nothing, conn, _conn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            cmd.CommandText = "SELECT Num, Pos, NumPos, Ref, CodArtigo, DescArtigo, QtdEnc, DataEntrega " &
                "FROM USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore"

            Dim _dataSet As New DataTable
            Try
                Dim adapt As New SqlDataAdapter(cmd)
                _dataSet.Locale = CultureInfo.InvariantCulture
                adapt.Fill(_dataSet)
            Catch ex As SqlException
                MessageBox.Show(ex.Message)
            End Try

            Return _dataSet
        End Function

        Public Class Sublinha

            ''' <summary>
            ''' Returns quantity, unit and delivery date of the sub-positions of one line in an
            ''' order whose articles have no tree.
            ''' </summary>
            Public Shared Function GetArtigosSemArvoreView(NumEnc As String, LinhaEnc As Integer) As DataTable
                Dim sql As String = "SELECT Qtd AS [Qtd.], Unidade AS [Un.], DataEntrega AS [Data Entrega] " &
                "FROM USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore_SubPosicoes " &
                "WHERE Num = @NumEnc AND Linha = " & LinhaEnc
                Dim _dataTable As New DataTable

                Try
                    Dim adapt As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
                    adapt.SelectCommand.Parameters.Add("@NumEnc", SqlDbType.NVarChar).Value = If(NumEnc, String.Empty)
                    _dataTable.Locale = CultureInfo.InvariantCulture
                    adapt.Fill(_dataTable)
                Catch ex As SqlException
                    MessageBox.Show(ex.Message)
                End Try

                Return _dataTable
            End Function

        End Class

    End Class

End Class
