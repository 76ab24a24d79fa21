Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemFabrico
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

#Region "Declarações"

    Partial Class Linha

        ''' <summary>
        ''' Embalamento de Ordem de Fabrico.
        ''' </summary>
        Partial Class Embalamento

            ''' <summary>
            ''' Returns the order's packaging lines for the item when any exist, and otherwise the
            ''' item's default packaging.
            ''' </summary>
            Public Shared Function getView(ByVal artigo As String, Optional ByVal tipo_doc As String = "", Optional ByVal ano As String = "", Optional ByVal numero As Integer = 0) As DataTable

                Dim dt As New DataTable
                Dim strsql As String
                Dim dp As SqlDataAdapter

                ' Both branches must return the same column names in the same order. The fallback
                ' fills the audit columns with GETDATE(), '', NULL and 0 so callers always get one
                ' schema. numero is written into the text as an Integer literal, while the strings
                ' go as parameters.
                strsql = "IF EXISTS (SELECT * FROM Tbl_OrdensFabrico_Embalamento " _
                           & "WHERE strTipoDoc = @TipoDoc " _
                           & "AND strAno = @Ano " _
                           & "AND intNumero = " & numero & " " _
                           & "AND strCodArtigo = @Artigo) " _
                           & "BEGIN " _
                           & "SELECT strCodEmb AS [CodEmb]" _
                           & ", strCodTipoEmb AS [TipoEmb]" _
                           & ", strCodArtigo AS [CodArtigo]" _
                           & ", fltCapacidade AS [Capacidade]" _
                           & ", strObservacoes AS [Observacoes]" _
                           & ", bitEtiquetas AS [Etiquetas]" _
                           & ", bitLogistico AS [Logistico]" _
                           & ", dtmDataRegisto AS [DataRegisto]" _
                           & ", strUserRegisto AS [UserRegisto]" _
                           & ", dtmDataAlteracao AS [DataAlteracao]" _
                           & ", strUserAlteracao AS [UserAlteracao]" _
                           & ", bitEliminado AS [Eliminado]" _
                           & ", dtmDataEliminado AS [DataEliminado]" _
                           & ", strUserEliminado AS [UserEliminado] " _
                           & "FROM Tbl_OrdensFabrico_Embalamento " _
                           & "WHERE strTipoDoc = @TipoDoc " _
                           & "AND strAno = @Ano " _
                           & "AND intNumero = " & numero & " " _
                           & "AND strCodArtigo = @Artigo " _
                           & "END " _
                           & "   ELSE " _
                           & "BEGIN " _
                           & "SELECT strCodEmb AS [CodEmb]" _
                           & ", strCodTipoEmb AS [TipoEmb]" _
                           & ", strCodArtigo AS [CodArtigo]" _
                           & ", fltCapacidade AS [Capacidade]" _
                           & ", strObservacoes AS [Observacoes]" _
                           & ", bitEtiquetas AS [Etiquetas]" _
                           & ", bitLogistico AS [Logistico]" _
                           & ", GETDATE() AS [DataRegisto]" _
                           & ", '' AS [UserRegisto]" _
                           & ", NULL AS [DataAlteracao]" _
                           & ", '' AS [UserAlteracao]" _
                           & ", CAST(0 AS BIT) AS [Eliminado]" _
                           & ", NULL AS [DataEliminado]" _
                           & ", '' AS [UserEliminado] " _
                           & "FROM Tbl_Artigos_Embalamento " _
                           & "WHERE strCodArtigo = @Artigo " _
                           & "END"

                Try
                    ' The adapter builds its own connection from the connection string, and Fill
                    ' opens and closes it.
                    dp = New SqlDataAdapter(strsql, Class_SolretorGlobais.conexao)
                    ' Nothing becomes an empty string so each parameter has a value. With the
                    ' defaults ("", "", 0), the first branch only matches rows stored with those
                    ' values.
                    dp.SelectCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = If(tipo_doc, String.Empty)
                    dp.SelectCommand.Parameters.Add("@Ano", SqlDbType.VarChar).Value = If(ano, String.Empty)
                    dp.SelectCommand.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = If(artigo, String.Empty)

                    ' String comparisons in sorts, filters and Select on this table follow the
                    ' invariant culture, not the user's.
                    dt.Locale = Globalization.CultureInfo.InvariantCulture

                    dp.Fill(dt)

                Catch ex As SqlException
                    ' Only SqlException is caught. After the message box, the caller gets the
                    ' table as filled so far, possibly with no columns. Other exceptions
                    ' propagate.
                    MsgBox(ex.Message)
                End Try

                Return dt

            End Function


            ''' <summary>
            ''' These are shared fields rather than constants, so any code can replace these texts
            ''' at runtime.
            ''' </summary>
            Public Structure Mensagens

                Public Shared msg_invalid_id As String = "Id não válido"
                Public Shared msg_invalid_tipo_doc As String = "Tipo de Doc. da OF não válido."
                Public Shared msg_invalid_ano As String = "Ano da OF não válido."
                Public Shared msg_invalid_nr As String = "Nº da OF não válido."
                Public Shared msg_invalid_cod As String = "Código de artigo não válido."
                Public Shared msg_invalid_cod_emb As String = "Código do embalamento não válido."
                Public Shared msg_invalid_capacidade As String = "Capacidade não válida."
                Public Shared msg_save_success As String = "Embalamento gravado com sucesso."
                Public Shared msg_save_error As String = "Erro ao gravar linha de embalamento."
                Public Shared msg_save_duplicated As String = "Já existe uma linha com o mesmo código."
                Public Shared msg_delete_error As String = "Erro ao eliminar linha de embalamento."
                Public Shared msg_deleted As String = "Linha de embalamento já eliminada."



            End Structure


        End Class


        Public Structure Mensagens

            ''' <summary>
            ''' Message to be sent to the user when the validation of the doc type fails.
            ''' </summary>
            Public Const msg_invalid_tipo_doc As String = "Tipo de documento não válido."

            ''' <summary>
            ''' Message to be sent to the user when the validation of the doc date fails.
            ''' </summary>
            Public Const msg_invalid_ano As String = "Data de documento não válida."

            ''' <summary>
            ''' Message to be sent to the user when the validation of the component code of the bom fails.
            ''' </summary>
            Public Const msg_invalid_artigo As String = "Artigo não válido."

            ''' <summary>
            ''' Message to be sent to the user when the operation is successfully saved.
            ''' </summary>
            Public Const msg_save_success As String = "Linha gravada com sucesso."

            ''' <summary>
            ''' Message to be sent to the user when the insert/update command raises an unknown error.
            ''' </summary>
            Public Const msg_save_error As String = "Erro ao gravar linha."

            ''' <summary>
            ''' Message to be sent to the user when the insert/update command raises an integrity constraint error.
            ''' </summary>
            Public Const msg_save_duplicated As String = "Erro ao gravar linha. Chave duplicada."

            ''' <summary>
            ''' Message to be sent to the user when the operation is successfully deleted.
            ''' </summary>
            Public Const msg_delete_success As String = "Linha eliminada com sucesso"

            ''' <summary>
            ''' Message to be sent to the user when trying to delete a line and the system raises an unknown error.
            ''' </summary>
            Public Const msg_delete_error As String = "Erro ao eliminar linha."

            ''' <summary>
            ''' Message to be sent to user when trying to delete the line, but the line was already deleted.
            ''' </summary>
            Public Const msg_deleted As String = "Linha eliminada."


        End Structure

    End Class


    ''' <summary>
    ''' Componente de Ordem de Fabrico.
    ''' </summary>
    Public Class Composto

#Region "Declarações"

        ''' <summary>
        ''' Mirrors one row of Mov_OrdensFabrico_Compostos, keyed by CodEmp, TipoDoc, Ano, Numero,
        ''' Artigo and Componente. Id stays 0 until getdata loads a stored row.
        ''' </summary>
        Public Property Id As Integer = 0
        Public Property CodEmp As String = String.Empty
        Public Property TipoDoc As String = String.Empty
        Public Property Ano As String = String.Empty
        Public Property Numero As Integer = 0
        Public Property Artigo As String = String.Empty
        Public Property Componente As String = String.Empty
        Public Property TipoComponente As String = String.Empty
        Public Property DescricaoComponente As String = String.Empty
        Public Property Qtd As Decimal = 0D
        Public Property Percentagem As Decimal = 0D
        Public Property Preco As Decimal = 0D
        Public Property Unidade As String = String.Empty
        Public Property Estufa As Boolean = False
        Public Property EstufaTemperatura As Decimal = 0
        Public Property EstufaTempo As Integer = 0
        Public Property Observacoes As String = String.Empty
        Public Property Molde As String = String.Empty
        ''' <summary>
        ''' DataRegisto and UserRegisto are only filled from the database; insert ignores them.
        ''' </summary>
        Public Property DataRegisto As Nullable(Of Date) = Nothing
        Public Property UserRegisto As String = String.Empty
        ''' <summary>
        ''' message and afected_rows hold the outcome of the last grava. Only failures write
        ''' message.
        ''' </summary>
        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0


