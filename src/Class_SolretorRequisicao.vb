' Stores a requisition document in three SQL Server tables: a header in
' Mov_RequisicoesPedidoCotacao_Cab handled by the outer class, lines in
' Mov_RequisicoesPedidoCotacao_Lin handled by Linha, and per-line details in
' Mov_RequisicoesPedidoCotacao_Lin_Detalhes handled by Linha.Detalhe. Each level saves through
' grava, which validates, asks isNew, runs insert or update and then calls GetData to reload. Each
' level soft-deletes through elimina by setting bitEliminado. Saving cascades: the header copies
' its key onto each line before saving it, and a line replaces its stored details from its
' Detalhes table. Optional connection and transaction arguments let a caller group these
' statements, and message and afected_rows report the last outcome.
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Header of one requisition, keyed by CodEmp + TipoDoc + Ano + Numero. Numero_Str is a second,
''' text identification that GetData, delete and the lines also use.
''' </summary>
Public Class Class_SolretorRequisicao
    Implements ISolretorDocumento

#Region "Atributos - BD"

    ''' <summary>
    ''' Filled only by GetData from intId. insert never writes it, so it stays 0 until the object
    ''' has been reloaded from the database.
    ''' </summary>
    Public Property Id As Integer
    Public Property CodEmp As String
    Public Property TipoDoc As String
    Public Property Ano As String
    Public Property Numero As Integer
    ''' <summary>
    ''' Text number of the document, which GetDados reads as a type prefix followed by the
    ''' "Ano.NNNN" part that GetStrNumero builds. GetData and delete can find the header row by this
    ''' value alone, and lines are linked to the header through it.
    ''' </summary>
    Public Property Numero_Str As String

    ''' <summary>
    ''' The constructor does not set it, so it starts at Date.MinValue, which validate_save rejects.
    ''' A caller must assign it before grava.
    ''' </summary>
    Public Property Data As Date
    Public Property NumDocDestino As String
    Public Property PosDocDestino As Integer
    Public Property Observacoes As String
    Public Property Estado As Integer?
    ''' <summary>
    ''' Saved after the header in grava and replaced by a fresh database read in GetData. Line edits
    ''' held only in memory are therefore lost on any reload.
    ''' </summary>
    Public Property Linhas As List(Of Linha)

    Public Property DataRegisto As Date
    Public Property UserRegisto As String
    Public Property DataAlteracao As DateTime?
    Public Property UserAlteracao As String
    ''' <summary>
    ''' Soft-delete flag mirroring bitEliminado. This class only flags header rows and never removes
    ''' them from the table.
    ''' </summary>
    Public Property Eliminado As Boolean
    Public Property DataEliminado As DateTime?
    Public Property UserEliminado As String
    ''' <summary>
    ''' Bytes of the updateStamp column as read by the last GetData. validate_save compares them
    ''' with the current database value to detect a save made elsewhere since that load.
    ''' </summary>
    Public Property UpdateStamp As Byte()

#End Region

#Region "Construtor - BD"

    ''' <summary>
    ''' Text fields start as empty strings rather than Nothing, so parameters and message
    ''' concatenation begin from empty text. Data and DataRegisto keep the Date default,
    ''' Date.MinValue.
    ''' </summary>
    Public Sub New()
        Id = 0
        CodEmp = String.Empty
        TipoDoc = String.Empty
        Ano = String.Empty
        Numero = 0
        Numero_Str = String.Empty

        NumDocDestino = String.Empty
        PosDocDestino = 0
        Observacoes = String.Empty
        Estado = Nothing
        Linhas = New List(Of Linha)

        UserRegisto = String.Empty
        DataAlteracao = Nothing
        UserAlteracao = String.Empty
        Eliminado = False
        DataEliminado = Nothing
        UserEliminado = String.Empty
        UpdateStamp = Nothing

        message = String.Empty
        afected_rows = 0
    End Sub

#End Region

#Region "Construtor - Output Retornos"

    ''' <summary>
    ''' Outcome text of the last grava or elimina, reset to empty at the start of each. It holds a
    ''' Mensagens text, an exception text, or a failing line's message copied up.
    ''' </summary>
    Public Property message As String
    ''' <summary>
    ''' Row count of the most recent insert, update or delete statement on the header only. Lines
    ''' and details keep their own counts.
    ''' </summary>
    Public Property afected_rows As Integer

#End Region

#Region "Gravar"

    ''' <summary>
    ''' The whole save runs on the caller's connection and transaction when given. Order: validate
    ''' (including the concurrency check), choose insert or update, save the lines, then reload. No
    ''' transaction is opened here, so grouping the header and line statements atomically is up to
    ''' the caller.
    ''' </summary>
    Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.grava

        Dim res As Boolean = False
        afected_rows = 0
        message = String.Empty

        'Verifica se não existem erros antes de inserir
        If Not validate_save(conn, trans) Then
            Return res
        End If

        ' isNew looks the composite key up on the same connection and transaction. A row inserted
        ' earlier in that transaction is therefore seen as existing, and this save becomes an
        ' update.
        If isNew(conn, trans) Then
            res = insert(conn, trans)
        Else
            res = update(conn, trans)
        End If

        ' Lines are saved only after the header statement succeeded, and each is first given the
        ' header's key, so it is written under this document whatever key it carried. The first
        ' failing line stops the loop and its message replaces the header's. Lines already written
        ' stay written unless the caller's transaction is rolled back.
        If res Then
            For Each linha In Linhas
                linha.CodEmp = CodEmp
                linha.TipoDoc = TipoDoc
                linha.Ano = Ano
                linha.Numero = Numero
                linha.Numero_Str = Numero_Str
                If Not linha.grava(conn, trans) Then
                    message = linha.message
                    res = False
                    Exit For
                End If
            Next
        End If

        'faz GetData
        GetData(conn, trans)
        ' The reload above runs whether or not the saves succeeded. When the row exists, the
        ' object then mirrors the database, including a fresh UpdateStamp for the next save and
        ' the stored Linhas. Failed edits are overwritten by stored values.
        Return res

    End Function

#End Region

