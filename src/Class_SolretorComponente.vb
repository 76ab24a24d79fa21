' Reads and writes rows of Tbl_Artigos_Compostos, where each row links a parent article to a
' component, operation or mold through intTipo. It also handles the tables that hang off those
' rows: operation equipment, dimension details, cut lines and their SSCC codes. The component,
' operation and equipment classes share one path: the public save clears message, runs a private
' validation, picks insert or update from an isNew existence query, and reloads the object with
' getData. The detail and cut classes only insert, then write their child rows. Many methods take
' an optional caller connection and transaction so several writes can share one transaction.
' Failures mostly end up in message, a message box or a default return value rather than an
' exception.
Imports System.Data.SqlClient

''' <summary>
''' Holds one row of Tbl_Artigos_Compostos. Inserts, updates and isNew key the row on CodArtigo,
''' CodComponente and CodOperacao, with a blank operation standing for NULL. Soft delete and
''' reactivation go by Id, which getData fills after a save.
''' </summary>
Public Class Class_SolretorComponente

#Region "PROPRIEDADES"

    ''' <summary>
    ''' Stays zero until getData reads the row back. validate_delete refuses any value below 1.
    ''' getData ranks the row with this Id ahead of the other CodArtigo/CodComponente matches.
    ''' </summary>
    Public Property Id As Integer = 0
    Public Property CodArtigo As String = String.Empty
    Public Property CodComponente As String = String.Empty
    Public Property Qtd As Decimal = 0D
    Public Property QtdPecas As Integer = 0
    ''' <summary>
    ''' Nullable. Insert and update write 0, the PROJETO value of TIPOS, when it is Nothing. The
    ''' OPERACAO check in validate_save is then skipped, because a comparison against Nothing is
    ''' treated as False by the If.
    ''' </summary>
    Public Property Tipo As Integer?
    ''' <summary>
    ''' Third part of the row key. A blank or whitespace value is saved as NULL, and getData turns
    ''' NULL back into an empty string, so empty and NULL address the same row.
    ''' </summary>
    Public Property CodOperacao As String = String.Empty
    Public Property CodMolde As String = String.Empty
    Public Property PessoasOperacao As Decimal = 0D
    Public Property TempoPecaOperacao As Decimal = 0D
    Public Property TempoSetupOperacao As Decimal = 0D
    Public Property QtdMinRentavelOperacao As Decimal = 0D
    ''' <summary>
    ''' When True, validate_save skips the checks on PessoasOperacao, TempoPecaOperacao and
    ''' TempoSetupOperacao, so negative values get through for external operations.
    ''' </summary>
    Public Property OperacaoExterna As Boolean = False
    Public Property CiclosMolde As Integer = 0
    Public Property PesoMolde As Decimal = 0D
    Public Property CavidadesMolde As Integer = 0
    Public Property MaoRobotMolde As String = String.Empty
    Public Property TipoCicloMolde As String = String.Empty
    Public Property QtdPercMolde As Decimal = 0D
    Public Property PesoMoldacaoMolde As Decimal = 0D
    Public Property PesoArtigoPorCavidadeMolde As Decimal = 0D
    Public Property PesoJitoPorCavidadeMolde As Decimal = 0D
    Public Property Preco As Decimal = 0D
    Public Property Estufa As Boolean = False
    Public Property EstufaTemperatura As Decimal = 0D
    Public Property EstufaDuracao As Decimal = 0D
    Public Property Observacoes As String = String.Empty
    Public Property Rep As String = String.Empty
    ''' <summary>
    ''' Set only by getData. insert stamps the column with the server's GETDATE() and never reads
    ''' this property.
    ''' </summary>
    Public Property DataRegisto As Date
    Public Property UserRegisto As String = String.Empty
    ''' <summary>
    ''' getData assigns this and UserAlteracao only when the column is not NULL. For a row that was
    ''' never altered, the object keeps whatever value it already held.
    ''' </summary>
    Public Property DataAlteracao As Nullable(Of Date) = Nothing
    Public Property UserAlteracao As String = String.Empty
    ''' <summary>
    ''' Before grava, this is the state the caller wants. grava compares it with the stored flag
    ''' after saving and calls elimina or reativar to make the row match.
    ''' </summary>
    Public Property Eliminado As Boolean = False
    Public Property DataEliminado As Date? = Nothing
    Public Property UserEliminado As String = String.Empty

    ''' <summary>
    ''' Cleared at the start of grava and elimina. It is filled by the first failing validation or
    ''' by a save error. isNew also writes a query error here, and grava reads that to skip the
    ''' update.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Only update stores a count here. insert and delete leave it at zero, so it cannot tell a
    ''' caller whether an insert happened.
    ''' </summary>
    Private Property afected_rows As Integer = 0
#End Region

