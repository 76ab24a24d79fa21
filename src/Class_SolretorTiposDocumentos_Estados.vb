''' <summary>
''' Represents one row of Tbl_TiposDocumentos_Estados, a named state that belongs to a document
''' type, and also holds shared helpers that read and append state history for requisitions,
''' quotation requests, supplier orders, customer orders and production and assembly orders.
''' Instance work runs through grava and elimina. Each resets message and afected_rows, validates,
''' writes through insert, update or delete on a fresh connection, and then calls getdata to reload
''' every field from the row matched by Tipo_Documento and Descricao, so that pair acts as the
''' lookup key. Most shared readers swallow errors and return an empty list, string or Nullable,
''' while the view builders show SqlException text. The Alterar methods compare the requested state
''' with the current one and append a history row only when they differ.
''' </summary>
Public Class Class_SolretorTiposDocumentos_Estados


    ''' <summary>
    ''' _Id stays 0 until a row is loaded. validate_delete rejects 0, and grava treats 0 together
    ''' with an existing matching row as a duplicate code.
    ''' </summary>
    Private _Id As Integer = 0
    Private _Tipo_Documento As String = String.Empty
    Private _Descricao As String = String.Empty
    Private _Ordem As Integer = 0
    ''' <summary>
    ''' _Ativo starts True, so a new state is inserted as active unless the caller clears it first.
    ''' </summary>
    Private _Ativo As Boolean = True

    ''' <summary>
    ''' Audit dates have no initializer, so they hold Date.MinValue until getdata fills them, or
    ''' resets them to Nothing when the column is NULL.
    ''' </summary>
    Private _registo_data As Date
    ''' <summary>
    ''' The three audit user fields are sent to insert, update and delete exactly as the caller set
    ''' them. If nothing was assigned, an empty string is written.
    ''' </summary>
    Private _registo_user As String = String.Empty
    Private _alteracao_data As Date
    Private _alteracao_user As String = String.Empty
    ''' <summary>
    ''' elimina sets this to True just before delete, and getdata then reloads it from the table.
    ''' </summary>
    Private _eliminado As Boolean = False
    Private _eliminado_data As Date
    Private _eliminado_user As String = String.Empty

    Property Id As Integer
        Get
            Return _Id
        End Get
        Set(value As Integer)
            _Id = value
        End Set
    End Property
    Property Tipo_Documento As String
        Get
            Return _Tipo_Documento
        End Get
        Set(value As String)
            _Tipo_Documento = value
        End Set
    End Property
    Property Descricao As String
        Get
            Return _Descricao
        End Get
        Set(value As String)
            _Descricao = value
        End Set
    End Property
    Property Ordem As Integer
        Get
            Return _Ordem
        End Get
        Set(value As Integer)
            _Ordem = value
        End Set
    End Property
    Property Ativo As Boolean
        Get
            Return _Ativo
        End Get
        Set(value As Boolean)
            _Ativo = value
        End Set
    End Property
    Property Registo_data As Date
        Get
            Return _registo_data
        End Get
        Set(value As Date)
            _registo_data = value
        End Set
    End Property
    Property Registo_user As String
        Get
            Return _registo_user
        End Get
        Set(value As String)
            _registo_user = value
        End Set
    End Property
    Property Alteracao_data As Date
        Get
            Return _alteracao_data
        End Get
        Set(value As Date)
            _alteracao_data = value
        End Set
    End Property
    Property Alteracao_user As String
        Get
            Return _alteracao_user
        End Get
        Set(value As String)
            _alteracao_user = value
        End Set
    End Property
    Property Eliminado As Boolean
        Get
            Return _eliminado
        End Get
        Set(value As Boolean)
            _eliminado = value
        End Set
    End Property
    Property Eliminado_data As Date
        Get
            Return _eliminado_data
        End Get
        Set(value As Date)
            _eliminado_data = value
        End Set
    End Property
    Property Eliminado_user As String
        Get
            Return _eliminado_user
        End Get
        Set(value As String)
            _eliminado_user = value
        End Set
    End Property

    ''' <summary>
    ''' Both report the outcome of the last grava or elimina and are cleared at the start of each
    ''' call. isNew also writes the exception text into message when its query fails.
    ''' </summary>
    Property message As String = String.Empty
    Property afected_rows As Integer = 0


    ''' <summary>
    ''' Message texts that validation and the write methods place in message. Because they are
    ''' Shared fields, changing one changes it for every instance.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_id As String = "Id não válido"
        Public Shared msg_invalid_tipo_doc As String = "Tipo documento não válido."
        Public Shared msg_invalid_desc As String = "Descrição não válida."

        Public Shared msg_save_success As String = "Estado gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar estado."
        Public Shared msg_save_duplicated As String = "Já existe um estado com a mesma descrição."
        Public Shared msg_delete_error As String = "Erro ao eliminar estado."
        Public Shared msg_deleted As String = "Estado já eliminado."
        Public Shared msg_delete_reference As String = "Estado referênciado noutra tabela."
    End Structure