#Region "Eliminar"

    ''' <summary>
    ''' Soft-deletes the header only; its lines and details are not flagged here. validate_delete
    ''' reloads the row first, delete then sets bitEliminado, and the final reload picks up the
    ''' deletion date and user.
    ''' </summary>
    Public Function elimina(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.elimina

        Dim res As Boolean = False
        afected_rows = 0
        message = String.Empty

        ' Always True in this method. validate_delete and delete would accept False, in which case
        ' delete clears the flag instead of setting it.
        Dim eliminar As Boolean = True

        'Verifica se não existem erros antes de eliminar    
        If Not validate_delete(eliminar, conn, trans) Then
            Return res
        End If

        res = delete(eliminar, conn, trans)

        'faz GetData
        GetData(conn, trans)
        Return res

    End Function

#End Region

#Region "Validações"

    ''' <summary>
    ''' Optimistic concurrency check. UpdateStamp holds the value from the last GetData, and
    ''' GetTimeStamp reads the current one through the caller's connection and transaction, so any
    ''' difference means another save touched the row in between. Both reads use the composite key,
    ''' so changing key fields after loading makes the comparison look at a different row, or at
    ''' Nothing when none exists.
    ''' </summary>
    Private Function validate_alteracoes_externas(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        'Valida se o documento sofreu alterações externas
        If Not ArraysEqual(UpdateStamp, GetTimeStamp(conn, trans)) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure sets message and returns, so only one
    ''' problem is reported per call. The concurrency check comes first and is the only one that
    ''' reads the database.
    ''' </summary>
    Private Function validate_save(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.validate_save

        'Valida se o documento sofreu alterações externas
        If Not validate_alteracoes_externas(conn, trans) Then
            message = Mensagens.msg_alteracoes_externas
            Return False
        End If

        If String.IsNullOrWhiteSpace(CodEmp) Then
            message = Mensagens.msg_invalid_cod_emp
            Return False
        End If

        If String.IsNullOrWhiteSpace(TipoDoc) Then
            message = Mensagens.msg_invalid_tipo_doc
            Return False
        End If

        If String.IsNullOrWhiteSpace(Ano) Then
            message = Mensagens.msg_invalid_ano
            Return False
        End If

        ' Numero must be at least 1. GetNumeroNovo returns 0 when its query fails, and this check
        ' stops such a value here.
        If Numero < 1 Then
            message = Mensagens.msg_invalid_nr
            Return False
        End If

        ' Date.MinValue is the default of an unassigned Date, so this catches a Data never set
        ' since construction.
        If Data = Date.MinValue Then
            message = Mensagens.msg_invalid_data
            Return False
        End If

        If String.IsNullOrWhiteSpace(NumDocDestino) Then
            message = Mensagens.msg_invalid_num_doc_destino
            Return False
        End If

        ' A header with an empty Linhas list is refused, even as an update of a document that
        ' already exists.
        If Linhas.Count < 1 Then
            message = Mensagens.msg_invalid_sem_linhas
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' The key fields are checked only when Numero_Str is blank, because GetData and delete can
    ''' locate the row by Numero_Str alone. The reload that follows overwrites every loaded field
    ''' with stored values, so a delete attempt discards edits pending in the object.
    ''' </summary>
    Private Function validate_delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.validate_delete

        If String.IsNullOrWhiteSpace(Numero_Str) Then

            If String.IsNullOrWhiteSpace(CodEmp) Then
                message = Mensagens.msg_invalid_cod_emp
                Return False
            End If

            If String.IsNullOrWhiteSpace(TipoDoc) Then
                message = Mensagens.msg_invalid_tipo_doc
                Return False
            End If

            If String.IsNullOrWhiteSpace(Ano) Then
                message = Mensagens.msg_invalid_ano
                Return False
            End If

            If Numero < 1 Then
                message = Mensagens.msg_invalid_nr
                Return False
            End If

        End If

        'Faz getdata obrigatória para se posicionar corretamente
        GetData(conn, trans)

        ' _Eliminado is the backing field of Eliminado as just reloaded. With eliminar True, a
        ' document already flagged is refused with msg_deleted. If GetData found no row, the flag
        ' keeps its previous in-memory value.
        If _Eliminado = eliminar Then
            message = Mensagens.msg_deleted
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Matches strNumero only, across every company and document type, and counts flagged documents
    ''' as existing.
    ''' </summary>
    Public Shared Function Existe(NrDoc As String) As Boolean

        Dim res As Boolean? = True
        Dim conn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        Try
            conn.Open()
            sqlComm.Connection = conn
            ' On any error res keeps its initial True.
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strNumero = @Numero) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NrDoc
            res = sqlComm.ExecuteScalar
        Catch ex As Exception
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return res

    End Function

    ''' <summary>
    ''' Returns True when no header row has this composite key. The CASE yields bit 0 for an
    ''' existing row and 1 otherwise, so the query itself produces the inverted answer. A query
    ''' error stores the exception text in message and sets the local result to Nothing.
    ''' </summary>
    Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.isNew

        Dim bln As Boolean? = True
        Dim conn2 As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        ' conn2 is opened even when the caller passes a connection, and the Open sits outside the
        ' Try, so a connection failure propagates to the caller instead of being caught. The
        ' command uses the caller's connection when one is given, which places it in the caller's
        ' transaction. conn2 is closed in Finally either way. The other methods with conn and
        ' trans arguments repeat this pattern, except Detalhe.delete.
        conn2.Open()
        sqlComm.Connection = If(conn Is Nothing, conn2, conn)
        If trans IsNot Nothing Then
            sqlComm.Transaction = trans
        End If

        Try
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
            bln = sqlComm.ExecuteScalar
        Catch ex As Exception
            bln = Nothing
            message = ex.Message
        Finally
            conn2.Close()
            sqlComm = Nothing
            conn2 = Nothing
        End Try

        Return bln

    End Function

    ''' <summary>
    ''' Writes the composite key, Numero_Str and the document fields. The registration date comes
    ''' from the server's GETDATE() and the user from GlobalUtilizador. intId and the alteration and
    ''' deletion columns are not written.
    ''' </summary>
    Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.insert

        Dim res As Boolean = False
        Dim conn2 As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        conn2.Open()
        sqlComm.Connection = If(conn Is Nothing, conn2, conn)
        If trans IsNot Nothing Then
            sqlComm.Transaction = trans
        End If

        Try
            sqlComm.CommandText = "INSERT INTO Mov_RequisicoesPedidoCotacao_Cab (strCodEmp, strTipoDoc, strAno, intNumero, strNumero, dtmData, strNumDocDestino, intPosDocDestino, strObs, dtmDataRegisto, strUserRegisto) VALUES (@CodEmp, @TipoDoc, @Ano, @Numero, @NumeroStr, @Data, @NumDocDestino, @PosDocDestino, @Obs, GETDATE(), @User)"
            sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
            sqlComm.Parameters.Add("@NumeroStr", SqlDbType.NVarChar).Value = Numero_Str
            sqlComm.Parameters.Add("@Data", SqlDbType.Date).Value = Data
            sqlComm.Parameters.Add("@NumDocDestino", SqlDbType.NVarChar).Value = NumDocDestino
            sqlComm.Parameters.Add("@PosDocDestino", SqlDbType.Int).Value = PosDocDestino
            sqlComm.Parameters.Add("@Obs", SqlDbType.NVarChar).Value = Observacoes
            sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            ' res becomes True whenever the statement runs without an exception. afected_rows
            ' records how many rows it wrote.
            afected_rows = sqlComm.ExecuteNonQuery

            res = True
        Catch ex As Exception
            ' The fixed save message and the exception text are joined on separate lines for
            ' display.
            message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
            res = False
        Finally
            conn2.Close()
            sqlComm = Nothing
            conn2 = Nothing
        End Try

        Return res

    End Function

    ''' <summary>
    ''' Changes only the date, the destination document fields and the observations, and stamps the
    ''' alteration date and user. The key columns only locate the row. A key that matches no row
    ''' still returns True, with afected_rows 0.
    ''' </summary>
    Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.update

        Dim res As Boolean = False
        Dim conn2 As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        conn2.Open()
        sqlComm.Connection = If(conn Is Nothing, conn2, conn)
        If trans IsNot Nothing Then
            sqlComm.Transaction = trans
        End If

        Try
            sqlComm.CommandText = "UPDATE Mov_RequisicoesPedidoCotacao_Cab SET dtmData = @Data, strNumDocDestino = @NumDocDestino, intPosDocDestino = @PosDocDestino, strObs = @Obs, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"
            sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
            sqlComm.Parameters.Add("@Data", SqlDbType.Date).Value = Data
            sqlComm.Parameters.Add("@NumDocDestino", SqlDbType.NVarChar).Value = NumDocDestino
            sqlComm.Parameters.Add("@PosDocDestino", SqlDbType.Int).Value = PosDocDestino
            sqlComm.Parameters.Add("@Obs", SqlDbType.NVarChar).Value = Observacoes
            sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            afected_rows = sqlComm.ExecuteNonQuery
            res = True
        Catch ex As Exception
            message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
            res = False
        Finally
            conn2.Close()
            sqlComm = Nothing
            conn2 = Nothing
        End Try

        Return res

    End Function

    ''' <summary>
    ''' Soft delete: sets bitEliminado to eliminar and stamps the date and user. The row matches
    ''' either by composite key or by strNumero, so either identification is enough. The NOT
    ''' condition skips rows already in the requested state, so a repeated call changes nothing:
    ''' afected_rows is 0 while res stays True.
    ''' </summary>
    Private Function delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.delete

        Dim res As Boolean = False
        Dim conn2 As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        conn2.Open()
        sqlComm.Connection = If(conn Is Nothing, conn2, conn)
        If trans IsNot Nothing Then
            sqlComm.Transaction = trans
        End If

        Try
            ' With eliminar False, the same statement clears the flag but still overwrites
            ' dtmDataEliminado and strUserEliminado with the current date and user.
            sqlComm.CommandText = "UPDATE Mov_RequisicoesPedidoCotacao_Cab SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User WHERE ((strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero) OR strNumero = @NumeroStr) AND NOT (bitEliminado = @Eliminado)"
            sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
            sqlComm.Parameters.Add("@NumeroStr", SqlDbType.NVarChar).Value = Numero_Str
            sqlComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
            sqlComm.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
            afected_rows = sqlComm.ExecuteNonQuery
            res = True
        Catch ex As Exception
            res = False
            message = Mensagens.msg_delete_error + vbNewLine + "ERROR: " + ex.Message
        Finally
            conn2.Close()
            sqlComm = Nothing
            conn2 = Nothing
        End Try

        Return res

    End Function

    ''' <summary>
    ''' Reloads every header field from the row that matches the composite key or Numero_Str, then
    ''' replaces Linhas with the stored lines. The result of Read is not checked. When no row
    ''' matches, the first Item access throws, the empty Catch swallows it, and the object keeps its
    ''' previous values, including the old Linhas.
    ''' </summary>
    Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) Implements ISolretorDocumento.getdata

        Dim conn2 As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        conn2.Open()
        sqlComm.Connection = If(conn Is Nothing, conn2, conn)
        If trans IsNot Nothing Then
            sqlComm.Transaction = trans
        End If

        Try
            ' If the composite key and Numero_Str match different rows, only the first row
            ' returned is read.
            sqlComm.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strNumero, dtmData, strNumDocDestino, intPosDocDestino, strObs, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado, updateStamp FROM Mov_RequisicoesPedidoCotacao_Cab WHERE (strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero) OR strNumero = @NumeroStr"
            sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
            sqlComm.Parameters.Add("@NumeroStr", SqlDbType.NVarChar).Value = Numero_Str
            Using sqlReader As SqlDataReader = sqlComm.ExecuteReader
                sqlReader.Read()

                Id = sqlReader.Item("intId")
                CodEmp = sqlReader.Item("strCodEmp")
                TipoDoc = sqlReader.Item("strTipoDoc")
                Ano = sqlReader.Item("strAno")
                Numero = sqlReader.Item("intNumero")
                Numero_Str = sqlReader.Item("strNumero")

                Data = sqlReader.Item("dtmData")
                NumDocDestino = sqlReader.Item("strNumDocDestino")
                PosDocDestino = sqlReader.Item("intPosDocDestino")
                ' Observacoes is the only header text turned from DBNull into an empty string. The
                ' other columns are assigned as read.
                Observacoes = If(IsDBNull(sqlReader.Item("strObs")), "", sqlReader.Item("strObs"))

                DataRegisto = sqlReader.Item("dtmDataRegisto")
                UserRegisto = sqlReader.Item("strUserRegisto")
                ' The alteration and deletion pairs are copied only when set in the row. Values
                ' loaded earlier therefore survive a reload where those columns are null, for
                ' instance after the deletion flag was cleared.
                If Not IsDBNull(sqlReader.Item("dtmDataAlteracao")) Then
                    DataAlteracao = sqlReader.Item("dtmDataAlteracao")
                    UserAlteracao = sqlReader.Item("strUserAlteracao")
                End If
                Eliminado = sqlReader.Item("bitEliminado")
                If Eliminado Then
                    DataEliminado = sqlReader.Item("dtmDataEliminado")
                    UserEliminado = sqlReader.Item("strUserEliminado")
                End If

                UpdateStamp = sqlReader.Item("updateStamp")

            End Using
            ' The Using has already disposed the reader before this call, so GetLista can run its
            ' own reader on the same connection when the caller passed one. Lines are looked up by
            ' Numero_Str only.
            Linhas = Linha.GetLista(Numero_Str, conn, trans)
        Catch ex As Exception
        Finally
            conn2.Close()
            sqlComm = Nothing
            conn2 = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' Parses a text number laid out as TipoDoc, one separator character, a four-character Ano, a
    ''' dot and a four-digit number. For "RQ/AAAA.0012" (length 12): Left(…, 2) gives TipoDoc "RQ",
    ''' and Right(…, 9) gives "AAAA.0012", from which Ano is "AAAA" and Numero is 12. CodEmp comes
    ''' from ScrCharEmp, not from the text. A NumDoc shorter than 10 characters makes Left fail with
    ''' a negative length.
    ''' </summary>
    Public Shared Function GetDados(NumDoc As String) As Class_SolretorRequisicao
        Dim dados As New Class_SolretorRequisicao With {
            .Numero_Str = NumDoc,
            .CodEmp = ScrCharEmp,
            .TipoDoc = Left(NumDoc, NumDoc.Length - 10),
            .Ano = Left(Right(NumDoc, 9), 4),
            .Numero = Right(NumDoc, 4)
        }
        dados.GetData()
        Return dados
    End Function

    ''' <summary>
    ''' Returns the updateStamp bytes of the header with this composite key. It returns Nothing when
    ''' no row matches or when the query fails, since the empty Catch leaves bytes unset.
    ''' </summary>
    Public Shared Function GetTimeStamp(codEmp As String, tipoDoc As String, ano As String, numero_Int As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Byte()

        Dim bytes As Byte() = Nothing

        Dim conn2 As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        conn2.Open()
        sqlComm.Connection = If(conn Is Nothing, conn2, conn)
        If trans IsNot Nothing Then
            sqlComm.Transaction = trans
        End If

        Try
            sqlComm.CommandText = "SELECT updateStamp FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"
            sqlComm.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
            sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int
            bytes = sqlComm.ExecuteScalar()
        Catch ex As Exception
        Finally
            conn2.Close()
            sqlComm = Nothing
            conn2 = Nothing
        End Try

        Return bytes

    End Function

    ''' <summary>
    ''' Uses the object's current key fields, not Numero_Str, so it reads the same row that update
    ''' would change.
    ''' </summary>
    Public Function GetTimeStamp(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Byte() Implements ISolretorDocumento.GetTimeStamp
        Return GetTimeStamp(CodEmp, TipoDoc, Ano, Numero, conn, trans)
    End Function

    ''' <summary>
    ''' Reads the flag by strNumero. With no matching row, ExecuteScalar yields Nothing, which
    ''' becomes False, and an error also leaves False. The Boolean is returned through the String
    ''' result as "True" or "False" text.
    ''' </summary>
    Public Shared Function isEliminado(NumDoc As String) As String
        Dim eliminado As Boolean = False
        Dim conn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand
        Try
            conn.Open()
            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT bitEliminado FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strNumero = @Numero"
            sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc
            eliminado = sqlComm.ExecuteScalar
        Catch ex As Exception
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try
        Return eliminado
    End Function

    ''' <summary>
    ''' Builds a throwaway instance that carries only the three series fields, for the instance
    ''' query to read.
    ''' </summary>
    Public Shared Function GetNumeroNovo(CodEmp As String, TipoDoc As String, Ano As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer
        Dim aux As New Class_SolretorRequisicao With {
            .CodEmp = CodEmp,
            .TipoDoc = TipoDoc,
            .Ano = Ano
        }
        Return aux.GetNumeroNovo(conn, trans)
    End Function

    ''' <summary>
    ''' Next number in the series CodEmp + TipoDoc + Ano: the highest intNumero plus one. Flagged
    ''' documents count too, so a deleted number is not handed out again. If the highest is 41 the
    ''' result is 42, and an empty series gives 1. An error other than the inner cast leaves res at
    ''' 0, which validate_save rejects.
    ''' </summary>
    Public Function GetNumeroNovo(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer Implements ISolretorDocumento.GetNumeroNovo

        Dim res As Integer = 0
        Dim conn2 As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        conn2.Open()
        sqlComm.Connection = If(conn Is Nothing, conn2, conn)
        If trans IsNot Nothing Then
            sqlComm.Transaction = trans
        End If

        Try
            sqlComm.CommandText = "SELECT TOP 1 intNumero FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano ORDER BY intNumero DESC"
            sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            Try
                ' With no matching row, ExecuteScalar returns Nothing, which CInt turns into 0, so
                ' the result is 1. A DBNull value instead throws InvalidCastException, which the
                ' inner Catch also turns into 1.
                res = CInt(sqlComm.ExecuteScalar) + 1
            Catch ex As InvalidCastException
                res = 1
            End Try
        Catch ex As Exception
        Finally
            conn2.Close()
            sqlComm = Nothing
            conn2 = Nothing
        End Try

        Return res

    End Function

    ''' <summary>
    ''' Zero-pads the number to four digits so that text comparison follows numeric order. Ano
    ''' "AAAA" and 7 give "AAAA.0007", which sorts before "AAAA.0012"; unpadded, "7" would sort
    ''' after "12". Five-digit numbers are not cut, so their result is longer than the nine
    ''' characters that GetDados and the navigation queries read.
    ''' </summary>
    Public Shared Function GetStrNumero(ano As String, nr As Integer) As String
        Return ano + "." + nr.ToString.PadLeft(4, "0"c)
    End Function

    ''' <summary>
    ''' Wraps the instance method in a temporary object that holds the key.
    ''' </summary>
    Public Shared Function HasPreviousDoc(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer) As Boolean
        Dim doc As New Class_SolretorRequisicao With {
            .CodEmp = CodEmp,
            .TipoDoc = TipoDoc,
            .Ano = Ano,
            .Numero = Numero
        }
        Return doc.HasPreviousDoc()
    End Function

    ''' <summary>
    ''' True when any header of the same company and type has a number whose "Ano.NNNN" suffix sorts
    ''' before this one's, that is, an earlier year or an earlier number in the same year. Flagged
    ''' documents count. A query error gives False.
    ''' </summary>
    Public Function HasPreviousDoc() As Boolean Implements ISolretorDocumento.HasPreviousDoc
        Dim bln As Boolean = False
        Dim conn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand
        Try
            conn.Open()
            sqlComm.Connection = conn
            ' RIGHT(strNumero, 9) drops the type prefix, so only the "Ano.NNNN" part is compared
            ' with the value GetStrNumero builds from Ano and Numero.
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strNumero FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) < @NumeroEnc) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            sqlComm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            sqlComm.Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = GetStrNumero(Ano, Numero)
            bln = sqlComm.ExecuteScalar
        Catch ex As Exception
            bln = False
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try
        Return bln
    End Function

    Public Shared Function GetFirstDoc(CodEmp As String, TipoDoc As String) As String
        Dim doc As New Class_SolretorRequisicao With {
            .CodEmp = CodEmp,
            .TipoDoc = TipoDoc
        }
        Return doc.GetFirstDoc()
    End Function
    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row, so the ORDER BY alone selects the
    ''' earliest document by Ano and then number. An empty result or an error gives Nothing instead
    ''' of the initial empty string.
    ''' </summary>
    Public Function GetFirstDoc() As String Implements ISolretorDocumento.GetFirstDoc
        Dim str As String = String.Empty
        Dim conn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand
        Try
            conn.Open()
            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT strNumero FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc ORDER BY strAno ASC, intNumero ASC"
            sqlComm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            str = sqlComm.ExecuteScalar
        Catch ex As Exception
            str = Nothing
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try
        Return str
    End Function
    Public Shared Function GetLastDoc(CodEmp As String, TipoDoc As String) As String
        Dim doc As New Class_SolretorRequisicao With {
            .CodEmp = CodEmp,
            .TipoDoc = TipoDoc
        }
        Return doc.GetLastDoc()
    End Function
    ''' <summary>
    ''' Mirror of GetFirstDoc with descending order, so the same single-value read returns the
    ''' latest document of the company and type.
    ''' </summary>
    Public Function GetLastDoc() As String Implements ISolretorDocumento.GetLastDoc
        Dim str As String = String.Empty
        Dim conn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand
        Try
            conn.Open()
            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT strNumero FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc ORDER BY strAno DESC, intNumero DESC"
            sqlComm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            str = sqlComm.ExecuteScalar
        Catch ex As Exception
            str = Nothing
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try
        Return str
    End Function

    Public Shared Function GetPreviousDoc(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer) As String
        Dim doc As New Class_SolretorRequisicao With {
            .CodEmp = CodEmp,
            .TipoDoc = TipoDoc,
            .Ano = Ano,
            .Numero = Numero
        }
        Return doc.GetPreviousDoc()
    End Function

    ''' <summary>
    ''' Nearest earlier document. Rows whose suffix sorts below this one are taken in descending Ano
    ''' and intNumero order, so the first one is the closest. From "AAAA.0012", with 0009 and 0011
    ''' stored in the same year, it returns the number ending in 0011. It returns Nothing when none
    ''' exists or on error.
    ''' </summary>
    Public Function GetPreviousDoc() As String Implements ISolretorDocumento.GetPreviousDoc
        Dim str As String = String.Empty
        Dim conn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand
        Try
            conn.Open()
            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT TOP 1 strNumero FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) < @NumeroEnc ORDER BY strAno DESC, intNumero DESC"
            sqlComm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            sqlComm.Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = GetStrNumero(Ano, Numero)
            str = sqlComm.ExecuteScalar
        Catch ex As Exception
            str = Nothing
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try
        Return str
    End Function

    Public Shared Function HasNextDoc(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer) As String
        Dim doc As New Class_SolretorRequisicao With {
            .CodEmp = CodEmp,
            .TipoDoc = TipoDoc,
            .Ano = Ano,
            .Numero = Numero
        }
        Return doc.HasNextDoc()
    End Function
    ''' <summary>
    ''' The HasPreviousDoc test with the comparison reversed: True when any header of the same
    ''' company and type sorts after this one, flagged ones included.
    ''' </summary>
    Public Function HasNextDoc() As Boolean Implements ISolretorDocumento.HasNextDoc
        Dim bln As Boolean = False
        Dim conn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand
        Try
            conn.Open()
            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strNumero FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) > @NumeroEnc) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            sqlComm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
            sqlComm.Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = GetStrNumero(Ano, Numero)
            bln = sqlComm.ExecuteScalar
        Catch ex As Exception
            bln = False
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try
        Return bln
    End Function

    Public Shared Function GetNextDoc(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer) As String
        Dim doc As New Class_SolretorRequisicao With {
            .CodEmp = CodEmp,
            .TipoDoc = TipoDoc,
            .Ano = Ano,
            .Numero = Numero
        }
        Return doc.GetNextDoc()
    End Function
    ''' <summary>
    ''' Nearest later document. Rows that sort above the current suffix are taken in ascending
    ''' order, so the first is the closest. It returns Nothing when this is the last document or on
    ''' error.
    ''' </summary>
    Public Function GetNextDoc() As String Implements ISolretorDocumento.GetNextDoc
        Dim str As String = String.Empty
        Dim conn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand
        Try
            conn.Open()
            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT TOP 1 strNumero FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) > @NumeroEnc ORDER BY strAno ASC, intNumero ASC"
            sqlComm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            sqlComm.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            sqlComm.Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = GetStrNumero(Ano, Numero)
            str = sqlComm.ExecuteScalar
        Catch ex As Exception
            str = Nothing
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try
        Return str
    End Function

#End Region

#Region "Class Linha"
    ''' <summary>
    ''' One requisition line, keyed by the header key plus Posicao and also reachable by Numero_Str
    ''' + Posicao. Detalhes carries the detail rows to write when the line is saved; GetData never
    ''' fills it.
    ''' </summary>
    Public Class Linha
        Public Property Id As Integer
        Public Property CodEmp As String
        Public Property TipoDoc As String
        Public Property Ano As String
        Public Property Numero As Integer
        Public Property Numero_Str As String
        Public Property Posicao As Integer
        Public Property CodArtigo As String
        Public Property DescArtigo As String
        Public Property Qtd As Decimal
        Public Property Unidade As String
        ''' <summary>
        ''' Nullable: insert and update send DBNull when it is Nothing, and GetData maps NULL back
        ''' to Nothing. PosEncomenda works the same way.
        ''' </summary>
        Public Property DataLimite As Date?
        Public Property NumDocPedidoCotacao As String
        ''' <summary>
        ''' TratarDetalhes reads rows from this table by the column names Linha and Qtd. plus the
        ''' optional D1 to D7. Detalhe.GetView returns exactly that shape.
        ''' </summary>
        Public Property Detalhes As DataTable

        Public Property CodPai As String
        Public Property NumEncomenda As String
        Public Property PosEncomenda As Integer?

        Public Property DataRegisto As Date
        Public Property UserRegisto As String
        Public Property DataAlteracao As DateTime?
        Public Property UserAlteracao As String
        Public Property Eliminado As Boolean
        Public Property DataEliminado As DateTime?
        Public Property UserEliminado As String

        Public Sub New()
            Id = 0
            CodEmp = String.Empty
            TipoDoc = String.Empty
            Ano = String.Empty
            Numero = 0
            Numero_Str = String.Empty
            Posicao = 0
            CodArtigo = String.Empty
            DescArtigo = String.Empty
            Qtd = 0
            Unidade = String.Empty
            DataLimite = Nothing
            NumDocPedidoCotacao = String.Empty
            Detalhes = New DataTable

            CodPai = String.Empty
            NumEncomenda = String.Empty
            PosEncomenda = Nothing

            UserRegisto = String.Empty
            DataAlteracao = Nothing
            UserAlteracao = String.Empty
            Eliminado = False
            DataEliminado = Nothing
            UserEliminado = String.Empty

            message = String.Empty
            afected_rows = 0
        End Sub