#Region "QUERY's"
    ''' <summary>
    ''' True when at least one row for this article/component pair has a non-empty strOperacao,
    ''' deleted rows included. Any query error is swallowed and leaves the Boolean default, False,
    ''' as the answer.
    ''' </summary>
    Public Shared Function HasOperacao(codPai As String, codComposto As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim result As Boolean

        ' The private connection is opened outside the Try, so a failure to open it reaches the
        ' caller instead of being swallowed like the query errors below.
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        ' With a caller connection, the query runs on it and sees that transaction's uncommitted
        ' rows. The private connection is still opened and closed, but the command does not run on
        ' it.
        cmd.Connection = If(conn, cn)
        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless the command carries that transaction. So the transaction is attached whenever one
        ' is passed.
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            ' EXISTS wrapped in CASE yields exactly one BIT row, True or False, so ExecuteScalar
            ' never returns Nothing here.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT * FROM Tbl_Artigos_Compostos " & _
                              "WHERE strOperacao IS NOT NULL AND strOperacao <> '' " & _
                              "AND strCodArtigo = @CodPai " & _
                              "AND strCodComposto = @CodComposto) THEN CAST(1 AS BIT) " & _
                              "ELSE CAST(0 AS BIT) " & _
                              "END"
            cmd.Parameters.Add("@CodPai", SqlDbType.NVarChar).Value = codPai
            cmd.Parameters.Add("@CodComposto", SqlDbType.NVarChar).Value = codComposto
            result = cmd.ExecuteScalar()
        Catch ex As Exception

        Finally
            ' Closing the private connection leaves the caller's connection, passed in conn, open
            ' and usable by later calls in the same transaction.
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Retorna a operação a que o componente está associado. Se não estiver associado a operação, retorna string vazia.
    ''' </summary>
    ''' <param name="codPai">Código do Artigo Composto</param>
    ''' <param name="codComposto">Código do Componente</param>
    ''' <param name="conn">Connection.</param>
    ''' <param name="trans">Transaction.</param>
    ''' <returns>String.</returns>
    Public Shared Function GetOperacao(codPai As String, codComposto As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        ' Starts empty, so a failed query returns an empty string as well.
        Dim result As String = String.Empty

        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            ' Deleted rows are not filtered out. When several rows share the pair, ExecuteScalar
            ' returns the strOperacao of the first row the server hands back.
            cmd.CommandText = "SELECT strOperacao FROM Tbl_Artigos_Compostos WHERE strCodArtigo = @CodPai AND strCodComposto = @CodComposto"
            cmd.Parameters.Add("@CodPai", SqlDbType.NVarChar).Value = codPai
            cmd.Parameters.Add("@CodComposto", SqlDbType.NVarChar).Value = codComposto
            ' Convert.ToString maps both Nothing (no row) and DBNull (a NULL strOperacao) to an
            ' empty string. That lets validate_save compare the result with a code directly.
            result = Convert.ToString(cmd.ExecuteScalar())
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Retorna o código do artigo composto de um determinado componente
    ''' </summary>
    ''' <param name="IdComponente">ID do componente a analisar.</param>
    ''' <returns></returns>
    Public Shared Function GetComposto(IdComponente As Integer) As String
        Dim result As String = String.Empty
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        ' Unlike the methods that take conn, the open happens inside the Try here, so a connection
        ' failure is swallowed and the empty default is returned.
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT strCodArtigo FROM Tbl_Artigos_Compostos WHERE intId = @IdComponente"
            cmd.Parameters.Add("@IdComponente", SqlDbType.Int).Value = IdComponente
            ' When no row has this Id, ExecuteScalar returns Nothing and so does the function,
            ' instead of the empty default. A NULL strCodArtigo fails the conversion, which the
            ' Catch swallows, leaving the empty string.
            result = cmd.ExecuteScalar()
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Retorna uma lista de moldes, ou seja, uma lista de composições de um determinado artigo cuja tipo = 2
    ''' </summary>
    ''' <param name="artigo">Código do artigo composto.</param>
    ''' <param name="filtroCodOperacao">Código da operação que pretendemos filtrar.</param>
    ''' <returns>Lista de strings</returns>
    Public Shared Function GetListaMoldes(artigo As String, Optional filtroCodOperacao As String = "") As List(Of String)
        ' Codes read before an error stay in the list, so a failure part way through returns a
        ' partial list rather than an empty one.
        Dim lista As New List(Of String)

        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand
        Dim sdr As SqlClient.SqlDataReader

        Try
            cn.Open()
            cmd.Connection = cn

            ' DISTINCT collapses a mold code that appears on several rows. With a filter, a mold
            ' is dropped when its strOperacao equals the filter, but kept when strOperacao is
            ' NULL. For filter OP1 and rows M1 (OP1), M2 (NULL), M3 (OP2), the result is M2, M3.
            cmd.CommandText = "SELECT DISTINCT strCodComposto AS [Cód. Molde] FROM Tbl_Artigos_Compostos WHERE intTipo = @Tipo AND strCodArtigo = @Artigo AND bitEliminado = 0" &
                              If(Not String.IsNullOrWhiteSpace(filtroCodOperacao), " AND (NOT strOperacao = @Operacao OR strOperacao IS NULL)", "")

            cmd.Parameters.Add("@Tipo", SqlDbType.Int).Value = Class_SolretorComponente.TIPOS.MOLDE
            cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
            ' Added even when the filter is blank. The server accepts a parameter that the text
            ' does not reference.
            cmd.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = filtroCodOperacao
            sdr = cmd.ExecuteReader()
            While sdr.Read()
                ' Read by the alias given in the SELECT, so the alias and this key have to change
                ' together.
                lista.Add(sdr("Cód. Molde"))
            End While
            sdr.Close()

        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
            sdr = Nothing
        End Try

        Return lista
    End Function

    ''' <summary>
    ''' Verifica se existe um determinado componente associado a um artigo.
    ''' </summary>
    ''' <param name="CodArtigo">Código do Artigo composto.</param>
    ''' <param name="CodComponente">Código do Componente.</param>
    ''' <returns>Boolean.</returns>
    Public Shared Function Existe(CodArtigo As String, CodComponente As String) As Boolean
        ' Checks only the article/component pair and ignores the operation. Only rows with
        ' bitEliminado = 0 count, unlike the instance isNew, which counts deleted rows too.
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand
        ' Also the answer when the query fails, since the Catch leaves it untouched.
        Dim result As Boolean = False

        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT CASE WHEN EXISTS ( " & _
                                  "  SELECT * " & _
                                  "   FROM Tbl_Artigos_Compostos " & _
                                  "   WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodComponente AND bitEliminado = 0 " & _
                                  ") THEN CAST(1 AS BIT) " & _
                              "ELSE CAST(0 AS BIT) " & _
                              "END"

            cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
            cmd.Parameters.Add("@CodComponente", SqlDbType.NVarChar).Value = CodComponente
            result = cmd.ExecuteScalar()
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Retorna o ID de um componente
    ''' </summary>
    ''' <param name="CodArtigo"></param>
    ''' <param name="CodComponente"></param>
    ''' <returns></returns>
    Public Shared Function GetID(CodArtigo As String, CodComponente As String, CodOperacao As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer?
        ' Nothing is the default. It is returned when no row matches or the query fails. With
        ' several matches, ExecuteScalar yields the intId of the first row returned.
        GetID = Nothing

        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            ' insert stores a blank operation as NULL, so an empty CodOperacao finds the rows
            ' saved that way.
            cmd.CommandText = "SELECT intId FROM Tbl_Artigos_Compostos WHERE " & _
                              "strCodArtigo = @CodArtigo AND " & _
                              "strCodComposto = @CodComponente AND " & _
                              "ISNULL(strOperacao, '') = @CodOperacao AND bitEliminado = 0"

            cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
            cmd.Parameters.Add("@CodComponente", SqlDbType.NVarChar).Value = CodComponente
            cmd.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = CodOperacao

            GetID = cmd.ExecuteScalar()
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checks run in the order written, and the first failure sets message and returns False. The
    ''' inactivity, operation, mold and mold-link checks query the database, on the caller's
    ''' connection and transaction when given, so they see rows written earlier in the same
    ''' transaction.
    ''' </summary>
    Private Function validate_save(Optional conn As SqlClient.SqlConnection = Nothing,
                                   Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean

        'Validar campo ArtigoPai
        If String.IsNullOrWhiteSpace(CodArtigo) Then
            ' Mensagens here resolves to the outer structure at the end of the class, because this
            ' method belongs to the outer class.
            message = Mensagens.msg_invalid_artigo
            Return False
        End If

        'Validar campo Componente
        If String.IsNullOrWhiteSpace(CodComponente) OrElse Class_SolretorArtigo.IsInativo(CodComponente, conn, trans) Then
            ' Reached for a blank component, or one for which Class_SolretorArtigo.IsInativo
            ' returns True. This runs before any numeric check.
            message = Mensagens.msg_invalid_componente
            Return False
        End If

        'Não podem existir componentes com o mesmo código do artigo composto
        If CodArtigo = CodComponente Then
            message = Mensagens.msg_n_possivel_inserir_artigo
            Return False
        End If

        'Validar campo Qtd
        If Qtd < 0 Then
            ' Zero is accepted for Qtd and, below, for QtdPecas. Only negative values fail.
            message = Mensagens.msg_invalid_qtd
            Return False
        End If

        'Validar campo QtdPecas
        If QtdPecas < 0 Then
            message = Mensagens.msg_invalid_qtd_pecas
            Return False
        End If

        'Validar a operação, caso esteja preenchida
        If Not String.IsNullOrWhiteSpace(CodOperacao) AndAlso (Not Class_SolretorOperacao.IsOperacao(CodOperacao, conn, trans) OrElse Class_SolretorOperacao.IsInativa(CodOperacao, conn, trans)) Then
            ' A filled operation must pass IsOperacao and fail IsInativa. An empty or whitespace
            ' operation skips the check and is later saved as NULL.
            message = Mensagens.msg_invalid_operacao
            Return False
        End If

        'Validar o molde, caso esteja preenchido
        If Not String.IsNullOrWhiteSpace(CodMolde) AndAlso (Not Class_SolretorMolde.IsMolde(CodMolde, conn, trans) OrElse Class_SolretorMolde.IsInativo(CodMolde, conn, trans)) Then
            ' Same rule for the mold: checked only when filled, and it must pass IsMolde and fail
            ' IsInativo.
            message = Mensagens.msg_invalid_molde
            Return False
        End If

        'Se não for operação externa
        If Not OperacaoExterna Then
            'Validar campo Nº Pessoas
            If PessoasOperacao < 0 Then
                message = Mensagens.msg_invalid_pessoas
                Return False
            End If

            'Validar campo Tempo/Peça
            If TempoPecaOperacao < 0 Then
                message = Mensagens.msg_invalid_tempo_peca
                Return False
            End If

            'Validar campo Tempo Setup
            If TempoSetupOperacao < 0 Then
                message = Mensagens.msg_invalid_tempo_setup
                Return False
            End If
        End If

        'Validar campo Qtd Mínima Rentável
        If QtdMinRentavelOperacao < 0 Then
            ' Checked whether or not the operation is external, unlike the three fields above.
            message = Mensagens.msg_invalid_qtd_min_rent
            Return False
        End If

        'Se o tipo for Operação
        If Tipo = TIPOS.OPERACAO Then
            ' Refuses to link an operation to a mold whose own row already points at that
            ' operation. With mold row (A, M1, strOperacao OP1), saving operation row (A, OP1)
            ' with CodMolde M1 fails, because GetOperacao(A, M1) returns OP1, equal to
            ' CodComponente.
            If Not String.IsNullOrWhiteSpace(CodMolde) AndAlso Class_SolretorComponente.HasOperacao(CodArtigo, CodMolde, conn, trans) AndAlso Class_SolretorComponente.GetOperacao(CodArtigo, CodMolde, conn, trans) = CodComponente Then
                message = Mensagens.msg_impossivel_inserir_operacao_em_molde
                Return False
            End If
        End If

        'Se for inserção

        If isNew(conn, trans) Then

            'Verificar se o componente encontra-se inativo(caso esteja selecionado a partir do grid ainda possível, por isso a validação terá de ser feita também ao gravar)
            If Class_SolretorArtigo.IsInativo(CodComponente, conn, trans) Then
                ' Reached only when isNew found no row with this key. If the isNew query fails, it
                ' returns False with message set, these insert-only checks are skipped, and grava
                ' later refuses to update because message is not empty.
                message = Mensagens.msg_n_possivel_inserir_comp_inativo
                Return False
            End If

            'Não podem existir componentes com o mesmo código do artigo composto
            If CodArtigo = CodComponente Then
                message = Mensagens.msg_n_possivel_inserir_artigo
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs validate, then insert or update, then a reload. It then brings the deletion flag in
    ''' line with the value the caller set, and reloads again. The result reflects only the insert
    ''' or update; the outcome of elimina or reativar is not folded into it.
    ''' </summary>
    Public Function grava(Optional conn As SqlClient.SqlConnection = Nothing,
                          Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        grava = False
        afected_rows = 0
        ' Cleared here so that a non-empty message after isNew can only mean an isNew query error.
        message = String.Empty

        'Validate Request
        If Not validate_save(conn, trans) Then
            Return False
        End If

        ' A row with the same article, component and operation counts as existing even when
        ' soft-deleted. The update path then runs, and it sets bitEliminado back to 0.
        If isNew(conn, trans) Then
            grava = insert(conn, trans)
        ElseIf String.IsNullOrEmpty(message) Then
            ' isNew returns False with message set when its query fails. This guard then leaves
            ' grava False instead of running an update against an unknown row.
            grava = update(conn, trans)
        End If

        ' Captured before getData overwrites Eliminado. If the caller set Eliminado True on an
        ' existing row, update has just written bitEliminado = 0. The reload reads False, the
        ' values differ, and elimina soft-deletes the row. If the caller left it False and the
        ' reload reads True, reativar clears the flag.
        Dim current_state_deleted As Boolean = Eliminado

        'Buscar os dados à bd...
        getData(conn, trans)

        'Assinalar a false, para corrigir erro caso esteja anteriormente eliminado, ao atualizar os dados
        If current_state_deleted <> Eliminado Then
            ' The reload just before this fills Id, which is still 0 after an insert. elimina
            ' needs that Id, because validate_delete refuses anything below 1.
            If current_state_deleted Then
                ' elimina clears message and afected_rows and reloads the object itself.
                elimina(conn, trans)
            Else
                reativar(conn, trans)
            End If
        End If

        If grava Then
            If afected_rows > 0 Then
            End If
        End If

        ' Second reload, so the properties, Eliminado included, show the row as it stands after
        ' any delete or reactivation.
        getData(conn, trans)

    End Function

#End Region

#Region "METODOS PRIVADOS"

    ''' <summary>
    ''' Runs isNew without a connection. A query error makes isNew return False, so Existe then
    ''' reports True.
    ''' </summary>
    Public Function Existe() As Boolean
        Return Not isNew(Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Matches on all three key parts with no bitEliminado filter, unlike the shared Existe. Starts
    ''' at True, and falls to False with message set when the query fails.
    ''' </summary>
    Private Function isNew(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim result As Boolean? = True
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            ' ISNULL turns a stored NULL operation into an empty string, so an empty CodOperacao
            ' finds rows that insert saved with NULL.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT * FROM Tbl_Artigos_Compostos WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodComponente AND ISNULL(strOperacao, '') = @CodOperacao) THEN CAST(0 AS BIT)" & _
                                          " ELSE CAST(1 AS BIT)" & _
                                     " END"

            cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = CodArtigo
            cmd.Parameters.Add("@CodComponente", SqlDbType.VarChar).Value = CodComponente
            cmd.Parameters.Add("@CodOperacao", SqlDbType.VarChar).Value = CodOperacao
            result = cmd.ExecuteScalar()

        Catch ex As Exception
            result = False
            message = ex.Message
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        ' The CASE always yields one BIT, and the Catch assigns False, so result always holds a
        ' value here.
        Return result.Value
    End Function


    ''' <summary>
    ''' Writes every field as a new row and stamps dtmDataRegisto and strUserRegisto. Id is not read
    ''' back here; grava's getData finds the new row by its article/component pair afterwards.
    ''' </summary>
    Private Function insert(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        ' Stays True unless the Catch below runs.
        insert = True
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "INSERT INTO Tbl_Artigos_Compostos (strCodArtigo, strCodComposto, fltQtd," & _
                              " intTipo, strOperacao, strMolde, fltPessoas, fltTempoPeca, fltCiclos, fltPeso, intCavidades, fltPrecoUnitario, strMaoRobot, strTipoCiclo, bitExterno, intTempoSetup, fltQtdMinRentavel, fltQtdPercentagem, fltPesoMoldacao, bitEstufa, fltEstufaTemperatura, intEstufaTempo, strObservacoes, fltPesoArtigoPorCavidade, fltPesoJitoPorCavidade, intQtdPecas, strRep, dtmDataRegisto, strUserRegisto) VALUES" & _
                              " (@CodArtigo, @CodComponente, @Qtd, @Tipo, @CodOperacao, @CodMolde, @Pessoas, @TempoPeca, @Ciclos, @Peso, @Cavidades, @Preco, @MaoRobot, @Tipociclo, @Externa, @TempoSetup, @QtdMinRent, @QtdPerc, @PesoMoldacao, @Estufa, @EstufaTemperatura, @EstufaTempo, @Observacoes, @PesoArtigoCavidade, @PesoJitoCavidade, @QtdPecas, @Rep, GETDATE(), @User)"

            cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = CodArtigo
            cmd.Parameters.Add("@CodComponente", SqlDbType.VarChar).Value = CodComponente
            cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
            ' A Nothing Tipo is stored as 0, which is TIPOS.PROJETO.
            cmd.Parameters.Add("@Tipo", SqlDbType.Int).Value = If(Tipo, 0)
            ' A blank operation or mold goes in as NULL. isNew, GetID, update and getData all
            ' compare through ISNULL(..., ''), which is what lets a blank value find this row
            ' again.
            cmd.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodOperacao), CodOperacao, DBNull.Value)
            cmd.Parameters.Add("@CodMolde", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodMolde), CodMolde, DBNull.Value)
            cmd.Parameters.Add("@Pessoas", SqlDbType.Decimal).Value = PessoasOperacao
            cmd.Parameters.Add("@TempoPeca", SqlDbType.Decimal).Value = TempoPecaOperacao
            cmd.Parameters.Add("@Ciclos", SqlDbType.Int).Value = CiclosMolde
            cmd.Parameters.Add("@Peso", SqlDbType.Decimal).Value = PesoMolde
            cmd.Parameters.Add("@Cavidades", SqlDbType.Int).Value = CavidadesMolde
            cmd.Parameters.Add("@Preco", SqlDbType.Decimal).Value = Preco
            cmd.Parameters.Add("@MaoRobot", SqlDbType.NVarChar).Value = MaoRobotMolde
            cmd.Parameters.Add("@Tipociclo", SqlDbType.NVarChar).Value = TipoCicloMolde
            cmd.Parameters.Add("@Externa", SqlDbType.Bit).Value = OperacaoExterna
            cmd.Parameters.Add("@TempoSetup", SqlDbType.Decimal).Value = TempoSetupOperacao
            cmd.Parameters.Add("@QtdMinRent", SqlDbType.Decimal).Value = QtdMinRentavelOperacao
            cmd.Parameters.Add("@QtdPerc", SqlDbType.Decimal).Value = QtdPercMolde
            cmd.Parameters.Add("@PesoMoldacao", SqlDbType.Decimal).Value = PesoMoldacaoMolde
            cmd.Parameters.Add("@Estufa", SqlDbType.Bit).Value = Estufa
            cmd.Parameters.Add("@EstufaTemperatura", SqlDbType.Decimal).Value = EstufaTemperatura
            cmd.Parameters.Add("@EstufaTempo", SqlDbType.Decimal).Value = EstufaDuracao
            cmd.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = Observacoes
            cmd.Parameters.Add("@PesoArtigoCavidade", SqlDbType.Decimal).Value = PesoArtigoPorCavidadeMolde
            cmd.Parameters.Add("@PesoJitoCavidade", SqlDbType.Decimal).Value = PesoJitoPorCavidadeMolde
            cmd.Parameters.Add("@QtdPecas", SqlDbType.Int).Value = QtdPecas
            ' A blank Rep is stored as NULL here, while update writes Rep as given. getData reads
            ' NULL back as an empty string, so the object sees the same value either way.
            cmd.Parameters.Add("@Rep", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(Rep), Rep, DBNull.Value)
            ' GlobalUtilizador supplies the user recorded as the registering user.
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
            If TypeOf ex Is SqlException Then
                ' SQL Server error 2627 is a primary key or unique constraint violation. It
                ' replaces the generic text, so the caller can tell a duplicate apart from other
                ' save failures.
                If DirectCast(ex, SqlException).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If
            insert = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function

    Private Function update(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        ' False until ExecuteNonQuery returns. A statement that matches no row still ends True,
        ' with afected_rows 0.
        update = False
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            ' Matches on article, component and operation, as isNew does; a blank operation
            ' matches the rows saved with a NULL strOperacao. A soft-deleted match is revived.
            ' The deletion date and user are left as they were.
            cmd.CommandText = "UPDATE Tbl_Artigos_Compostos SET fltQtd = @Qtd, intTipo = @Tipo, strOperacao = @CodOperacao, strMolde = @CodMolde," & _
                              " fltPessoas = @Pessoas, fltTempoPeca = @TempoPeca, fltCiclos = @Ciclos, fltPeso = @Peso, intCavidades = @Cavidades, fltPrecoUnitario = @Preco, strMaoRobot = @MaoRobot, strTipoCiclo = @Tipociclo, bitExterno = @Externa, intTempoSetup = @TempoSetup, fltQtdMinRentavel = @QtdMinRent, fltQtdPercentagem = @QtdPerc, fltPesoMoldacao = @PesoMoldacao, bitEstufa = @Estufa, fltEstufaTemperatura = @EstufaTemperatura, intEstufaTempo = @EstufaTempo, strObservacoes = @Observacoes, fltPesoArtigoPorCavidade = @PesoArtigoCavidade, fltPesoJitoPorCavidade = @PesoJitoCavidade, intQtdPecas = @QtdPecas, strRep = @Rep, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User, bitEliminado = 0 WHERE" & _
                              " strCodArtigo = @CodArtigo AND strCodComposto = @CodComponente AND ISNULL(strOperacao, '') = ISNULL(@CodOperacao, '')"

            cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = CodArtigo
            cmd.Parameters.Add("@CodComponente", SqlDbType.VarChar).Value = CodComponente
            cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
            cmd.Parameters.Add("@Tipo", SqlDbType.Int).Value = If(Tipo, 0)
            ' The same parameter both sets strOperacao and selects the row, so update never moves
            ' a row to another operation. Changing CodOperacao from OP1 to OP2 makes isNew find no
            ' (article, component, OP2) row. grava then inserts a second row and leaves the OP1
            ' row as it was.
            cmd.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodOperacao), CodOperacao, DBNull.Value)
            cmd.Parameters.Add("@CodMolde", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodMolde), CodMolde, DBNull.Value)
            cmd.Parameters.Add("@Pessoas", SqlDbType.Decimal).Value = PessoasOperacao
            cmd.Parameters.Add("@TempoPeca", SqlDbType.Decimal).Value = TempoPecaOperacao
            cmd.Parameters.Add("@Ciclos", SqlDbType.Int).Value = CiclosMolde
            cmd.Parameters.Add("@Peso", SqlDbType.Decimal).Value = PesoMolde
            cmd.Parameters.Add("@Cavidades", SqlDbType.Int).Value = CavidadesMolde
            cmd.Parameters.Add("@Preco", SqlDbType.Decimal).Value = Preco
            cmd.Parameters.Add("@MaoRobot", SqlDbType.NVarChar).Value = MaoRobotMolde
            cmd.Parameters.Add("@Tipociclo", SqlDbType.NVarChar).Value = TipoCicloMolde
            cmd.Parameters.Add("@Externa", SqlDbType.Bit).Value = OperacaoExterna
            cmd.Parameters.Add("@TempoSetup", SqlDbType.Decimal).Value = TempoSetupOperacao
            cmd.Parameters.Add("@QtdMinRent", SqlDbType.Decimal).Value = QtdMinRentavelOperacao
            cmd.Parameters.Add("@QtdPerc", SqlDbType.Decimal).Value = QtdPercMolde
            cmd.Parameters.Add("@PesoMoldacao", SqlDbType.Decimal).Value = PesoMoldacaoMolde
            cmd.Parameters.Add("@Estufa", SqlDbType.Bit).Value = Estufa
            cmd.Parameters.Add("@EstufaTemperatura", SqlDbType.Decimal).Value = EstufaTemperatura
            cmd.Parameters.Add("@EstufaTempo", SqlDbType.Decimal).Value = EstufaDuracao
            cmd.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = Observacoes
            cmd.Parameters.Add("@PesoArtigoCavidade", SqlDbType.Decimal).Value = PesoArtigoPorCavidadeMolde
            cmd.Parameters.Add("@PesoJitoCavidade", SqlDbType.Decimal).Value = PesoJitoPorCavidadeMolde
            cmd.Parameters.Add("@QtdPecas", SqlDbType.Int).Value = QtdPecas
            cmd.Parameters.Add("@Rep", SqlDbType.NVarChar).Value = Rep
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

            ' Counts every row matching the key. If several rows share the same key, all of them
            ' receive these values.
            afected_rows = cmd.ExecuteNonQuery()
            update = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
            If TypeOf ex Is SqlException Then
                If DirectCast(ex, SqlException).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If
            update = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function

#End Region

#Region "FUNÇÕES E SUBROTINAS PUBLICAS"

    ''' <summary>
    ''' Public entry to getData without a connection or transaction. It fills this object from the
    ''' row picked by its key or Id.
    ''' </summary>
    Public Sub GetDados()
        getData()
    End Sub

    ''' <summary>
    ''' Selects by the article/component pair or by Id, so it works both before Id is known (Id 0)
    ''' and after. Only the first row returned is read: the row with this Id, else one of this operation.
    ''' </summary>
    Private Sub getData(Optional conn As SqlClient.SqlConnection = Nothing,
                         Optional trans As SqlClient.SqlTransaction = Nothing)
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            ' Rank 0 is the row with this Id, rank 1 a pair row with the same operation, rank 2
            ' any other pair row. With Id 0 and operation OP2, a pair holding rows for OP1 and OP2
            ' loads the OP2 row. If there is no OP2 row, the OP1 row is loaded instead.
            cmd.CommandText = "SELECT intId, strCodArtigo, strCodComposto, fltQtd, intTipo, strOperacao, strMolde, fltPessoas, fltTempoPeca, fltCiclos, fltPeso, intCavidades, fltPrecoUnitario, strMaoRobot, strTipoCiclo, bitExterno, intTempoSetup, fltQtdMinRentavel, fltQtdPercentagem, fltPesoMoldacao, bitEstufa, fltEstufaTemperatura, intEstufaTempo, strObservacoes, fltPesoArtigoPorCavidade, fltPesoJitoPorCavidade, intQtdPecas, strRep, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Tbl_Artigos_Compostos WHERE (strCodArtigo = @CodArtigo AND strCodComposto = @CodComponente) OR intId = @Id ORDER BY CASE WHEN intId = @Id THEN 0 WHEN ISNULL(strOperacao, '') = ISNULL(@CodOperacao, '') THEN 1 ELSE 2 END"

            cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = CodArtigo
            cmd.Parameters.Add("@CodComponente", SqlDbType.VarChar).Value = CodComponente
            cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Id
            ' Blank becomes NULL, so ISNULL(@CodOperacao, '') compares it as an empty string.
            cmd.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodOperacao), CodOperacao, DBNull.Value)

            Using sdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                ' The result of Read is not checked. With no row, the first column read throws
                ' inside the inner Try, and the audit read below throws into the outer Catch. The
                ' object then keeps all its previous values.
                sdr.Read()
                ' A conversion failure here stops the remaining assignments of this block, for
                ' example a NULL in a column read without an IsDBNull test. The audit fields below
                ' still load.
                Try
                    Id = sdr("intId")
                    CodArtigo = sdr("strCodArtigo")
                    CodComponente = sdr("strCodComposto")
                    Qtd = sdr("fltQtd")
                    Tipo = sdr("intTipo")
                    ' A NULL operation or mold comes back as an empty string, matching how insert
                    ' saved a blank value.
                    CodOperacao = If(IsDBNull(sdr("strOperacao")), "", sdr("strOperacao"))
                    CodMolde = If(IsDBNull(sdr("strMolde")), "", sdr("strMolde"))
                    PessoasOperacao = sdr("fltPessoas")
                    TempoPecaOperacao = sdr("fltTempoPeca")
                    ' fltCiclos feeds the Integer CiclosMolde, so a fractional stored value comes
                    ' back rounded to a whole number.
                    CiclosMolde = sdr("fltCiclos")
                    PesoMolde = sdr("fltPeso")
                    CavidadesMolde = sdr("intCavidades")
                    Preco = sdr("fltPrecoUnitario")
                    MaoRobotMolde = sdr("strMaoRobot")
                    TipoCicloMolde = sdr("strTipoCiclo")
                    OperacaoExterna = sdr("bitExterno")
                    TempoSetupOperacao = sdr("intTempoSetup")
                    QtdMinRentavelOperacao = sdr("fltQtdMinRentavel")
                    QtdPercMolde = sdr("fltQtdPercentagem")
                    PesoMoldacaoMolde = sdr("fltPesoMoldacao")
                    Estufa = sdr("bitEstufa")
                    EstufaTemperatura = sdr("fltEstufaTemperatura")
                    EstufaDuracao = sdr("intEstufaTempo")
                    Observacoes = If(IsDBNull(sdr("strObservacoes")), "", sdr("strObservacoes"))
                    PesoArtigoPorCavidadeMolde = sdr("fltPesoArtigoPorCavidade")
                    PesoJitoPorCavidadeMolde = sdr("fltPesoJitoPorCavidade")
                    QtdPecas = sdr("intQtdPecas")
                    Rep = If(IsDBNull(sdr("strRep")), "", sdr("strRep"))
                Catch ex As Exception

                End Try
                DataRegisto = sdr("dtmDataRegisto")
                UserRegisto = sdr("strUserRegisto")
                If Not IsDBNull(sdr("dtmDataAlteracao")) Then
                    DataAlteracao = sdr("dtmDataAlteracao")
                    UserAlteracao = sdr("strUserAlteracao")
                End If
                Eliminado = sdr("bitEliminado")
                ' The deletion date and user are read only for a deleted row. For an active row
                ' they keep whatever the object held before.
                If Eliminado Then
                    DataEliminado = sdr("dtmDataEliminado")
                    UserEliminado = sdr("strUserEliminado")
                End If
            End Using
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Devolve o código do componente, dado o id passado por parâmetro.
    ''' </summary>
    ''' <param name="IdComponente">Identificador único do componente.</param>
    ''' <returns></returns>
    Public Shared Function GetCodigo(IdComponente As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As String
        ' IdComponente is a string bound to an Int parameter. The conversion happens when the
        ' command runs, inside the Try, so a non-numeric value ends in the empty default. When no
        ' row matches, the function returns Nothing.
        GetCodigo = String.Empty
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "SELECT strCodComposto FROM Tbl_Artigos_Compostos WHERE intId = @ID"

            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = IdComponente
            GetCodigo = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes only fltQtd and the alteration stamp, with no validation, on the component row
    ''' IdComponente. The result is True when it changed.
    ''' </summary>
    Public Shared Function SetQtd(CodArtigo As String, CodComponente As String, IdComponente As Integer, Qtd As Decimal, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        SetQtd = False
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            ' All three conditions must hold. An Id that belongs to another article or component
            ' updates nothing, and the result is False.
            cmd.CommandText = "UPDATE Tbl_Artigos_Compostos SET fltQtd = @Qtd, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodComponente AND intId = @IdComponente"

            cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = CodArtigo
            cmd.Parameters.Add("@CodComponente", SqlDbType.VarChar).Value = CodComponente
            cmd.Parameters.Add("@IdComponente", SqlDbType.Int).Value = IdComponente
            cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            ' The affected count is compared with 0 to give the True/False result.
            SetQtd = cmd.ExecuteNonQuery > 0

        Catch ex As Exception
            SetQtd = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same shape as SetQtd, but writes intQtdPecas. Qtd arrives as Decimal and is bound to an Int
    ''' parameter, so it is converted to a whole number when the command runs. Returns True only
    ''' when a row changed; errors return False.
    ''' </summary>
    Public Shared Function SetQtdPecas(CodArtigo As String, CodComponente As String, IdComponente As Integer, Qtd As Decimal, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        SetQtdPecas = False
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "UPDATE Tbl_Artigos_Compostos SET intQtdPecas = @Qtd, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodComponente AND intId = @IdComponente"

            cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = CodArtigo
            cmd.Parameters.Add("@CodComponente", SqlDbType.VarChar).Value = CodComponente
            cmd.Parameters.Add("@IdComponente", SqlDbType.Int).Value = IdComponente
            cmd.Parameters.Add("@Qtd", SqlDbType.Int).Value = Qtd
            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            SetQtdPecas = cmd.ExecuteNonQuery > 0

        Catch ex As Exception
            SetQtdPecas = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when any dimension detail row has intIdComposto equal to this Id. The Return inside the
    ''' Try still runs the Finally. On an error, message gets the text and the function falls
    ''' through to its default, False.
    ''' </summary>
    Public Function HasDetalhes(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT * FROM Tbl_Artigos_Compostos_Dimensoes WHERE intIdComposto = @IdComposto)" & _
                                          " THEN CAST(1 AS BIT)" & _
                                          " ELSE CAST(0 AS BIT) " & _
                                     "END"

            ' Id is sent as VarChar, and the server converts it to compare with the integer
            ' column.
            cmd.Parameters.Add("@IdComposto", SqlDbType.VarChar).Value = Id
            Return cmd.ExecuteScalar
        Catch ex As Exception
            message = ex.Message
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function

#End Region

#Region "ELIMINAR"
    ''' <summary>
    ''' Id must be at least 1, so the row has to be loaded, or its Id set, before elimina.
    ''' </summary>
    Private Function validate_delete() As Boolean

        If Id < 1 Then
            message = Mensagens.msg_invalid_id
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Validates the Id, reloads, and returns False with msg_deleted when the row is already
    ''' deleted. Otherwise it soft-deletes and reloads. The reload ranks the row with this Id first,
    ''' so Eliminado reflects that exact row before the test.
    ''' </summary>
    Public Function elimina(Optional conn As SqlClient.SqlConnection = Nothing,
                            Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        elimina = False
        afected_rows = 0
        message = String.Empty

        'Validate Request
        If Not validate_delete() Then
            Return False
        End If

        'Buscar os dados à bd...
        getData(conn, trans)

        ' An already-deleted row is reported through message and the False result, without writing
        ' to the database.
        If Eliminado Then
            message = Mensagens.msg_deleted
            Return elimina
        End If

        elimina = delete(conn, trans)

        If elimina Then
            If afected_rows > 0 Then
            End If
        End If

        getData(conn, trans)

    End Function

    ''' <summary>
    ''' Clears bitEliminado by Id only; dtmDataEliminado and strUserEliminado keep their values.
    ''' Failures show a message box and return False.
    ''' </summary>
    Private Function reativar(Optional conn As SqlClient.SqlConnection = Nothing,
                              Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        reativar = True
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "UPDATE Tbl_Artigos_Compostos SET bitEliminado = 0 WHERE intId = @Id"

            cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Id
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message, vbCritical)
            reativar = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Soft delete by Id: the row stays in the table. isNew still sees it, so a later grava with
    ''' the same key goes through update, which sets bitEliminado back to 0.
    ''' </summary>
    Private Function delete(Optional conn As SqlClient.SqlConnection = Nothing,
                            Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        delete = True
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "UPDATE Tbl_Artigos_Compostos SET bitEliminado = 1, dtmDataEliminado = GETDATE(), strUserEliminado = @User WHERE intId = @Id"
            cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Id
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message, vbCritical)
            delete = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Rows of Tbl_Artigos_Compostos that represent an operation of an article. strCodComposto
    ''' holds the operation code (Codigo) and intTipo is OPERACAO. Components bound to the operation
    ''' point at it through their own strOperacao. Saving an operation also rewrites its equipment
    ''' list.
    ''' </summary>
    Public Class Operacao

        Public Property Artigo As String = String.Empty
        Public Property Codigo As String = String.Empty
        Public Property Pessoas As Decimal = 0D
        Public Property TempoPeca As Decimal = 0D
        Public Property Externo As Boolean = False
        Public Property TempoSetup As Integer = 0
        Public Property QtdMinRentavel As Decimal = 0D
        Public Property Preco As Decimal = 0D
        Public Property Molde As String = String.Empty
        Public Property Observacoes As String = String.Empty
        ''' <summary>
        ''' Not filled by getData. Only what the caller puts here is written when Grava saves.
        ''' </summary>
        Public Property Equipamentos As New List(Of Equipamento)
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty
        Public Property Eliminado As Boolean = False
        Public Property DataEliminacao As Date? = Nothing
        Public Property UserEliminacao As String = String.Empty
        Public Property DataAlteracao As Date? = Nothing
        Public Property UserAlteracao As String = String.Empty
        Public Property message As String = String.Empty
        Private Property afected_rows As Integer = 0

        ''' <summary>
        ''' Builds a fresh instance from the backing fields of Artigo and Codigo and loads it,
        ''' leaving this object untouched. Equipamentos stays empty on the copy, because getData
        ''' does not read equipment.
        ''' </summary>
        Public Function GetDados() As Operacao
            Dim result As New Operacao
            result.Artigo = _Artigo
            result.Codigo = _Codigo
            result.getData()
            Return result
        End Function

        ''' <summary>
        ''' Counts live rows of the article whose strOperacao is this operation and whose component
        ''' has bitInativo = 0. ExecuteScalar's count becomes the Boolean result, so 3 gives True
        ''' and 0 gives False. Errors also give False.
        ''' </summary>
        Public Function HasFilhos() As Boolean
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand
            Dim result As Boolean = False

            Try
                cn.Open()
                cmd.Connection = cn
                ' bitInativo = 0 in the WHERE also drops rows whose component has no match in
                ' Tbl_Artigos, since the LEFT JOIN leaves NULL there and NULL = 0 is not true.
                cmd.CommandText = "SELECT COUNT(*) FROM Tbl_Artigos_Compostos LEFT JOIN Tbl_Artigos ON strCodComposto = Tbl_Artigos.strCodArtigo WHERE Tbl_Artigos_Compostos.strCodArtigo = @CodPai AND strOperacao = @Operacao AND Tbl_Artigos_Compostos.bitEliminado = 0 AND Tbl_Artigos.bitInativo = 0"
                cmd.Parameters.Add("@CodPai", SqlDbType.VarChar).Value = _Artigo
                cmd.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = _Codigo
                result = cmd.ExecuteScalar()
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Mensagens here resolves to Operacao.Mensagens. Unlike the component validation,
        ''' TempoPeca must be strictly positive for an internal operation, and Preco may not be
        ''' negative.
        ''' </summary>
        Private Function validate_save() As Boolean

            If String.IsNullOrWhiteSpace(Artigo) Then
                message = Mensagens.msg_invalid_artigo
                Return False
            End If

            If String.IsNullOrWhiteSpace(Codigo) Then
                message = Mensagens.msg_invalid_operacao
                Return False
            End If

            If Preco < 0 Then
                message = Mensagens.msg_invalid_preco
                Return False
            End If

            If Not Externo Then
                If Pessoas < 0 Then
                    message = Mensagens.msg_invalid_pessoas
                    Return False
                End If

                ' Zero is rejected, since Not 0 > 0 is True.
                If Not TempoPeca > 0 Then
                    message = Mensagens.msg_invalid_tempo_peca
                    Return False
                End If

                If TempoSetup < 0 Then
                    message = Mensagens.msg_invalid_tempo_setup
                    Return False
                End If
            End If

            If QtdMinRentavel < 0 Then
                message = Mensagens.msg_invalid_qtd_min_rent
                Return False
            End If

            ' Runs without a connection, and refuses the save whenever IsInativa returns True,
            ' whether the operation row is new or already stored.
            If Class_SolretorOperacao.IsInativa(Codigo, Nothing, Nothing) Then
                message = Mensagens.msg_operacao_inativa
                Return False
            End If

            ' Same rule as the component validation: the mold's own row must not already point at
            ' this operation. A blank Molde sends an empty string to HasOperacao, which finds no
            ' row unless one has an empty component code.
            If Class_SolretorComponente.HasOperacao(Artigo, Molde, Nothing, Nothing) AndAlso Class_SolretorComponente.GetOperacao(Artigo, Molde, Nothing, Nothing) = Codigo Then
                message = Mensagens.msg_impossivel_inserir_operacao_em_molde
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Saves the operation row, then replaces its equipment. Every equipment row of the
        ''' article/operation is hard-deleted, and each item of Equipamentos is inserted or updated
        ''' in turn. No transaction spans these steps.
        ''' </summary>
        Public Function Grava() As Boolean
            Grava = False
            afected_rows = 0
            message = String.Empty

            If Not validate_save() Then
                Return False
            End If

            If isNew() Then
                Grava = insert()
            ElseIf String.IsNullOrEmpty(message) Then
                Grava = update()
            End If

            If Grava Then
                ' The deletion runs before the loop. If the second of three items fails, only the
                ' first item is in the table, and Grava returns False with that item's message.
                Equipamento.EliminarEquipamentos(Artigo, Codigo)
                For Each equip As Equipamento In Equipamentos
                    ' Each item takes the operation's key, so any Artigo and Operacao the caller
                    ' set on the items are overwritten.
                    equip.Artigo = Artigo
                    equip.Operacao = Codigo
                    If Not equip.grava() Then
                        message = equip.message
                        Grava = False
                        Exit For
                    End If
                Next
            End If

            If Grava Then
                If afected_rows > 0 Then
                End If
            End If

            ' The reload does not touch Equipamentos, which keeps the list the caller supplied.
            getData()
        End Function

        ''' <summary>
        ''' eliminarFilhos is passed to delete, which then also soft-deletes the rows assigned to
        ''' this operation. This method reads the backing fields directly. An already-deleted
        ''' operation returns False with msg_deleted.
        ''' </summary>
        Public Function elimina(eliminarFilhos As Boolean) As Boolean
            elimina = False
            afected_rows = 0
            message = String.Empty

            If String.IsNullOrWhiteSpace(_Artigo) Then
                message = Mensagens.msg_invalid_artigo
                Return False
            End If

            If String.IsNullOrWhiteSpace(_Codigo) Then
                message = Mensagens.msg_invalid_operacao
                Return False
            End If

            getData()

            If _Eliminado Then
                message = Mensagens.msg_deleted
                Return elimina
            End If

            elimina = delete(eliminarFilhos)

            If elimina Then
                If afected_rows > 0 Then
                End If
            End If

            getData()
        End Function

        Public Function Existe() As Boolean
            Return Not isNew()
        End Function

        ''' <summary>
        ''' Existence means any row with this article and strCodComposto equal to Codigo, of any
        ''' type and any deletion state. A soft-deleted operation therefore goes through update,
        ''' which revives it.
        ''' </summary>
        Private Function isNew() As Boolean
            Dim result As Boolean? = True
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Artigos_Compostos WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodComposto) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = _Artigo
                cmd.Parameters.Add("@CodComposto", SqlDbType.VarChar).Value = _Codigo
                result = cmd.ExecuteScalar()
            Catch ex As Exception
                result = False
                message = ex.Message
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result.Value
        End Function

        ''' <summary>
        ''' Creates the operation row with intTipo OPERACAO and fltQtd 1. strOperacao is not among
        ''' the written columns, and the equipment list is saved later by Grava.
        ''' </summary>
        Private Function insert() As Boolean
            insert = True
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "INSERT INTO Tbl_Artigos_Compostos (strCodArtigo, strCodComposto, dtmDataRegisto, strUserRegisto, intTipo, fltPessoas, fltTempoPeca, strMolde, fltPrecoUnitario, bitExterno, intTempoSetup, fltQtdMinRentavel, strObservacoes, fltQtd) VALUES (@CodPai, @Operacao, GETDATE(), @User, @Tipo, @Pessoas, @TempoPeca, @Molde, @PrecoUnitario, @Externo, @TempoSetup, @QtdMinRent, @Observacoes, @Qtd)"
                cmd.Parameters.Add("@CodPai", SqlDbType.VarChar).Value = Artigo
                cmd.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = Codigo
                cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                ' This value is what marks the row as an operation rather than a component, mold
                ' or other type.
                cmd.Parameters.Add("@Tipo", SqlDbType.Int).Value = Class_SolretorComponente.TIPOS.OPERACAO
                cmd.Parameters.Add("@Pessoas", SqlDbType.Decimal).Value = Pessoas
                cmd.Parameters.Add("@TempoPeca", SqlDbType.Decimal).Value = TempoPeca
                cmd.Parameters.Add("@Molde", SqlDbType.VarChar).Value = If(Not String.IsNullOrWhiteSpace(Molde), Molde, DBNull.Value)
                cmd.Parameters.Add("@PrecoUnitario", SqlDbType.Decimal).Value = Preco
                cmd.Parameters.Add("@Externo", SqlDbType.Bit).Value = Externo
                cmd.Parameters.Add("@TempoSetup", SqlDbType.Int).Value = TempoSetup
                cmd.Parameters.Add("@QtdMinRent", SqlDbType.Decimal).Value = QtdMinRentavel
                cmd.Parameters.Add("@Observacoes", SqlDbType.VarChar).Value = Observacoes
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = 1
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then
                        message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                End If
                insert = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Besides the editable fields, revives the row and clears its deletion date and user,
        ''' unlike the component's reativar. intTipo, fltQtd and strOperacao are left unchanged.
        ''' </summary>
        Private Function update() As Boolean
            update = False
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "UPDATE Tbl_Artigos_Compostos SET strMolde = @Molde, fltPessoas = @Pessoas, fltTempoPeca = @TempoPeca, fltPrecoUnitario = @PrecoUnitario, bitExterno = @Externo, intTempoSetup = @TempoSetup, fltQtdMinRentavel = @QtdMinRent, strObservacoes = @Observacoes, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User, bitEliminado = 0, dtmDataEliminado = NULL, strUserEliminado = NULL WHERE strCodArtigo = @CodArtigo AND strCodComposto = @Operacao"
                cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = Artigo
                cmd.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = Codigo
                cmd.Parameters.Add("@Molde", SqlDbType.VarChar).Value = If(Not String.IsNullOrWhiteSpace(Molde), Molde, DBNull.Value)
                cmd.Parameters.Add("@Pessoas", SqlDbType.Decimal).Value = Pessoas
                cmd.Parameters.Add("@TempoPeca", SqlDbType.Decimal).Value = TempoPeca
                cmd.Parameters.Add("@PrecoUnitario", SqlDbType.Decimal).Value = Preco
                cmd.Parameters.Add("@Externo", SqlDbType.Bit).Value = Externo
                cmd.Parameters.Add("@TempoSetup", SqlDbType.Int).Value = TempoSetup
                cmd.Parameters.Add("@QtdMinRent", SqlDbType.Decimal).Value = QtdMinRentavel
                cmd.Parameters.Add("@Observacoes", SqlDbType.VarChar).Value = Observacoes
                cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                afected_rows = cmd.ExecuteNonQuery()
                update = True
            Catch ex As Exception
                message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then
                        message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                End If
                update = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Runs on its own connection and transaction. With eliminarFilhos, the operation row and
        ''' its assigned rows are soft-deleted together or, on error, not at all. The bitEliminado =
        ''' 0 filters keep earlier deletion stamps intact.
        ''' </summary>
        Private Function delete(eliminarFilhos As Boolean) As Boolean
            delete = True
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = cn
            Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction()
            cmd.Transaction = tr
            Try
                cmd.CommandText = "UPDATE Tbl_Artigos_Compostos SET bitEliminado = 1, dtmDataEliminado = GETDATE(), strUserEliminado = @User WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodOperacao AND bitEliminado = 0"
                If eliminarFilhos Then
                    ' Example: operation OP1 of article A, with components C1 and C2 whose
                    ' strOperacao is OP1. With eliminarFilhos True, one batch soft-deletes the OP1
                    ' row and both component rows.
                    cmd.CommandText &= ControlChars.NewLine & "UPDATE Tbl_Artigos_Compostos SET bitEliminado = 1, dtmDataEliminado = GETDATE(), strUserEliminado = @User WHERE strCodArtigo = @CodArtigo AND strOperacao = @CodOperacao AND bitEliminado = 0"
                End If
                cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = Artigo
                cmd.Parameters.Add("@CodOperacao", SqlDbType.VarChar).Value = Codigo
                cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                cmd.ExecuteNonQuery()
                tr.Commit()
            Catch ex As Exception
                ' The rollback undoes whichever of the batched updates had already run.
                tr.Rollback()
                MsgBox("ERROR: " & ex.Message, vbCritical)
                delete = False
            Finally
                cn.Close()
                cmd = Nothing
                tr = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Sets strOperacao to NULL, with an alteration stamp, on every row of the article whose
        ''' strMolde equals this Codigo. No transaction is used, and failures show a message box and
        ''' return False.
        ''' </summary>
        Public Function DesassociarFilhos() As Boolean
            DesassociarFilhos = True
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = cn
            Try
                ' CommandText starts empty, so the appended text begins with a newline, which the
                ' server ignores.
                cmd.CommandText &= ControlChars.NewLine & "UPDATE Tbl_Artigos_Compostos SET strOperacao = NULL, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strCodArtigo = @CodArtigo AND strMolde = @CodOperacao"
                cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = _Artigo
                cmd.Parameters.Add("@CodOperacao", SqlDbType.VarChar).Value = _Codigo
                cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("ERROR: " & ex.Message, vbCritical)
                DesassociarFilhos = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Repoints every row of the origin's article whose strOperacao is the origin code to the
        ''' destination code, deleted rows included, and stamps the alteration.
        ''' </summary>
        Private Function TransferirComponentes(operacao_origem As Operacao, operacao_destino As Operacao) As Boolean
            TransferirComponentes = True
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = cn
            Try
                cmd.CommandText = "UPDATE Tbl_Artigos_Compostos SET strOperacao = @CodOperacaoNova, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strCodArtigo = @CodArtigo AND strOperacao = @CodComposto"
                cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = operacao_origem.Artigo
                cmd.Parameters.Add("@CodComposto", SqlDbType.VarChar).Value = operacao_origem.Codigo
                cmd.Parameters.Add("@CodOperacaoNova", SqlDbType.VarChar).Value = operacao_destino.Codigo
                cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("ERROR: " & ex.Message & ControlChars.NewLine & ex.StackTrace, vbCritical)
                TransferirComponentes = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Renames an operation in steps. The current operation must exist, and an existing target
        ''' is soft-deleted with its children. The current row is then copied under the new code and
        ''' saved, components are moved over, and the old row is soft-deleted without children.
        ''' Replacing OP1 by OP2 when an OP2 row already exists revives that row through update,
        ''' since isNew still finds it.
        ''' </summary>
        Public Function SubstituirOperacao(codOperacaoPretendida As String) As Boolean
            SubstituirOperacao = True

            Dim operacaoAtual As New Operacao
            operacaoAtual.Artigo = Artigo
            operacaoAtual.Codigo = Codigo

            If Not operacaoAtual.Existe() Then
                Return False
            End If

            Dim operacaoNova As New Operacao
            operacaoNova.Artigo = Artigo
            operacaoNova.Codigo = codOperacaoPretendida

            If operacaoNova.Existe() Then
                operacaoNova.elimina(True)
            End If

            ' GetDados leaves Equipamentos empty, so the Grava below deletes the target's
            ' equipment rows and inserts none.
            operacaoNova = operacaoAtual.GetDados()
            operacaoNova.Codigo = codOperacaoPretendida

            ' The transfer and the deletion of the old row run only after the new row saved. Their
            ' own results are not checked.
            If operacaoNova.Grava() Then
                TransferirComponentes(operacaoAtual, operacaoNova)
                operacaoAtual.elimina(False)
            Else
                MsgBox(operacaoNova.message, vbCritical, "CYBEZO")
                SubstituirOperacao = False
            End If
        End Function

        ''' <summary>
        ''' Loads by Artigo and Codigo. With no row, the first read throws into the inner Catch and
        ''' the next read into the outer one, leaving the object unchanged.
        ''' </summary>
        Private Sub getData()
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand
            Dim sdr As SqlClient.SqlDataReader

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT strCodArtigo, strCodComposto, fltPessoas, fltTempoPeca, strMolde, fltPrecoUnitario, bitExterno, intTempoSetup, fltQtdMinRentavel, strObservacoes, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Tbl_Artigos_Compostos WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodMolde"
                cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = Artigo
                cmd.Parameters.Add("@CodMolde", SqlDbType.VarChar).Value = Codigo
                sdr = cmd.ExecuteReader()
                sdr.Read()
                Try
                    Artigo = sdr("strCodArtigo")
                    Codigo = sdr("strCodComposto")
                    Pessoas = sdr("fltPessoas")
                    TempoPeca = sdr("fltTempoPeca")
                    Molde = If(IsDBNull(sdr("strMolde")), "", sdr("strMolde"))
                    Preco = sdr("fltPrecoUnitario")
                    Externo = sdr("bitExterno")
                    TempoSetup = sdr("intTempoSetup")
                    QtdMinRentavel = sdr("fltQtdMinRentavel")
                    Observacoes = If(IsDBNull(sdr("strObservacoes")), "", sdr("strObservacoes"))
                Catch ex As Exception

                End Try
                ' Registration fields are read only when not NULL, so a missing date leaves the
                ' earlier values.
                If Not IsDBNull(sdr("dtmDataRegisto")) Then
                    DataRegisto = sdr("dtmDataRegisto")
                    UserRegisto = sdr("strUserRegisto")
                End If
                If Not IsDBNull(sdr("dtmDataAlteracao")) Then
                    DataAlteracao = sdr("dtmDataAlteracao")
                    UserAlteracao = sdr("strUserAlteracao")
                End If
                Eliminado = sdr("bitEliminado")
                If Eliminado Then
                    DataEliminacao = sdr("dtmDataEliminado")
                    UserEliminacao = sdr("strUserEliminado")
                End If
                sdr.Close()
            Catch ex As Exception

            Finally
                cn.Close()
                sdr = Nothing
                cmd = Nothing
                cn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Returns fltPessoas of the pair, rounded to an Integer. No row gives Nothing, which
        ''' becomes 0. A NULL or any error is swallowed and also returns 0.
        ''' </summary>
        Public Shared Function getPessoas(cod_pai As String, cod_artigo As String) As Integer
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand
            Dim result As Integer = 0

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT fltPessoas FROM Tbl_Artigos_Compostos WHERE strCodArtigo = @CodPai AND strCodComposto = @CodFilho"
                cmd.Parameters.Add("@CodPai", SqlDbType.NVarChar).Value = cod_pai
                cmd.Parameters.Add("@CodFilho", SqlDbType.NVarChar).Value = cod_artigo
                result = cmd.ExecuteScalar()
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Equipment linked to an article operation, stored in Tbl_Operacoes_Equipamentos and
        ''' identified by article, operation and equipment code.
        ''' </summary>
        Public Class Equipamento

            Public Property Id As Integer = 0
            Public Property Artigo As String = String.Empty
            Public Property Operacao As String = String.Empty
            Public Property Equipamento As String = String.Empty
            Public Property Qtd As Decimal = 0D
            Public Property Exclusivo As Boolean = False
            Public Property DataRegisto As Date
            Public Property UserRegisto As String = String.Empty
            Public Property DataAlteracao As Date? = Nothing
            Public Property UserAlteracao As String = String.Empty
            Public Property Eliminado As Boolean = False
            Public Property DataEliminado As Date? = Nothing
            Public Property UserEliminado As String = String.Empty
            Public Property message As String = String.Empty
            Private Property afected_rows As Integer = 0

            ''' <summary>
            ''' Hard-deletes every equipment row of the article/operation pair. True means the
            ''' statement ran, even if it removed nothing.
            ''' </summary>
            Public Shared Function EliminarEquipamentos(artigo As String, operacao As String) As Boolean
                EliminarEquipamentos = False
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                Try
                    cn.Open()
                    cmd.Connection = cn
                    cmd.CommandText = "DELETE FROM Tbl_Operacoes_Equipamentos WHERE strArtigo = @Artigo AND strOperacao = @Operacao"
                    cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
                    cmd.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = operacao
                    cmd.ExecuteNonQuery()
                    EliminarEquipamentos = True
                Catch ex As Exception
                    EliminarEquipamentos = False
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Function

            ''' <summary>
            ''' Me.Operacao and Me.Equipamento make plain that the properties are meant, since
            ''' Operacao and Equipamento are also the names of the enclosing and current classes.
            ''' </summary>
            Private Function validate_save() As Boolean

                If String.IsNullOrWhiteSpace(Artigo) Then
                    message = Mensagens.msg_invalid_artigo
                    Return False
                End If

                If String.IsNullOrWhiteSpace(Me.Operacao) Then
                    message = Mensagens.msg_invalid_operacao
                    Return False
                End If

                If String.IsNullOrWhiteSpace(Me.Equipamento) Then
                    message = Mensagens.msg_invalid_equipamento
                    Return False
                End If

                ' A zero quantity is accepted; only negatives fail.
                If Qtd < 0 Then
                    message = Mensagens.msg_invalid_qtd
                    Return False
                End If

                Return True

            End Function

            ''' <summary>
            ''' Validates, inserts when no row has this article, operation and equipment, otherwise
            ''' updates, then reloads. A query error in isNew leaves message set, and the update is
            ''' skipped.
            ''' </summary>
            Public Function grava() As Boolean
                grava = False
                afected_rows = 0
                message = String.Empty

                If Not validate_save() Then
                    Return False
                End If

                If isNew() Then
                    grava = insert()
                ElseIf String.IsNullOrEmpty(message) Then
                    grava = update()
                End If

                If grava Then
                    If afected_rows > 0 Then
                    End If
                End If

                getData()
            End Function

            ''' <summary>
            ''' Needs Id set, normally by getData, plus the three key values. An already-deleted row
            ''' returns False with msg_deleted.
            ''' </summary>
            Public Function elimina() As Boolean
                elimina = False
                afected_rows = 0
                message = String.Empty

                If Id = 0 Then
                    message = Mensagens.msg_invalid_id
                    Return elimina
                End If

                If String.IsNullOrWhiteSpace(Artigo) Then
                    message = Mensagens.msg_invalid_artigo
                    Return elimina
                End If

                If String.IsNullOrWhiteSpace(Me.Operacao) Then
                    message = Mensagens.msg_invalid_operacao
                    Return elimina
                End If

                If String.IsNullOrWhiteSpace(Me.Equipamento) Then
                    message = Mensagens.msg_invalid_equipamento
                    Return elimina
                End If

                getData()

                If Eliminado Then
                    message = Mensagens.msg_deleted
                    Return elimina
                End If

                elimina = delete()

                If elimina Then
                    If afected_rows > 0 Then
                    End If
                End If

                getData()
            End Function

            ''' <summary>
            ''' Reads strDescricao from Tbl_Equipamentos. No row returns Nothing, and a NULL or any
            ''' error leaves the empty default.
            ''' </summary>
            Public Shared Function GetDescricao(codigo As String) As String
                Dim result As String = String.Empty
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                Try
                    cn.Open()
                    cmd.Connection = cn
                    cmd.CommandText = "SELECT strDescricao FROM Tbl_Equipamentos WHERE strCodigo = @Codigo"
                    cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
                    result = cmd.ExecuteScalar()
                Catch ex As Exception

                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try

                Return result
            End Function

            ''' <summary>
            ''' Checks the full three-part key, deleted rows included. Starts at True and falls to
            ''' False with message set on a query error.
            ''' </summary>
            Private Function isNew() As Boolean
                Dim result As Boolean? = True
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                Try
                    cn.Open()
                    cmd.Connection = cn
                    cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Operacoes_Equipamentos WHERE strArtigo = @Artigo AND strOperacao = @Operacao AND strEquipamento = @Equipamento) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                    cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                    cmd.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = Me.Operacao
                    cmd.Parameters.Add("@Equipamento", SqlDbType.NVarChar).Value = Me.Equipamento
                    result = cmd.ExecuteScalar()
                Catch ex As Exception
                    result = False
                    message = ex.Message
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try

                Return result.Value
            End Function

            ''' <summary>
            ''' The result defaults to False and becomes True only after the row is written.
            ''' afected_rows keeps the inserted count.
            ''' </summary>
            Private Function insert() As Boolean
                afected_rows = 0
                message = String.Empty

                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                Try
                    cn.Open()
                    cmd.Connection = cn
                    cmd.CommandText = "INSERT INTO Tbl_Operacoes_Equipamentos (strArtigo, strOperacao, strEquipamento, fltQtd, bitExclusivo, dtmDataRegisto, strUserRegisto) VALUES(@ArtigoPai, @Operacao, @Equipamento, @Quantidade, @Exclusivo, GETDATE(), @User)"
                    cmd.Parameters.Add("@ArtigoPai", SqlDbType.VarChar).Value = Artigo
                    cmd.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = Me.Operacao
                    cmd.Parameters.Add("@Equipamento", SqlDbType.VarChar).Value = Me.Equipamento
                    cmd.Parameters.Add("@Quantidade", SqlDbType.Decimal).Value = Qtd
                    cmd.Parameters.Add("@Exclusivo", SqlDbType.Bit).Value = Exclusivo
                    cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                    afected_rows = cmd.ExecuteNonQuery()
                    insert = True
                Catch ex As Exception
                    message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                    If TypeOf ex Is SqlException Then
                        If DirectCast(ex, SqlException).Number = 2627 Then
                            message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                        End If
                    End If
                    insert = False
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Function

            Private Function update() As Boolean
                update = False
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                Try
                    cn.Open()
                    cmd.Connection = cn
                    ' The text depends on Eliminado. When False, it stamps the alteration date and
                    ' user and clears the deletion date and user. When True, it skips the
                    ' alteration stamp, sets the deletion date to now and the deletion user to
                    ' GlobalUtilizador.
                    cmd.CommandText = "UPDATE Tbl_Operacoes_Equipamentos SET fltQtd = @Quantidade, bitExclusivo = @Exclusivo, " &
                                      If(Not Eliminado, "dtmDataAlteracao = GETDATE(), ", "") &
                                      If(Not Eliminado, "strUserAlteracao = @User, ", "") &
                                      "bitEliminado = @Eliminado, dtmDataEliminado = " & If(Eliminado, "GETDATE()", "NULL") &
                                      ", strUserEliminado = @UserEliminado WHERE strArtigo = @Artigo AND strOperacao = @Operacao"
                    cmd.Parameters.Add("@Quantidade", SqlDbType.Decimal).Value = Qtd
                    cmd.Parameters.Add("@Exclusivo", SqlDbType.Bit).Value = Exclusivo
                    cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                    cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = Eliminado
                    ' DBNull clears strUserEliminado for a live row.
                    cmd.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(Not Eliminado, DBNull.Value, GlobalUtilizador)
                    cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                    cmd.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = Me.Operacao
                    afected_rows = cmd.ExecuteNonQuery()
                    update = True
                Catch ex As Exception
                    message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                    If TypeOf ex Is SqlException Then
                        If DirectCast(ex, SqlException).Number = 2627 Then
                            message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                        End If
                    End If
                    update = False
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Function

            Private Function delete() As Boolean
                delete = False
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                Try
                    cn.Open()
                    cmd.Connection = cn
                    cmd.CommandText = "UPDATE Tbl_Operacoes_Equipamentos SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @Eliminado_User WHERE strArtigo = @Artigo AND strOperacao = @Operacao AND NOT (bitEliminado = @Eliminado)"
                    cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
                    cmd.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = GlobalUtilizador
                    cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                    cmd.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = Me.Operacao
                    afected_rows = cmd.ExecuteNonQuery()
                    delete = True
                Catch ex As Exception
                    delete = False
                    message = Mensagens.msg_delete_error & ControlChars.NewLine & "ERROR: " & ex.Message
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Function

            ''' <summary>
            ''' Writes the backing fields directly, and the Read result is not checked. Each group
            ''' of columns has its own Try, so a NULL that cannot convert skips only its group. An
            ''' example is a missing alteration date going into Date?.
            ''' </summary>
            Private Sub getData()
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand
                Dim sdr As SqlClient.SqlDataReader

                Try
                    cn.Open()
                    cmd.Connection = cn
                    ' fltQtd is converted to DECIMAL(10,4) on the server, so the property receives
                    ' at most four decimal places.
                    cmd.CommandText = "SELECT intId, strArtigo, strOperacao, strEquipamento, CONVERT(DECIMAL(10,4), fltQtd) AS [fltQtd], bitExclusivo, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Tbl_Operacoes_Equipamentos WHERE strArtigo = @Artigo AND strOperacao = @Operacao"
                    cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                    cmd.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = Me.Operacao
                    sdr = cmd.ExecuteReader()
                    sdr.Read()
                    Try
                        _Id = sdr("intId")
                        _Artigo = sdr("strArtigo")
                        _Operacao = sdr("strOperacao")
                        _Equipamento = sdr("strEquipamento")
                        _Qtd = sdr("fltQtd")
                        _Exclusivo = sdr("bitExclusivo")
                    Catch ex As Exception

                    End Try
                    Try
                        _DataRegisto = sdr("dtmDataRegisto")
                        _UserRegisto = sdr("strUserRegisto")
                    Catch ex As Exception

                    End Try
                    Try
                        _DataAlteracao = sdr("dtmDataAlteracao")
                        _UserAlteracao = sdr("strUserAlteracao")
                    Catch ex As Exception

                    End Try
                    Try
                        _Eliminado = sdr("bitEliminado")
                        _DataEliminado = sdr("dtmDataEliminado")
                        _UserEliminado = sdr("strUserEliminado")
                    Catch ex As Exception

                    End Try
                    sdr.Close()
                Catch ex As Exception

                Finally
                    cn.Close()
                    sdr = Nothing
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Sub

            ''' <summary>
            ''' Grid source for an operation's equipment, read from the view with a constant False
            ''' Eliminado column. CasasDecimaisQtd is concatenated as the scale of DECIMAL(10, n).
            ''' With the default 8 the column holds values below 100; with 4, values below
            ''' 1,000,000. A SQL error shows a message box and the table is returned, possibly
            ''' empty.
            ''' </summary>
            Public Shared Function GetView(artigo As String, operacao As String, Optional CasasDecimaisQtd As Integer = 8) As DataTable
                Dim sql As String = "SELECT strEquipamento AS [Código], strDescricao AS [Descrição], CONVERT(DECIMAL(10, " & CStr(CasasDecimaisQtd) & "), fltQtd) AS [Qtd.], CAST(bitExclusivo AS BIT) AS [Exclusivo], CAST(0 AS BIT) AS [Eliminado] FROM USR_SOLRETOR3_VIEW_Operacoes_Equipamentos WHERE strArtigo = @Artigo AND strOperacao = @Operacao"
                Dim dt As New DataTable

                Try
                    Dim da As New SqlClient.SqlDataAdapter(sql, conexao)
                    da.SelectCommand.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
                    da.SelectCommand.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = operacao
                    ' InvariantCulture fixes the table's culture-sensitive string comparisons,
                    ' such as sorting and filtering, independently of the user's regional
                    ' settings.
                    dt.Locale = System.Globalization.CultureInfo.InvariantCulture
                    da.Fill(dt)
                Catch ex As SqlException
                    System.Windows.Forms.MessageBox.Show(ex.Message)
                End Try

                Return dt
            End Function

            ''' <summary>
            ''' Texts used inside Equipamento, which the compiler finds before the outer structures
            ''' of the same name. These are shared fields rather than constants.
            ''' </summary>
            Public Structure Mensagens
                Public Shared msg_invalid_id As String = "Id não válido."
                Public Shared msg_invalid_operacao As String = "Operação não válida."
                Public Shared msg_invalid_qtd As String = "Quantidade não válida."
                Public Shared msg_invalid_equipamento As String = "Equipamento não válido."
                Public Shared msg_invalid_artigo As String = "Artigo não válido."
                Public Shared msg_save_error As String = "Erro ao gravar ferramenta/equipamento."
                Public Shared msg_save_duplicated As String = "Já existe uma ferramenta/equipamento com o mesmo código."
                Public Shared msg_save_success As String = "Ferramenta/equipamento adicionado com sucesso."
                Public Shared msg_delete_error As String = "Erro ao eliminar ferramenta/equipamento"
                Public Shared msg_deleted As String = "Ferramenta/equipamento já eliminado."
            End Structure

        End Class

        ''' <summary>
        ''' Texts used by Operacao and its validation. These are constants, unlike the shared fields
        ''' of Equipamento.Mensagens.
        ''' </summary>
        Public Structure Mensagens
            Public Const msg_invalid_artigo As String = "Artigo não válido"
            Public Const msg_invalid_operacao As String = "Operacao não válida"
            Public Const msg_invalid_preco As String = "Preço não válido"
            Public Const msg_invalid_pessoas As String = "Nº Pessoas não válido"
            Public Const msg_invalid_tempo_peca As String = "Tempo/Peça não válido"
            Public Const msg_invalid_tempo_setup As String = "Tempo/Setup não válido"
            Public Const msg_invalid_qtd_min_rent As String = "Qtd. Mínima Rentável não válida"
            Public Const msg_operacao_inativa As String = "Não é possível inserir operação inativa"
            Public Const msg_impossivel_inserir_operacao_em_molde As String = "Não é possível inserir a operação no molde selecionado"
            Public Const msg_duplicated_key As String = "Já existe uma operação com o mesmo código"
            Public Const msg_save_success As String = "Operação gravada com sucesso"
            Public Const msg_save_error As String = "Erro ao gravar operação"
            Public Const msg_save_duplicated As String = "Já existe uma operação com o mesmo código"
            Public Const msg_deleted As String = "Operação já eliminada"
            Public Const msg_delete_error As String = "Erro ao eliminar operação"
        End Structure

    End Class

    ''' <summary>
    ''' One dimension detail of a component row: a quantity with seven dimension values in
    ''' Tbl_Artigos_Compostos_Dimensoes, tied to the component row by IdComponente. Details are only
    ''' inserted or deleted, never updated. Each one carries its cut data in DadosCorte.
    ''' </summary>
    Public Class Detalhe

        Public Property Id As Integer = 0
        Public Property IdComponente As Integer = 0
        Public Property CodArtigo As String = String.Empty
        Public Property CodComponente As String = String.Empty
        Public Property Qtd As Decimal = 0D
        Public Property Dim1 As Decimal = 0D
        Public Property Dim2 As Decimal = 0D
        Public Property Dim3 As Decimal = 0D
        Public Property Dim4 As Decimal = 0D
        Public Property Dim5 As Decimal = 0D
        Public Property Dim6 As Decimal = 0D
        Public Property Dim7 As Decimal = 0D
        ''' <summary>
        ''' Saved after the detail row, with IdArtigoCompDim set to the new detail Id.
        ''' </summary>
        Public Property DadosCorte As New Corte
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty
        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0

        ''' <summary>
        ''' Validates, inserts and takes the new Id, then saves DadosCorte linked to it. If the cut
        ''' fails, grava returns False with the cut's message. The detail row stays unless the
        ''' caller's transaction is rolled back.
        ''' </summary>
        Public Function grava(Optional conn As SqlClient.SqlConnection = Nothing,
                              Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
            grava = False
            afected_rows = 0
            message = String.Empty

            If Not validate_save() Then
                Return grava
            End If

            grava = insert(conn, trans)

            If grava Then
                ' The cut row points at the detail through IdArtigoCompDim, which is only known
                ' after insert.
                DadosCorte.IdArtigoCompDim = Id
                If Not DadosCorte.grava(conn, trans) Then
                    grava = False
                    message = DadosCorte.message
                End If
            End If

            If grava Then
                If afected_rows > 0 Then
                End If
            End If

            ' Reloads by the new Id, on the same connection and transaction.
            getdata(conn, trans)
        End Function

        ''' <summary>
        ''' Requires a positive IdComponente, article and component codes, and a strictly positive
        ''' Qtd, read here through its backing field.
        ''' </summary>
        Private Function validate_save() As Boolean

            If Not IdComponente > 0 Then
                message = Mensagens.msg_invalid_id
                Return False
            End If

            If String.IsNullOrWhiteSpace(CodArtigo) Then
                message = Mensagens.msg_invalid_artigo
                Return False
            End If

            If String.IsNullOrWhiteSpace(CodComponente) Then
                message = Mensagens.msg_invalid_componente
                Return False
            End If

            If Not _Qtd > 0 Then
                message = Mensagens.msg_invalid_qtd
                Return False
            End If

            Return True

        End Function

        Private Function insert(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
            insert = False
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                ' SELECT SCOPE_IDENTITY() in the same batch returns the identity created by this
                ' INSERT. Identities created in other scopes, such as by triggers, do not affect
                ' it.
                cmd.CommandText = "INSERT INTO Tbl_Artigos_Compostos_Dimensoes (intIdComposto, strCodArtigo, strCodComposto, fltQtd, fltDim1, fltDim2, fltDim3, fltDim4, fltDim5, fltDim6, fltDim7, dtmDataRegisto, strUserRegisto) VALUES (@IdComponente, @Artigo, @Componente, @Qtd, @Dim1, @Dim2, @Dim3, @Dim4, @Dim5, @Dim6, @Dim7, GETDATE(), @User)" & ControlChars.NewLine &
                                  "SELECT SCOPE_IDENTITY()"
                cmd.Parameters.Add("@IdComponente", SqlDbType.Int).Value = IdComponente
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = CodArtigo
                cmd.Parameters.Add("@Componente", SqlDbType.NVarChar).Value = CodComponente
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
                cmd.Parameters.Add("@Dim1", SqlDbType.Decimal).Value = Dim1
                cmd.Parameters.Add("@Dim2", SqlDbType.Decimal).Value = Dim2
                cmd.Parameters.Add("@Dim3", SqlDbType.Decimal).Value = Dim3
                cmd.Parameters.Add("@Dim4", SqlDbType.Decimal).Value = Dim4
                cmd.Parameters.Add("@Dim5", SqlDbType.Decimal).Value = Dim5
                cmd.Parameters.Add("@Dim6", SqlDbType.Decimal).Value = Dim6
                cmd.Parameters.Add("@Dim7", SqlDbType.Decimal).Value = Dim7
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                ' SCOPE_IDENTITY returns a numeric value, converted here to Integer.
                Id = CInt(cmd.ExecuteScalar())
                insert = True
            Catch ex As Exception
                message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then
                        message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                End If
                insert = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Loads by Id. If no row exists, the first column read throws and the Catch leaves all
        ''' fields unchanged.
        ''' </summary>
        Private Sub getdata(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing)
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = "SELECT intId, intIdComposto, strCodArtigo, strCodComposto, fltQtd, fltDim1, fltDim2, fltDim3, fltDim4, fltDim5, fltDim6, fltDim7, dtmDataRegisto, strUserRegisto FROM Tbl_Artigos_Compostos_Dimensoes WHERE intId = @Id"
                cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Id

                Using sdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    sdr.Read()
                    Id = sdr("intId")
                    IdComponente = sdr("intIdComposto")
                    CodArtigo = sdr("strCodArtigo")
                    CodComponente = sdr("strCodComposto")
                    Qtd = sdr("fltQtd")
                    Dim1 = sdr("fltDim1")
                    Dim2 = sdr("fltDim2")
                    Dim3 = sdr("fltDim3")
                    Dim4 = sdr("fltDim4")
                    Dim5 = sdr("fltDim5")
                    Dim6 = sdr("fltDim6")
                    Dim7 = sdr("fltDim7")
                    DataRegisto = sdr("dtmDataRegisto")
                    UserRegisto = sdr("strUserRegisto")
                End Using
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Hard-deletes every detail of the component row, with no connection or transaction
        ''' parameter. Cut rows are not touched, and errors are swallowed.
        ''' </summary>
        Public Shared Sub LimparDetalhes(IdComponente As Integer)
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "DELETE FROM Tbl_Artigos_Compostos_Dimensoes WHERE intIdComposto = @IdComponente"
                cmd.Parameters.Add("@IdComponente", SqlDbType.Int).Value = IdComponente
                cmd.ExecuteNonQuery()
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Sums quantity times the stock dimension over the component row's details. The stock
        ''' dimension number comes from GetNumDimStock, and -1 is passed back unchanged. Example:
        ''' details (Qtd 2, dimension 1.5) and (Qtd 1, dimension 3) with stock dimension 1 give 2 ×
        ''' 1.5 + 1 × 3 = 6.
        ''' </summary>
        Public Shared Function GetSumQtdDimensoes(CodArtigo As String, CodComponente As String, IdComponente As Integer, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Decimal
            ' Nothing is 0 for Decimal. With no details, SUM returns NULL, the conversion fails
            ' into the Catch, and 0 is returned. Errors also return 0.
            GetSumQtdDimensoes = Nothing

            Dim numDim As Integer = Class_SolretorArtigo.Dimensao.GetNumDimStock(CodComponente, conn, trans)

            If numDim = -1 Then
                Return -1D
            End If

            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                ' numDim is concatenated into the column name, so it has to be a number for which
                ' a fltDimN column exists, 1 to 7.
                cmd.CommandText = "SELECT SUM(fltQtd * fltDim" & numDim & ") FROM Tbl_Artigos_Compostos_Dimensoes WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodComponente AND intIdComposto = @IdComponente"
                cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
                cmd.Parameters.Add("@CodComponente", SqlDbType.NVarChar).Value = CodComponente
                cmd.Parameters.Add("@IdComponente", SqlDbType.Int).Value = IdComponente
                GetSumQtdDimensoes = cmd.ExecuteScalar()
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Plain sum of detail quantities for the component row. Quantities 2, 1 and 4 give 7; no
        ''' details or an error give 0.
        ''' </summary>
        Public Shared Function GetSumQtdDetalhes(CodArtigo As String, CodComponente As String, IdComponente As Integer, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Decimal
            GetSumQtdDetalhes = Nothing

            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = "SELECT SUM(fltQtd) FROM Tbl_Artigos_Compostos_Dimensoes WHERE strCodArtigo = @CodArtigo AND strCodComposto = @CodComponente AND intIdComposto = @IdComponente"
                cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
                cmd.Parameters.Add("@CodComponente", SqlDbType.NVarChar).Value = CodComponente
                cmd.Parameters.Add("@IdComponente", SqlDbType.Int).Value = IdComponente
                GetSumQtdDetalhes = cmd.ExecuteScalar()
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' The detail has to be loaded or inserted first, so that Id is at least 1.
        ''' </summary>
        Private Function validate_delete() As Boolean

            If Id < 1 Then
                message = Mensagens.msg_invalid_id
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Deleting a detail also takes its share back out of the parent component row and removes
        ''' its cut data. All of this runs on the caller's connection and transaction when given.
        ''' </summary>
        Public Function elimina(Optional conn As SqlClient.SqlConnection = Nothing,
                                Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
            elimina = False
            afected_rows = 0
            message = String.Empty

            If Not validate_delete() Then
                Return False
            End If

            ' Reloads CodComponente, IdComponente and Qtd from the row before it is deleted.
            getdata(conn, trans)

            Dim numDim As Integer = Class_SolretorArtigo.Dimensao.GetNumDimStock(CodComponente, conn, trans)
            ' Read before delete removes the row. Example: Qtd 2 with a stock dimension value of
            ' 1.5 gives 3, in the dimension's unit.
            Dim qtdDimensao As Decimal = GetValorDimensao(Id, numDim, conn, trans) * Qtd
            Dim unidadeStock As String = Class_SolretorArtigo.GetUnidadeStock(CodComponente, conn, trans)
            Dim unidadeDimensao As String = Class_SolretorArtigo.Dimensao.GetUnidadeDimStock(CodComponente, conn, trans)

            elimina = delete(conn, trans)

            If elimina Then
                Dim componente As New Class_SolretorComponente
                componente.CodArtigo = CodArtigo
                componente.CodComponente = CodComponente
                ' Setting the Id makes the component's getData rank that exact row first.
                componente.Id = IdComponente
                componente.getData(conn, trans)
                ' Example: QtdPecas 5 and detail Qtd 2 leave 3. The component's Qtd then drops by
                ' the value Class_Erp_Unidade.Conversao.Converter returns for qtdDimensao with the
                ' dimension and stock units.
                componente.QtdPecas = CInt(componente.QtdPecas - Qtd)
                componente.Qtd = componente.Qtd - Class_Erp_Unidade.Conversao.Converter(unidadeDimensao, unidadeStock, qtdDimensao, conn, trans)
                ' The full component save runs, validation included. A failing component save
                ' makes the result False with the component's message, while the detail row is
                ' already deleted unless the caller's transaction is rolled back.
                elimina = componente.grava(conn, trans)
                If Not elimina Then
                    message = componente.message
                End If
            End If

            If elimina Then
                ' A throwaway Corte with IdArtigoCompDim set handles the cut data by detail Id. It
                ' runs after delete, which already removed the cut rows of this detail in its own
                ' batch.
                With New Corte
                    .IdArtigoCompDim = Id
                    If Not .elimina(conn, trans) Then
                        elimina = False
                        message = .message
                    End If
                End With
            End If

            If elimina Then
                If afected_rows > 0 Then
                End If
            End If
        End Function

        ''' <summary>
        ''' One batch deletes the cut rows first and then the detail row, both keyed on the detail
        ''' Id.
        ''' </summary>
        Private Function delete(Optional conn As SqlClient.SqlConnection = Nothing,
                                Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
            delete = True
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If
            Try
                cmd.CommandText = "DELETE FROM Tbl_Artigos_Compostos_Corte WHERE intIdArtigoCompDim = @IdDetalhe" & ControlChars.NewLine &
                                  "DELETE FROM Tbl_Artigos_Compostos_Dimensoes WHERE intId = @IdDetalhe"
                cmd.Parameters.Add("@IdDetalhe", SqlDbType.Int).Value = Id
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("ERROR: " & ex.Message, vbCritical)
                delete = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Reads fltDimN of one detail, with NumDim concatenated into the column name. No row gives
        ''' Nothing, which becomes 0, and errors also return 0.
        ''' </summary>
        Private Shared Function GetValorDimensao(Id As Integer, NumDim As Integer, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Decimal
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cn.Open()
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = "SELECT fltDim" & NumDim & " FROM Tbl_Artigos_Compostos_Dimensoes WHERE intId = @Id"
                cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Id
                GetValorDimensao = cmd.ExecuteScalar()
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Grid source for one component row's details from the view, newest first. Qtd is cast to
        ''' INT and the dimensions are rounded to three decimals.
        ''' </summary>
        Public Shared Function GetView(IdComponente As Integer, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As DataTable
            Dim codigo As String = Class_SolretorComponente.GetCodigo(CStr(IdComponente), conn, trans)
            Dim dt As New DataTable
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            ' The private connection is never opened here. SqlDataAdapter.Fill opens a closed
            ' connection and closes it afterwards, and leaves an already open caller connection
            ' open.
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            cmd.CommandText = "SELECT [ID Componente], ID, CONVERT(INT, [Qtd.]) AS [Qtd.], [Código Componente] AS [Código], " &
                              "[Nome D1], CONVERT(DECIMAL(18,3), D1) AS [D1], [D1 Variável], " &
                              "[Nome D2], CONVERT(DECIMAL(18,3), D2) AS [D2], [D2 Variável], " &
                              "[Nome D3], CONVERT(DECIMAL(18,3), D3) AS [D3], [D3 Variável], " &
                              "[Nome D4], CONVERT(DECIMAL(18,3), D4) AS [D4], [D4 Variável], " &
                              "[Nome D5], CONVERT(DECIMAL(18,3), D5) AS [D5], [D5 Variável], " &
                              "[Nome D6], CONVERT(DECIMAL(18,3), D6) AS [D6], [D6 Variável], " &
                              "[Nome D7], CONVERT(DECIMAL(18,3), D7) AS [D7], [D7 Variável], " &
                              "[Nr Requisição] AS [Doc. Requisição], [Data Limite], SSCC FROM USR_SOLRETOR3_VIEW_ArtigosCompostosDimensoes WHERE [ID Componente] = @Id ORDER BY ID DESC"
            cmd.Parameters.Add("@Id", SqlDbType.Int).Value = IdComponente

            Try
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                dt.Locale = System.Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Details of every component row of the article whose intTipo is PROJETO, optionally only
        ''' those assigned to CodOperacao. The Variável columns are cast to BIT, so the DataTable
        ''' gets Boolean columns for them.
        ''' </summary>
        Public Shared Function GetView(CodArtigo As String, Optional CodOperacao As String = "", Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As DataTable
            Dim dt As New DataTable
            Dim cn As New SqlClient.SqlConnection(conexao)
            Dim cmd As New SqlClient.SqlCommand

            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            cmd.CommandText = "SELECT [ID Componente], ID, CONVERT(INT, [Qtd.]) AS [Qtd.], [Código Componente] AS [Código], " &
                              "[Nome D1], CONVERT(DECIMAL(18,3), D1) AS [D1], CAST([D1 Variável] AS BIT) AS [D1 Variável], " &
                              "[Nome D2], CONVERT(DECIMAL(18,3), D2) AS [D2], CAST([D2 Variável] AS BIT) AS [D2 Variável], " &
                              "[Nome D3], CONVERT(DECIMAL(18,3), D3) AS [D3], CAST([D3 Variável] AS BIT) AS [D3 Variável], " &
                              "[Nome D4], CONVERT(DECIMAL(18,3), D4) AS [D4], CAST([D4 Variável] AS BIT) AS [D4 Variável], " &
                              "[Nome D5], CONVERT(DECIMAL(18,3), D5) AS [D5], CAST([D5 Variável] AS BIT) AS [D5 Variável], " &
                              "[Nome D6], CONVERT(DECIMAL(18,3), D6) AS [D6], CAST([D6 Variável] AS BIT) AS [D6 Variável], " &
                              "[Nome D7], CONVERT(DECIMAL(18,3), D7) AS [D7], CAST([D7 Variável] AS BIT) AS [D7 Variável], " &
                              "[Nr Requisição] AS [Doc. Requisição], [Data Limite], SSCC FROM USR_SOLRETOR3_VIEW_ArtigosCompostosDimensoes " &
                              "WHERE [ID Componente] IN (SELECT intId FROM Tbl_Artigos_Compostos WHERE strCodArtigo = @CodArtigo AND intTipo = @Tipo" &
                              If(String.IsNullOrWhiteSpace(CodOperacao), "", " AND strOperacao = @CodOperacao") &
                              ") ORDER BY ID DESC"
            cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
            cmd.Parameters.Add("@Tipo", SqlDbType.Int).Value = TIPOS.PROJETO
            ' The parameter is added only when the filter text uses it.
            If Not String.IsNullOrWhiteSpace(CodOperacao) Then
                cmd.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = CodOperacao
            End If

            Try
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                dt.Locale = System.Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Returns the details of a component row with quantities multiplied by qtd_pretendida.
        ''' When the row has no details, it returns the component row itself. Example:
        ''' qtd_pretendida 4 and fltQtd 2.5 give 10.000. Both values are Integers concatenated into
        ''' the SQL text, and only the first branch rounds to three decimals.
        ''' </summary>
        Public Shared Function GetViewArvore(IdComponente As Integer, Optional qtd_pretendida As Integer = 1) As DataTable
            Dim dt As New DataTable
            Dim sql As String = "IF EXISTS (SELECT * FROM Tbl_Artigos_Compostos_Dimensoes WHERE intIdComposto = " & IdComponente & ") " &
                                "SELECT intIdComposto AS [ID Nó], strCodArtigo AS [Artigo], strCodComposto AS [Componente], CONVERT(DECIMAL(18,3), fltQtd*" & qtd_pretendida & ") AS [Qtd.], " &
                                "CONVERT(DECIMAL(18,3), fltDim1) AS [D1], CONVERT(DECIMAL(18,3), fltDim2) AS [D2], CONVERT(DECIMAL(18,3), fltDim3) AS [D3], CONVERT(DECIMAL(18,3), fltDim4) AS [D4], " &
                                "CONVERT(DECIMAL(18,3), fltDim5) AS [D5], CONVERT(DECIMAL(18,3), fltDim6) AS [D6], CONVERT(DECIMAL(18,3), fltDim7) AS [D7] " &
                                "FROM Tbl_Artigos_Compostos_Dimensoes WHERE intIdComposto = " & IdComponente & ControlChars.NewLine &
                                "ELSE" & ControlChars.NewLine &
                                "SELECT intId AS [ID Nó], strCodArtigo AS [Artigo], strCodComposto AS [Componente], fltQtd*" & qtd_pretendida & " AS [Qtd.] FROM Tbl_Artigos_Compostos WHERE intId = " & IdComponente

            Try
                Dim da As New SqlClient.SqlDataAdapter(sql, conexao)
                dt.Locale = System.Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Detalhe's texts, shared fields found before the outer Mensagens inside this class.
        ''' </summary>
        Public Structure Mensagens
            Public Shared msg_invalid_id As String = "ID do Artigo não válido."
            Public Shared msg_invalid_artigo As String = "Artigo não válido"
            Public Shared msg_invalid_componente As String = "Componente não válido."
            Public Shared msg_invalid_qtd As String = "Quantidade não válida."
            Public Shared msg_save_success As String = "Detalhe gravado com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar detalhe."
            Public Shared msg_save_duplicated As String = "Já existe um detalhe com o mesmo nome."
            Public Shared msg_delete_error As String = "Erro ao eliminar detalhe."
            Public Shared msg_deleted As String = "Detalhe já eliminada."
        End Structure

        ''' <summary>
        ''' Cut line of a detail: order number and position, requisition document, deadline and SSCC
        ''' codes. It is stored in Tbl_Artigos_Compostos_Corte and Tbl_Artigos_Compostos_Corte_SSCC
        ''' and linked to the detail through IdArtigoCompDim.
        ''' </summary>
        Public Class Corte

            Public Property Id As Integer = 0
            Public Property IdArtigoCompDim As Integer = 0
            Public Property NumRequisicao As String = String.Empty
            Public Property DataLimite As Date? = Nothing
            Public Property ListaSSCC As New List(Of String)
            Public Property NumEncomenda As String = String.Empty
            Public Property PosEncomenda As Integer = 0
            Public Property DataRegisto As Date
            Public Property UserRegisto As String = String.Empty
            Public Property message As String = String.Empty
            Public Property afected_rows As Integer = 0

            ''' <summary>
            ''' Codes recorded for this cut's Id. A SQL error shows a message box and yields an
            ''' empty list. A NULL code comes back as Nothing through Field(Of String).
            ''' </summary>
            Private Function GetListaSSCCs(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As List(Of String)
                Dim dt As New DataTable
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                cmd.Connection = If(conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                cmd.CommandText = "SELECT strSSCC FROM Tbl_Artigos_Compostos_Corte_SSCC WHERE intIdArtigoCompCorte = @IdArtigoCompCorte"
                cmd.Parameters.Add("@IdArtigoCompCorte", SqlDbType.NVarChar).Value = Id

                Try
                    Dim da As New SqlClient.SqlDataAdapter(cmd)
                    dt.Locale = System.Globalization.CultureInfo.InvariantCulture
                    da.Fill(dt)
                Catch ex As SqlException
                    MsgBox(ex.Message)
                End Try

                GetListaSSCCs = dt.AsEnumerable().Select(Function(row) row.Field(Of String)(0)).ToList()
            End Function

            ''' <summary>
            ''' Deletes the SSCC rows of a cut Id. The Boolean result is returned as Object and
            ''' converted by the caller at run time. Errors are swallowed and give False.
            ''' </summary>
            Private Shared Function LimparSSCCs(IdArtigoCompCorte As Integer, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Object
                Dim result As Boolean = False
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                Try
                    cmd.CommandText = "DELETE FROM Tbl_Artigos_Compostos_Corte_SSCC WHERE intIdArtigoCompCorte = @IdArtigoCompCorte"
                    cmd.Parameters.Add("@IdArtigoCompCorte", SqlDbType.Int).Value = IdArtigoCompCorte
                    cmd.ExecuteNonQuery()
                    result = True
                Catch ex As Exception

                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try

                Return result
            End Function

            ''' <summary>
            ''' Inserts one code under this cut's Id, so it can only run after insert has set Id.
            ''' True when a row was written; errors set message and return False.
            ''' </summary>
            Private Function GravarSSCC(sscc As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Object
                Dim result As Boolean = False
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                Try
                    cmd.CommandText = "INSERT INTO Tbl_Artigos_Compostos_Corte_SSCC (intIdArtigoCompCorte, strSSCC, dtmDataRegisto, strUserRegisto) VALUES (@IdArtigoCompCorte, @SSCC, GETDATE(), @User)"
                    cmd.Parameters.Add("@IdArtigoCompCorte", SqlDbType.Int).Value = Id
                    cmd.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = sscc
                    cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                    afected_rows = cmd.ExecuteNonQuery()
                    result = afected_rows > 0
                Catch ex As Exception
                    message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                    result = False
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try

                Return result
            End Function

            ''' <summary>
            ''' An empty list writes nothing and returns True. Rows written before a failure stay
            ''' unless the caller's transaction is rolled back.
            ''' </summary>
            Private Function GravarListaSSCCs(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Object
                ' Each code is written on the caller's connection and transaction. The first failure
                ' stops the loop.
                For Each sscc As String In ListaSSCC
                    If Not GravarSSCC(sscc, conn, trans) Then
                        Return False
                    End If
                Next

                Return True
            End Function

            ''' <summary>
            ''' Validates, inserts and takes the new Id, reloads, then writes ListaSSCC and reloads
            ''' again. The result is False when the insert or any code write fails.
            ''' </summary>
            Public Function grava(Optional conn As SqlClient.SqlConnection = Nothing,
                                  Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
                grava = False
                afected_rows = 0
                message = String.Empty

                If Not validate_save() Then
                    Return grava
                End If

                grava = insert(conn, trans)

                ' getdata reloads every field from the new row by Id, ListaSSCC included, before
                ' the codes are written.
                getdata(conn, trans)

                If grava Then
                    grava = CBool(GravarListaSSCCs(conn, trans))
                End If

                If grava Then
                    If afected_rows > 0 Then
                    End If
                End If

                getdata(conn, trans)
            End Function

            ''' <summary>
            ''' Needs a detail Id, an order number with a positive position, and at least one of
            ''' requisition number, deadline or SSCC. Example: order and position filled but no
            ''' requisition, no deadline and no codes fails with msg_linha_sem_info.
            ''' </summary>
            Private Function validate_save() As Boolean

                If Not IdArtigoCompDim > 0 Then
                    message = Mensagens.msg_invalid_id
                    Return False
                End If

                If String.IsNullOrWhiteSpace(NumEncomenda) OrElse Not PosEncomenda > 0 Then
                    message = Mensagens.msg_linha_sem_enc
                    Return False
                End If

                If String.IsNullOrWhiteSpace(NumRequisicao) AndAlso Not DataLimite.HasValue AndAlso ListaSSCC.Count = 0 Then
                    message = Mensagens.msg_linha_sem_info
                    Return False
                End If

                Return True

            End Function

            Private Function insert(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
                insert = False
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                Try
                    cmd.CommandText = "INSERT INTO Tbl_Artigos_Compostos_Corte (intIdArtigoCompDim, strNumRequisicao, dtmDataLimite, strNumEncomenda, intPosEncomenda, dtmDataRegisto, strUserRegisto) VALUES (@IdArtigoCompDim, @NumRequisicao, @DataLimite, @NumEnc, @PosEnc, GETDATE(), @User)" & ControlChars.NewLine & "SELECT SCOPE_IDENTITY()"
                    cmd.Parameters.Add("@IdArtigoCompDim", SqlDbType.Int).Value = IdArtigoCompDim
                    ' A blank requisition and a missing deadline go in as NULL. CObj gives the If
                    ' a common Object type for its Date and DBNull branches.
                    cmd.Parameters.Add("@NumRequisicao", SqlDbType.NVarChar).Value = If(String.IsNullOrWhiteSpace(NumRequisicao), DBNull.Value, NumRequisicao)
                    cmd.Parameters.Add("@DataLimite", SqlDbType.DateTime).Value = If(DataLimite, CObj(DBNull.Value))
                    cmd.Parameters.Add("@NumEnc", SqlDbType.NVarChar).Value = NumEncomenda
                    cmd.Parameters.Add("@PosEnc", SqlDbType.NVarChar).Value = PosEncomenda
                    cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                    Id = CInt(cmd.ExecuteScalar())
                    insert = True
                Catch ex As Exception
                    message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                    insert = False
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Function

            ''' <summary>
            ''' Loads by Id, including the SSCC list. If no row exists, the first read throws and
            ''' the Catch leaves the fields unchanged.
            ''' </summary>
            Private Sub getdata(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing)
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                Try
                    cmd.CommandText = "SELECT intId, intIdArtigoCompDim, strNumRequisicao, dtmDataLimite, strNumEncomenda, intPosEncomenda, dtmDataRegisto, strUserRegisto FROM Tbl_Artigos_Compostos_Corte WHERE intId = @Id"
                    cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Id

                    Using sdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                        sdr.Read()
                        Id = sdr("intId")
                        IdArtigoCompDim = sdr("intIdArtigoCompDim")
                        NumRequisicao = If(IsDBNull(sdr("strNumRequisicao")), "", sdr("strNumRequisicao"))
                        DataLimite = If(IsDBNull(sdr("dtmDataLimite")), Nothing, sdr("dtmDataLimite"))
                        NumEncomenda = If(IsDBNull(sdr("strNumEncomenda")), "", sdr("strNumEncomenda"))
                        PosEncomenda = sdr("intPosEncomenda")
                        ListaSSCC = GetListaSSCCs(conn, trans)
                        DataRegisto = sdr("dtmDataRegisto")
                        UserRegisto = sdr("strUserRegisto")
                    End Using
                Catch ex As Exception

                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Sub

            ''' <summary>
            ''' Checks IdArtigoCompDim, the detail link, not the cut's own Id.
            ''' </summary>
            Private Function validate_delete() As Boolean

                If IdArtigoCompDim < 1 Then
                    message = Mensagens.msg_invalid_id
                    Return False
                End If

                Return True

            End Function

            ''' <summary>
            ''' Validates the detail link and deletes. Nothing is reloaded afterwards, so the
            ''' properties still hold the deleted values.
            ''' </summary>
            Public Function elimina(Optional conn As SqlClient.SqlConnection = Nothing,
                                    Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
                elimina = False
                afected_rows = 0
                message = String.Empty

                If Not validate_delete() Then
                    Return False
                End If

                elimina = delete(conn, trans)

                If elimina Then
                    If afected_rows > 0 Then
                    End If
                End If
            End Function

            ''' <summary>
            ''' Clears the SSCC rows of this cut's Id first, then deletes every cut row of the
            ''' detail.
            ''' </summary>
            Private Function delete(Optional conn As SqlClient.SqlConnection = Nothing,
                                    Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
                delete = True
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                ' If clearing the codes fails, the method returns False before the cut rows are
                ' touched.
                If Not LimparSSCCs(Id, conn, trans) Then
                    Return False
                End If

                Try
                    cmd.CommandText = "DELETE FROM Tbl_Artigos_Compostos_Corte WHERE intIdArtigoCompDim = @IdArtigoCompDim"
                    cmd.Parameters.Add("@IdArtigoCompDim", SqlDbType.Int).Value = IdArtigoCompDim
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("ERROR: " & ex.Message, vbCritical)
                    delete = False
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Function

            ''' <summary>
            ''' Matches intIdArtigoCompDim, so the first argument is a detail Id, and every cut row
            ''' of that detail receives the requisition number and deadline. The Date parameter type
            ''' keeps only the date part. True when at least one row changed.
            ''' </summary>
            Public Shared Function SetDocRequisicao(IdLinhaCorte As Integer, NumRequisicao As String, DataLimite As Date, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
                SetDocRequisicao = True
                Dim cn As New SqlClient.SqlConnection(conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                Try
                    cmd.CommandText = "UPDATE Tbl_Artigos_Compostos_Corte SET strNumRequisicao = @NumRequisicao, dtmDataLimite = @DataLimite WHERE intIdArtigoCompDim = @IdLinha"
                    cmd.Parameters.Add("@IdLinha", SqlDbType.Int).Value = IdLinhaCorte
                    cmd.Parameters.Add("@NumRequisicao", SqlDbType.NVarChar).Value = NumRequisicao
                    cmd.Parameters.Add("@DataLimite", SqlDbType.Date).Value = DataLimite
                    SetDocRequisicao = cmd.ExecuteNonQuery() > 0
                Catch ex As Exception
                    MsgBox("ERROR: " & ex.Message, vbCritical)
                    SetDocRequisicao = False
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
            End Function

            ''' <summary>
            ''' Lists the details tied to one SSCC code through their cut rows, with the quantity in
            ''' the component's stock dimension. Example: stock dimension number 2, fltQtd 3 and
            ''' fltDim2 1.2 give 3.6. A stock dimension number above 4, or none, gives 0. The unit
            ''' comes from that dimension's code in Tbl_Dimensoes.
            ''' </summary>
            Public Shared Function GetViewCortePorSSCC(SSCC As String) As DataTable
                Dim dt As New DataTable
                ' Each scalar subquery must return at most one row, so an article with several
                ' bitStock dimension rows makes the server raise an error, which reaches the
                ' SqlException handler below.
                Dim sql As String = "SELECT COALESCE(strNumEncomenda, '') AS [Nº Encomenda], intPosEncomenda AS [Pos. Encomenda], strAbreviatura AS [Peça], strCodComposto AS [Componente], " &
                                    "(CASE    (SELECT intNumDimensao    FROM Tbl_Artigos_Dimensoes ad    WHERE bitStock = 1 AND ad.strCodArtigo = acd.strCodComposto)" &
                                    "        WHEN 1 THEN fltQtd*fltDim1" &
                                    "        WHEN 2 THEN fltQtd*fltDim2" &
                                    "        WHEN 3 then fltQtd*fltDim3" &
                                    "        WHEN 4 then fltQtd*fltDim4" &
                                    "        ELSE 0    END) AS [Qtd.], " &
                                    "(SELECT strCodUnidade FROM Tbl_Dimensoes WHERE strCodigo = (SELECT strCodDimensao FROM Tbl_Artigos_Dimensoes ad WHERE bitStock = 1 AND ad.strCodArtigo = acd.strCodComposto)) AS [Un.] " &
                                    "FROM Tbl_Artigos_Compostos_Dimensoes acd FULL JOIN Tbl_Artigos_Compostos_Corte acc ON intIdArtigoCompDim = acd.intId " &
                                    "JOIN Tbl_Artigos a ON a.strCodArtigo = acd.strCodArtigo " &
                                    "JOIN Tbl_Artigos_Compostos_Corte_SSCC ON intIdArtigoCompCorte = acc.intId WHERE strSSCC = @SSCC"

                Try
                    Dim da As New SqlClient.SqlDataAdapter(sql, conexao)
                    da.SelectCommand.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
                    dt.Locale = System.Globalization.CultureInfo.InvariantCulture
                    da.Fill(dt)
                Catch ex As SqlException
                    MsgBox(ex.Message)
                End Try

                Return dt
            End Function

            ''' <summary>
            ''' Texts used inside Corte, including the two order and information rules of its
            ''' validation.
            ''' </summary>
            Public Structure Mensagens
                Public Const msg_invalid_id As String = "ID do Artigo não válido"
                Public Const msg_linha_sem_info As String = "Linha sem informação de requisição nem de stock"
                Public Const msg_linha_sem_enc As String = "Linha sem informação relativa à encomenda"
                Public Const msg_save_success As String = "Linha de corte gravada com sucesso"
                Public Const msg_save_error As String = "Erro ao gravar linha de corte"
                Public Const msg_delete_error As String = "Erro ao eliminar linha de corte"
                Public Const msg_deleted As String = "Linha de corte já eliminada"
            End Structure

        End Class

    End Class

    ''' <summary>
    ''' Texts for the outer class. The nested classes declare their own Mensagens structures, and
    ''' the compiler resolves those first inside them.
    ''' </summary>
    Public Structure Mensagens
        Public Const msg_invalid_id As String = "ID não válido"
        Public Const msg_invalid_artigo As String = "Artigo não válido"
        Public Const msg_invalid_componente As String = "Componente não válido"
        Public Const msg_invalid_qtd As String = "Qtd. não válida"
        Public Const msg_n_possivel_inserir_artigo As String = "Não é possível inserir componente. Artigo e componente com o mesmo código"
        Public Const msg_n_possivel_inserir_comp_inativo As String = "Não é possível inserir componente inativo"
        Public Const msg_invalid_qtd_pecas As String = "Qtd. peças não válida"
        Public Const msg_invalid_operacao As String = "A operação selecionada não é válida"
        Public Const msg_invalid_molde As String = "O molde selecionado não é válido"
        Public Const msg_invalid_preco As String = "Preço não válido"
        Public Const msg_invalid_pessoas As String = "Nº Pessoas não válido"
        Public Const msg_invalid_tempo_peca As String = "Tempo/Peça não válido"
        Public Const msg_invalid_tempo_setup As String = "Tempo/Setup não válido"
        Public Const msg_invalid_qtd_min_rent As String = "Qtd. Mínima Rentável não válida"
        Public Const msg_impossivel_inserir_operacao_em_molde As String = "Não é possível inserir a operação no molde selecionado"
        Public Const msg_duplicated_key As String = "Já existe uma operação com o mesmo código"
        Public Const msg_save_success As String = "Componente gravado com sucesso"
        Public Const msg_save_error As String = "Erro ao gravar componente"
        Public Const msg_save_duplicated As String = "Já existe um componente com o mesmo código"
        Public Const msg_deleted As String = "Componente já eliminado"
        Public Const msg_delete_error As String = "Erro ao eliminar componente"
    End Structure

    ''' <summary>
    ''' Values stored in intTipo. Insert and update save a Nothing Tipo as 0, PROJETO.
    ''' GetListaMoldes filters on MOLDE, Operacao.insert writes OPERACAO, and Detalhe.GetView
    ''' filters on PROJETO.
    ''' </summary>
    Public Enum TIPOS As Integer
        PROJETO = 0
        OPERACAO = 1
        MOLDE = 2
        COMPRA = 3
        PRODUCAO = 4
    End Enum

End Class