#End Region

#Region "Funções/Sub-rotinas"

        ''' <summary>
        ''' Carrega e retorna instancia de componentes existentes para o documento.
        ''' </summary>
        Public Shared Function GetCompostos(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero As Integer, artigo As String) As List(Of Class_SolretorOrdemFabrico.Composto)

            'Declara lista resultado
            Dim lst As New List(Of Class_SolretorOrdemFabrico.Composto)

            'Declara conecção/transação a usar
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)

            'Declara comando
            Dim cmd As New SqlCommand()
            Dim rd As SqlDataReader

            ' Every exception is shown in a message box and not rethrown. A failed open returns an
            ' empty list, and a failure mid-read returns only the rows added before it.
            Try

                'Abre conecção
                conn.Open()
                cmd.Connection = conn

                'Define query de acordo com a existência do documento
                Dim docId As String = tipoDoc & "-" & Class_SolretorOrdemFabrico.getStrNumero(ano, numero)
                ' When the order exists, its own stored components are read. Otherwise the mould's
                ' default composition for the item is read from the view.
                If Class_SolretorOrdemFabrico.Existe(docId, Nothing, Nothing) Then
                    cmd.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strArtigo, strComponente, strTipoComponente, strDescricaoComponente, fltQtd, fltPercentagem, fltPreco, strCodUnidade, bitEstufa, fltEstufaTemperatura, intEstufaTempo, strObservacoes, strMolde, dtmDataRegisto, strUserRegisto FROM Mov_OrdensFabrico_Compostos WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strArtigo = @Artigo"
                Else
                    ' The fallback uses only @Artigo. The document columns come back as '' and 0,
                    ' so both queries yield the same column names for the mapping below.
                    cmd.CommandText = "SELECT intId, '' AS [strCodEmp], '' AS [strTipoDoc], '' AS [strAno], 0 AS [intNumero], strCodArtigo AS [strArtigo], strCodComposto AS [strComponente], strTipoComponente, strNomeArtigo AS [strDescricaoComponente], fltQtd, fltQtdPercentagem AS [fltPercentagem], fltPrecoUnitario AS [fltPreco], strCodUnidade, bitEstufa, fltEstufaTemperatura, intEstufaTempo, strObservacoes, strMolde, dtmDataRegisto, strUserRegisto FROM USR_SOLRETOR3_VIEW_Moldes_Componentes WHERE strCodArtigo = @Artigo"
                End If

                'Define parâmetro do comando
                cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
                ' The number is sent as VarChar here but as Int in isNew and insert. The server
                ' converts it when comparing with intNumero.
                cmd.Parameters.Add("@Numero", SqlDbType.VarChar).Value = numero
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = artigo

                'Executa leitura
                rd = cmd.ExecuteReader
                While rd.Read()

                    'add à lista resultado
                    Dim composto As New Class_SolretorOrdemFabrico.Composto
                    ' Columns read without a DBNull check must be non-null. A NULL throws, ends
                    ' the loop through the outer Catch and drops the remaining rows.
                    composto.Id = rd.Item("intId")
                    composto.CodEmp = rd.Item("strCodEmp")
                    composto.TipoDoc = rd.Item("strTipoDoc")
                    composto.Ano = rd.Item("strAno")
                    composto.Numero = rd.Item("intNumero")
                    composto.Artigo = rd.Item("strArtigo")
                    composto.Componente = rd.Item("strComponente")
                    composto.TipoComponente = IIf(IsDBNull(rd.Item("strTipoComponente")), "", rd.Item("strTipoComponente"))
                    composto.DescricaoComponente = IIf(IsDBNull(rd.Item("strDescricaoComponente")), "", rd.Item("strDescricaoComponente"))
                    composto.Qtd = rd.Item("fltQtd")
                    composto.Percentagem = rd.Item("fltPercentagem")
                    composto.Preco = rd.Item("fltPreco")
                    composto.Unidade = IIf(IsDBNull(rd.Item("strCodUnidade")), "", rd.Item("strCodUnidade"))
                    composto.Estufa = rd.Item("bitEstufa")
                    composto.EstufaTemperatura = IIf(IsDBNull(rd.Item("fltEstufaTemperatura")), 0, rd.Item("fltEstufaTemperatura"))
                    composto.EstufaTempo = IIf(IsDBNull(rd.Item("intEstufaTempo")), 0, rd.Item("intEstufaTempo"))
                    composto.Observacoes = IIf(IsDBNull(rd.Item("strObservacoes")), "", rd.Item("strObservacoes"))
                    composto.Molde = IIf(IsDBNull(rd.Item("strMolde")), "", rd.Item("strMolde"))
                    Try
                        ' A NULL date becomes Nothing, so DataRegisto stays empty and UserRegisto
                        ' is still read.
                        composto.DataRegisto = IIf(IsDBNull(rd.Item("dtmDataRegisto")), Nothing, rd.Item("dtmDataRegisto"))
                        composto.UserRegisto = IIf(IsDBNull(rd.Item("strUserRegisto")), "", rd.Item("strUserRegisto"))
                    Catch ex As Exception
                    End Try
                    lst.Add(composto)


                End While
                rd.Close()


            Catch ex As Exception
                MsgBox(ex.Message)
            Finally

                ' This closes the connection on every path. When an exception interrupts the read,
                ' rd is not closed directly, but closing the connection ends it.
                conn.Close()
                rd = Nothing
                cmd = Nothing
                conn = Nothing

            End Try

            'Retorna resultado
            Return lst

        End Function


        ''' <summary>
        ''' Efectua query à base de dados e retorna resultado que determina se o objecto é novo ou não.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Private Function isNew(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

            'Declara resultado e inicializa a true
            Dim resultado As Boolean = True

            'Declara conecção/transação a usar
            Dim mconn As New SqlConnection(Class_SolretorGlobais.conexao)

            'Declara comando
            Dim cmd As New SqlCommand()

            'Abre conecção
            mconn.Open()
            ' mconn is opened even when the caller supplies conn, and it is closed in Finally
            ' either way. The caller's conn is never closed here. When trans is passed, it must
            ' belong to the connection the command uses, so trans without conn makes the command
            ' fail.
            cmd.Connection = If(conn Is Nothing, mconn, conn)

            'Se estiver presente atribui transação ao comando
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If
            ' The Open above sits outside this Try, so a connection failure reaches the caller of
            ' grava. Errors from here on are caught.
            Try

                'Define query / Parâmetros / Valor
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT " _
                                    & "TOP 1 * " _
                                    & "FROM Mov_OrdensFabrico_Compostos " _
                                    & "WHERE strCodEmp = @CodigoEmp " _
                                    & "AND strTipoDoc = @TipoDoc " _
                                    & "AND strAno = @Ano " _
                                    & "AND intNumero = @Numero " _
                                    & "AND strArtigo = @Artigo " _
                                    & "AND strComponente = @Componente) " _
                                    & "THEN CAST(0 AS BIT) " _
                                    & "ELSE CAST(1 AS BIT) " _
                                    & "END"

                ' The key checked is CodEmp, TipoDoc, Ano, Numero, Artigo and Componente. The CASE
                ' yields 1 (True, new) only when no row has that key.
                cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo
                cmd.Parameters.Add("@Componente", SqlDbType.VarChar).Value = _Componente

                'Executa comando
                resultado = cmd.ExecuteScalar

            Catch ex As Exception
                ' Any error reports the row as existing, so grava skips the insert instead of
                ' attempting it.
                message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
                resultado = False
            Finally
                'Fecha conecção e liberta comando.
                mconn.Close()
                cmd = Nothing
                mconn = Nothing
            End Try

            'Retorna resultado
            Return resultado

        End Function

        ''' <summary>
        ''' Efectua gravação e retorna resultado que determina se foi ou não ignorada ou com sucesso.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Function grava(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

            'Declara resultado,afected_rows e inicializa a false
            Dim resultado As Boolean = False
            ' This only inserts. When the key already exists, or isNew fails, nothing is written
            ' and the result is False; message is set only when isNew fails. getdata still runs afterwards and
            ' reloads the stored row into this object. afected_rows is reset here but message is
            ' not, so message may still hold text from an earlier call.
            afected_rows = 0

            'Valida documento, retorna false em caso de erro.
            If Not validate_save() Then Return resultado

            'Determina se a linha já existe
            If isNew(conn, trans) Then
                'Insere a linha.
                resultado = insert(conn, trans)
            End If

            'Verifica resultado
            If resultado Then
                If (afected_rows > 0) Then
                End If
            End If

            'Carrega registo bd
            getdata(conn, trans)

            'Retorna resultado
            Return resultado

        End Function

        ''' <summary>
        ''' Efectua validação dos parametros para gravação
        ''' </summary>
        ''' <returns>Boolean</returns>
        Private Function validate_save() As Boolean

#Region "Validação do composto"

            ' There is no specific message for a missing company code, so the generic save error
            ' is used.
            If String.IsNullOrWhiteSpace(_CodEmp) Then
                message = Mensagens.msg_save_error
                Return False
            End If

            If String.IsNullOrWhiteSpace(_TipoDoc) Then
                message = Mensagens.msg_invalid_tipo_doc
                Return False
            End If

            If String.IsNullOrWhiteSpace(_Ano) Then
                message = Mensagens.msg_invalid_ano
                Return False
            End If

            ' There is no specific message for an invalid number, so the generic save error is used.
            If _Numero < 1 Then
                message = Mensagens.msg_save_error
                Return False
            End If

            If String.IsNullOrWhiteSpace(_Artigo) Then
                message = Mensagens.msg_invalid_artigo
                Return False
            End If

            If String.IsNullOrWhiteSpace(_Componente) Then
                ' Mensagens here resolves to Composto.Mensagens, the only one that defines
                ' msg_invalid_composto.
                message = Mensagens.msg_invalid_composto
                Return False
            End If

#End Region

            'Valido
            Return True

        End Function

        ''' <summary>
        ''' Efectiva inserção à base de dados.
        ''' </summary>
        Private Function insert(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

            'Declara resultado
            Dim resultado As Boolean = True

            'Declara conecção/transação a usar
            Dim mconn As New SqlConnection(Class_SolretorGlobais.conexao)

            'Declara comando
            Dim cmd As New SqlCommand()

            'Abre conecção
            mconn.Open()
            ' The same connection and transaction rules as in isNew apply: mconn is always opened
            ' and closed, the caller's conn is left open, and trans must match the connection
            ' used.
            cmd.Connection = If(conn Is Nothing, mconn, conn)

            'Se estiver presente atribui transação ao comando
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            ' The Open above is outside this Try, so only errors from the command itself are
            ' turned into message.
            Try

                'Define query / Parâmetros / ExecuteNonQuery
                cmd.CommandText = "INSERT INTO Mov_OrdensFabrico_Compostos (strCodEmp, strTipoDoc, strAno, intNumero, strArtigo, strComponente, strTipoComponente, strDescricaoComponente, fltQtd, fltPercentagem, fltPreco, strCodUnidade, bitEstufa, fltEstufaTemperatura, intEstufaTempo, strObservacoes, strMolde, dtmDataRegisto, strUserRegisto) " _
                               & "VALUES (@CodEmp, @TipoDoc, @Ano, @Numero, @Artigo, @Componente, @TipoComponente, @Descricao, @Qtd, @Percentagem, @Preco, @Unidade, @Estufa, @EstufaTemperatura, @EstufaTempo, @Observacoes, @Molde, GETDATE(), @UserRegisto)"

                cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo
                cmd.Parameters.Add("@Componente", SqlDbType.VarChar).Value = _Componente
                cmd.Parameters.Add("@TipoComponente", SqlDbType.VarChar).Value = _TipoComponente
                cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _DescricaoComponente
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = _Qtd
                cmd.Parameters.Add("@Percentagem", SqlDbType.Decimal).Value = _Percentagem
                cmd.Parameters.Add("@Preco", SqlDbType.Decimal).Value = _Preco
                cmd.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = _Unidade
                cmd.Parameters.Add("@Estufa", SqlDbType.Bit).Value = _Estufa
                cmd.Parameters.Add("@EstufaTemperatura", SqlDbType.Decimal).Value = _EstufaTemperatura
                cmd.Parameters.Add("@EstufaTempo", SqlDbType.Int).Value = _EstufaTempo
                cmd.Parameters.Add("@Observacoes", SqlDbType.VarChar).Value = _Observacoes
                cmd.Parameters.Add("@Molde", SqlDbType.VarChar).Value = _Molde
                ' The registering user and date come from the global user and the server's
                ' GETDATE(), not from the UserRegisto and DataRegisto properties. getdata reloads
                ' both after the save.
                cmd.Parameters.Add("@UserRegisto", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                afected_rows = cmd.ExecuteNonQuery()
                resultado = True

            Catch ex As Exception
                message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
                ' 2627 is SQL Server's error for a primary key or unique constraint violation. The
                ' duplicate text then replaces the generic one.
                If TypeOf ex Is SqlException AndAlso DirectCast(ex, SqlException).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
                resultado = False
            Finally
                'Fecha conecção e liberta comando.
                mconn.Close()
                cmd = Nothing
                mconn = Nothing
            End Try

            'Retorna resultado
            Return resultado

        End Function

        ''' <summary>
        ''' Carrega campos para objecto dados do registo na base de dados.
        ''' </summary>
        Private Sub getdata(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing)

            'Declara conecção/transação a usar
            Dim mconn As New SqlConnection(Class_SolretorGlobais.conexao)

            'Declara comando
            Dim cmd As New SqlCommand()

            'Abre conecção
            mconn.Open()
            cmd.Connection = If(conn Is Nothing, mconn, conn)

            'Se estiver presente atribui transação ao comando
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If
            ' Errors are swallowed here, and grava gets no sign that the reload failed.
            Try

                'Define query / Parâmetros / ExecuteReader
                cmd.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strArtigo, strComponente, strTipoComponente, strDescricaoComponente, fltQtd, fltPercentagem, fltPreco, strCodUnidade, bitEstufa, fltEstufaTemperatura, intEstufaTempo, strObservacoes, strMolde, dtmDataRegisto, strUserRegisto FROM Mov_OrdensFabrico_Compostos WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strArtigo = @Artigo AND strComponente = @Componente"
                cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
                cmd.Parameters.Add("@Numero", SqlDbType.VarChar).Value = Numero
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = Artigo
                cmd.Parameters.Add("@Componente", SqlDbType.VarChar).Value = Componente

                'Executa leitura
                Using rd As SqlDataReader = cmd.ExecuteReader
                    ' HasRows is true whenever the result has a row. With no match the object
                    ' keeps its current values.
                    rd.Read()
                    If rd.HasRows Then

                        'guarda resultados
                        _Id = rd.Item("intId")
                        _CodEmp = rd.Item("strCodEmp")
                        _TipoDoc = rd.Item("strTipoDoc")
                        _Ano = rd.Item("strAno")
                        _Numero = rd.Item("intNumero")
                        _Artigo = rd.Item("strArtigo")
                        _Componente = rd.Item("strComponente")
                        _TipoComponente = IIf(IsDBNull(rd.Item("strTipoComponente")), "", rd.Item("strTipoComponente"))
                        _DescricaoComponente = IIf(IsDBNull(rd.Item("strDescricaoComponente")), "", rd.Item("strDescricaoComponente"))
                        _Qtd = rd.Item("fltQtd")
                        _Percentagem = rd.Item("fltPercentagem")
                        _Preco = rd.Item("fltPreco")
                        _Unidade = IIf(IsDBNull(rd.Item("strCodUnidade")), "", rd.Item("strCodUnidade"))
                        _Estufa = rd.Item("bitEstufa")
                        ' As in GetCompostos, a NULL in these two columns becomes 0.
                        _EstufaTemperatura = IIf(IsDBNull(rd.Item("fltEstufaTemperatura")), 0, rd.Item("fltEstufaTemperatura"))
                        _EstufaTempo = IIf(IsDBNull(rd.Item("intEstufaTempo")), 0, rd.Item("intEstufaTempo"))
                        _Observacoes = IIf(IsDBNull(rd.Item("strObservacoes")), "", rd.Item("strObservacoes"))
                        _Molde = IIf(IsDBNull(rd.Item("strMolde")), "", rd.Item("strMolde"))
                        Try
                            ' As in GetCompostos, a NULL date becomes Nothing and _UserRegisto is
                            ' still read.
                            _DataRegisto = IIf(IsDBNull(rd.Item("dtmDataRegisto")), Nothing, rd.Item("dtmDataRegisto"))
                            _UserRegisto = IIf(IsDBNull(rd.Item("strUserRegisto")), "", rd.Item("strUserRegisto"))
                        Catch ex As Exception
                        End Try

                    End If
                    rd.Close()
                End Using

            Catch ex As Exception


            Finally
                'Fecha conecção e liberta comando.
                mconn.Close()
                cmd = Nothing
                mconn = Nothing
            End Try

        End Sub

        Public Structure Mensagens

            ''' <summary>
            ''' Message to be sent to the user when the validation of the doc type fails.
            ''' </summary>
            Public Const msg_invalid_tipo_doc As String = "Tipo de documento não válido."

            ''' <summary>
            ''' Message to be sent to the user when the validation of the doc date fails.
            ''' </summary>
            Public Const msg_invalid_ano As String = "Data de documento não válida."

            ''' <summary>
            ''' Message to be sent to the user when the validation of the article code fails.
            ''' </summary>
            Public Const msg_invalid_artigo As String = "Artigo não válido."

            ''' <summary>
            ''' Message to be sent to the user when the validation of the component code of the bom fails.
            ''' </summary>
            Public Const msg_invalid_composto As String = "Composto não válido."

            ''' <summary>
            ''' Message to be sent to the user when the operation is successfully saved.
            ''' </summary>
            Public Const msg_save_success As String = "Composto gravado com sucesso."

            ''' <summary>
            ''' Message to be sent to the user when the insert/update command raises an unknown error.
            ''' </summary>
            Public Const msg_save_error As String = "Erro ao gravar composto."

            ''' <summary>
            ''' Message to be sent to the user when the insert/update command raises an integrity constraint error.
            ''' </summary>
            Public Const msg_save_duplicated As String = "Erro ao gravar composto. Chave duplicada."

            ''' <summary>
            ''' Message to be sent to the user when the operation is successfully deleted.
            ''' </summary>
            Public Const msg_delete_success As String = "Composto eliminado com sucesso"

            ''' <summary>
            ''' Message to be sent to the user when trying to delete a line and the system raises an unknown error.
            ''' </summary>
            Public Const msg_delete_error As String = "Erro ao eliminar composto."

            ''' <summary>
            ''' Message to be sent to user when trying to delete the line, but the line was already deleted.
            ''' </summary>
            Public Const msg_deleted As String = "Composto eliminado."


        End Structure

#End Region

    End Class

    ''' <summary>
    ''' Fórmula de Ordem de Fabrico.
    ''' </summary>
    Partial Public Class Formula

#Region "Declarações"
#End Region

    End Class

#End Region

End Class