#Region "Construtor - Output Retornos"

        Public Property message As String
        Public Property afected_rows As Integer

#End Region

        ''' <summary>
        ''' Inside Linha, the name Mensagens resolves to this nested structure rather than to the
        ''' outer one, so line validations report line-specific texts.
        ''' </summary>
        Public Structure Mensagens
            Public Shared msg_invalid_cod_emp As String = "Código de Empresa não válido."
            Public Shared msg_invalid_tipo_doc As String = "Tipo de Documento não válido."
            Public Shared msg_invalid_ano As String = "Ano de Documento não válido."
            Public Shared msg_invalid_nr As String = "Número de Documento não válido."
            Public Shared msg_invalid_pos As String = "Posição de Documento não válido."
            Public Shared msg_invalid_num_doc_destino As String = "Número de Documento de Destino não válido."
            Public Shared msg_invalid_cod_artigo As String = "Código de Artigo não válido."
            Public Shared msg_invalid_desc_artigo As String = "Descrição de Artigo não válida."
            Public Shared msg_invalid_qtd As String = "Quantidade a requisitar não válida."
            Public Shared msg_invalid_uni_artigo As String = "Unidade do Artigo não válida."
            Public Shared msg_save_success As String = "Linha de requisição gravada com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar linha de requisição."
            Public Shared msg_delete_error As String = "Erro ao eliminar linha de requisição."
            Public Shared msg_deleted As String = "Linha de requisição já eliminada."
        End Structure

