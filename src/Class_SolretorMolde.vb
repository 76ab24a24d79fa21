''' <summary>
''' Holds one mold record and the shared queries that read molds from SQL Server through the
''' connection string in Class_SolretorGlobais.conexao. GetLista builds lightweight objects with
''' only code, description and deleted flag, while GetDados fills one object with the numeric
''' fields; the remaining methods return single values or DataTables for grids. Each method opens
''' and closes its own connection, except IsMolde, IsInativo and GetDescricao, which can run on a
''' caller's connection and transaction. Most methods swallow exceptions and return their default
''' value, so callers cannot tell a missing row from a failed query; the view methods instead show
''' SqlException messages in a message box.
''' </summary>
Public Class Class_SolretorMolde
    Private intId As Integer = 0
    Private strCodigo As String = String.Empty
    Private strDescricao As String = String.Empty
    ''' <summary>
    ''' Decimal despite the prefix; GetDados fills it with CDec of the fltCiclos column, so
    ''' fractional values survive here even though GetView truncates them to INT.
    ''' </summary>
    Private fltCiclos As Decimal = 0
    Private fltPeso As Decimal = 0
    Private fltPesoMoldacao As Decimal = 0
    ''' <summary>
    ''' Filled from the fltPesoJito column by GetDados; GetPesoTotalJito reads the same column
    ''' without building an object.
    ''' </summary>
    Private _PesoTotalJito As Decimal = 0
    Private intCavidades As Integer = 0
    Private strObs As String = String.Empty
    Private fltTempoCiclo As Decimal = 0
    ''' <summary>
    ''' Starts as an empty list for every instance; neither GetLista nor GetDados fills it, and
    ''' GetMaosRobot returns plain codes rather than these objects.
    ''' </summary>
    Private _maosRobot As New List(Of Class_SolretorMaoRobot)
    ''' <summary>
    ''' Mapped from the bitEliminado column by GetLista; GetDados does not read that column, so
    ''' objects it returns keep False here.
    ''' </summary>
    Private bitAnulado As Boolean = False

    Public Property id() As Integer
        Get
            Return intId
        End Get
        Set(ByVal value As Integer)
            intId = value
        End Set
    End Property

    Public Property codigo() As String
        Get
            Return strCodigo
        End Get
        Set(ByVal value As String)
            strCodigo = value
        End Set
    End Property

    Public Property descricao() As String
        Get
            Return strDescricao
        End Get
        Set(ByVal value As String)
            strDescricao = value
        End Set
    End Property

    Public Property ciclos() As Decimal
        Get
            Return fltCiclos
        End Get
        Set(ByVal value As Decimal)
            fltCiclos = value
        End Set
    End Property

    Public Property peso() As Decimal
        Get
            Return fltPeso
        End Get
        Set(ByVal value As Decimal)
            fltPeso = value
        End Set
    End Property

    Public Property pesoMoldacao() As Decimal
        Get
            Return fltPesoMoldacao
        End Get
        Set(ByVal value As Decimal)
            fltPesoMoldacao = value
        End Set
    End Property

    Public Property PesoTotalJito() As Decimal
        Get
            Return _PesoTotalJito
        End Get
        Set(ByVal value As Decimal)
            _PesoTotalJito = value
        End Set
    End Property

    Public Property cavidades() As Integer
        Get
            Return intCavidades
        End Get
        Set(ByVal value As Integer)
            intCavidades = value
        End Set
    End Property

    Public Property obs() As String
        Get
            Return strObs
        End Get
        Set(ByVal value As String)
            strObs = value
        End Set
    End Property

    Public Property anulado() As Boolean
        Get
            Return bitAnulado
        End Get
        Set(ByVal value As Boolean)
            bitAnulado = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the live list, so callers that add to it change this object's state;
    ''' the setter replaces the reference and may leave it Nothing.
    ''' </summary>
    Public Property maosRobot() As List(Of Class_SolretorMaoRobot)
        Get
            Return _maosRobot
        End Get
        Set(ByVal value As List(Of Class_SolretorMaoRobot))
            _maosRobot = value
        End Set
    End Property

    Public Property tempoCiclo() As Decimal
        Get
            Return fltTempoCiclo
        End Get
        Set(ByVal value As Decimal)
            fltTempoCiclo = value
        End Set
    End Property

    '**************************************************
    '* OBTER RESUMO DE TODOS OS MOLDES                *
    '**************************************************
    Public Shared Function GetLista(Optional mostrarEliminados As Boolean = True) As List(Of Class_SolretorMolde)
        ' Created before the query so the method returns an empty list, never Nothing, when the
        ' connection or query fails.
        Dim lista As New List(Of Class_SolretorMolde)
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn

            ' The filter is spliced into the text, and each branch supplies the space before ORDER
            ' BY; with mostrarEliminados False the text reads "...FROM Tbl_Moldes WHERE
            ' bitEliminado = 0 ORDER BY strCodigo ASC", otherwise every row including deleted ones
            ' is returned.
            cmd.CommandText = "SELECT strCodigo, strDescricao, bitEliminado FROM Tbl_Moldes" + If(Not mostrarEliminados, " WHERE bitEliminado = 0 ", " ") + "ORDER BY strCodigo ASC"
            dr = cmd.ExecuteReader()
            While dr.Read
                Dim molde As New Class_SolretorMolde
                ' Per-row guard: a row whose values cannot be assigned, such as a NULL description
                ' into the String property, is dropped and reading continues with the next row.
                Try
                    molde.codigo = dr("strCodigo")
                    molde.descricao = dr("strDescricao")
                    molde.anulado = CBool(dr("bitEliminado"))
                    lista.Add(molde)
                Catch ex As Exception

                Finally
                    molde = Nothing
                End Try
            End While
            dr.Close()
        Catch ex As Exception

        Finally
            ' Closing the connection here also releases the reader if an exception skipped
            ' dr.Close.
            conn.Close()
            dr = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return lista
    End Function

    '**************************************************
    '* OBTER DADOS DE 1 MOLDE                         *
    '**************************************************
    Public Shared Function GetDados(codigo As String) As Class_SolretorMolde
        ' Default values (id 0, empty strings, zero numbers) are what the caller gets back when no
        ' row matches or reading fails.
        Dim molde As New Class_SolretorMolde
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn

            cmd.CommandText = "SELECT intId, strCodigo, strDescricao, fltCiclos, fltPeso, fltPesoMoldacao, fltPesoJito, intCavidade, fltTempoCiclo, strObs FROM Tbl_Moldes WHERE strCodigo = @Molde"
            cmd.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = codigo
            dr = cmd.ExecuteReader()
            ' The Boolean from Read is ignored; with no matching row the first field access below
            ' throws, is caught, and the object keeps its defaults, so id 0 signals a missing
            ' mold.
            dr.Read()

            ' Fields are assigned in order and the first failing conversion stops the rest; for
            ' example a NULL fltPeso leaves id, codigo, descricao and ciclos set but peso and
            ' everything after it at zero.
            Try
                molde.id = CInt(dr("intId"))
                molde.codigo = dr("strCodigo")
                molde.descricao = dr("strDescricao")
                molde.ciclos = CDec(dr("fltCiclos"))
                molde.peso = CDec(dr("fltPeso"))
                molde.pesoMoldacao = CDec(dr("fltPesoMoldacao"))
                molde.PesoTotalJito = CDec(dr("fltPesoJito"))
                molde.cavidades = CInt(dr("intCavidade"))
                molde.tempoCiclo = CDec(dr("fltTempoCiclo"))
                ' strObs is the only column checked for NULL, giving an empty string instead of an
                ' exception.
                molde.obs = If(IsDBNull(dr("strObs")), "", dr("strObs"))
            Catch ex As Exception

            End Try
            dr.Close()

        Catch ex As Exception

        Finally
            conn.Close()
            dr = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return molde
    End Function

    '**************************************************
    '* VERIFICAR SE EXISTE MOLDE                      *
    '**************************************************
    Public Shared Function IsMolde(codigo As String, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim resultado As Boolean = False
        ' The private connection is opened even when the caller passes its own, and outside the
        ' Try, so a connection failure here reaches the caller as an exception.
        Dim c As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        c.Open()
        ' Using the caller's connection lets the check see uncommitted rows of the caller's
        ' transaction, which must then be assigned to the command as below.
        cmd.Connection = If(conn Is Nothing, c, conn)
        If Not (trans Is Nothing) Then
            cmd.Transaction = trans
        End If
        Try
            ' EXISTS yields exactly one BIT row, 1 or 0, so ExecuteScalar never returns Nothing
            ' here.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Moldes WHERE strCodigo = @Molde) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            ' A Nothing code is sent as an empty string, so the check simply finds no mold instead
            ' of failing on a null parameter.
            cmd.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = If(codigo, String.Empty)
            ' Any query error leaves resultado False, so an error reads as "mold does not exist".
            resultado = cmd.ExecuteScalar()
        Catch ex As Exception

        Finally
            c.Close()
            cmd = Nothing
            c = Nothing
        End Try
        Return resultado
    End Function

    '**************************************************
    '* VERIFICAR SE O MOLDE ESTÁ ELIMINADO            *
    '**************************************************
    Public Shared Function IsInativo(codMolde As String, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        ' Starts as True so that a failed query reports the mold as inactive.
        Dim resultado As Boolean? = True
        Dim c As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        c.Open()
        cmd.Connection = If(conn Is Nothing, c, conn)
        If Not (trans Is Nothing) Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT bitEliminado FROM Tbl_Moldes WHERE strCodigo = @Molde"
            cmd.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = If(codMolde, String.Empty)
            ' With no matching row ExecuteScalar returns Nothing, which converts to a Boolean?
            ' without a value; a DBNull cannot convert, throws, and is caught with True kept.
            resultado = cmd.ExecuteScalar()
        Catch ex As Exception

        Finally
            c.Close()
            cmd = Nothing
            c = Nothing
        End Try

        ' An unknown code is therefore treated as inactive, the same as a deleted mold.
        If Not resultado.HasValue Then
            resultado = True
        End If
        Return resultado
    End Function

    '**************************************************
    '* OBTER ID DO MOLDE                              *
    '**************************************************
    Public Shared Function GetIdMolde(codigo As String) As Integer
        ' Zero doubles as "not found" and "query failed": a missing row gives Nothing from
        ' ExecuteScalar, which converts to 0, and the Catch also sets 0.
        Dim resultado As Integer = 0
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        Try
            ' Unlike IsMolde, the connection is opened inside the Try, so connection failures are
            ' swallowed too.
            conn.Open()
            cmd.Connection = conn

            cmd.CommandText = "SELECT intId FROM Tbl_Moldes WHERE strCodigo = @Molde"
            cmd.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = If(codigo, String.Empty)
            resultado = cmd.ExecuteScalar()

        Catch ex As Exception
            resultado = 0
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return resultado
    End Function

    '**************************************************
    '* OBTER DESCRIÇÃO DO MOLDE                       *
    '**************************************************
    Public Shared Function GetDescricao(codigo As String, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As String
        Dim resultado As String = String.Empty
        ' Opened outside the Try and always opened, even if the caller's connection is used, so a
        ' connection failure throws to the caller.
        Dim c As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        c.Open()
        cmd.Connection = If(conn Is Nothing, c, conn)
        If Not (trans Is Nothing) Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT strDescricao FROM Tbl_Moldes WHERE strCodigo = @Molde"
            cmd.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = codigo
            ' No matching row gives Nothing from ExecuteScalar, which becomes a Nothing string;
            ' String.Empty is kept only when the query throws before this assignment.
            resultado = cmd.ExecuteScalar()
        Catch ex As Exception

        Finally
            c.Close()
            cmd = Nothing
            c = Nothing
        End Try
        Return resultado
    End Function

    '**************************************************
    '* OBTER PESO TOTAL DE JITO PARA 1 MOLDE          *
    '**************************************************
    Public Shared Function GetPesoTotalJito(codigo As String) As Decimal
        ' Returns 0 when the mold is missing, when the column is NULL (the DBNull conversion
        ' throws and is caught) or when the query fails.
        Dim resultado As Decimal = 0
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn

            cmd.CommandText = "SELECT fltPesoJito FROM Tbl_Moldes WHERE strCodigo = @Codigo"
            ' The code goes in as VarChar here and in GetMaosRobot and GetCavidades, while the
            ' other methods send NVarChar.
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo
            resultado = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return resultado
    End Function

    '**************************************************
    '* OBTER MÃOS-ROBOT ASSOCIADAS ÀS CAVIDADES       *
    '**************************************************
    Public Shared Function GetMaosRobot(codMolde As String) As List(Of String)
        ' Always returns a list; if the connection or query fails part way, the codes read before
        ' the failure are returned.
        Dim resultado As New List(Of String)
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn

            ' Only hand codes not flagged as deleted are returned, as plain strings rather than
            ' Class_SolretorMaoRobot objects. A row that fails to convert is skipped.
            cmd.CommandText = "SELECT strMaoRobot FROM Tbl_Moldes_MaosRobot WHERE strMolde = @Codigo AND bitEliminado = 0"
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codMolde
            dr = cmd.ExecuteReader()
            While dr.Read
                Try
                    resultado.Add(dr("strMaoRobot"))
                Catch ex As Exception

                End Try
            End While
            dr.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            dr = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return resultado
    End Function

    '**************************************************
    '* OBTER N.º DE CAVIDADES DE 1 MOLDE              *
    '**************************************************
    Public Shared Function GetCavidades(molde As String) As Integer
        ' Zero means the mold is missing, its intCavidade is NULL or the query failed; callers
        ' cannot distinguish these.
        Dim cavidades As Integer = 0
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn

            cmd.CommandText = "SELECT intCavidade FROM Tbl_Moldes WHERE strCodigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = molde
            cavidades = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return cavidades
    End Function

    '**************************************************
    '* OBTER REGISTOS DA TABELA PARA A VIEW           *
    '**************************************************
    Public Shared Function GetView() As DataTable
        Dim resultado As New DataTable
        ' No WHERE clause, so deleted molds are included and flagged through col_eliminado.
        ' fltCiclos is truncated to INT and fltPesoMoldacao is scaled by 1000, so a stored 0.0125
        ' is shown as 12.5000; only the four COALESCE columns are guaranteed non-NULL strings.
        Dim qrySQL As String = "SELECT " _
                                & "intId AS [col_id], " _
                                & "strCodigo AS [col_codigo], " _
                                & "strDescricao AS [col_descricao], " _
                                & "CONVERT(INT, fltCiclos) AS [col_ciclos], " _
                                & "CONVERT(DECIMAL(16,4), fltTempoCiclo) AS [col_tempo_ciclo], " _
                                & "CONVERT(DECIMAL(16,4), fltPeso) AS [col_peso], " _
                                & "CONVERT(DECIMAL(16,4), fltPesoMoldacao*1000) AS [col_peso_moldacao], " _
                                & "CONVERT(DECIMAL(16,4), fltPesoJito) AS [col_peso_jito], " _
                                & "intCavidade AS [col_cavidades], " _
                                & "strLayout AS [col_layout], " _
                                & "strCliente AS [col_cliente], " _
                                & "strRefCliente AS [col_ref_cliente], " _
                                & "strCodArtigo AS [col_cod_artigo], " _
                                & "CONVERT(DECIMAL(10,4), fltMaoObra) AS [col_mao_obra], " _
                                & "intTempoMontagem AS [col_tempo_montagem], " _
                                & "intTempoDesmontagem AS [col_tempo_desmontagem], " _
                                & "CONVERT(DECIMAL(10,4), fltCustoSetup) AS [col_custo_setup], " _
                                & "bitInjetorRotativo AS [col_injetor], " _
                                & "COALESCE(strFornecedor, '') AS [col_fornecedor], " _
                                & "COALESCE(strRefFornecedor, '') AS [col_ref_fornecedor], " _
                                & "COALESCE(strCentroDatador, '') AS [col_centro_datador], " _
                                & "COALESCE(strMarca, '') AS [col_marca], " _
                                & "bitBiInjecao AS [col_bi_injecao], " _
                                & "bitDatador AS [col_datador], " _
                                & "strObs AS [col_obs], " _
                                & "dtmDataRegisto AS [col_data_registo], " _
                                & "strUserRegisto AS [col_user_registo], " _
                                & "dtmDataAlteracao AS [col_data_alteracao], " _
                                & "strUserAlteracao AS [col_user_alteracao], " _
                                & "bitEliminado AS [col_eliminado], " _
                                & "dtmDataEliminado AS [col_data_eliminado], " _
                                & "strUserEliminado AS [col_user_eliminado] " _
                            & "FROM Tbl_Moldes"

        Try
            ' The data adapter opens and closes the connection itself during Fill, so no explicit
            ' Close is needed.
            Dim sqlComm As New SqlClient.SqlDataAdapter(qrySQL, Class_SolretorGlobais.conexao)
            ' Invariant culture fixes how the DataTable compares strings in sorts, filters and
            ' Select calls, independent of the machine's regional settings.
            resultado.Locale = System.Globalization.CultureInfo.InvariantCulture
            sqlComm.Fill(resultado)
        Catch myerror As SqlClient.SqlException
            MsgBox(myerror.Message)
        End Try

        Return resultado
    End Function

    Public Shared Function getViewArtigosProduzidos(codigo_molde As String, form_name As String) As DataTable
        ' The four state labels are looked up for the calling form, so the state column comes back
        ' already translated.
        Dim stringEmProducao As String = Class_SolretorDicionario.UpdateText(form_name, "of_em_producao")
        Dim stringConcluida As String = Class_SolretorDicionario.UpdateText(form_name, "of_concluida")
        Dim stringPorPlanear As String = Class_SolretorDicionario.UpdateText(form_name, "of_por_planear")
        Dim stringEmPlaneamento As String = Class_SolretorDicionario.UpdateText(form_name, "of_em_planeamento")

        Dim resultado As New DataTable

        ' WHEN branches are tested in order against the server clock: start in the future gives
        ' the planning label, started with end still ahead gives production, end in the past gives
        ' concluded, and the NULL-start branch is reached only when the end date is not in the
        ' past. For example, start yesterday and end tomorrow yields @EmProducao; a past start
        ' with NULL end matches nothing and the state is NULL. Style 103 formats the date as
        ' dd/mm/yyyy, and the descending sort places NULL start dates last.
        Dim qrySQL As String = "SELECT " _
                            & "strCodArtigo AS [col_artigos_prod_artigo], " _
                            & "strNomeArtigo AS [col_artigos_prod_descricao], " _
                            & "CONVERT(VARCHAR(10), dtmDataInicio, 103) AS [col_artigos_prod_data], " _
                            & "CAST(CASE " _
                            & "   WHEN dtmDataInicio > GETDATE() THEN @EmPlaneamento " _
                            & "   WHEN dtmDataInicio < GETDATE() AND dtmDataFim > GETDATE() THEN @EmProducao " _
                            & "   WHEN dtmDataFim < GETDATE() THEN @Concluida " _
                            & "   WHEN dtmDataInicio IS NULL THEN @PorPlanear " _
                            & "END AS NVARCHAR(50)) AS [col_artigos_prod_estado] " _
                            & "FROM USR_SOLRETOR3_VIEW_Moldes_ArtigosProduzidos " _
                            & "WHERE strCodComposto = @Molde " _
                            & "ORDER BY dtmDataInicio DESC"

        Try
            Dim sqlComm As New SqlClient.SqlDataAdapter(qrySQL, Class_SolretorGlobais.conexao)
            ' Labels are passed as parameters, with Nothing replaced by an empty string so the
            ' query never receives a null value object.
            sqlComm.SelectCommand.Parameters.Add("@EmPlaneamento", SqlDbType.NVarChar).Value = If(stringEmPlaneamento, String.Empty)
            sqlComm.SelectCommand.Parameters.Add("@EmProducao", SqlDbType.NVarChar).Value = If(stringEmProducao, String.Empty)
            sqlComm.SelectCommand.Parameters.Add("@Concluida", SqlDbType.NVarChar).Value = If(stringConcluida, String.Empty)
            sqlComm.SelectCommand.Parameters.Add("@PorPlanear", SqlDbType.NVarChar).Value = If(stringPorPlanear, String.Empty)
            sqlComm.SelectCommand.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = If(codigo_molde, String.Empty)
            resultado.Locale = System.Globalization.CultureInfo.InvariantCulture
            sqlComm.Fill(resultado)
        Catch myerror As SqlClient.SqlException
            MsgBox(myerror.Message)
        End Try

        Return resultado
    End Function

    '**************************************************
    '* OBTER REGISTOS DE MÁQUINAS ASSOCIADAS AO MOLDE *
    '**************************************************
    Public Shared Function getViewMaquinasPermitidas(codigo_molde As String) As DataTable
        Dim resultado As New DataTable
        ' Every machine is listed, linked or not, so the grid can show a checkbox per machine;
        ' col_checked is 1 when a Tbl_Moldes_Maquina row exists for the pair, and unlinked
        ' machines get a NULL date and an empty user. The THEN subqueries must return a single
        ' value, so two link rows for the same machine and mold make SQL Server raise an error,
        ' which reaches the message box below.
        Dim qrySQL As String = "SELECT " _
                                & "strCodigo AS [col_cod_maquina], " _
                                & "strDescricao AS [col_desc_maquina], " _
                                & "CASE WHEN EXISTS(SELECT strMaquina FROM Tbl_Moldes_Maquina WHERE strMaquina = strCodigo AND strMolde = @Molde) " _
                                    & "   THEN (SELECT dtmDataRegisto FROM Tbl_Moldes_Maquina WHERE strMaquina = strCodigo AND strMolde = @Molde) " _
                                    & "   ELSE NULL END AS [col_data], " _
                                & "CASE WHEN EXISTS(SELECT strMaquina FROM Tbl_Moldes_Maquina WHERE strMaquina = strCodigo AND strMolde = @Molde) " _
                                    & "   THEN (SELECT strUserRegisto FROM Tbl_Moldes_Maquina WHERE strMaquina = strCodigo AND strMolde = @Molde) " _
                                    & "   ELSE '' END AS [col_user], " _
                                & "CASE WHEN EXISTS(SELECT strMaquina FROM Tbl_Moldes_Maquina WHERE strMaquina = strCodigo AND strMolde = @Molde) " _
                                    & "   THEN CAST(1 AS BIT) " _
                                    & "   ELSE CAST(0 AS BIT) END AS [col_checked] " _
                            & "FROM Tbl_Maquinas " _
                            & "ORDER BY strCodigo ASC"

        Try
            Dim sqlComm As New SqlClient.SqlDataAdapter(qrySQL, Class_SolretorGlobais.conexao)
            ' The same @Molde parameter serves all six references in the query text.
            sqlComm.SelectCommand.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = If(codigo_molde, String.Empty)
            resultado.Locale = System.Globalization.CultureInfo.InvariantCulture
            sqlComm.Fill(resultado)
        Catch myerror As SqlClient.SqlException
            MsgBox(myerror.Message)
        End Try

        Return resultado
    End Function
End Class