#Region "Shared"
    ''' <summary>
    ''' Returns the states of one document type that are not soft-deleted, one instance per row,
    ''' with Id, type, description, active flag and order filled but no audit data. The query has no
    ''' ORDER BY, so the list follows whatever order the server returns. Errors are swallowed and
    ''' the rows read so far are returned, so an empty list can mean either no states or a failed
    ''' query.
    ''' </summary>
    Public Shared Function GetLista(TipoDoc As String, Optional mostrarEliminados As Boolean = False) As List(Of Class_SolretorTiposDocumentos_Estados)
        Dim tmp As New List(Of Class_SolretorTiposDocumentos_Estados)
        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT intId, strTipoDoc, strEstado, bitAtivo, intOrdem FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = @TipoDoc AND " &
                "bitEliminado = 0"
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc

            sqlReader = sqlComm.ExecuteReader

            While sqlReader.Read
                Dim TmpData As New Class_SolretorTiposDocumentos_Estados
                TmpData.Id = sqlReader("intId")
                TmpData.Tipo_Documento = sqlReader("strTipoDoc")
                TmpData.Descricao = sqlReader("strEstado")
                TmpData.Ativo = sqlReader("bitAtivo")
                ' A NULL intOrdem cannot convert to Integer. The exception is caught here, so the
                ' row is still added, with Ordem 0.
                Try
                    TmpData.Ordem = sqlReader("intOrdem")
                Catch ex As Exception

                End Try

                tmp.Add(TmpData)
                TmpData = Nothing
            End While
            sqlReader.Close()

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlReader = Nothing
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return tmp
    End Function

    ''' <summary>
    ''' Looks a state up by document type and description, and getdata fills the remaining fields.
    ''' If no row matches, getdata's read of an empty reader throws and is swallowed, so the caller
    ''' gets back the two given values with Id 0.
    ''' </summary>
    Public Shared Function GetDados(tipoDocumento As String, descricao As String) As Class_SolretorTiposDocumentos_Estados
        Dim tmp As New Class_SolretorTiposDocumentos_Estados
        tmp.Tipo_Documento = tipoDocumento
        tmp.Descricao = descricao
        tmp.getdata()
        Return tmp
    End Function

    ''' <summary>
    ''' Two-step lookup: getEstadoById yields only the type and description of row id, and getdata
    ''' then reloads the full row by that pair. An unknown id leaves both values empty, so the
    ''' result normally comes back with Id 0.
    ''' </summary>
    Public Shared Function GetDados(id As Integer) As Class_SolretorTiposDocumentos_Estados
        Dim tmp As New Class_SolretorTiposDocumentos_Estados
        tmp = tmp.getEstadoById(id)
        tmp.getdata()
        Return tmp
    End Function

    ''' <summary>
    ''' Builds a table of every state of one type, soft-deleted rows included, with the columns
    ''' renamed to col_ aliases. Only SqlException is caught; it is shown in a message box and the
    ''' empty or partly filled table is returned. Other exceptions reach the caller.
    ''' </summary>
    Public Shared Function getView(tipoDocumento As String) As DataTable
        Dim query As String
        Dim tabela As New DataTable

        query = "SELECT " &
       "intId AS [col_id], " &
       "strTipoDoc AS [col_tipo_documento], " &
       "strEstado AS [col_descricao], " &
       "bitAtivo AS [col_ativo], " &
       "intOrdem AS [col_ordem], " &
       "dtmDataRegisto AS [col_data_registo], " &
       "strUserRegisto AS [col_user_registo], " &
       "dtmDataAlteracao AS [col_data_alteracao], " &
       "strUserAlteracao AS [col_user_alteracao], " &
       "bitEliminado AS [col_eliminado], " &
       "dtmDataEliminado AS [col_data_eliminado], " &
       "strUserEliminado AS [col_user_eliminado] " &
       "FROM Tbl_TiposDocumentos_Estados " &
       "WHERE strTipoDoc = @TipoDoc"

        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            adaptador.SelectCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDocumento
            ' Invariant culture keeps the table's string sorting and filtering independent of the
            ' user's regional settings.
            tabela.Locale = System.Globalization.CultureInfo.InvariantCulture
            adaptador.Fill(tabela)
        Catch ex As SqlClient.SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return tabela
    End Function

    ''' <summary>
    ''' History table for a requisition: one row per recorded state, with observations, registration
    ''' date, and the registering user shown as login and name joined by ' - '. The query does not
    ''' order the rows.
    ''' </summary>
    Public Shared Function GetHistoricoRequisicoesView(NumDoc As String) As DataTable
        Dim query As String
        Dim tabela As New DataTable

        query = "SELECT " &
       "strEstado AS [Estado], " &
       "strObs AS [Observações], " &
       "dtmDataRegisto AS [Data Registo], " &
       "CONVERT(VARCHAR, StrT1001Login) + ' - ' + CONVERT(VARCHAR, StrT1001Utilizador) AS [Utiliz. Registo] " &
       "FROM USR_SOLRETOR3_VIEW_RequisicoesPedidoCotacao_HistoricoEstados " &
       "WHERE strNumDoc = @NumDoc"

        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            adaptador.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
            tabela.Locale = System.Globalization.CultureInfo.InvariantCulture
            adaptador.Fill(tabela)
        Catch ex As SqlClient.SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return tabela
    End Function

    ''' <summary>
    ''' Latest state id of a requisition. Rows are sorted newest first by dtmDataRegisto and TOP 1
    ''' keeps the most recent. If the document has no history, the result has no value.
    ''' </summary>
    Public Shared Function GetEstadoDocumentoRequisicao(NumDoc As String) As Nullable(Of Integer)
        Dim tmp As New Nullable(Of Integer)

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT TOP 1 IdEstado FROM USR_SOLRETOR3_VIEW_RequisicoesPedidoCotacao_HistoricoEstados " &
                "WHERE strNumDoc = @NumDoc " &
                "ORDER BY dtmDataRegisto DESC"
            sqlComm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc

            ' ExecuteScalar returns Nothing when no row matches. Assigning that gives an empty
            ' Nullable rather than 0.
            tmp = sqlComm.ExecuteScalar

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return tmp
    End Function
    ''' <summary>
    ''' Observation text of the newest requisition history row, sorted the same way as
    ''' GetEstadoDocumentoRequisicao, so both read the same row unless two rows share the newest
    ''' date. Convert.ToString turns both Nothing (no rows) and DBNull (NULL strObs) into an empty
    ''' string, and errors are swallowed. An empty result can therefore mean no observation, no
    ''' history or a failure.
    ''' </summary>
    Public Shared Function GetObsEstadoDocumentoRequisicao(NumDoc As String) As String
        Dim tmp As String = String.Empty

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT TOP 1 strObs FROM USR_SOLRETOR3_VIEW_RequisicoesPedidoCotacao_HistoricoEstados " &
                "WHERE strNumDoc = @NumDoc " &
                "ORDER BY dtmDataRegisto DESC"
            sqlComm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc

            tmp = Convert.ToString(sqlComm.ExecuteScalar)

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return tmp
    End Function


    ''' <summary>
    ''' Quotation-request counterpart of GetHistoricoRequisicoesView. It reads the quotation-request
    ''' history view with the same columns and the same error handling.
    ''' </summary>
    Public Shared Function GetHistoricoPedidosCotView(NumDoc As String) As DataTable
        Dim query As String
        Dim tabela As New DataTable

        query = "SELECT " &
          "strEstado AS [Estado], " &
          "strObs AS [Observações], " &
          "dtmDataRegisto AS [Data Registo], " &
          "CONVERT(VARCHAR, StrT1001Login) + ' - ' + CONVERT(VARCHAR, StrT1001Utilizador) AS [Utiliz. Registo] " &
          "FROM USR_SOLRETOR3_VIEW_PedidosCotacao_HistoricoEstados " &
          "WHERE strNumDoc = @NumDoc"

        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            adaptador.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
            tabela.Locale = System.Globalization.CultureInfo.InvariantCulture
            adaptador.Fill(tabela)
        Catch ex As SqlClient.SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return tabela
    End Function

    ''' <summary>
    ''' Same newest-first TOP 1 lookup as GetEstadoDocumentoRequisicao, run against the
    ''' quotation-request history view.
    ''' </summary>
    Public Shared Function GetEstadoDocumentoPedCotacao(NumDoc As String) As Nullable(Of Integer)
        Dim tmp As New Nullable(Of Integer)

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT TOP 1 IdEstado FROM USR_SOLRETOR3_VIEW_PedidosCotacao_HistoricoEstados " &
                "WHERE strNumDoc = @NumDoc " &
                "ORDER BY dtmDataRegisto DESC"
            sqlComm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc

            tmp = sqlComm.ExecuteScalar

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return tmp
    End Function
    ''' <summary>
    ''' Observation of the newest quotation-request history row. It returns an empty string when
    ''' there are no rows, when the value is NULL, or on error.
    ''' </summary>
    Public Shared Function GetObsEstadoDocumentoPedCotacao(NumDoc As String) As String
        Dim tmp As String = String.Empty

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT TOP 1 strObs FROM USR_SOLRETOR3_VIEW_PedidosCotacao_HistoricoEstados " &
                "WHERE strNumDoc = @NumDoc " &
                "ORDER BY dtmDataRegisto DESC"
            sqlComm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc

            tmp = Convert.ToString(sqlComm.ExecuteScalar)

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return tmp
    End Function

    ''' <summary>
    ''' Supplier orders are keyed by strHash rather than by a document number. This method returns
    ''' the state text (strEstado) of the newest history row, not an id, and returns an empty string
    ''' when there is no history or an error.
    ''' </summary>
    Public Shared Function GetEstadoDocumentoEncFor(hash As String) As String
        Dim tmp As String = String.Empty

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT TOP 1 strEstado FROM USR_SOLRETOR3_VIEW_EncomendasFornecedor_HistoricoEstados " &
                "WHERE strHash = @Hash " &
                "ORDER BY dtmDataRegisto DESC"
            sqlComm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
            tmp = Convert.ToString(sqlComm.ExecuteScalar)

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return tmp
    End Function
    Public Shared Function GetObsEstadoDocumentoEncFor(hash As String) As String
        Dim tmp As String = String.Empty

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            ' ExecuteScalar keeps only the first column of the first row, and the DESC sort makes
            ' that row the newest one, even though every matching row is selected.
            sqlComm.CommandText = "SELECT strObs FROM USR_SOLRETOR3_VIEW_EncomendasFornecedor_HistoricoEstados " &
                "WHERE strHash = @Hash " &
                "ORDER BY dtmDataRegisto DESC"
            sqlComm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
            tmp = Convert.ToString(sqlComm.ExecuteScalar)

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return tmp
    End Function

    ''' <summary>
    ''' Appends a requisition history row holding the new state, the server time, the global user
    ''' and the observation, and returns True only when the insert ran. It returns False without
    ''' writing when estado equals the id from Class_SolretorEstado.GetEstadoRequisicao. A Nothing
    ''' estado makes the comparison Nothing, which If treats as False, so the row is inserted with a
    ''' NULL state.
    ''' </summary>
    Public Shared Function AlterarEstadoRequisicao(NumDoc As String, estado As Nullable(Of Integer), estado_obs As String, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim estado_current As Integer = Class_SolretorEstado.GetEstadoRequisicao(NumDoc).id
        If (estado = estado_current) Then Return False

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        ' The local connection is opened before the Try, and is opened even when conn is supplied.
        ' A failure to open therefore propagates to the caller instead of reaching the message
        ' box.
        sqlConn.Open()

        ' With a caller's connection and transaction, the insert joins that unit of work. Only the
        ' local connection is closed in Finally, so the caller's connection stays open and commit
        ' or rollback is left to the caller.
        sqlComm.Connection = If(conn Is Nothing, sqlConn, conn)
        If trans IsNot Nothing Then sqlComm.Transaction = trans

        Dim ok As Boolean = False
        Try
            sqlComm.CommandText = "INSERT INTO Mov_RequisicoesPedidoCotacao_Estados " &
                "(intIdEstado, dtmDataRegisto, strUserRegisto, strNumDoc, strObs) " &
                "VALUES (@Estado, GETDATE(), @User, @NumDoc, @Observacoes)"
            sqlComm.Parameters.Add("@Estado", SqlDbType.Int).Value = If(estado.HasValue, estado.GetValueOrDefault, DBNull.Value)
            sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            sqlComm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
            sqlComm.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = estado_obs
            sqlComm.ExecuteNonQuery()
            ok = True

        Catch ex As Exception
            ' Failures are shown to the user with the stack trace and reported as False. Nothing
            ' is rethrown.
            MsgBox("ERROR: " & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return ok
    End Function
    ''' <summary>
    ''' Quotation-request counterpart of AlterarEstadoRequisicao. It always uses its own connection,
    ''' has no transaction parameter, and opens the connection inside the Try, so open failures also
    ''' reach the message box.
    ''' </summary>
    Public Shared Function AlterarEstadoPedidoCot(NumDoc As String, estado As Nullable(Of Integer), estado_obs As String) As Boolean
        Dim estado_current As Integer = Class_SolretorEstado.GetEstadoPedidoCot(NumDoc).id
        If (estado = estado_current) Then Return False

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand

        Dim ok As Boolean = False
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "INSERT INTO Mov_PedidosCotacao_Estados " &
                "(intIdEstado, dtmDataRegisto, strUserRegisto, strNumDoc, strObs) " &
                "VALUES (@Estado, GETDATE(), @User, @NumDoc, @Observacoes)"
            sqlComm.Parameters.Add("@Estado", SqlDbType.Int).Value = If(estado.HasValue, estado.GetValueOrDefault, DBNull.Value)
            sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            sqlComm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
            sqlComm.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = estado_obs
            sqlComm.ExecuteNonQuery()
            ok = True

        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return ok
    End Function

    ''' <summary>
    ''' Appends a state history row, keyed by hash, for the entity kind chosen by entidade and the
    ''' flags. With CLIENTE and both isOF and isOM True, the isOF branch wins and the row goes to
    ''' Mov_OrdensFabrico_Estados. With CLIENTE and neither flag set, it goes to
    ''' Mov_EncomendasCliente_Estados. Any entidade other than FORNECEDOR or CLIENTE returns False
    ''' without writing.
    ''' </summary>
    Public Shared Function AlterarEstado(entidade As Integer, hash As String, estado As Nullable(Of Integer), estado_obs As String,
                                         Optional isOF As Boolean = False, Optional isOM As Boolean = False, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim tabela As String
        Select Case entidade
            Case Class_SolretorTiposEntidade.Entidades.FORNECEDOR
                tabela = "Mov_EncomendasFornecedor_Estados"
                Dim estado_current As Integer = Class_SolretorEstado.GetEstadoFornecedor(hash)
                If (estado = estado_current) Then Return False
            Case Class_SolretorTiposEntidade.Entidades.CLIENTE
                If isOF Then
                    tabela = "Mov_OrdensFabrico_Estados"
                    Dim estado_current As Integer = Class_SolretorEstado.GetEstadoOF(hash).id
                    If (estado = estado_current) Then Return False
                ElseIf isOM Then
                    tabela = "Mov_OrdensMontagem_Estados"
                    Dim estado_current As Integer = Class_SolretorEstado.GetEstadoOM(hash, Nothing, Nothing).id
                    If (estado = estado_current) Then Return False
                Else
                    tabela = "Mov_EncomendasCliente_Estados"
                    ' The customer-order current state is held as a Double, so this comparison
                    ' with estado is numeric. The other branches compare against an Integer.
                    Dim estado_current As Double = Class_SolretorEstado.GetEstadoCliente(hash)
                    If (estado = estado_current) Then Return False
                End If
            Case Else
                Return False
        End Select

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        ' As in AlterarEstadoRequisicao, the local connection is opened outside the Try, and it is
        ' the only connection closed afterwards.
        sqlConn.Open()

        sqlComm.Connection = If(conn Is Nothing, sqlConn, conn)
        If trans IsNot Nothing Then sqlComm.Transaction = trans

        Dim ok As Boolean = False
        Try
            ' tabela always holds one of the literal table names set in the Select Case, so only
            ' those fixed names are concatenated into the statement.
            sqlComm.CommandText = "INSERT INTO " & tabela & " " &
                "(intIdEstado, dtmDataRegisto, strUserRegisto, strHash, strObs) " &
                "VALUES (@Estado, GETDATE(), @User, @Hash, @Observacoes) "
            sqlComm.Parameters.Add("@Estado", SqlDbType.Int).Value = If(estado.HasValue, estado.GetValueOrDefault, DBNull.Value)
            sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            sqlComm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
            ' Blank or whitespace observations are stored as NULL here. AlterarEstadoRequisicao
            ' and AlterarEstadoPedidoCot instead pass estado_obs as given.
            sqlComm.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(estado_obs), CObj(estado_obs), DBNull.Value)
            sqlComm.ExecuteNonQuery()
            ok = True

        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return ok
    End Function

#End Region

#Region "Instance"
    ''' <summary>
    ''' Saves the instance. validate_save runs first, isNew then chooses insert or update, and
    ''' getdata finally reloads from the row with this type and description. Example: a new object
    ''' with Id 0 and a type and description not yet in the table gives isNew True and is inserted;
    ''' because insert does not supply intId, the reload is what fills _Id. The same object with a
    ''' description that already exists gives isNew False with _Id 0, so the duplicate-code message
    ''' is set and nothing is written.
    ''' </summary>
    Public Function grava() As Boolean
        Dim res As Boolean = False
        afected_rows = 0 : message = String.Empty
        If Not validate_save() Then Return res

        ' After a query failure isNew returns an empty Nullable. Nothing and Not Nothing both
        ' count as False, so neither write runs, res stays False, and message keeps the exception
        ' text.
        Dim _isNew As Nullable(Of Boolean) = isNew()
        If _isNew Then
            res = insert()
        Else
            If Not _isNew Then
                If _Id = 0 Then
                    message = Mensagens.msg_save_error & vbCrLf & "Código já existente."
                    Return res
                End If

                res = update()
            End If
        End If

        If res Then
            If afected_rows > 0 Then
            End If
        End If

        ' The reload also runs after a failed write, replacing in-memory edits with the stored
        ' values whenever the type and description still match a row. After an update that changed
        ' Descricao, the lookup uses the new description and so finds the updated row.
        getdata()

        Return res
    End Function

    ''' <summary>
    ''' Soft-deletes the state: validate_delete runs, _eliminado is marked, delete writes the flag,
    ''' and getdata reloads. The UPDATE changes only rows whose flag differs, so afected_rows is 0
    ''' for a row already marked; validate_delete normally stops that case earlier with msg_deleted.
    ''' </summary>
    Public Function elimina() As Boolean
        Dim res As Boolean = False
        afected_rows = 0 : message = String.Empty
        If Not validate_delete() Then Return res

        _eliminado = True
        res = delete()

        If res Then
            If afected_rows > 0 Then
            End If
        End If

        getdata()

        Return res
    End Function

    ''' <summary>
    ''' Requires a non-blank type and description. For an existing Id that HasDocumentos reports as
    ''' in use, the user is asked to confirm the change. Answering No returns False with message
    ''' left empty, so the caller sees a failure with no text.
    ''' </summary>
    Private Function validate_save() As Boolean
        If String.IsNullOrWhiteSpace(_Tipo_Documento) Then
            message = Mensagens.msg_invalid_tipo_doc
            Return False
        End If
        If String.IsNullOrWhiteSpace(_Descricao) Then
            message = Mensagens.msg_invalid_desc
            Return False
        End If

        If _Id = 0 Then
        Else
            If HasDocumentos() Then
                If MsgBox("Estado atribuido, pretende realmente alterar a sua descrição?", MsgBoxStyle.YesNo, "CYBEZO") = vbYes Then
                Else
                    Return False
                End If
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Order matters here. The usage check uses the in-memory _Id, and only afterwards does getdata
    ''' reload every field by type and description before the deleted flag is tested. A state
    ''' referenced anywhere is refused with msg_delete_reference.
    ''' </summary>
    Private Function validate_delete() As Boolean
        If _Id = 0 Then
            message = Mensagens.msg_invalid_id
            Return False
        End If
        If String.IsNullOrWhiteSpace(_Tipo_Documento) Then
            message = Mensagens.msg_invalid_tipo_doc
            Return False
        End If
        If HasDocumentos() Then
            message = Mensagens.msg_delete_reference
            Return False
        End If

        ' This reload also overwrites any unsaved edits to the other fields, and after it
        ' _eliminado holds the stored flag.
        getdata()
        If _eliminado Then
            message = Mensagens.msg_deleted
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True when the state id is referenced. The movement tables are checked first, and
    ''' only when none of them uses the id is a second query run against non-deleted document types.
    ''' A failing query is swallowed and counts as not referenced for that step.
    ''' </summary>
    Private Function HasDocumentos() As Boolean
        Dim idEstado As Integer = _Id

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Dim ok As Boolean = False
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            ' idEstado is an Integer, so the concatenated text is only digits. Supplier order,
            ' customer order, production order, assembly order, requisition and quotation request
            ' movements are looked at.
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (" &
                "SELECT intIdEstado FROM Mov_EncomendasFornecedor_Estados WHERE intIdEstado = " & idEstado &
                " UNION " &
                "SELECT intIdEstado FROM Mov_EncomendasCliente_Estados WHERE intIdEstado = " & idEstado &
                " UNION " &
                "SELECT intIdEstado FROM Mov_OrdensFabrico_Estados WHERE intIdEstado = " & idEstado &
                " UNION " &
                "SELECT intIdEstado FROM Mov_OrdensMontagem_Estados WHERE intIdEstado = " & idEstado &
                " UNION " &
                "SELECT intIdEstado FROM Mov_RequisicoesPedidoCotacao_Estados WHERE intIdEstado = " & idEstado &
                " UNION " &
                "SELECT intIdEstado FROM Mov_PedidosCotacao_Estados WHERE intIdEstado = " & idEstado &
                " ) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            ' The BIT result converts to a Boolean. If an exception occurs, ok stays False and the
            ' second query still runs.
            ok = sqlComm.ExecuteScalar

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        If Not ok Then
            sqlConn = New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
            sqlComm = New SqlClient.SqlCommand
            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn
                sqlComm.CommandText = "SELECT CASE WHEN EXISTS (" &
                    "SELECT * FROM Tbl_TiposDocumentos WHERE bitEliminado = 0 AND (" &
                    "intIdEstadoInicial = " & idEstado & " OR " &
                    "intIdEstadoCancelado = " & idEstado & " OR " &
                    "intIdEstadoFechado = " & idEstado &
                    ") )" &
                    " THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
                ok = sqlComm.ExecuteScalar

            Catch ex As Exception
            Finally
                sqlConn.Close()
                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End If

        Return ok
    End Function

    ''' <summary>
    ''' Returns True, False, or an empty Nullable when the query fails, in which case message is set
    ''' to the exception text; grava depends on all three outcomes. Example: _Id 0 with a type and
    ''' description that match a soft-deleted row gives False, so grava refuses it as an existing
    ''' code.
    ''' </summary>
    Private Function isNew() As Nullable(Of Boolean)
        Dim res As New Nullable(Of Boolean)(True)

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            ' The result is inverted: an existing row yields 0, so True means new. A row counts as
            ' existing if it has this Id, or this type with this description.
            ' Deleted rows count too.
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS " &
                "(SELECT TOP 1 * FROM Tbl_TiposDocumentos_Estados WHERE (intId = @Id) OR (strTipoDoc = @TipoDoc AND strEstado = @Descricao)) " &
                "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            sqlComm.Parameters.Add("@Id", SqlDbType.Int).Value = _Id
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _Tipo_Documento
            sqlComm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao

            res = sqlComm.ExecuteScalar

        Catch ex As Exception
            res = Nothing
            message = ex.Message
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Inserts the type, description, active flag, order and registering user, with the server's
    ''' GETDATE() as the registration time. afected_rows receives the count from ExecuteNonQuery.
    ''' </summary>
    Private Function insert() As Boolean
        Dim res As Boolean = False
        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "INSERT INTO Tbl_TiposDocumentos_Estados " &
                "(strTipoDoc ,strEstado ,bitAtivo ,intOrdem ,dtmDataRegisto ,strUserRegisto ) " &
                "VALUES (@TipoDoc ,@Descricao ,@Ativo ,@Ordem ,GETDATE() ,@Registo_User)"
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _Tipo_Documento
            sqlComm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            sqlComm.Parameters.Add("@Ativo", SqlDbType.Bit).Value = _Ativo
            sqlComm.Parameters.Add("@Ordem", SqlDbType.Int).Value = _Ordem
            sqlComm.Parameters.Add("@Registo_User", SqlDbType.VarChar).Value = _registo_user
            afected_rows = sqlComm.ExecuteNonQuery
            res = True

        Catch ex As Exception
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
            If TypeOf ex Is SqlClient.SqlException Then
                ' SQL Server error 2627 is a primary key or unique constraint violation. It is
                ' reported here with msg_save_duplicated.
                If CType(ex, SqlClient.SqlException).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If
            res = False
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Overwrites the type, description, active flag and order of row Id, and stamps the change
    ''' time and _alteracao_user. If no row has that Id, the call still returns True with
    ''' afected_rows 0.
    ''' </summary>
    Private Function update() As Boolean
        Dim res As Boolean = False
        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "UPDATE Tbl_TiposDocumentos_Estados " &
                "SET strTipoDoc = @TipoDoc ,strEstado = @Descricao ,bitAtivo = @Ativo ,intOrdem = @Ordem " &
                ",dtmDataAlteracao = GETDATE(),strUserAlteracao = @Alteracao_User  " &
                "WHERE intId = @Id "
            sqlComm.Parameters.Add("@Id", SqlDbType.Int).Value = Id
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _Tipo_Documento
            sqlComm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            sqlComm.Parameters.Add("@Ativo", SqlDbType.Bit).Value = _Ativo
            sqlComm.Parameters.Add("@Ordem", SqlDbType.VarChar).Value = _Ordem
            sqlComm.Parameters.Add("@Alteracao_User", SqlDbType.VarChar).Value = _alteracao_user
            afected_rows = sqlComm.ExecuteNonQuery
            res = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
            If TypeOf ex Is SqlClient.SqlException Then
                If CType(ex, SqlClient.SqlException).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If
            res = False
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return res
    End Function

    Private Function delete() As Boolean
        Dim res As Boolean = False
        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand

        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "UPDATE Tbl_TiposDocumentos_Estados " &
                "SET bitEliminado = @Eliminado ,dtmDataEliminado = GETDATE() ,strUserEliminado = @Eliminado_User " &
                "WHERE (intId = @Id) AND NOT (bitEliminado = @Eliminado)"

            sqlComm.Parameters.Add("@Id", SqlDbType.Int).Value = _Id
            sqlComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _eliminado
            sqlComm.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = _eliminado_user

            afected_rows = sqlComm.ExecuteNonQuery
            res = True
        Catch ex As Exception
            res = False
            message = Mensagens.msg_delete_error & vbCrLf & "ERROR: " & ex.Message
        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Loads every column of the row matching type and description into the fields, using only the
    ''' first row read. If no row matches, reading intId from the empty reader throws and the outer
    ''' Catch leaves every field unchanged.
    ''' </summary>
    Private Sub getdata()
        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader

        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT intId, strTipoDoc, strEstado, bitAtivo, intOrdem , dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado" &
                " FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = @TipoDoc AND strEstado = @Descricao"
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _Tipo_Documento
            sqlComm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao

            sqlReader = sqlComm.ExecuteReader()
            sqlReader.Read()

            _Id = sqlReader("intId")
            _Tipo_Documento = sqlReader("strTipoDoc")
            _Descricao = sqlReader("strEstado")
            _Ativo = sqlReader("bitAtivo")
            Try
                _Ordem = sqlReader("intOrdem")
            Catch ex As Exception

            End Try

            ' Each audit group has its own Try. A NULL date cannot convert to Date, so that group
            ' is reset to Nothing (Date.MinValue) with an empty user, while the other groups still
            ' load.
            Try
                _registo_data = sqlReader("dtmDataRegisto")
                _registo_user = sqlReader("strUserRegisto")
            Catch ex As Exception
                _registo_data = Nothing
                _registo_user = String.Empty
            End Try

            Try
                _alteracao_data = sqlReader("dtmDataAlteracao")
                _alteracao_user = sqlReader("strUserAlteracao")
            Catch ex As Exception
                _alteracao_data = Nothing
                _alteracao_user = String.Empty
            End Try

            ' _eliminado is assigned before the date. A row with a NULL dtmDataEliminado therefore
            ' keeps its stored flag, even though the group falls into the Catch.
            Try
                _eliminado = sqlReader("bitEliminado")
                _eliminado_data = sqlReader("dtmDataEliminado")
                _eliminado_user = sqlReader("strUserEliminado")
            Catch ex As Exception
                _eliminado_data = Nothing
                _eliminado_user = String.Empty
            End Try

            sqlReader.Close()

        Catch ex As Exception
        Finally
            sqlConn.Close()
            sqlReader = Nothing
            sqlComm = Nothing
            sqlConn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new instance holding only the type and description of row id, which GetDados(id)
    ''' then uses as the key for getdata. All other fields, Id included, stay at their defaults.
    ''' When no row matches, or on any error, the type and description are empty.
    ''' </summary>
    Private Function getEstadoById(id As Object) As Class_SolretorTiposDocumentos_Estados
        Dim tmpTipoDocEstado As New Class_SolretorTiposDocumentos_Estados
        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT strTipoDoc, strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = " & id & ""
            sqlReader = sqlComm.ExecuteReader()

            sqlReader.Read()
            tmpTipoDocEstado.Tipo_Documento = sqlReader("strTipoDoc")
            tmpTipoDocEstado.Descricao = sqlReader("strEstado")
            sqlReader.Close()
        Catch ex As Exception

        Finally
            sqlConn.Close()
            sqlReader = Nothing
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return tmpTipoDocEstado
    End Function

    ''' <summary>
    ''' Returns the description of one state id, including soft-deleted rows. With no matching row,
    ''' ExecuteScalar returns Nothing, so the result is Nothing rather than String.Empty. Errors are
    ''' swallowed and leave String.Empty.
    ''' </summary>
    Public Shared Function getDescricao(IdEstado As Integer) As String

        Dim descricao As String = String.Empty

        Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = @ID"
            sqlComm.Parameters.Add("@ID", SqlDbType.Int).Value = IdEstado
            descricao = sqlComm.ExecuteScalar
        Catch ex As Exception

        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return descricao
    End Function
#End Region

End Class