#Region "GetLista"

        ''' <summary>
        ''' Collects the positions of every line stored under NumDoc, flagged ones included, and
        ''' loads each line fully through GetDados. The query has no ORDER BY, so the list follows
        ''' the order the database returns. Errors are swallowed, and the lines read so far are
        ''' returned.
        ''' </summary>
        Public Shared Function GetLista(NumDoc As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Linha)
            Dim lista As New List(Of Linha)

            Dim conn2 As New SqlConnection(conexao)
            Dim sqlComm As New SqlCommand

            conn2.Open()
            sqlComm.Connection = If(conn Is Nothing, conn2, conn)
            If trans IsNot Nothing Then
                sqlComm.Transaction = trans
            End If

            Try
                sqlComm.CommandText = "SELECT intPosicao FROM Mov_RequisicoesPedidoCotacao_Lin WHERE strNumero = @NumDoc"
                sqlComm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc

                Using sqlReader As SqlDataReader = sqlComm.ExecuteReader
                    While sqlReader.Read
                        Dim aux As New Linha With {
                            .Numero_Str = NumDoc,
                            .Posicao = sqlReader("intPosicao")
                        }
                        ' GetDados reads through a new connection of its own while the outer
                        ' reader stays open on this command's connection, so these per-line reads
                        ' do not use the caller's transaction. The aux built above only carries
                        ' NumDoc and the position into that call.
                        aux = GetDados(aux.Numero_Str, aux.Posicao)
                        lista.Add(aux)
                    End While
                End Using
            Catch ex As Exception
            Finally
                conn2.Close()
                sqlComm = Nothing
                conn2 = Nothing
            End Try

            Return lista

        End Function

#End Region

#Region "Sincronizar Detalhes"

        ''' <summary>
        ''' Replaces this line's stored details rather than merging them. First every detail row for
        ''' Numero_Str + Posicao is physically deleted, then each row of Detalhes is inserted again.
        ''' Because the delete comes first, each Detalhe.grava finds no existing row and inserts. A
        ''' failing row stops the method with its message; earlier deletions and inserts remain
        ''' unless the caller's transaction is rolled back.
        ''' </summary>
        Private Function TratarDetalhes(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

            'Apagar todos os registos de detalhes associados a esta linha
            Linha.Detalhe.EliminarDetalhes(Numero_Str, Posicao, conn, trans)

            'Regravar os registos novos
            Dim dr As DataRow
            For Each dr In Detalhes.Rows
                'Inserções dos detalhes
                Dim det As New Linha.Detalhe
                With det
                    .Numero = Numero_Str
                    .Posicao = Posicao
                    ' The Linha column becomes the detail's line number and Qtd. its quantity, and
                    ' both columns must exist in the table. Each dimension column is read only if
                    ' present, and a DBNull cell becomes 0. For example, a table with only D1 and
                    ' D2 saves D3 to D7 as 0.
                    .Linha = dr.Item("Linha")
                    .Qtd = dr.Item("Qtd.")
                    'dimensões
                    If Detalhes.Columns.Contains("D1") Then .D1 = If(IsDBNull(dr.Item("D1")), 0, dr.Item("D1"))
                    If Detalhes.Columns.Contains("D2") Then .D2 = If(IsDBNull(dr.Item("D2")), 0, dr.Item("D2"))
                    If Detalhes.Columns.Contains("D3") Then .D3 = If(IsDBNull(dr.Item("D3")), 0, dr.Item("D3"))
                    If Detalhes.Columns.Contains("D4") Then .D4 = If(IsDBNull(dr.Item("D4")), 0, dr.Item("D4"))
                    If Detalhes.Columns.Contains("D5") Then .D5 = If(IsDBNull(dr.Item("D5")), 0, dr.Item("D5"))
                    If Detalhes.Columns.Contains("D6") Then .D6 = If(IsDBNull(dr.Item("D6")), 0, dr.Item("D6"))
                    If Detalhes.Columns.Contains("D7") Then .D7 = If(IsDBNull(dr.Item("D7")), 0, dr.Item("D7"))
                    'gravar
                    If Not .grava(conn, trans) Then
                        message = .message
                        Return False
                    End If
                End With
            Next

            Return True

        End Function

#End Region

#Region "Gravar"

        ''' <summary>
        ''' Validation checks fields only, with no concurrency check. After insert or update, a line
        ''' whose Eliminado is True is also soft-deleted, and res then reports that delete step.
        ''' Details are rewritten only when Detalhes has rows, so an empty table leaves the stored
        ''' details untouched instead of clearing them. The final reload refreshes the line's
        ''' columns but leaves Detalhes as it was.
        ''' </summary>
        Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim res As Boolean = False
            afected_rows = 0
            message = String.Empty

            'Verifica se não existem erros antes de inserir
            If Not validate_save() Then
                Return res
            End If

            If isNew(conn, trans) Then
                res = insert(conn, trans)
            Else
                res = update(conn, trans)
            End If

            If Eliminado Then
                res = delete(True, conn, trans)
            End If

            If res Then
                If Detalhes.Rows.Count > 0 Then
                    res = TratarDetalhes(conn, trans)
                End If
            End If

            'faz GetData
            GetData(conn, trans)

            Return res
        End Function

#End Region

#Region "Eliminar"

        ''' <summary>
        ''' Takes no connection or transaction, so the check, the flag update and the reload each
        ''' run on a connection of their own. The line's details are not flagged.
        ''' </summary>
        Public Function elimina() As Boolean
            Dim res As Boolean = False
            afected_rows = 0
            message = String.Empty
            Dim eliminar As Boolean = True

            If Not validate_delete(eliminar) Then
                Return res
            End If

            res = delete(eliminar)

            'faz GetData
            GetData()

            Return res
        End Function

#End Region

#Region "Validações"

        ''' <summary>
        ''' Checks the header key copied in by the header's grava, then the line's own fields. Qtd
        ''' must be strictly positive. Nothing here reads the database.
        ''' </summary>
        Private Function validate_save() As Boolean

            If String.IsNullOrWhiteSpace(CodEmp) Then
                message = Mensagens.msg_invalid_cod_emp
                Return False
            End If

            If String.IsNullOrWhiteSpace(TipoDoc) Then
                message = Mensagens.msg_invalid_tipo_doc
                Return False
            End If

            If String.IsNullOrWhiteSpace(Ano) Then
                message = Mensagens.msg_invalid_ano
                Return False
            End If

            If Numero < 1 Then
                message = Mensagens.msg_invalid_nr
                Return False
            End If

            If Posicao < 1 Then
                message = Mensagens.msg_invalid_pos
                Return False
            End If

            If String.IsNullOrWhiteSpace(CodArtigo) Then
                message = Mensagens.msg_invalid_cod_artigo
                Return False
            End If

            If String.IsNullOrWhiteSpace(DescArtigo) Then
                message = Mensagens.msg_invalid_desc_artigo
                Return False
            End If

            If Qtd <= 0 Then
                message = Mensagens.msg_invalid_qtd
                Return False
            End If

            If String.IsNullOrWhiteSpace(Unidade) Then
                message = Mensagens.msg_invalid_uni_artigo
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Unlike the header version, the key fields are always required, because the line's
        ''' GetData and delete match on the composite key only. The reload then overwrites pending
        ''' edits before the flag is checked.
        ''' </summary>
        Private Function validate_delete(eliminar As Boolean) As Boolean

            If String.IsNullOrWhiteSpace(CodEmp) Then
                message = Mensagens.msg_invalid_cod_emp
                Return False
            End If

            If String.IsNullOrWhiteSpace(TipoDoc) Then
                message = Mensagens.msg_invalid_tipo_doc
                Return False
            End If

            If String.IsNullOrWhiteSpace(Ano) Then
                message = Mensagens.msg_invalid_ano
                Return False
            End If

            If Numero < 1 Then
                message = Mensagens.msg_invalid_nr
                Return False
            End If

            If Posicao < 1 Then
                message = Mensagens.msg_invalid_pos
                Return False
            End If

            'Faz getdata obrigatória para se posicionar corretamente
            GetData()

            If _Eliminado = eliminar Then
                message = Mensagens.msg_deleted
                Return False
            End If


            Return True

        End Function

        ''' <summary>
        ''' Same connection handling and inverted CASE as the header's isNew, with Posicao added to
        ''' the key.
        ''' </summary>
        Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

            Dim bln As Boolean? = True
            Dim conn2 As New SqlConnection(conexao)
            Dim sqlComm As New SqlCommand

            conn2.Open()
            sqlComm.Connection = If(conn Is Nothing, conn2, conn)
            If trans IsNot Nothing Then
                sqlComm.Transaction = trans
            End If

            Try
                sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_RequisicoesPedidoCotacao_Lin WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intPosicao = @Posicao) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                bln = sqlComm.ExecuteScalar
            Catch ex As Exception
                bln = Nothing
                message = ex.Message
            Finally
                conn2.Close()
                sqlComm = Nothing
                conn2 = Nothing
            End Try

            Return bln

        End Function

        ''' <summary>
        ''' Writes both identifications: the composite key with Posicao, and strNumero with Posicao.
        ''' The composite key is what GetData and update use; strNumero is what GetLista,
        ''' isEliminada and SetDocPedidoCot use.
        ''' </summary>
        Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

            Dim res As Boolean = False
            Dim conn2 As New SqlConnection(conexao)
            Dim sqlComm As New SqlCommand

            conn2.Open()
            sqlComm.Connection = If(conn Is Nothing, conn2, conn)
            If trans IsNot Nothing Then
                sqlComm.Transaction = trans
            End If

            Try
                sqlComm.CommandText = "INSERT INTO Mov_RequisicoesPedidoCotacao_Lin (strCodEmp, strTipoDoc, strAno, intNumero, intPosicao, strNumero, strCodArtigo, strDescArtigo, fltQtd, strUnidade, dtmDataLimite, strNumDocPedCotacao, strCodPai, strNumDocEncomenda, intPosDocEncomenda, dtmDataRegisto, strUserRegisto) VALUES (@CodEmp, @TipoDoc, @Ano, @Numero, @Posicao, @NumeroStr, @CodArtigo, @DescArtigo, @Qtd, @Unidade, @DataLimite, @NumDocPedidoCotacao, @CodPai, @NumDocEncomenda, @PosDocEncomenda, GETDATE(), @User)"
                sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                sqlComm.Parameters.Add("@NumeroStr", SqlDbType.NVarChar).Value = Numero_Str
                sqlComm.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
                sqlComm.Parameters.Add("@DescArtigo", SqlDbType.NVarChar).Value = DescArtigo
                sqlComm.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
                sqlComm.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = Unidade
                sqlComm.Parameters.Add("@DataLimite", SqlDbType.Date).Value = If(DataLimite Is Nothing, DBNull.Value, DataLimite)
                sqlComm.Parameters.Add("@NumDocPedidoCotacao", SqlDbType.NVarChar).Value = NumDocPedidoCotacao
                sqlComm.Parameters.Add("@CodPai", SqlDbType.NVarChar).Value = CodPai
                sqlComm.Parameters.Add("@NumDocEncomenda", SqlDbType.NVarChar).Value = NumEncomenda
                sqlComm.Parameters.Add("@PosDocEncomenda", SqlDbType.Int).Value = If(PosEncomenda Is Nothing, DBNull.Value, PosEncomenda)
                sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                afected_rows = sqlComm.ExecuteNonQuery

                res = True
            Catch ex As Exception
                message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
                res = False
            Finally
                conn2.Close()
                sqlComm = Nothing
                conn2 = Nothing
            End Try

            Return res

        End Function

        ''' <summary>
        ''' Rewrites every editable line field, including the parent article, the order references
        ''' and the quotation number. The key columns only locate the row.
        ''' </summary>
        Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

            Dim res As Boolean = False
            Dim conn2 As New SqlConnection(conexao)
            Dim sqlComm As New SqlCommand

            conn2.Open()
            sqlComm.Connection = If(conn Is Nothing, conn2, conn)
            If trans IsNot Nothing Then
                sqlComm.Transaction = trans
            End If

            Try
                sqlComm.CommandText = "UPDATE Mov_RequisicoesPedidoCotacao_Lin SET strCodPai = @CodPai, strNumDocEncomenda = @NumDocEncomenda, intPosDocEncomenda = @PosDocEncomenda, strCodArtigo = @CodArtigo, strDescArtigo = @DescArtigo, fltQtd = @Qtd, strUnidade = @Unidade, dtmDataLimite = @DataLimite, strNumDocPedCotacao = @NumDocPedidoCotacao, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intPosicao = @Posicao"
                sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                sqlComm.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
                sqlComm.Parameters.Add("@DescArtigo", SqlDbType.NVarChar).Value = DescArtigo
                sqlComm.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
                sqlComm.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = Unidade
                sqlComm.Parameters.Add("@DataLimite", SqlDbType.Date).Value = If(DataLimite Is Nothing, DBNull.Value, DataLimite)
                sqlComm.Parameters.Add("@NumDocPedidoCotacao", SqlDbType.NVarChar).Value = NumDocPedidoCotacao
                sqlComm.Parameters.Add("@NumDocEncomenda", SqlDbType.NVarChar).Value = NumEncomenda
                sqlComm.Parameters.Add("@PosDocEncomenda", SqlDbType.Int).Value = If(PosEncomenda Is Nothing, DBNull.Value, PosEncomenda)
                sqlComm.Parameters.Add("@CodPai", SqlDbType.NVarChar).Value = CodPai
                sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                afected_rows = sqlComm.ExecuteNonQuery
                res = True
            Catch ex As Exception
                message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
                res = False
            Finally
                conn2.Close()
                sqlComm = Nothing
                conn2 = Nothing
            End Try

            Return res

        End Function

        ''' <summary>
        ''' Flags the line by composite key only. The NOT condition makes a repeated call a no-op
        ''' with afected_rows 0. The line's detail rows are left unflagged.
        ''' </summary>
        Private Function delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

            Dim res As Boolean = False
            Dim conn2 As New SqlConnection(conexao)
            Dim sqlComm As New SqlCommand

            conn2.Open()
            sqlComm.Connection = If(conn Is Nothing, conn2, conn)
            If trans IsNot Nothing Then
                sqlComm.Transaction = trans
            End If

            Try
                sqlComm.CommandText = "UPDATE Mov_RequisicoesPedidoCotacao_Lin SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User WHERE (strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intPosicao = @Posicao) AND NOT (bitEliminado = @Eliminado)"
                sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                sqlComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
                sqlComm.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                afected_rows = sqlComm.ExecuteNonQuery
                res = True
            Catch ex As Exception
                res = False
                message = Mensagens.msg_delete_error + vbNewLine + "ERROR: " + ex.Message
            Finally
                conn2.Close()
                sqlComm = Nothing
                conn2 = Nothing
            End Try

            Return res

        End Function

        ''' <summary>
        ''' Loads the line by composite key. A missing row throws on the first Item access, which
        ''' the empty Catch swallows, leaving the object unchanged. Detalhes is not touched.
        ''' </summary>
        Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)

            Dim conn2 As New SqlConnection(conexao)
            Dim sqlComm As New SqlCommand

            conn2.Open()
            sqlComm.Connection = If(conn Is Nothing, conn2, conn)
            If trans IsNot Nothing Then
                sqlComm.Transaction = trans
            End If

            Try
                ' The select list names fltqtd in lower case while the read below asks for fltQtd.
                ' SqlDataReader falls back to a case-insensitive name match, so both refer to the
                ' same column.
                sqlComm.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, intPosicao, strNumero, strCodArtigo, strDescArtigo, fltqtd, strUnidade, dtmDataLimite, strNumDocPedCotacao, strCodPai, strNumDocEncomenda, intPosDocEncomenda, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Mov_RequisicoesPedidoCotacao_Lin WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intPosicao = @Posicao"
                sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                Using sqlReader As SqlDataReader = sqlComm.ExecuteReader
                    sqlReader.Read()

                    Id = sqlReader.Item("intId")
                    CodEmp = sqlReader.Item("strCodEmp")
                    TipoDoc = sqlReader.Item("strTipoDoc")
                    Ano = sqlReader.Item("strAno")
                    Numero = sqlReader.Item("intNumero")
                    Posicao = sqlReader.Item("intPosicao")
                    Numero_Str = sqlReader.Item("strNumero")

                    CodArtigo = sqlReader.Item("strCodArtigo")
                    DescArtigo = sqlReader.Item("strDescArtigo")
                    Qtd = sqlReader.Item("fltQtd")
                    Unidade = sqlReader.Item("strUnidade")
                    ' This If returns Object, so a NULL date becomes Nothing in the nullable
                    ' property rather than a default date.
                    DataLimite = If(IsDBNull(sqlReader.Item("dtmDataLimite")), Nothing, sqlReader.Item("dtmDataLimite"))
                    NumDocPedidoCotacao = sqlReader.Item("strNumDocPedCotacao")
                    CodPai = sqlReader.Item("strCodPai")
                    NumEncomenda = sqlReader.Item("strNumDocEncomenda")
                    PosEncomenda = If(IsDBNull(sqlReader.Item("intPosDocEncomenda")), Nothing, sqlReader.Item("intPosDocEncomenda"))

                    DataRegisto = sqlReader.Item("dtmDataRegisto")
                    UserRegisto = sqlReader.Item("strUserRegisto")
                    If Not IsDBNull(sqlReader.Item("dtmDataAlteracao")) Then
                        DataAlteracao = sqlReader.Item("dtmDataAlteracao")
                        UserAlteracao = sqlReader.Item("strUserAlteracao")
                    End If
                    Eliminado = sqlReader.Item("bitEliminado")
                    If Eliminado Then
                        DataEliminado = sqlReader.Item("dtmDataEliminado")
                        UserEliminado = sqlReader.Item("strUserEliminado")
                    End If
                End Using
            Catch ex As Exception
            Finally
                conn2.Close()
                sqlComm = Nothing
                conn2 = Nothing
            End Try

        End Sub

        ''' <summary>
        ''' Same text-number parsing as the header's GetDados, plus the given position. CodEmp again
        ''' comes from ScrCharEmp.
        ''' </summary>
        Public Shared Function GetDados(NumDoc As String, Posicao As Integer) As Linha
            Dim dados As New Linha With {
                .Numero_Str = NumDoc,
                .CodEmp = ScrCharEmp,
                .TipoDoc = Left(NumDoc, NumDoc.Length - 10),
                .Ano = Left(Right(NumDoc, 9), 4),
                .Numero = Right(NumDoc, 4),
                .Posicao = Posicao
            }
            dados.GetData()
            Return dados
        End Function

        ''' <summary>
        ''' Matches by strNumero and position. A missing row or an error gives False, returned as
        ''' text.
        ''' </summary>
        Public Shared Function isEliminada(NumDoc As String, Posicao As Integer) As String
            Dim eliminado As Boolean = False
            Dim conn As New SqlConnection(conexao)
            Dim sqlComm As New SqlCommand
            Try
                conn.Open()
                sqlComm.Connection = conn
                sqlComm.CommandText = "SELECT bitEliminado FROM Mov_RequisicoesPedidoCotacao_Lin WHERE strNumero = @Numero AND intPosicao = @Posicao"
                sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc
                sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                eliminado = sqlComm.ExecuteScalar
            Catch ex As Exception
            Finally
                conn.Close()
                sqlComm = Nothing
                conn = Nothing
            End Try
            Return eliminado
        End Function

        ''' <summary>
        ''' Records the quotation document number on one line without the validation, audit columns
        ''' or reload that grava performs. It returns True only when at least one row changed. An
        ''' unknown line or a database error returns False, and the error text is not kept.
        ''' </summary>
        Public Shared Function SetDocPedidoCot(NumDoc As String, PosDoc As Integer, PedidoCotacao As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

            Dim res As Boolean = False
            Dim conn2 As New SqlConnection(conexao)
            Dim sqlComm As New SqlCommand

            conn2.Open()
            sqlComm.Connection = If(conn Is Nothing, conn2, conn)
            If trans IsNot Nothing Then
                sqlComm.Transaction = trans
            End If

            Try
                sqlComm.CommandText = "UPDATE Mov_RequisicoesPedidoCotacao_Lin SET strNumDocPedCotacao = @PedidoCotacao WHERE strNumero = @Numero AND intPosicao = @Posicao"
                sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc
                sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = PosDoc
                sqlComm.Parameters.Add("@PedidoCotacao", SqlDbType.NVarChar).Value = PedidoCotacao

                ' ExecuteNonQuery returns the number of rows updated, so any count above zero
                ' counts as success.
                res = (sqlComm.ExecuteNonQuery() > 0)
            Catch ex As Exception

            Finally
                conn2.Close()
                sqlComm = Nothing
                conn2 = Nothing
            End Try

            Return res

        End Function

#End Region

        ''' <summary>
        ''' Builds a display table of a document's lines ordered by position, flagged ones included,
        ''' with captions as column names. CasasDecimais is concatenated into the SQL as the DECIMAL
        ''' scale, so the default 8 gives DECIMAL(16, 8). A SqlException, such as one from a scale
        ''' SQL Server refuses, is shown in a message box instead of being thrown.
        ''' </summary>
        Public Shared Function GetView(NumDoc As String, Optional CasasDecimais As Integer = 8) As DataTable
            Dim dtb As New DataTable
            Dim query As String = "SELECT intPosicao AS [Posição], strCodPai AS [Artigo Encomendado], strCodArtigo AS [Código], strDescArtigo AS [Descrição], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltQtd) AS [Qtd.], strUnidade AS [Un.], dtmDataLimite AS [Data Limite], COALESCE(strNumDocPedCotacao, '') AS [Pedido Cotação], bitEliminado AS [Eliminado], strNumDocEncomenda AS [Nº Encomenda], intPosDocEncomenda AS [Pos. Enc.] FROM Mov_RequisicoesPedidoCotacao_Lin WHERE strNumero = @NumDoc ORDER BY intPosicao"
            Try
                Dim ad As New SqlClient.SqlDataAdapter(query, conexao)
                ' A Nothing NumDoc is sent as an empty string rather than Nothing.
                ad.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = If(NumDoc, String.Empty)
                ' The invariant locale keeps the table's string comparison and sorting independent
                ' of the user's regional settings.
                dtb.Locale = CultureInfo.InvariantCulture
                ad.Fill(dtb)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try
            Return dtb
        End Function

#Region "Class Detalhes"
        ''' <summary>
        ''' One detail row of a line, keyed by strNumero, intPosicao and intLinha only. It carries
        ''' no company or type fields. Qtd and the seven dimensions D1 to D7 are held as decimals.
        ''' </summary>
        Public Class Detalhe
            Public Property Id As Integer
            Public Property Numero As String
            Public Property Posicao As Integer
            Public Property Linha As Integer
            Public Property Qtd As Decimal
            Public Property D1 As Decimal
            Public Property D2 As Decimal
            Public Property D3 As Decimal
            Public Property D4 As Decimal
            Public Property D5 As Decimal
            Public Property D6 As Decimal
            Public Property D7 As Decimal
            Public Property DataRegisto As Date
            Public Property UserRegisto As String
            Public Property DataAlteracao As DateTime?
            Public Property UserAlteracao As String
            Public Property Eliminado As Boolean
            Public Property DataEliminado As DateTime?
            Public Property UserEliminado As String

            Public Sub New()
                Id = 0
                Numero = String.Empty
                Posicao = 0
                Linha = 0
                Qtd = 0
                D1 = 0
                D2 = 0
                D3 = 0
                D4 = 0
                D5 = 0
                D6 = 0
                D7 = 0
                UserRegisto = String.Empty
                DataAlteracao = Nothing
                UserAlteracao = String.Empty
                Eliminado = False
                DataEliminado = Nothing
                UserEliminado = String.Empty

                message = String.Empty
                afected_rows = 0
            End Sub

            ''' <summary>
            ''' Inside Detalhe code, this structure takes precedence over Linha.Mensagens, so detail
            ''' validations report detail texts.
            ''' </summary>
            Public Structure Mensagens
                Public Shared msg_invalid_nr As String = "Número de documento não válido."
                Public Shared msg_invalid_pos As String = "Posição de documento não válida."
                Public Shared msg_invalid_lin As String = "Linha de detalhe não válida."
                Public Shared msg_invalid_qtd As String = "Quantidade de detalhe não válida."
                Public Shared msg_invalid_dimensao As String = "Dimensão de detalhe não válida."
                Public Shared msg_save_success As String = "Linha de detalhe gravada com sucesso."
                Public Shared msg_save_error As String = "Erro ao gravar linha de detalhe."
                Public Shared msg_delete_error As String = "Erro ao eliminar linha de detalhe."
                Public Shared msg_deleted As String = "Linha de detalhe já eliminada."
            End Structure

#Region "Construtor - Output Retornos"

            Public Property message As String
            Public Property afected_rows As Integer

#End Region

#Region "GetLista"

            ''' <summary>
            ''' Lists every detail of one line by text number and position, then reloads each one
            ''' through GetDados on a separate connection. The reader is closed explicitly after the
            ''' loop. If an exception interrupts the loop, closing the connection in Finally also
            ''' ends the reader.
            ''' </summary>
            Public Shared Function GetLista(NumDoc As String, Posicao As Integer) As List(Of Linha.Detalhe)
                Dim lista As New List(Of Linha.Detalhe)

                Dim conn As New SqlConnection(conexao)
                Dim sqlComm As New SqlCommand
                Dim sqlReader As SqlDataReader
                Try
                    conn.Open()
                    sqlComm.Connection = conn
                    sqlComm.CommandText = "SELECT intLinha FROM Mov_RequisicoesPedidoCotacao_Lin_Detalhes WHERE strNumero = @NumDoc AND intPosicao = @Posicao"
                    sqlComm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                    sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    sqlReader = sqlComm.ExecuteReader()
                    While sqlReader.Read
                        Dim aux As New Linha.Detalhe
                        With aux
                            .Numero = NumDoc
                            .Posicao = Posicao
                            .Linha = sqlReader("intLinha")
                            aux = GetDados(.Numero, .Posicao, .Linha)
                            lista.Add(aux)
                        End With
                    End While
                    sqlReader.Close()
                Catch ex As Exception
                Finally
                    conn.Close()
                    sqlReader = Nothing
                    sqlComm = Nothing
                    conn = Nothing
                End Try

                Return lista

            End Function

#End Region

            ''' <summary>
            ''' Unlike the other GetDados methods, nothing is parsed here: the three key parts are
            ''' used as given.
            ''' </summary>
            Public Shared Function GetDados(NumDoc As String, Posicao As Integer, Linha As Integer) As Linha.Detalhe
                Dim dados As New Linha.Detalhe With {
                    .Numero = NumDoc,
                    .Posicao = Posicao,
                    .Linha = Linha
                }
                dados.GetData()
                Return dados
            End Function

            ''' <summary>
            ''' Loads one detail by its three-part key. A missing row, or a NULL in any Decimal
            ''' column, raises an error that the empty Catch swallows, leaving the object as it was.
            ''' </summary>
            Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)

                Dim conn2 As New SqlConnection(conexao)
                Dim sqlComm As New SqlCommand
                conn2.Open()
                sqlComm.Connection = If(conn Is Nothing, conn2, conn)
                If trans IsNot Nothing Then
                    sqlComm.Transaction = trans
                End If
                Try
                    sqlComm.CommandText = "SELECT intId, strNumero, intPosicao, intLinha, fltQtd, fltD1, fltD2, fltD3, fltD4, fltD5, fltD6, fltD7, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Mov_RequisicoesPedidoCotacao_Lin_Detalhes WHERE strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha"
                    sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    sqlComm.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha
                    Using sqlReader As SqlDataReader = sqlComm.ExecuteReader
                        sqlReader.Read()

                        Id = sqlReader.Item("intId")
                        Numero = sqlReader.Item("strNumero")
                        Posicao = sqlReader.Item("intPosicao")
                        Linha = sqlReader.Item("intLinha")
                        Qtd = sqlReader.Item("fltQtd")
                        D1 = sqlReader.Item("fltD1")
                        D2 = sqlReader.Item("fltD2")
                        D3 = sqlReader.Item("fltD3")
                        D4 = sqlReader.Item("fltD4")
                        D5 = sqlReader.Item("fltD5")
                        D6 = sqlReader.Item("fltD6")
                        D7 = sqlReader.Item("fltD7")
                        DataRegisto = sqlReader.Item("dtmDataRegisto")
                        UserRegisto = sqlReader.Item("strUserRegisto")
                        If Not IsDBNull(sqlReader.Item("dtmDataAlteracao")) Then
                            DataAlteracao = sqlReader.Item("dtmDataAlteracao")
                            UserAlteracao = sqlReader.Item("strUserAlteracao")
                        End If
                        Eliminado = sqlReader.Item("bitEliminado")
                        If Eliminado Then
                            DataEliminado = sqlReader.Item("dtmDataEliminado")
                            UserEliminado = sqlReader.Item("strUserEliminado")
                        End If
                    End Using
                Catch ex As Exception
                Finally
                    conn2.Close()
                    sqlComm = Nothing
                    conn2 = Nothing
                End Try

            End Sub

#Region "Gravar"

            ''' <summary>
            ''' Same cycle as the other levels (validate, isNew, insert or update, reload), with no
            ''' delete step and no concurrency check. TratarDetalhes calls it once per row after
            ''' clearing the line's stored details.
            ''' </summary>
            Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
                Dim res As Boolean = False
                afected_rows = 0
                message = String.Empty

                'Verifica se não existem erros antes de inserir
                If Not validate_save() Then
                    Return res
                End If

                If isNew(conn, trans) Then
                    res = insert(conn, trans)
                Else
                    res = update(conn, trans)
                End If

                'faz GetData
                GetData(conn, trans)

                Return res
            End Function

#End Region

#Region "Eliminar"

            ''' <summary>
            ''' Runs the check, the flag update and the reload each on connections of their own,
            ''' since no connection or transaction can be passed in.
            ''' </summary>
            Public Function elimina() As Boolean
                Dim res As Boolean = False
                afected_rows = 0
                message = String.Empty
                Dim eliminar As Boolean = True

                If Not validate_delete(eliminar) Then
                    Return res
                End If

                res = delete(eliminar)

                'faz GetData
                GetData()

                Return res
            End Function

#End Region

#Region "Validações"

            ''' <summary>
            ''' Numero is the text number here. Dimensions may be zero but not negative, while Qtd
            ''' must be above zero. For example, Qtd 2.5 with D1 0 passes, but D1 -1 fails with
            ''' msg_invalid_dimensao.
            ''' </summary>
            Private Function validate_save() As Boolean

                If String.IsNullOrWhiteSpace(Numero) Then
                    message = Mensagens.msg_invalid_nr
                    Return False
                End If

                If Posicao < 1 Then
                    message = Mensagens.msg_invalid_pos
                    Return False
                End If

                If Me.Linha < 1 Then
                    message = Mensagens.msg_invalid_lin
                    Return False
                End If

                If Qtd <= 0 Then
                    message = Mensagens.msg_invalid_qtd
                    Return False
                End If

                If D1 < 0 OrElse D2 < 0 OrElse D3 < 0 OrElse D4 < 0 OrElse D5 < 0 OrElse D6 < 0 OrElse D7 < 0 Then
                    message = Mensagens.msg_invalid_dimensao
                    Return False
                End If

                Return True

            End Function

            ''' <summary>
            ''' Requires the full three-part key, then reloads before testing the flag. With
            ''' eliminar True, a detail already flagged is refused.
            ''' </summary>
            Private Function validate_delete(eliminar As Boolean) As Boolean

                If String.IsNullOrWhiteSpace(Numero) Then
                    message = Mensagens.msg_invalid_nr
                    Return False
                End If

                If Posicao < 1 Then
                    message = Mensagens.msg_invalid_pos
                    Return False
                End If

                If Me.Linha < 1 Then
                    message = Mensagens.msg_invalid_lin
                    Return False
                End If

                'Faz getdata obrigatória para se posicionar corretamente
                GetData()

                If _Eliminado = eliminar Then
                    message = Mensagens.msg_deleted
                    Return False
                End If

                Return True

            End Function

            ''' <summary>
            ''' Inverted CASE as in the other isNew methods: True when no detail has this three-part
            ''' key.
            ''' </summary>
            Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

                Dim bln As Boolean? = True
                Dim conn2 As New SqlConnection(conexao)
                Dim sqlComm As New SqlCommand

                conn2.Open()
                sqlComm.Connection = If(conn Is Nothing, conn2, conn)
                If trans IsNot Nothing Then
                    sqlComm.Transaction = trans
                End If

                Try
                    sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_RequisicoesPedidoCotacao_Lin_Detalhes WHERE strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                    sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    sqlComm.Parameters.Add("@Linha", SqlDbType.Int).Value = Me.Linha
                    bln = sqlComm.ExecuteScalar
                Catch ex As Exception
                    bln = Nothing
                    message = ex.Message
                Finally
                    conn2.Close()
                    sqlComm = Nothing
                    conn2 = Nothing
                End Try

                Return bln

            End Function

            ''' <summary>
            ''' Stores the three-part key, the quantity and the seven dimensions. The registration
            ''' date comes from the server clock and the user from GlobalUtilizador.
            ''' </summary>
            Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

                Dim res As Boolean = False
                Dim conn2 As New SqlConnection(conexao)
                Dim sqlComm As New SqlCommand
                conn2.Open()
                sqlComm.Connection = If(conn Is Nothing, conn2, conn)
                If trans IsNot Nothing Then
                    sqlComm.Transaction = trans
                End If
                Try
                    sqlComm.CommandText = "INSERT INTO Mov_RequisicoesPedidoCotacao_Lin_Detalhes (strNumero, intPosicao, intLinha, fltQtd, fltD1, fltD2, fltD3, fltD4, fltD5, fltD6, fltD7, dtmDataRegisto, strUserRegisto) VALUES (@Numero, @Posicao, @Linha, @Qtd, @D1, @D2, @D3, @D4, @D5, @D6, @D7, GETDATE(), @User)"
                    sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Me.Numero
                    sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Me.Posicao
                    sqlComm.Parameters.Add("@Linha", SqlDbType.Int).Value = Me.Linha
                    sqlComm.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Me.Qtd
                    sqlComm.Parameters.Add("@D1", SqlDbType.Decimal).Value = Me.D1
                    sqlComm.Parameters.Add("@D2", SqlDbType.Decimal).Value = Me.D2
                    sqlComm.Parameters.Add("@D3", SqlDbType.Decimal).Value = Me.D3
                    sqlComm.Parameters.Add("@D4", SqlDbType.Decimal).Value = Me.D4
                    sqlComm.Parameters.Add("@D5", SqlDbType.Decimal).Value = Me.D5
                    sqlComm.Parameters.Add("@D6", SqlDbType.Decimal).Value = Me.D6
                    sqlComm.Parameters.Add("@D7", SqlDbType.Decimal).Value = Me.D7
                    sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                    afected_rows = sqlComm.ExecuteNonQuery
                    res = True
                Catch ex As Exception
                    message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
                    res = False
                Finally
                    conn2.Close()
                    sqlComm = Nothing
                    conn2 = Nothing
                End Try

                Return res

            End Function

            Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

                Dim res As Boolean = False
                Dim conn2 As New SqlConnection(conexao)
                Dim sqlComm As New SqlCommand

                conn2.Open()
                sqlComm.Connection = If(conn Is Nothing, conn2, conn)
                If trans IsNot Nothing Then
                    sqlComm.Transaction = trans
                End If

                Try
                    sqlComm.CommandText = "UPDATE Mov_RequisicoesPedidoCotacao_Lin_Detalhes SET fltQtd = @Qtd, fltD1 = @D1, fltD2 = @D2, fltD3 = @D3, fltD4 = @D4, fltD5 = @D5, fltD6 = @D6, fltD7 = @D7, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha"
                    sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    sqlComm.Parameters.Add("@Linha", SqlDbType.Int).Value = Me.Linha
                    sqlComm.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
                    sqlComm.Parameters.Add("@D1", SqlDbType.Decimal).Value = D1
                    sqlComm.Parameters.Add("@D2", SqlDbType.Decimal).Value = D2
                    sqlComm.Parameters.Add("@D3", SqlDbType.Decimal).Value = D3
                    sqlComm.Parameters.Add("@D4", SqlDbType.Decimal).Value = D4
                    sqlComm.Parameters.Add("@D5", SqlDbType.Decimal).Value = D5
                    sqlComm.Parameters.Add("@D6", SqlDbType.Decimal).Value = D6
                    sqlComm.Parameters.Add("@D7", SqlDbType.Decimal).Value = D7
                    sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                    afected_rows = sqlComm.ExecuteNonQuery
                    res = True
                Catch ex As Exception
                    message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
                    res = False
                Finally
                    conn2.Close()
                    sqlComm = Nothing
                    conn2 = Nothing
                End Try

                Return res

            End Function

            ''' <summary>
            ''' Unlike the line and header versions, it takes no connection or transaction. Its Open
            ''' sits inside the Try, so a connection failure is reported through message rather than
            ''' thrown.
            ''' </summary>
            Private Function delete(eliminar As Boolean) As Boolean

                Dim res As Boolean = False
                Dim conn As New SqlConnection(conexao)
                Dim sqlComm As New SqlCommand

                Try
                    conn.Open()
                    sqlComm.Connection = conn
                    sqlComm.CommandText = "UPDATE Mov_RequisicoesPedidoCotacao_Lin_Detalhes SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User WHERE (strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha) AND NOT (bitEliminado = @Eliminado)"
                    sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    sqlComm.Parameters.Add("@Linha", SqlDbType.Int).Value = Me.Linha
                    sqlComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
                    sqlComm.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                    afected_rows = sqlComm.ExecuteNonQuery
                    res = True
                Catch ex As Exception
                    res = False
                    message = Mensagens.msg_delete_error + vbNewLine + "ERROR: " + ex.Message
                Finally
                    conn.Close()
                    sqlComm = Nothing
                    conn = Nothing
                End Try

                Return res

            End Function

            Public Shared Function isEliminada(NumDoc As String, Posicao As Integer, Linha As Integer) As String
                Dim eliminado As Boolean = False
                Dim conn As New SqlConnection(conexao)
                Dim sqlComm As New SqlCommand
                Try
                    conn.Open()
                    sqlComm.Connection = conn
                    sqlComm.CommandText = "SELECT bitEliminado FROM Mov_RequisicoesPedidoCotacao_Lin_Detalhes WHERE strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha"
                    sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc
                    sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    sqlComm.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha
                    eliminado = sqlComm.ExecuteScalar
                Catch ex As Exception
                Finally
                    conn.Close()
                    sqlComm = Nothing
                    conn = Nothing
                End Try
                Return eliminado
            End Function

            ''' <summary>
            ''' Physically removes every detail of one line, flagged or not, and returns the number
            ''' of rows deleted. A database error returns 0 and leaves no message. TratarDetalhes
            ''' relies on this call to empty the line before reinserting, and ignores the count.
            ''' </summary>
            Public Shared Function EliminarDetalhes(NumDoc As String, Posicao As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer

                Dim res As Integer = 0
                Dim conn2 As New SqlConnection(conexao)
                Dim sqlComm As New SqlCommand

                conn2.Open()
                sqlComm.Connection = If(conn Is Nothing, conn2, conn)
                If trans IsNot Nothing Then
                    sqlComm.Transaction = trans
                End If

                Try
                    sqlComm.CommandText = "DELETE FROM Mov_RequisicoesPedidoCotacao_Lin_Detalhes WHERE strNumero = @Numero AND intPosicao = @Posicao"
                    sqlComm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc
                    sqlComm.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    res = sqlComm.ExecuteNonQuery()
                Catch ex As Exception

                Finally
                    conn2.Close()
                    sqlComm = Nothing
                    conn2 = Nothing
                End Try

                Return res

            End Function

#End Region

            ''' <summary>
            ''' Returns one line's details with the column names Linha, Qtd. and D1 to D7, the same
            ''' names TratarDetalhes reads. A table filled here can therefore be edited and assigned
            ''' to Linha.Detalhes for saving. Each decimal column takes CasasDecimais as its scale,
            ''' and errors are handled as in the line GetView.
            ''' </summary>
            Public Shared Function GetView(NumDoc As String, Posicao As Integer, Optional CasasDecimais As Integer = 8) As DataTable
                Dim dtb As New DataTable
                Dim query As String = "SELECT intLinha AS [Linha], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltQtd) AS [Qtd.], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD1) AS [D1], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD2) AS [D2], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD3) AS [D3], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD4) AS [D4], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD5) AS [D5], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD6) AS [D6], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD7) AS [D7] FROM Mov_RequisicoesPedidoCotacao_Lin_Detalhes WHERE strNumero = @NumDoc AND intPosicao = @Posicao ORDER BY intPosicao, intLinha"
                Try
                    Dim ad As New SqlClient.SqlDataAdapter(query, conexao)
                    ad.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = If(NumDoc, String.Empty)
                    ad.SelectCommand.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    dtb.Locale = CultureInfo.InvariantCulture
                    ad.Fill(dtb)
                Catch ex As SqlException
                    MsgBox(ex.Message)
                End Try
                Return dtb
            End Function

        End Class
#End Region

    End Class
#End Region

    ''' <summary>
    ''' Constants for header validations and results. Code inside Linha and Detalhe resolves
    ''' Mensagens to their own nested structures instead.
    ''' </summary>
    Public Structure Mensagens
        Public Const msg_invalid_cod_emp As String = "Código de Empresa não válido."
        Public Const msg_invalid_tipo_doc As String = "Tipo de Documento não válido."
        Public Const msg_invalid_ano As String = "Ano de Documento não válido."
        Public Const msg_invalid_nr As String = "Número de Documento não válido."
        Public Const msg_invalid_data As String = "Data de Documento não válida."
        Public Const msg_invalid_num_doc_destino As String = "Número de Documento de Destino não válido."
        Public Const msg_invalid_sem_linhas As String = "Não é possível criar requisição sem linhas."
        Public Const msg_alteracoes_externas As String = "O documento sofreu alterações externas."
        Public Const msg_save_success As String = "Requisição gravada com sucesso."
        Public Const msg_save_error As String = "Erro ao gravar requisição."
        Public Const msg_delete_error As String = "Erro ao eliminar requisição."
        Public Const msg_deleted As String = "Requisição já eliminada."
    End Structure

End Class
