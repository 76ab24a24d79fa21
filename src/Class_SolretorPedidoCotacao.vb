' Stores quotation-request documents in SQL Server and reads them back. A document has a header
' row, the suppliers invited, item lines tied to requisition lines (each line with its measured
' detail rows), and each supplier's quoted prices. It also provides the queries that fill the
' editing grids and move between documents. Saving starts at the header's grava: it validates,
' inserts or updates the header, writes suppliers, lines and requisition links only for a new
' document, then writes the quotes grid, and finally reloads from the database. Every writer takes
' an optional connection and transaction so a caller can group these writes. UpdateStamp, read by
' the loader, blocks saving over a concurrent edit.
Imports System.Data.SqlClient

''' <summary>
''' The header is found in every query by CodEmp, TipoDoc, Ano and Numero together. Suppliers, lines
''' and quotes instead point at the header through the text form Numero_Str. The nested Linha,
''' Fornecedor and Cotacao types hold those child rows, each with its own grava.
''' </summary>
Public Class Class_SolretorPedidoCotacao
    Implements ISolretorDocumento

#Region "Propriedades"
    Public Property Id As Integer = 0
    Public Property CodEmp As String = String.Empty
    Public Property TipoDoc As String = String.Empty
    Public Property Ano As String = String.Empty
    Public Property Numero As Integer = 0
    ''' <summary>
    ''' This is the text form that GetDados parses: the type code, one skipped character, a
    ''' four-character Ano, another skipped character and four digits. For example "PC.1234.0007".
    ''' Suppliers, lines and quotes are stored against this string, not against the numeric key.
    ''' </summary>
    Public Property Numero_Str As String = String.Empty
    Public Property Data As Date
    Public Property Observacoes As String = String.Empty
    Public Property Estado As Integer?

    ''' <summary>
    ''' Saved only when the header is new. grava sets each supplier's NumDoc to Numero_Str before
    ''' saving it, so callers need not fill it.
    ''' </summary>
    Public Property Fornecedores As New List(Of Fornecedor)
    ''' <summary>
    ''' Saved only when the header is new. GetData replaces this list with the stored lines, and
    ''' those come back with empty Detalhes tables.
    ''' </summary>
    Public Property Linhas As New List(Of Linha)
    ''' <summary>
    ''' The quotes grid. Its column captions must equal the aliases of GetCotacoesView, because
    ''' TrataCotacoes reads every row by those names. It is written on every successful save,
    ''' whether the header is new or not.
    ''' </summary>
    Public Property Cotacoes As New DataTable

    Public Property DataRegisto As Date
    Public Property UserRegisto As String = String.Empty
    Public Property DataAlteracao As Date? = Nothing
    Public Property UserAlteracao As String = String.Empty
    Public Property Eliminado As Boolean = False
    Public Property DataEliminado As Date? = Nothing
    Public Property UserEliminado As String = String.Empty
    ''' <summary>
    ''' Holds the stamp from the last GetData. validate_save compares it with the stored value and
    ''' refuses the save when they differ. A successful save reloads it, so the next save compares
    ''' against the new stamp.
    ''' </summary>
    Public Property UpdateStamp As Byte() = Nothing

    ''' <summary>
    ''' Holds the text of the last validation or database error. grava and elimina clear it first,
    ''' and a failing child's message is copied here.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Holds the count of rows touched by the last statement this object ran. The header statements
    ''' each target a single key, so it is 0 or 1 in practice.
    ''' </summary>
    Public Property afected_rows As Integer = 0
#End Region 'Propriedades

#Region "Métodos"
    ' Método: Gravar
    ' Retorno: Boolean (True/False)
    ' Parâmetros: none
    Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.grava
        ' inicialização do valor de retorno
        grava = False
        ' inicialização do número de linhas afectadas
        afected_rows = 0
        ' inicialização do texto de erro
        message = String.Empty

        ' Nothing is written unless validation passes. Validation rejects a stale UpdateStamp, a
        ' blank CodEmp, TipoDoc or Ano, a Numero below 1, an unset Data, and a new document with
        ' no lines or no suppliers.
        If Not validate_save(conn, trans) Then Exit Function

        ' inserir ou actualizar linha
        Dim isNew As Boolean? = Me.isNew(conn, trans)

        ' isNew is asked once and reused for all later steps. The child writes therefore follow
        ' the same decision as the header write, even though the insert has since made the header
        ' row exist.
        If isNew Then
            grava = insert(conn, trans)
        Else
            grava = update(conn, trans)
        End If

        ' Suppliers and lines are written only when the header was just inserted. On an edit,
        ' those lists stay as stored, and only the header notes and the quotes change. The first
        ' supplier that fails stops the loop, and its message becomes the header's.
        If grava AndAlso isNew Then
            ' gravar fornecedores e linhas a seguir ao cabeçalho
            For Each f As Fornecedor In Fornecedores
                ' A supplier row is keyed by the document text, so each one is linked through
                ' Numero_Str rather than the numeric key.
                f.NumDoc = Numero_Str
                grava = f.grava(conn, trans)
                If Not grava Then
                    message = f.message
                    Exit For
                End If
            Next
        End If

        ' This runs only if every supplier saved, because grava is still True only in that case.
        If grava AndAlso isNew Then
            For Each l As Linha In Linhas
                ' Each line's key fields are overwritten with the header's, so any values the
                ' caller put on the line are replaced. Linha.validate_save then checks the same
                ' key the header already passed.
                l.CodEmp = CodEmp
                l.TipoDoc = TipoDoc
                l.Ano = Ano
                l.Numero = Numero
                l.Numero_Str = Numero_Str
                grava = l.grava(conn, trans)
                If Not grava Then
                    message = l.message
                    Exit For
                Else
                    ' Once a line is stored, the requisition line named by NumDocRequisicao and
                    ' PosDocRequisicao receives this document's Numero_Str, on the same connection
                    ' and transaction. A False result ends the loop with the generic save error.
                    ' Rows written before that point are not rolled back here; that depends on the
                    ' caller's transaction.
                    Dim test As Boolean = Class_SolretorRequisicao.Linha.SetDocPedidoCot(l.NumDocRequisicao, l.PosDocRequisicao, Numero_Str, conn, trans)
                    If Not test Then
                        grava = False
                        message = Mensagens.msg_save_error
                        Exit For
                    End If
                End If
            Next
        End If

        ' Quotes are written after the header for both new and existing documents, and only if
        ' every earlier step succeeded.
        If grava Then grava = TrataCotacoes(conn, trans)

        If grava Then
            If afected_rows > 0 Then
            End If
        End If

        ' The reload runs whether or not the save worked. On success it brings back server-set
        ' dates, UpdateStamp and Linhas. After a failed update it replaces in-memory values with
        ' the stored ones. When no header row exists at all, the loader's empty Catch leaves the
        ' object as it was.
        GetData(conn, trans)
    End Function

    ' Método: TrataCotacoes
    ' Retorno: Boolean (True/False)
    ' Parâmetros: none
    Private Function TrataCotacoes(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        ' Starts as True, so an empty Cotacoes table counts as success and grava continues.
        TrataCotacoes = True
        ' Rows are saved in table order. The first row that fails ends the method, and rows saved
        ' before it stay stored.
        For Each x In Cotacoes.Rows
            Dim c As New Cotacao
            With c
                ' The document number comes from the header. The grid's "Nº Pedido" column is
                ' never read.
                .NumPedidoCot = Numero_Str
                ' Fornecedor, Código, Descrição, Detalhe and Qtd. are assigned with no DBNull
                ' check. A DBNull in any of them fails the conversion, and nothing here catches
                ' that exception.
                .CodFornecedor = x("Fornecedor")
                .CodArtigo = x("Código")
                .DescArtigo = x("Descrição")
                .Detalhe = x("Detalhe")
                .QtdUn = x("Qtd.")
                ' A missing dimension becomes 0, the same value the stored key compares against. A
                ' blank D2 and a zero D2 therefore address the same stored quote.
                .D1 = If(IsDBNull(x("D1")), 0, x("D1"))
                .D2 = If(IsDBNull(x("D2")), 0, x("D2"))
                .D3 = If(IsDBNull(x("D3")), 0, x("D3"))
                .D4 = If(IsDBNull(x("D4")), 0, x("D4"))
                .D5 = If(IsDBNull(x("D5")), 0, x("D5"))
                .D6 = If(IsDBNull(x("D6")), 0, x("D6"))
                .D7 = If(IsDBNull(x("D7")), 0, x("D7"))
                ' A missing name becomes an empty string. Cotacao.validate_save rejects an empty
                ' NomeD1, so a row without "Nome D1" fails with the unit message and stops the
                ' loop.
                .NomeD1 = If(IsDBNull(x("Nome D1")), "", x("Nome D1"))
                .NomeD2 = If(IsDBNull(x("Nome D2")), "", x("Nome D2"))
                .NomeD3 = If(IsDBNull(x("Nome D3")), "", x("Nome D3"))
                .NomeD4 = If(IsDBNull(x("Nome D4")), "", x("Nome D4"))
                .NomeD5 = If(IsDBNull(x("Nome D5")), "", x("Nome D5"))
                .NomeD6 = If(IsDBNull(x("Nome D6")), "", x("Nome D6"))
                .NomeD7 = If(IsDBNull(x("Nome D7")), "", x("Nome D7"))
                ' "Qtd. Consumo", "Observações" and "Adjudicado" also have no DBNull check.
                ' GetCotacoesView fills Adjudicado with 0 for new rows, but the other two can be
                ' NULL in its output.
                .QtdConsumo = x("Qtd. Consumo")
                .Observacoes = x("Observações")
                .Valor = If(IsDBNull(x("Valor")), 0, x("Valor"))
                ' A NULL delivery date becomes Nothing. Cotacao.insert and Cotacao.update then
                ' send it as DBNull.
                .DataEntrega = If(IsDBNull(x("Data Entrega")), Nothing, x("Data Entrega"))
                .Adjudicado = x("Adjudicado")
                ' The order number falls back to an empty string. Cotacao.update never writes this
                ' column, so after the first insert only SetDocEncomendaForn changes it.
                .NumEncFornecedor = If(IsDBNull(x("Nº Encomenda")), "", x("Nº Encomenda"))
                ' Insert or update is chosen per row by Cotacao.isNew, which matches on document,
                ' supplier, article, D1 to D4 and their names.
                TrataCotacoes = .grava(conn, trans)
            End With
            ' c.message holds either the validation text or "Erro ao gravar…" followed by the SQL
            ' error. It becomes the header's message.
            If TrataCotacoes = False Then
                message = c.message
                Exit Function
            End If
        Next
    End Function

    ' Método: Eliminar
    ' Retorno: Boolean (True/False)
    ' Parâmetros: none
    Public Function elimina(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.elimina
        ' inicialização do valor de retorno
        elimina = False
        ' inicialização do número de linhas afectadas
        afected_rows = 0
        ' inicialização do texto de erro
        message = String.Empty

        ' This entry point always requests deletion. validate_delete and delete also accept False
        ' to restore a document, but elimina never passes it.
        Dim del As Boolean = True

        ' validate_delete reloads the row and refuses with msg_deleted when it is already deleted.
        If Not validate_delete(del, conn, trans) Then Exit Function

        ' eliminar linha
        elimina = delete(del, conn, trans)

        If elimina Then
            If afected_rows > 0 Then
            End If
        End If

        ' The reload brings in the deletion date and user and the new UpdateStamp.
        GetData(conn, trans)
    End Function


    ''' <summary>
    ''' validate_save calls this without conn or trans, so the stored stamp is read on a fresh
    ''' connection of its own.
    ''' </summary>
    Private Function validate_alteracoes_externas(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        ' Class_SolretorGlobais.ArraysEqual compares the stamp loaded earlier with the current one. A
        ' mismatch means the row was saved by someone else since it was read.
        If Not Class_SolretorGlobais.ArraysEqual(UpdateStamp, GetTimeStamp(conn, trans)) Then Return False
        Return True
    End Function

#Region "Interface ISolretorDocumento"
    ' Método: Validação dos dados antes de guardar
    ' Retorno: Boolean (True/False)
    ' Parâmetros: none
    Private Function validate_save(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.validate_save
        ' The stamp check runs first, so a document changed elsewhere is refused before any field
        ' is examined.
        If Not validate_alteracoes_externas() Then
            message = Mensagens.msg_alteracoes_externas
            Return False
        End If
        If String.IsNullOrWhiteSpace(CodEmp) Then
            message = Mensagens.msg_invalid_cod_emp
            Return False
        ElseIf String.IsNullOrWhiteSpace(TipoDoc) Then
            message = Mensagens.msg_invalid_tipo_doc
            Return False
        ElseIf String.IsNullOrWhiteSpace(Ano) Then
            message = Mensagens.msg_invalid_ano
            Return False
        ElseIf Numero < 1 Then
            message = Mensagens.msg_invalid_nr
            Return False
        ElseIf Data = Date.MinValue Then
            message = Mensagens.msg_invalid_data
            Return False
        ElseIf isNew(conn, trans) AndAlso Linhas.Count < 1 Then
            message = Mensagens.msg_invalid_sem_linhas
            Return False
        ElseIf isNew(conn, trans) AndAlso Fornecedores.Count < 1 Then
            message = Mensagens.msg_invalid_sem_fornecedores
            Return False
        End If
        Return True
    End Function

    ' Método: Validação dos dados antes de eliminar ou recuperar
    ' Retorno: Boolean (True/False)
    ' Parâmetros: Boolean
    Private Function validate_delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.validate_delete
        If String.IsNullOrWhiteSpace(CodEmp) Then
            message = Mensagens.msg_invalid_cod_emp
            Return False
        ElseIf String.IsNullOrWhiteSpace(TipoDoc) Then
            message = Mensagens.msg_invalid_tipo_doc
            Return False
        ElseIf String.IsNullOrWhiteSpace(Ano) Then
            message = Mensagens.msg_invalid_ano
            Return False
        ElseIf Numero < 1 Then
            message = Mensagens.msg_invalid_nr
            Return False
        Else
            ' The key checks have passed, so the row is reloaded to learn its current Eliminado
            ' flag. The reload also overwrites any unsaved in-memory values.
            GetData(conn, trans)
            ' Refuses when the row is already in the requested state: eliminar True on a deleted
            ' row, or False on a live one.
            If _Eliminado = eliminar Then
                message = Mensagens.msg_deleted
                Return False
            End If
        End If
        Return True
    End Function

    ' Método: Verifica se é novo
    ' Retorno: Boolean (True/False)
    ' Parâmetros: none
    Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.isNew
        Dim ret As Boolean? = True
        ' A private connection is always opened, before the Try, so a failure to open reaches the
        ' caller as an exception. Finally closes it whether or not the command used it.
        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        ' abre ligação à base de dados
        sqlConnection.Open()
        ' A supplied connection takes precedence, and the command joins trans. ADO.NET requires a
        ' command's transaction to belong to the command's connection, so trans must be passed
        ' together with the conn it was begun on.
        cmd.Connection = If(conn Is Nothing, sqlConnection, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            ' The query yields 0 when the key exists and 1 when it does not. The scalar is
            ' therefore already the "is new" flag.
            cmd.CommandText = "SELECT " & _
                              "CASE WHEN EXISTS " & _
                              "(SELECT TOP 1 * FROM Mov_PedidosCotacao_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero) " & _
                              "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

            cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero

            ' ExecuteScalar returns the single bit as a boxed Boolean, which is assigned straight
            ' to the nullable result.
            ret = cmd.ExecuteScalar()

        Catch ex As Exception
            ' On a query error, message keeps the exception text for whoever calls grava.
            ret = Nothing
            message = ex.Message

        Finally
            sqlConnection.Close()
            cmd = Nothing
            sqlConnection = Nothing

        End Try
        Return ret
    End Function

    ' Método: Inserir
    ' Retorno: Boolean (True/False)
    ' Parâmetros: none
    Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.insert
        ' Returns True when the INSERT ran, and False with message set when it threw. Opening the
        ' private connection sits outside the Try, so a failed open is thrown instead.
        Dim ret As Boolean = False

        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        ' abre ligação à base de dados
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        ' declaração do comando a instrução sql
        Try
            ' Only the key, the text number, the date and the notes are supplied. The registration
            ' time comes from the server clock through GETDATE, and Id and updateStamp are not
            ' supplied here.
            cmd.CommandText = "INSERT INTO Mov_PedidosCotacao_Cab (strCodEmp, strTipoDoc, strAno, intNumero, strNumero, dtmData, " & _
                              "strObs, dtmDataRegisto, strUserRegisto) VALUES (@CodEmp, @TipoDoc, @Ano, @Numero, @NumeroStr, @Data, " & _
                              "@Obs, GETDATE(), @User)"


            cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
            cmd.Parameters.Add("@NumeroStr", SqlDbType.NVarChar).Value = Numero_Str
            ' SqlDbType.Date keeps only the date part of Data, so any time of day is dropped.
            cmd.Parameters.Add("@Data", SqlDbType.Date).Value = Data
            cmd.Parameters.Add("@Obs", SqlDbType.NVarChar).Value = Observacoes
            ' GlobalUtilizador is recorded as the registering user.
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

            ' executa comando sql e guarda o nr de linhas afectadas
            afected_rows = cmd.ExecuteNonQuery()

            ' True means the statement ran. afected_rows holds how many rows it wrote.
            ret = True

        Catch ex As Exception
            ' Devolvido false do método, a mensagem tratada onde o método for usado
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
            ret = False
        Finally
            sqlConnection1.Close()
            cmd = Nothing
            sqlConnection1 = Nothing
        End Try

        ' retorna o valor verdadeiro/falso do método
        Return ret
    End Function

    ' Método: Actualizar
    ' Retorno: Boolean (True/False)
    ' Parâmetros: none
    Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.update
        ' Same pattern as insert: the supplied connection is preferred, the private one is always
        ' opened before the Try, and False means the UPDATE threw.
        Dim ret As Boolean = False

        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        ' abre ligação à base de dados
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        ' declaração do comando a instrução sql
        Try
            ' Only the notes and the alteration audit columns change. The key, the date and the
            ' text number are never rewritten after insert.
            cmd.CommandText = "UPDATE Mov_PedidosCotacao_Cab " & _
                              "SET strObs = @Obs, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " & _
                              "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"


            cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
            cmd.Parameters.Add("@Obs", SqlDbType.NVarChar).Value = Observacoes
            ' The alteration user comes from GlobalUtilizador, and its time from the server's
            ' GETDATE.
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador


            ' executa comando sql e guarda o nr de linhas afectadas
            afected_rows = cmd.ExecuteNonQuery()

            ' ret is True even when zero rows matched, for example if the key no longer exists.
            ' afected_rows is then 0.
            ret = True

        Catch ex As Exception
            ' Devolvido false do método, a mensagem tratada onde o método for usado
            message = Mensagens.msg_save_error + vbCrLf & "ERROR: " & ex.Message
            ret = False
        Finally
            sqlConnection1.Close()
            cmd = Nothing
            sqlConnection1 = Nothing
        End Try

        ' retorna o valor verdadeiro/falso do método
        Return ret
    End Function

    ' Método: Eliminar/Recuperar
    ' Retorno: Boolean (True/False)
    ' Parâmetros: Boolean
    Private Function delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.delete
        ' Flips bitEliminado for the header key, with True to delete and False to restore. The row
        ' is kept; only the flag and its audit columns change.
        Dim ret As Boolean = False

        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        ' abre ligação à base de dados
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        ' declaração do comando a instrução sql
        Try
            ' The NOT clause makes the change only when the flag differs. Repeating a request
            ' therefore leaves afected_rows at 0 while ret is still True. Each real change of
            ' state overwrites the date and user of the previous one.
            cmd.CommandText = "UPDATE Mov_PedidosCotacao_Cab " & _
                              "SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User " & _
                              "WHERE (strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero) AND NOT (bitEliminado = @Eliminado)"


            cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
            ' eliminar True marks the row deleted, and False restores it.
            cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            ' executa comando sql e guarda o nr de linhas afectadas
            afected_rows = cmd.ExecuteNonQuery()

            ret = True

        Catch ex As Exception
            ' A failure carries the delete-error text plus the SQL message, like the save path.
            ret = False
            ' Devolvido false do método, a mensagem tratada onde o método for usado
            message = Mensagens.msg_delete_error & vbCrLf & "ERROR: " & ex.Message
        Finally
            sqlConnection1.Close()
            cmd = Nothing
            sqlConnection1 = Nothing
        End Try

        Return ret
    End Function

    ' Método: Leitura de dados
    ' Retorno: void
    ' Parâmetros: none
    Private Sub getdata(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) Implements ISolretorDocumento.getdata
        ' Loads every header column for the current key into this object. It also reloads Linhas
        ' and the concurrency stamp.
        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        ' abre ligação à base de dados
        sqlConnection.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            ' The row is selected by the four-part key alone. Deleted headers load too, with
            ' Eliminado set.
            cmd.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strNumero, dtmData, strObs, " & _
                    "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, " & _
                    "strUserEliminado, updateStamp " & _
                    "FROM Mov_PedidosCotacao_Cab " & _
                    "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"

            cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero

            Using dataReader As SqlDataReader = cmd.ExecuteReader()
                ' When no row matches, Read returns False and the first column access throws. The
                ' Catch ignores it, so every property keeps its previous value.
                dataReader.Read()

                Id = dataReader("intId")
                CodEmp = dataReader("strCodEmp")
                TipoDoc = dataReader("strTipoDoc")
                Ano = dataReader("strAno")
                Numero = dataReader("intNumero")
                Numero_Str = dataReader("strNumero")
                Data = dataReader("dtmData")
                ' Notes may be NULL in the table and then load as an empty string. The other
                ' non-audit columns are read as they are.
                Observacoes = If(IsDBNull(dataReader("strObs")), "", dataReader("strObs"))
                DataRegisto = dataReader("dtmDataRegisto")
                UserRegisto = dataReader("strUserRegisto")
                ' The alteration date and user are loaded only when the row has been updated.
                ' Otherwise the values already in memory remain.
                If Not IsDBNull(dataReader("dtmDataAlteracao")) Then
                    DataAlteracao = dataReader("dtmDataAlteracao")
                    UserAlteracao = dataReader("strUserAlteracao")
                End If
                Eliminado = dataReader("bitEliminado")
                ' The deletion date and user are read only for deleted rows. After a restore they
                ' keep whatever the object held before.
                If Eliminado Then
                    DataEliminado = dataReader("dtmDataEliminado")
                    UserEliminado = dataReader("strUserEliminado")
                End If
                ' Lines are reloaded through Linha.GetLista, which opens its own connection and
                ' does not use conn or trans. Each loaded line has an empty Detalhes table. The
                ' stamp is read after this, so UpdateStamp reflects the row as just read.
                Linhas = Linha.GetLista(Numero_Str)

                ' Get the current TimeStamp
                UpdateStamp = dataReader("updateStamp")

            End Using
        Catch ex As Exception

        Finally
            sqlConnection.Close()
            cmd = Nothing
            sqlConnection = Nothing
        End Try
    End Sub
#End Region '#Region "Interface ISolretorDocumento"

    ''' <summary>
    ''' Builds a header from its text number and loads it. The company always comes from the global
    ''' ScrCharEmp, never from the text.
    ''' </summary>
    Public Shared Function GetDados(NumDoc As String) As Class_SolretorPedidoCotacao
        GetDados = New Class_SolretorPedidoCotacao
        With GetDados
            .Numero_Str = NumDoc
            .CodEmp = ScrCharEmp
            ' Worked example: NumDoc "PC.1234.0007" is 12 characters long. TipoDoc is the first 2
            ' characters, "PC". Ano is the first 4 of the last 9, "1234". Numero is CInt("0007") =
            ' 7. The characters before Ano and before the number are skipped. Left raises an
            ' exception for a NumDoc shorter than 10 characters.
            .TipoDoc = Left(NumDoc, NumDoc.Length - 10)
            .Ano = Left(Right(NumDoc, 9), 4)
            .Numero = CInt(Right(NumDoc, 4))

            ' If no row matches, the object comes back holding only these parsed values and
            ' ScrCharEmp.
            .GetData()
        End With
    End Function
    ' Método: getTimeStamp
    ' Retorno: byte()
    ' Parâmetros: 4 x String, Integer
    Public Shared Function GetTimeStamp(codEmp As String, tipoDoc As String, ano As String, numero_Int As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Byte()
        ' Returns Nothing when no row matches, because ExecuteScalar yields Nothing then. It also
        ' returns Nothing when the query fails, since the Catch is empty.
        GetTimeStamp = Nothing

        ' abre ligação à base de dados
        Dim sqlConnection1 As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        ' Follows the same connection rule as the other methods: conn if supplied, otherwise the
        ' private connection opened just above.
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try

            ' Only the stamp column is read, which keeps the check before each save small.
            cmd.CommandText = "SELECT updateStamp " & _
                              "FROM Mov_PedidosCotacao_Cab " & _
                              "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"

            cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int

            ' Get the current TimeStamp
            GetTimeStamp = cmd.ExecuteScalar()

        Catch ex As Exception

        Finally
            sqlConnection1.Close()
            cmd = Nothing
            sqlConnection1 = Nothing
        End Try
    End Function
    ' Método: getTimeStamp
    ' Retorno: byte()
    ' Parâmetros: none
    Public Function GetTimeStamp(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Byte() Implements ISolretorDocumento.GetTimeStamp
        ' Delegates using the object's own key, so CodEmp, TipoDoc, Ano and Numero must be set
        ' before calling.
        Return GetTimeStamp(CodEmp, TipoDoc, Ano, Numero, conn, trans)
    End Function

    ''' <summary>
    ''' Finds the header by its text number alone, with no company filter. With no match, or on an
    ''' error, the Boolean result stays False.
    ''' </summary>
    Public Shared Function isEliminado(NumDoc As String) As String
        Dim ret As Boolean = False
        Dim Connection As New SqlConnection(conexao)
        Dim Command As New SqlCommand
        Try
            With Connection
                .Open()
                With Command
                    .Connection = Connection

                    ' The first matching row's bitEliminado is returned. Nothing here separates
                    ' companies that share a text number.
                    .CommandText = "SELECT bitEliminado FROM Mov_PedidosCotacao_Cab WHERE strNumero = @Numero"
                    .Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc

                    ret = .ExecuteScalar()
                End With
            End With
        Catch ex As Exception

        Finally
            Connection.Close()
            Command = Nothing
            Connection = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Builds a throwaway object holding only the three grouping fields and asks it for the next
    ''' number.
    ''' </summary>
    Public Shared Function GetNumeroNovo(CodEmp As String, TipoDoc As String, Ano As String) As Integer
        Dim m As New Class_SolretorPedidoCotacao
        With m
            .CodEmp = CodEmp
            .TipoDoc = TipoDoc
            .Ano = Ano
            Return .GetNumeroNovo()
        End With
    End Function

    ''' <summary>
    ''' The next number is counted separately for each company, type and year: the highest intNumero
    ''' so far plus one. For example, if the highest in that group is 41, the result is 42. Nothing
    ''' is reserved, so the number becomes taken only when a header is inserted with it.
    ''' </summary>
    Public Function GetNumeroNovo(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer Implements ISolretorDocumento.GetNumeroNovo
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim ultimo As Integer = 0

        ' abre ligação à base de dados
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            ' TOP 1 with a descending ORDER BY picks the largest number. Deleted headers count
            ' too, because bitEliminado is not filtered.
            cmd.CommandText = "SELECT TOP 1 intNumero FROM Mov_PedidosCotacao_Cab " & _
                                "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano ORDER BY intNumero DESC"

            cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano

            Try
                ' When the year has no documents, ExecuteScalar returns Nothing, CInt(Nothing) is
                ' 0, and the result is 1. The inner Catch also falls back to 1 on a value that cannot convert.
                ultimo = CInt(cmd.ExecuteScalar()) + 1
            Catch ex As InvalidCastException
                ultimo = 1
            End Try

        Catch ex As Exception

        Finally
            sqlConnection1.Close()
            cmd = Nothing
            sqlConnection1 = Nothing
        End Try

        ' ultimo stays 0 when the outer query fails. A caller that stores it in Numero will then
        ' be stopped by validate_save.
        Return ultimo
    End Function

    ''' <summary>
    ''' Builds the last nine characters of a text number: Ano, a dot, and the number padded to four
    ''' digits. For example, "1234" and 7 give "1234.0007". A number of 10000 or more gives ten
    ''' characters, so the fixed-width comparisons and GetDados' four-digit parse assume Numero
    ''' stays within 9999.
    ''' </summary>
    Public Shared Function GetStrNumero(ano As String, nr As Integer) As String
        Return ano & "." & nr.ToString.PadLeft(4, "0"c)
    End Function

    ''' <summary>
    ''' Wrapper that puts the key on a fresh object and runs the instance query.
    ''' </summary>
    Public Shared Function HasPreviousDoc(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer) As Boolean
        Dim m As New Class_SolretorPedidoCotacao
        With m
            .CodEmp = CodEmp
            .TipoDoc = TipoDoc
            .Ano = Ano
            .Numero = Numero
            Return .HasPreviousDoc()
        End With
    End Function

    ''' <summary>
    ''' Returns True when some header of the same company and type has a smaller year-and-number
    ''' text. Both sides are fixed width, so text order matches numeric order: "1233.0150" &lt;
    ''' "1234.0002" &lt; "1234.0010". Deleted headers are included.
    ''' </summary>
    Public Function HasPreviousDoc() As Boolean Implements ISolretorDocumento.HasPreviousDoc
        Dim Connection As New SqlConnection(conexao)
        Dim Command As New SqlCommand
        Dim ret As Boolean = False
        Try
            With Connection
                .Open()
                With Command
                    .Connection = Connection
                    .CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strNumero FROM Mov_PedidosCotacao_Cab " & _
                                    "WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) < @NumeroEnc) " & _
                                    "THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

                    .Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
                    .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
                    .Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
                    ' The comparison value is built with GetStrNumero, so it has the same
                    ' nine-character shape as RIGHT(strNumero, 9).
                    .Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = GetStrNumero(Ano, Numero)
                    ret = .ExecuteScalar()
                End With
            End With
        Catch ex As Exception
            ' Open is inside this Try, so a connection failure also gives False instead of an
            ' exception.
            ret = False
        Finally
            Connection.Close()
            Command = Nothing
            Connection = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Wrapper that needs only the company and type, because the first document does not depend on
    ''' a current one.
    ''' </summary>
    Public Shared Function GetFirstDoc(CodEmp As String, TipoDoc As String) As String
        Dim m As New Class_SolretorPedidoCotacao
        With m
            .CodEmp = CodEmp
            .TipoDoc = TipoDoc
            Return .GetFirstDoc
        End With
    End Function

    ''' <summary>
    ''' ExecuteScalar takes the first row of the ordered result. This returns the text number with
    ''' the lowest Ano and, within it, the lowest number. With no headers the result is Nothing.
    ''' </summary>
    Public Function GetFirstDoc() As String Implements ISolretorDocumento.GetFirstDoc
        Dim Connection As New SqlConnection(conexao)
        Dim Command As New SqlCommand
        Dim ret As String = String.Empty
        Try
            With Connection
                .Open()
                With Command
                    .Connection = Connection
                    .CommandText = "SELECT strNumero FROM Mov_PedidosCotacao_Cab " & _
                                    "WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc " & _
                                    "ORDER BY strAno ASC, intNumero ASC"

                    .Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
                    .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
                    ret = .ExecuteScalar()
                End With
            End With
        Catch ex As Exception
            ret = Nothing
        Finally
            Connection.Close()
            Command = Nothing
            Connection = Nothing
        End Try
        Return ret
    End Function

    Public Shared Function GetLastDoc(CodEmp As String, TipoDoc As String) As String
        Dim m As New Class_SolretorPedidoCotacao
        With m
            .CodEmp = CodEmp
            .TipoDoc = TipoDoc
            Return .GetLastDoc
        End With
    End Function

    ''' <summary>
    ''' The same query ordered descending, so the first row is the highest Ano's highest number.
    ''' Errors and an empty table give Nothing.
    ''' </summary>
    Public Function GetLastDoc() As String Implements ISolretorDocumento.GetLastDoc
        Dim Connection As New SqlConnection(conexao)
        Dim Command As New SqlCommand
        Dim ret As String = String.Empty
        Try
            With Connection
                .Open()
                With Command
                    .Connection = Connection
                    .CommandText = "SELECT strNumero FROM Mov_PedidosCotacao_Cab " & _
                                    "WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc " & _
                                    "ORDER BY strAno DESC, intNumero DESC"

                    .Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
                    .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
                    ret = .ExecuteScalar()
                End With
            End With
        Catch ex As Exception
            ret = Nothing
        Finally
            Connection.Close()
            Command = Nothing
            Connection = Nothing
        End Try
        Return ret
    End Function

    Public Shared Function GetPreviousDoc(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer) As String
        Dim m As New Class_SolretorPedidoCotacao
        With m
            .CodEmp = CodEmp
            .TipoDoc = TipoDoc
            .Ano = Ano
            .Numero = Numero
            Return .GetPreviousDoc()
        End With
    End Function

    ''' <summary>
    ''' Keeps headers whose year-and-number text is below the current one and, ordering descending,
    ''' takes the closest. Example: with ….0003, ….0007 and ….0010 stored in Ano "1234" and the
    ''' current at 10, it returns the full text number ending "1234.0007". At the first document it
    ''' returns Nothing.
    ''' </summary>
    Public Function GetPreviousDoc() As String Implements ISolretorDocumento.GetPreviousDoc
        Dim Connection As New SqlConnection(conexao)
        Dim Command As New SqlCommand
        Dim ret As String = String.Empty
        Try
            With Connection
                .Open()
                With Command
                    .Connection = Connection
                    .CommandText = "SELECT TOP 1 strNumero FROM Mov_PedidosCotacao_Cab " & _
                                    "WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) < @NumeroEnc " & _
                                    "ORDER BY strAno DESC, intNumero DESC"

                    .Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
                    .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
                    .Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
                    .Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = GetStrNumero(Ano, Numero)
                    ret = .ExecuteScalar()
                End With
            End With
        Catch ex As Exception
            ret = Nothing
        Finally
            Connection.Close()
            Command = Nothing
            Connection = Nothing
        End Try
        Return ret
    End Function

    Public Shared Function HasNextDoc(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer) As String
        Dim m As New Class_SolretorPedidoCotacao
        With m
            .CodEmp = CodEmp
            .TipoDoc = TipoDoc
            .Ano = Ano
            .Numero = Numero
            Return .HasNextDoc()
        End With
    End Function

    ''' <summary>
    ''' Mirror of HasPreviousDoc with a greater-than test. Errors give False, and deleted headers
    ''' count.
    ''' </summary>
    Public Function HasNextDoc() As Boolean Implements ISolretorDocumento.HasNextDoc
        Dim Connection As New SqlConnection(conexao)
        Dim Command As New SqlCommand
        Dim ret As Boolean = False
        Try
            With Connection
                .Open()
                With Command
                    .Connection = Connection
                    .CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strNumero FROM Mov_PedidosCotacao_Cab " & _
                                    "WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) > @NumeroEnc) " & _
                                    "THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

                    .Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
                    .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
                    .Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
                    .Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = GetStrNumero(Ano, Numero)
                    ret = .ExecuteScalar()
                End With
            End With
        Catch ex As Exception
            ret = False
        Finally
            Connection.Close()
            Command = Nothing
            Connection = Nothing
        End Try
        Return ret
    End Function

    Public Shared Function GetNextDoc(CodEmp As String, TipoDoc As String, Ano As String, Numero As Integer) As String
        Dim m As New Class_SolretorPedidoCotacao
        With m
            .CodEmp = CodEmp
            .TipoDoc = TipoDoc
            .Ano = Ano
            .Numero = Numero
            Return .GetNextDoc()
        End With
    End Function

    ''' <summary>
    ''' Mirror of GetPreviousDoc. An ascending order after a greater-than filter yields the
    ''' immediate successor, or Nothing at the last document.
    ''' </summary>
    Public Function GetNextDoc() As String Implements ISolretorDocumento.GetNextDoc
        Dim Connection As New SqlConnection(conexao)
        Dim Command As New SqlCommand
        Dim ret As String = String.Empty
        Try
            With Connection
                .Open()
                With Command
                    .Connection = Connection
                    .CommandText = "SELECT TOP 1 strNumero FROM Mov_PedidosCotacao_Cab " & _
                                    "WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) > @NumeroEnc " & _
                                    "ORDER BY strAno ASC, intNumero ASC"

                    .Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
                    .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
                    .Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
                    .Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = GetStrNumero(Ano, Numero)
                    ret = .ExecuteScalar()
                End With
            End With
        Catch ex As Exception
            ret = Nothing
        Finally
            Connection.Close()
            Command = Nothing
            Connection = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns the quotes grid for one document and supplier. Its aliases are exactly the captions
    ''' TrataCotacoes reads back, so renaming any of them here breaks saving.
    ''' </summary>
    Public Shared Function GetCotacoesView(NumDoc As String, fornecedor As String) As DataTable
        ' Shared by both halves of the UNION. It matches the views' NumPedidoCot and CodFornecedor
        ' against the same two parameters.
        Dim filtroComp As String _
            = "NumPedidoCot = @NumDoc " & _
            "AND CodFornecedor = @Fornecedor "

        Dim dt As New DataTable
        ' If any quote is stored for this document and supplier, the stored rows are returned,
        ' summary rows (Detalhe 0) before detail rows for each article. Otherwise a starting grid
        ' is built. Detail rows come from the prices view, with Qtd. Consumo = QtdUn × D1 (3 × 2.5
        ' gives 7.5). Summary rows come from the supplier-lines view, with D values from the
        ' article's dimension rows and missing values as 0. Valor starts at 0, Adjudicado off, and
        ' UNION drops rows identical in both halves.
        Dim query As String = _
            "IF EXISTS (SELECT * FROM Mov_PedidosCotacao_Cotacoes WHERE strNumPedidoCot = @NumDoc AND strCodFornecedor = @Fornecedor) " & _
                "   SELECT strCodFornecedor AS [Fornecedor], strNumPedidoCot AS [Nº Pedido], bitDetalhe AS [Detalhe], " & _
                "   strCodArtigo AS [Código], strDescArtigo AS [Descrição], fltQtdUn AS [Qtd.], " & _
                "   fltD1 AS [D1], strNomeD1 AS [Nome D1], " & _
                "   fltD2 AS [D2], strNomeD2 AS [Nome D2], " & _
                "   fltD3 AS [D3], strNomeD3 AS [Nome D3], " & _
                "   fltD4 AS [D4], strNomeD4 AS [Nome D4], " & _
                "   fltD5 AS [D5], strNomeD5 AS [Nome D5], " & _
                "   fltD6 AS [D6], strNomeD6 AS [Nome D6], " & _
                "   fltD7 AS [D7], strNomeD7 AS [Nome D7], " & _
                "   fltQtdConsumo AS [Qtd. Consumo], strObservacoes AS [Observações],  " & _
                "   fltValor AS [Valor], dtmDataEntrega AS [Data Entrega], " & _
                "   bitAdjudicado AS [Adjudicado], strNumEncFornecedor AS [Nº Encomenda] " & _
                "   FROM Mov_PedidosCotacao_Cotacoes c " & _
                "   WHERE strNumPedidoCot = @NumDoc AND strCodFornecedor = @Fornecedor " & _
                "   ORDER BY [Código], [Detalhe] " & vbCrLf & _
            "ELSE " & vbCrLf & _
                "   SELECT * FROM (" & _
                        "SELECT CodFornecedor AS [Fornecedor], NumPedidoCot AS [Nº Pedido], CAST(1 AS BIT) AS [Detalhe], " & _
                        "       CodArtigo AS [Código], DescArtigo AS [Descrição], QtdUn AS [Qtd.], " & _
                        "       D1 AS [D1], (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 1 AND strCodArtigo = CodArtigo) AS [Nome D1], " & _
                        "       D2 AS [D2], (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 2 AND strCodArtigo = CodArtigo) AS [Nome D2], " & _
                        "       D3 AS [D3], (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 3 AND strCodArtigo = CodArtigo) AS [Nome D3], " & _
                        "       D4 AS [D4], (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 4 AND strCodArtigo = CodArtigo) AS [Nome D4], " & _
                        "       D5 AS [D5], (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 5 AND strCodArtigo = CodArtigo) AS [Nome D5], " & _
                        "       D6 AS [D6], (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 6 AND strCodArtigo = CodArtigo) AS [Nome D6], " & _
                        "       D7 AS [D7], (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 7 AND strCodArtigo = CodArtigo) AS [Nome D7], " & _
                        "       (QtdUn * D1) AS [Qtd. Consumo], Observacoes AS [Observações], " & _
                        "       CONVERT(DECIMAL(3,2), 0) AS [Valor], CONVERT(DATE, NULL) AS [Data Entrega], " & _
                        "       CAST(0 AS BIT) AS [Adjudicado], NULL AS [Nº Encomenda] " & vbCrLf & _
                        "       FROM USR_SOLRETOR3_VIEW_PedidosCotacao_Precos " & _
                        "       WHERE " & filtroComp & vbCrLf & _
                    "   UNION " & vbCrLf & _
                        "       SELECT CodFornecedor AS [Fornecedor], NumPedidoCot AS [Nº Pedido], CAST(0 AS BIT) AS [Detalhe], " & _
                        "       CodArtigo AS [Código], DescArtigo AS [Descrição], QtdUn AS [Qtd.], " & _
                        "       (SELECT COALESCE(fltValor, 0) FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 1 AND strCodArtigo = CodArtigo) AS [D1], " & _
                        "       (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 1 AND strCodArtigo = CodArtigo) AS [Nome D1], " & _
                        "       (SELECT COALESCE(fltValor, 0) FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 2 AND strCodArtigo = CodArtigo) AS [D2], " & _
                        "       (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 2 AND strCodArtigo = CodArtigo) AS [Nome D2], " & _
                        "       (SELECT COALESCE(fltValor, 0) FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 3 AND strCodArtigo = CodArtigo) AS [D3], " & _
                        "       (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 3 AND strCodArtigo = CodArtigo) AS [Nome D3], " & _
                        "       (SELECT COALESCE(fltValor, 0) FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 4 AND strCodArtigo = CodArtigo) AS [D4], " & _
                        "       (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 4 AND strCodArtigo = CodArtigo) AS [Nome D4], " & _
                        "       (SELECT COALESCE(fltValor, 0) FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 5 AND strCodArtigo = CodArtigo) AS [D5], " & _
                        "       (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 5 AND strCodArtigo = CodArtigo) AS [Nome D5], " & _
                        "       (SELECT COALESCE(fltValor, 0) FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 6 AND strCodArtigo = CodArtigo) AS [D6], " & _
                        "       (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 6 AND strCodArtigo = CodArtigo) AS [Nome D6], " & _
                        "       (SELECT COALESCE(fltValor, 0) FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 7 AND strCodArtigo = CodArtigo) AS [D7], " & _
                        "       (SELECT strDescDimensao FROM Tbl_Artigos_Dimensoes WHERE intNumDimensao = 7 AND strCodArtigo = CodArtigo) AS [Nome D7], " & _
                        "       ConsumoTotal AS [Qtd. Consumo], Observacoes AS [Observações], 0 AS [Valor], NULL AS [Data Entrega], " & _
                        "       CAST(0 AS BIT) AS [Adjudicado], CONVERT(DATE, NULL) AS [Nº Encomenda] " & vbCrLf & _
                        "       FROM USR_SOLRETOR3_VIEW_PedidosCotacao_Lin_Fornecedor " & _
                        "       WHERE " & filtroComp & vbCrLf & _
                    "   ) AS t " & vbCrLf & _
                "   ORDER BY [Código]"

        Try

            Dim da As New SqlClient.SqlDataAdapter(query, conexao)
            ' If(…, String.Empty) keeps a null argument from becoming a null parameter value.
            da.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = If(NumDoc, String.Empty)
            da.SelectCommand.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = If(fornecedor, String.Empty)
            ' The invariant culture makes later sorting, filtering and expressions on this table
            ' independent of the user's regional settings.
            dt.Locale = Globalization.CultureInfo.InvariantCulture
            da.Fill(dt)

        Catch ex As SqlClient.SqlException
            ' Only SQL errors are caught. They are shown in a message box, and the table is
            ' returned as filled so far.
            MsgBox(ex.Message)
        End Try

        Return dt
    End Function

#End Region '#Region "Métodos"

    ''' <summary>
    ''' User-facing texts for header validation. Linha and Detalhe declare their own Mensagens,
    ''' which take precedence inside those classes, so a name such as msg_save_error gives a line or
    ''' detail text there.
    ''' </summary>
    Public Structure Mensagens
        Public Const msg_invalid_cod_emp As String = "Código de Empresa não válido."
        Public Const msg_invalid_tipo_doc As String = "Tipo de Documento não válido."
        Public Const msg_invalid_ano As String = "Ano de Documento não válido."
        Public Const msg_invalid_nr As String = "Número de Documento não válido."
        Public Const msg_invalid_data As String = "Data de Documento não válida."
        Public Const msg_invalid_sem_linhas As String = "Não é possível criar pedido de cotação sem linhas."
        Public Const msg_invalid_sem_fornecedores As String = "Não é possível criar pedido de cotação sem fornecedores."
        Public Const msg_alteracoes_externas As String = "O documento sofreu alterações externas."
        Public Const msg_invalid_fornecedor As String = "Fornecedor não válido."
        Public Const msg_invalid_artigo As String = "Código de artigo não válido."
        Public Const msg_invalid_d1 As String = "D1 não válida."
        Public Const msg_invalid_un As String = "Unidade não válida."
        Public Const msg_save_success As String = "Pedido de cotação gravado com sucesso."
        Public Const msg_save_error As String = "Erro ao gravar pedido de cotação."
        Public Const msg_delete_error As String = "Erro ao eliminar pedido de cotação."
        Public Const msg_deleted As String = "Pedido de cotação já eliminado."
    End Structure

#Region "Classes"
    ''' <summary>
    ''' One item line of a document, keyed by the header key plus Posicao. It links to a requisition
    ''' line through NumDocRequisicao and PosDocRequisicao. When its Detalhes table has rows, a save
    ''' replaces every stored detail of the line.
    ''' </summary>
    Public Class Linha

#Region "Propriedades"
        Public Property Id As Integer = 0
        Public Property CodEmp As String = String.Empty
        Public Property TipoDoc As String = String.Empty
        Public Property Ano As String = String.Empty
        Public Property Numero As Integer = 0
        Public Property Posicao As Integer = 0
        ''' <summary>
        ''' Holds the header's text number. It is stored in strNumeroCab and is what GetLista and
        ''' isEliminada search by.
        ''' </summary>
        Public Property Numero_Str As String = String.Empty
        Public Property NumDocRequisicao As String = String.Empty
        ''' <summary>
        ''' Holds the requisition line's position. Together with NumDocRequisicao it is what the
        ''' header's grava passes to Class_SolretorRequisicao.Linha.SetDocPedidoCot.
        ''' </summary>
        Public Property PosDocRequisicao As Integer = 0
        Public Property CodArtigo As String = String.Empty
        Public Property DescArtigo As String = String.Empty
        Public Property CodFamilia As String = String.Empty
        Public Property DescFamilia As String = String.Empty
        Public Property Qtd As Decimal = 0
        Public Property Unidade As String = String.Empty
        ''' <summary>
        ''' Columns "Linha" and "Qtd." are required, and D1 to D7 are read only when present.
        ''' GetData never fills this table, so saving a loaded line again leaves its stored details
        ''' alone.
        ''' </summary>
        Public Property Detalhes As New DataTable
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty
        Public Property DataAlteracao As Date? = Nothing
        Public Property UserAlteracao As String = String.Empty
        Public Property Eliminado As Boolean = False
        Public Property DataEliminado As Date? = Nothing
        Public Property UserEliminado As String = String.Empty

        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0
#End Region

#Region "Métodos"

        ''' <summary>
        ''' Lists a document's line positions, then loads each line fully through GetDados, each on
        ''' its own connection while this reader stays open. Order is whatever the table returns,
        ''' since the query has no ORDER BY, and deleted lines are included.
        ''' </summary>
        Public Shared Function GetLista(NumDoc As String) As List(Of Linha)
            GetLista = New List(Of Linha)

            Dim Connection As New SqlConnection(conexao)
            Dim Command As New SqlCommand
            Dim dataReader As SqlDataReader
            Try
                Connection.Open()
                Command.Connection = Connection

                Command.CommandText = "SELECT intPosicao " & _
                                      "FROM Mov_PedidosCotacao_Lin " & _
                                      "WHERE strNumeroCab = @NumDoc"

                Command.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc

                dataReader = Command.ExecuteReader()
                While dataReader.Read()
                    Dim l As New Linha
                    With l
                        .Numero_Str = NumDoc
                        .Posicao = dataReader("intPosicao")
                        ' GetDados rebuilds the line from the text number, so its company is
                        ' ScrCharEmp whichever header asked.
                        l = GetDados(.Numero_Str, .Posicao)
                        GetLista.Add(l)
                    End With
                End While

                dataReader.Close()

            Catch ex As Exception

            Finally
                ' Any error is ignored, and the lines gathered before it are returned.
                Connection.Close()
                dataReader = Nothing
                Command = Nothing
                Connection = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Replace-all approach: every stored detail of the line is deleted, then each DataTable
        ''' row is saved in order. The first row that fails stops the loop and leaves its message on
        ''' the line.
        ''' </summary>
        Private Function TratarDetalhes(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            ' This is a physical DELETE, not the bitEliminado flag, so earlier detail rows are not
            ' kept. It runs on the same connection and transaction as the inserts that follow.
            Linha.Detalhe.EliminarDetalhes(Numero_Str, Posicao, conn, trans)
            For Each dRow As DataRow In Detalhes.Rows
                Dim d As New Linha.Detalhe
                With d
                    .Numero = Numero_Str
                    .Posicao = Posicao
                    ' Each row must carry "Linha" and "Qtd.". Two rows with the same Linha number
                    ' end up as one stored detail: the second finds the row the first inserted and
                    ' updates it.
                    .Linha = dRow("Linha")
                    .Qtd = dRow("Qtd.")
                    ' A missing column or a DBNull leaves the dimension at 0. For example, a table
                    ' with only Linha, Qtd. and D1 saves D2 to D7 as 0.
                    If Detalhes.Columns.Contains("D1") Then .D1 = If(IsDBNull(dRow("D1")), 0, dRow("D1"))
                    If Detalhes.Columns.Contains("D2") Then .D2 = If(IsDBNull(dRow("D2")), 0, dRow("D2"))
                    If Detalhes.Columns.Contains("D3") Then .D3 = If(IsDBNull(dRow("D3")), 0, dRow("D3"))
                    If Detalhes.Columns.Contains("D4") Then .D4 = If(IsDBNull(dRow("D4")), 0, dRow("D4"))
                    If Detalhes.Columns.Contains("D5") Then .D5 = If(IsDBNull(dRow("D5")), 0, dRow("D5"))
                    If Detalhes.Columns.Contains("D6") Then .D6 = If(IsDBNull(dRow("D6")), 0, dRow("D6"))
                    If Detalhes.Columns.Contains("D7") Then .D7 = If(IsDBNull(dRow("D7")), 0, dRow("D7"))
                    If Not .grava(conn, trans) Then
                        message = .message
                        Return False
                    End If
                End With
            Next
            ' True only when every row saved. An empty table never reaches here, because grava
            ' checks the row count first.
            Return True
        End Function

        ' Método: Gravar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            ' inicialização do valor de retorno
            grava = False
            ' inicialização do número de linhas afectadas
            afected_rows = 0
            ' inicialização do texto de erro
            message = String.Empty

            ' validate_save needs the header key, Posicao of at least 1, the article code and
            ' description, a positive Qtd, and a unit. The header's grava fills the key before
            ' calling.
            If Not validate_save() Then Exit Function

            ' inserir ou actualizar linha
            Dim isNew As Boolean? = Me.isNew(conn, trans)

            ' Insert or update is decided by the header key plus Posicao.
            If isNew Then
                grava = insert(conn, trans)
            Else
                grava = update(conn, trans)
            End If

            '' Se eliminado
            If Eliminado Then
                ' A line flagged Eliminado is written first and then marked deleted. If it is
                ' already deleted, the UPDATE matches nothing and still returns True.
                grava = delete(True, conn, trans)
            End If

            If grava Then
                ' Details are rewritten only when the table has rows. An empty table leaves stored
                ' details as they are.
                If Detalhes.Rows.Count > 0 Then
                    grava = TratarDetalhes(conn, trans)
                End If
            End If

            If grava Then
                If afected_rows > 0 Then
                End If
            End If

            ' The reload also refreshes Eliminado and the audit fields. Detalhes is left as it
            ' was.
            GetData(conn, trans)
        End Function

        ' Método: Eliminar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Public Function elimina() As Boolean
            ' inicialização do valor de retorno
            elimina = False
            ' inicialização do número de linhas afectadas
            afected_rows = 0
            ' inicialização do texto de erro
            message = String.Empty

            ' Always requests deletion, with no connection or transaction, so the change commits
            ' by itself.
            Dim del As Boolean = True

            ' Validation reloads the line and refuses one that is already deleted.
            If Not validate_delete(del) Then Exit Function

            ' eliminar linha
            elimina = delete(del)

            If elimina Then
                If afected_rows > 0 Then
                End If
            End If

            GetData()
        End Function

        ' Método: Validação dos dados antes de guardar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function validate_save() As Boolean
            ' Checks stop at the first failure and leave its text in message. Mensagens here
            ' resolves to Linha.Mensagens.
            If String.IsNullOrWhiteSpace(CodEmp) Then
                message = Mensagens.msg_invalid_cod_emp
                Return False
            ElseIf String.IsNullOrWhiteSpace(TipoDoc) Then
                message = Mensagens.msg_invalid_tipo_doc
                Return False
            ElseIf String.IsNullOrWhiteSpace(Ano) Then
                message = Mensagens.msg_invalid_ano
                Return False
            ElseIf Numero < 1 Then
                message = Mensagens.msg_invalid_nr
                Return False
            ElseIf Posicao < 1 Then
                message = Mensagens.msg_invalid_pos
                Return False
            ElseIf String.IsNullOrWhiteSpace(CodArtigo) Then
                message = Mensagens.msg_invalid_cod_artigo
                Return False
            ElseIf String.IsNullOrWhiteSpace(DescArtigo) Then
                message = Mensagens.msg_invalid_desc_artigo
                Return False
            ElseIf Qtd <= 0 Then
                message = Mensagens.msg_invalid_qtd
                Return False
            ElseIf String.IsNullOrWhiteSpace(Unidade) Then
                message = Mensagens.msg_invalid_uni_artigo
                Return False
            End If
            Return True
        End Function

        ' Método: Validação dos dados antes de eliminar ou recuperar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: Boolean
        Private Function validate_delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            If String.IsNullOrWhiteSpace(CodEmp) Then
                message = Mensagens.msg_invalid_cod_emp
                Return False
            ElseIf String.IsNullOrWhiteSpace(TipoDoc) Then
                message = Mensagens.msg_invalid_tipo_doc
                Return False
            ElseIf String.IsNullOrWhiteSpace(Ano) Then
                message = Mensagens.msg_invalid_ano
                Return False
            ElseIf Numero < 1 Then
                message = Mensagens.msg_invalid_nr
                Return False
            ElseIf Posicao < 1 Then
                message = Mensagens.msg_invalid_pos
                Return False
            Else
                ' The row is reloaded to read its current Eliminado flag before comparing it with
                ' the requested state.
                GetData(conn, trans)
                If _Eliminado = eliminar Then
                    message = Mensagens.msg_deleted
                    Return False
                End If
            End If
            Return True
        End Function

        ' Método: Verifica se é novo
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean? = True
            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            ' Same connection rule as the header: a supplied conn is used, and the private
            ' connection is opened anyway and closed in Finally.
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            Try
                ' Exists gives 0 and missing gives 1, as for the header, with intPosicao added to
                ' the key.
                cmd.CommandText = "SELECT " & _
                                  "CASE WHEN EXISTS " & _
                                  "(SELECT TOP 1 * FROM Mov_PedidosCotacao_Lin WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intPosicao = @Posicao) " & _
                                  "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"


                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao

                ret = cmd.ExecuteScalar()

            Catch ex As Exception
                ret = Nothing
                message = ex.Message

            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing

            End Try
            Return ret
        End Function

        ' Método: Inserir
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean = False

            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            ' declaração do comando a instrução sql
            Try
                ' Writes the requisition link, the article and family, the quantity and the unit.
                ' Registration time comes from GETDATE, and strNumeroCab stores the header's text
                ' number.
                cmd.CommandText = "INSERT INTO Mov_PedidosCotacao_Lin (strCodEmp, strTipoDoc, strAno, intNumero, intPosicao, strNumeroCab, " & _
                                  "strNumDocRequisicao, intPosDocRequisicao, strCodArtigo, strDescArtigo, strCodFamilia, strDescFamilia, " & _
                                  "fltQtd, strCodUnidade, dtmDataRegisto, strUserRegisto) VALUES (@CodEmp, @TipoDoc, @Ano, @Numero, @Posicao, @NumeroStr, " & _
                                  "@NumDocRequisicao, @PosDocRequisicao, @CodArtigo, @DescArtigo, @CodFamilia, @DescFamilia, @Qtd, @Unidade, GETDATE(), @User)"


                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                cmd.Parameters.Add("@NumeroStr", SqlDbType.NVarChar).Value = Numero_Str
                cmd.Parameters.Add("@NumDocRequisicao", SqlDbType.NVarChar).Value = NumDocRequisicao
                cmd.Parameters.Add("@PosDocRequisicao", SqlDbType.Int).Value = PosDocRequisicao
                cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
                cmd.Parameters.Add("@DescArtigo", SqlDbType.NVarChar).Value = DescArtigo
                cmd.Parameters.Add("@CodFamilia", SqlDbType.NVarChar).Value = CodFamilia
                cmd.Parameters.Add("@DescFamilia", SqlDbType.NVarChar).Value = DescFamilia
                ' Qtd goes as Decimal, and validate_save has already ensured it is above 0.
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
                cmd.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = Unidade
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                ' executa comando sql e guarda o nr de linhas afectadas
                afected_rows = cmd.ExecuteNonQuery()

                ret = True

            Catch ex As Exception
                ' Devolvido false do método, a mensagem tratada onde o método for usado
                message = Mensagens.msg_save_error + vbCrLf & "ERROR: " & ex.Message
                ret = False
            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing
            End Try

            ' retorna o valor verdadeiro/falso do método
            Return ret
        End Function

        ' Método: Actualizar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean = False

            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            ' declaração do comando a instrução sql
            Try
                ' Everything except the key and the registration audit can change, including the
                ' requisition link and the article.
                cmd.CommandText = "UPDATE Mov_PedidosCotacao_Lin " & _
                                  "SET strNumDocRequisicao = @NumDocRequisicao, intPosDocRequisicao = @PosDocRequisicao, " & _
                                  "strCodArtigo = @CodArtigo, strDescArtigo = @DescArtigo, strCodFamilia = @CodFamilia, strDescFamilia = @DescFamilia, " & _
                                  "fltQtd = @Qtd, strCodUnidade = @Unidade, " & _
                                  "dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " & _
                                  "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intPosicao = @Posicao"


                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                cmd.Parameters.Add("@NumeroStr", SqlDbType.NVarChar).Value = Numero_Str
                cmd.Parameters.Add("@NumDocRequisicao", SqlDbType.NVarChar).Value = NumDocRequisicao
                cmd.Parameters.Add("@PosDocRequisicao", SqlDbType.Int).Value = PosDocRequisicao
                cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
                cmd.Parameters.Add("@DescArtigo", SqlDbType.NVarChar).Value = DescArtigo
                cmd.Parameters.Add("@CodFamilia", SqlDbType.NVarChar).Value = CodFamilia
                cmd.Parameters.Add("@DescFamilia", SqlDbType.NVarChar).Value = DescFamilia
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
                cmd.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = Unidade
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                ' executa comando sql e guarda o nr de linhas afectadas
                afected_rows = cmd.ExecuteNonQuery()

                ' True even when no row matched the key. afected_rows then shows 0.
                ret = True

            Catch ex As Exception
                ' Devolvido false do método, a mensagem tratada onde o método for usado
                message = Mensagens.msg_save_error + vbCrLf & "ERROR: " & ex.Message
                ret = False
            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing
            End Try

            ' retorna o valor verdadeiro/falso do método
            Return ret
        End Function

        ' Método: Eliminar/Recuperar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: Boolean
        Private Function delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean = False

            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            ' declaração do comando a instrução sql
            Try
                ' Same flag-only approach as the header. It changes nothing when the line is
                ' already in the requested state.
                cmd.CommandText = "UPDATE Mov_PedidosCotacao_Lin " & _
                                  "SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User " & _
                                  "WHERE (strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intPosicao = @Posicao) AND NOT (bitEliminado = @Eliminado)"


                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
                cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

                ' executa comando sql e guarda o nr de linhas afectadas
                afected_rows = cmd.ExecuteNonQuery()

                ret = True

            Catch ex As Exception
                ret = False
                ' Devolvido false do método, a mensagem tratada onde o método for usado
                message = Mensagens.msg_delete_error + vbCrLf & "ERROR: " & ex.Message
            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing
            End Try

            Return ret
        End Function

        ' Método: Leitura de dados
        ' Retorno: void
        ' Parâmetros: none
        Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
            Dim sqlConnection As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            Try
                ' Loads by the header key plus Posicao. As with the header, an absent row makes
                ' the first column access throw, the empty Catch ignores it, and the properties
                ' stay unchanged.
                cmd.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, intPosicao, strNumeroCab, " & _
                                  "strNumDocRequisicao, intPosDocRequisicao, strCodArtigo, strDescArtigo, strCodFamilia, " & _
                                  "strDescFamilia, fltQtd, strCodUnidade, dtmDataRegisto, strUserRegisto, " & _
                                  "dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " & _
                                  "FROM Mov_PedidosCotacao_Lin " & _
                                  "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano " & _
                                  "AND intNumero = @Numero AND intPosicao = @Posicao"

                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao

                Using dataReader As SqlDataReader = cmd.ExecuteReader()
                    dataReader.Read()

                    Id = dataReader("intId")
                    CodEmp = dataReader("strCodEmp")
                    TipoDoc = dataReader("strTipoDoc")
                    Ano = dataReader("strAno")
                    Numero = dataReader("intNumero")
                    Posicao = dataReader("intPosicao")
                    Numero_Str = dataReader("strNumeroCab")
                    NumDocRequisicao = dataReader("strNumDocRequisicao")
                    PosDocRequisicao = dataReader("intPosDocRequisicao")
                    CodArtigo = dataReader("strCodArtigo")
                    DescArtigo = dataReader("strDescArtigo")
                    CodFamilia = dataReader("strCodFamilia")
                    DescFamilia = dataReader("strDescFamilia")
                    ' fltQtd is converted to the Decimal Qtd on assignment.
                    Qtd = dataReader("fltQtd")
                    Unidade = dataReader("strCodUnidade")
                    DataRegisto = dataReader("dtmDataRegisto")
                    UserRegisto = dataReader("strUserRegisto")
                    ' The alteration audit is filled only when the line has been updated at least
                    ' once.
                    If Not IsDBNull(dataReader("dtmDataAlteracao")) Then
                        DataAlteracao = dataReader("dtmDataAlteracao")
                        UserAlteracao = dataReader("strUserAlteracao")
                    End If
                    Eliminado = dataReader("bitEliminado")
                    If Eliminado Then
                        DataEliminado = dataReader("dtmDataEliminado")
                        UserEliminado = dataReader("strUserEliminado")
                    End If

                End Using

            Catch ex As Exception

            Finally
                sqlConnection.Close()
                cmd = Nothing
                sqlConnection = Nothing
            End Try

        End Sub

        Public Shared Function GetDados(NumDoc As String, Posicao As Integer) As Linha
            GetDados = New Linha
            With GetDados
                .Numero_Str = NumDoc
                .CodEmp = ScrCharEmp
                .TipoDoc = Left(NumDoc, NumDoc.Length - 10)
                .Ano = Left(Right(NumDoc, 9), 4)
                .Numero = CInt(Right(NumDoc, 4))
                .Posicao = Posicao

                .GetData()
            End With
        End Function

        ''' <summary>
        ''' Finds the line by text number and position. No match or an error leaves the result
        ''' False.
        ''' </summary>
        Public Shared Function isEliminada(NumDoc As String, Posicao As Integer) As String
            Dim ret As Boolean = False
            Dim Connection As New SqlConnection(conexao)
            Dim Command As New SqlCommand
            Try
                With Connection
                    .Open()
                    With Command
                        .Connection = Connection

                        .CommandText = "SELECT bitEliminado FROM Mov_PedidosCotacao_Lin WHERE strNumeroCab = @Numero AND intPosicao = @Posicao"
                        .Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc
                        .Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao

                        ret = .ExecuteScalar()
                    End With
                End With
            Catch ex As Exception

            Finally
                Connection.Close()
                Command = Nothing
                Connection = Nothing
            End Try
            Return ret
        End Function

        ''' <summary>
        ''' Reads the ArtigosSemPedido view and numbers its rows 1, 2, 3 … into "Posição" by
        ''' DataLimiteRequisicao, the same order the rows are returned in.
        ''' </summary>
        Public Shared Function GetArtigosSemPedidoView(Optional CasasDecimais As Integer = 8) As DataTable
            Dim dt As New DataTable
            ' CasasDecimais is an Integer placed into the SQL text. The default DECIMAL(16, 8)
            ' leaves 8 digits before the point, so quantities up to 99999999.99999999 fit, and a
            ' larger one makes the CONVERT fail. That SqlException is caught and shown.
            Dim query As String = _
                "SELECT ROW_NUMBER() OVER (ORDER BY DataLimiteRequisicao) AS [Posição], " & _
                "NumRequisicao AS [Requisição], PosRequisicao AS [Pos. Req.], " & _
                "CodComponente AS [Código], DescComponente AS [Descrição], " & _
                "CodFamilia AS [Cód. Família], DescFamilia AS [Desc. Família], " & _
                "CONVERT(DECIMAL(16, " & CasasDecimais & "), Qtd) AS [Qtd.], Unidade AS [Un.], " & _
                "UserRequisicao AS [Requisitante], DataRequisicao AS [Data Requisição], " & _
                "DataLimiteRequisicao AS [Data Limite] " & _
                "FROM USR_SOLRETOR3_VIEW_PedidosCotacao_ArtigosSemPedido " & _
                "ORDER BY DataLimiteRequisicao"

            Try

                Dim da As New SqlClient.SqlDataAdapter(query, conexao)
                dt.Locale = Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)

            Catch ex As SqlClient.SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Same columns as the previous query, but filtered to one document and keeping the stored
        ''' Posicao instead of a row number.
        ''' </summary>
        Public Shared Function GetArtigosComPedidoView(NumDoc As String, Optional CasasDecimais As Integer = 8) As DataTable
            Dim dt As New DataTable
            Dim query As String = _
                "SELECT Posicao AS [Posição], " & _
                "NumRequisicao AS [Requisição], PosRequisicao AS [Pos. Req.], " & _
                "CodComponente AS [Código], DescComponente AS [Descrição], " & _
                "CodFamilia AS [Cód. Família], DescFamilia AS [Desc. Família], " & _
                "CONVERT(DECIMAL(16, " & CasasDecimais & "), Qtd) AS [Qtd.], Unidade AS [Un.], " & _
                "UserRequisicao AS [Requisitante], DataRequisicao AS [Data Requisição], " & _
                "DataLimiteRequisicao AS [Data Limite] " & _
                "FROM USR_SOLRETOR3_VIEW_PedidosCotacao_ArtigosComPedido " & _
                "WHERE NumPedidoCot = @NumDoc " & _
                "ORDER BY Posicao"

            Try

                Dim da As New SqlClient.SqlDataAdapter(query, conexao)
                da.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = If(NumDoc, String.Empty)
                dt.Locale = Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)

            Catch ex As SqlClient.SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

#End Region '#Region "Métodos"

        ''' <summary>
        ''' Shared fields rather than constants. Inside Linha they shadow the header's texts of the
        ''' same names.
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
            Public Shared msg_invalid_qtd As String = "Quantidade não válida."
            Public Shared msg_invalid_uni_artigo As String = "Unidade do Artigo não válida."
            Public Shared msg_save_success As String = "Linha de pedido de cotação gravada com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar linha de pedido de cotação."
            Public Shared msg_delete_error As String = "Erro ao eliminar linha de pedido de cotação."
            Public Shared msg_deleted As String = "Linha de pedido de cotação já eliminada."
        End Structure

        ''' <summary>
        ''' One measured row of a line, keyed by the header's text number, the line's Posicao and
        ''' its own Linha number. It holds a quantity and up to seven dimension values.
        ''' </summary>
        Public Class Detalhe

#Region "Propriedades"
            Public Property Id As Integer = 0
            Public Property Numero As String = String.Empty
            Public Property Posicao As Integer = 0
            Public Property Linha As Integer = 0
            Public Property Qtd As Decimal = 0
            Public Property D1 As Decimal = 0
            Public Property D2 As Decimal = 0
            Public Property D3 As Decimal = 0
            Public Property D4 As Decimal = 0
            Public Property D5 As Decimal = 0
            Public Property D6 As Decimal = 0
            Public Property D7 As Decimal = 0
            Public Property DataRegisto As Date
            Public Property UserRegisto As String = String.Empty
            Public Property DataAlteracao As Date? = Nothing
            Public Property UserAlteracao As String = String.Empty
            Public Property Eliminado As Boolean = False
            Public Property DataEliminado As Date? = Nothing
            Public Property UserEliminado As String = String.Empty

            Public Property message As String = String.Empty
            Public Property afected_rows As Integer = 0
#End Region

#Region "Métodos"

            ''' <summary>
            ''' Lists the Linha numbers of one line's details, then loads each through GetDados on
            ''' its own connection. Deleted rows are included, errors end the list early, and there
            ''' is no ORDER BY.
            ''' </summary>
            Public Shared Function GetLista(NumDoc As String, Posicao As Integer) As List(Of Linha.Detalhe)
                GetLista = New List(Of Linha.Detalhe)

                Dim Connection As New SqlConnection(conexao)
                Dim Command As New SqlCommand
                Dim dataReader As SqlDataReader
                Try
                    Connection.Open()
                    Command.Connection = Connection

                    Command.CommandText = "SELECT intLinha " & _
                                          "FROM Mov_PedidosCotacao_Lin_Detalhes " & _
                                          "WHERE strNumero = @NumDoc AND intPosicao = @Posicao"

                    Command.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                    Command.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao

                    dataReader = Command.ExecuteReader()
                    While dataReader.Read()
                        Dim l As New Detalhe
                        With l
                            .Numero = NumDoc
                            .Posicao = Posicao
                            .Linha = dataReader("intLinha")
                            l = GetDados(.Numero, .Posicao, .Linha)
                            GetLista.Add(l)
                        End With
                    End While

                    dataReader.Close()

                Catch ex As Exception

                Finally
                    Connection.Close()
                    dataReader = Nothing
                    Command = Nothing
                    Connection = Nothing
                End Try
            End Function

            ''' <summary>
            ''' Sets the three key parts and loads the rest from the table. With no match, only the
            ''' key is set.
            ''' </summary>
            Public Shared Function GetDados(NumDoc As String, Posicao As Integer, Linha As Integer) As Linha.Detalhe
                GetDados = New Linha.Detalhe

                With GetDados
                    .Numero = NumDoc
                    .Posicao = Posicao
                    .Linha = Linha

                    .GetData()
                End With
            End Function

            ''' <summary>
            ''' Loads by text number, Posicao and Linha. All seven dimensions and the quantity must
            ''' be non-null, or the exception ends the load with earlier properties already
            ''' replaced.
            ''' </summary>
            Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
                Dim sqlConnection As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                ' abre ligação à base de dados
                sqlConnection.Open()
                cmd.Connection = If(conn Is Nothing, sqlConnection, conn)
                If trans IsNot Nothing Then cmd.Transaction = trans

                Try
                    cmd.CommandText = "SELECT intId, strNumero, intPosicao, intLinha, fltQtd, fltD1, fltD2, fltD3, fltD4, fltD5, fltD6, fltD7, " & _
                                        "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, " & _
                                        "dtmDataEliminado, strUserEliminado " & _
                                        "FROM Mov_PedidosCotacao_Lin_Detalhes " & _
                                        "WHERE strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha"

                    cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha

                    Using dataReader As SqlDataReader = cmd.ExecuteReader()
                        dataReader.Read()

                        Id = dataReader("intId")
                        Numero = dataReader("strNumero")
                        Posicao = dataReader("intPosicao")
                        Linha = dataReader("intLinha")
                        Qtd = dataReader("fltQtd")
                        D1 = dataReader("fltD1")
                        D2 = dataReader("fltD2")
                        D3 = dataReader("fltD3")
                        D4 = dataReader("fltD4")
                        D5 = dataReader("fltD5")
                        D6 = dataReader("fltD6")
                        D7 = dataReader("fltD7")
                        DataRegisto = dataReader("dtmDataRegisto")
                        UserRegisto = dataReader("strUserRegisto")
                        If Not IsDBNull(dataReader("dtmDataAlteracao")) Then
                            DataAlteracao = dataReader("dtmDataAlteracao")
                            UserAlteracao = dataReader("strUserAlteracao")
                        End If
                        Eliminado = dataReader("bitEliminado")
                        If Eliminado Then
                            DataEliminado = dataReader("dtmDataEliminado")
                            UserEliminado = dataReader("strUserEliminado")
                        End If

                    End Using

                Catch ex As Exception

                Finally
                    sqlConnection.Close()
                    cmd = Nothing
                    sqlConnection = Nothing
                End Try

            End Sub

            ' Método: Gravar
            ' Retorno: Boolean (True/False)
            ' Parâmetros: none
            Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
                ' inicialização do valor de retorno
                grava = False
                ' inicialização do número de linhas afectadas
                afected_rows = 0
                ' inicialização do texto de erro
                message = String.Empty

                ' Requires a text number, Posicao and Linha of at least 1, Qtd above 0, and no
                ' negative dimension.
                If Not validate_save() Then Exit Function

                ' inserir ou actualizar linha
                Dim isNew As Boolean? = Me.isNew(conn, trans)

                ' Insert or update is decided by the three-part key. This is how a repeated Linha
                ' in TratarDetalhes turns into an update.
                If isNew Then
                    grava = insert(conn, trans)
                Else
                    grava = update(conn, trans)
                End If

                If grava Then
                    If afected_rows > 0 Then
                    End If
                End If

                GetData(conn, trans)
            End Function

            ' Método: Eliminar
            ' Retorno: Boolean (True/False)
            ' Parâmetros: none
            Public Function elimina() As Boolean
                ' inicialização do valor de retorno
                elimina = False
                ' inicialização do número de linhas afectadas
                afected_rows = 0
                ' inicialização do texto de erro
                message = String.Empty

                ' Always requests deletion and commits by itself, since no connection or
                ' transaction is involved.
                Dim del As Boolean = True

                If Not validate_delete(del) Then Exit Function

                ' eliminar linha
                elimina = delete(del)

                If elimina Then
                    If afected_rows > 0 Then
                    End If
                End If

                GetData()
            End Function

            ' Método: Validação dos dados antes de guardar
            ' Retorno: Boolean (True/False)
            ' Parâmetros: none
            Private Function validate_save() As Boolean
                ' Mensagens here resolves to Detalhe.Mensagens, so the detail-specific texts are
                ' used.
                If String.IsNullOrWhiteSpace(Numero) Then
                    message = Mensagens.msg_invalid_nr
                    Return False
                ElseIf Posicao < 1 Then
                    message = Mensagens.msg_invalid_pos
                    Return False
                ElseIf Linha < 1 Then
                    message = Mensagens.msg_invalid_lin
                    Return False
                ElseIf Qtd <= 0 Then
                    message = Mensagens.msg_invalid_qtd
                    Return False
                ElseIf D1 < 0 OrElse D2 < 0 OrElse D3 < 0 OrElse D4 < 0 OrElse _
                        D5 < 0 OrElse D6 < 0 OrElse D7 < 0 Then
                    message = Mensagens.msg_invalid_dimensao
                    Return False
                End If
                Return True
            End Function

            ' Método: Validação dos dados antes de eliminar ou recuperar
            ' Retorno: Boolean (True/False)
            ' Parâmetros: Boolean
            Private Function validate_delete(eliminar As Boolean) As Boolean
                If String.IsNullOrWhiteSpace(Numero) Then
                    message = Mensagens.msg_invalid_nr
                    Return False
                ElseIf Posicao < 1 Then
                    message = Mensagens.msg_invalid_pos
                    Return False
                ElseIf Linha < 1 Then
                    message = Mensagens.msg_invalid_lin
                    Return False
                Else
                    ' Reloads the row to read its current flag before comparing it with the
                    ' requested state.
                    GetData()
                    If _Eliminado = eliminar Then
                        message = Mensagens.msg_deleted
                        Return False
                    End If
                End If
                Return True
            End Function

            ' Método: Verifica se é novo
            ' Retorno: Boolean (True/False)
            ' Parâmetros: none
            Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
                Dim ret As Boolean? = True
                Dim sqlConnection1 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                ' abre ligação à base de dados
                sqlConnection1.Open()
                cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
                If trans IsNot Nothing Then cmd.Transaction = trans

                Try
                    ' Exists gives 0 and missing gives 1, keyed by text number, Posicao and Linha.
                    cmd.CommandText = "SELECT " & _
                                      "CASE WHEN EXISTS " & _
                                      "(SELECT TOP 1 * FROM Mov_PedidosCotacao_Lin_Detalhes " & _
                                        "WHERE strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha) " & _
                                      "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

                    cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha

                    ret = cmd.ExecuteScalar()

                Catch ex As Exception
                    ret = Nothing
                    message = ex.Message

                Finally
                    sqlConnection1.Close()
                    cmd = Nothing
                    sqlConnection1 = Nothing

                End Try
                Return ret
            End Function

            ' Método: Inserir
            ' Retorno: Boolean (True/False)
            ' Parâmetros: none
            Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
                Dim ret As Boolean = False

                Dim sqlConnection1 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                ' abre ligação à base de dados
                sqlConnection1.Open()
                cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
                If trans IsNot Nothing Then cmd.Transaction = trans

                ' declaração do comando a instrução sql
                Try
                    ' Writes the key, the quantity and all seven dimensions. Registration time
                    ' comes from GETDATE.
                    cmd.CommandText = "INSERT INTO Mov_PedidosCotacao_Lin_Detalhes (strNumero, intPosicao, " & _
                                    "intLinha, fltQtd, fltD1, fltD2, fltD3, fltD4, fltD5, fltD6, fltD7, dtmDataRegisto, " & _
                                    "strUserRegisto) VALUES (@Numero, @Posicao, @Linha, @Qtd, @D1, @D2, @D3, @D4, " & _
                                            "@D5, @D6, @D7, GETDATE(), @User)"

                    cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha
                    cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
                    cmd.Parameters.Add("@D1", SqlDbType.Decimal).Value = D1
                    cmd.Parameters.Add("@D2", SqlDbType.Decimal).Value = D2
                    cmd.Parameters.Add("@D3", SqlDbType.Decimal).Value = D3
                    cmd.Parameters.Add("@D4", SqlDbType.Decimal).Value = D4
                    cmd.Parameters.Add("@D5", SqlDbType.Decimal).Value = D5
                    cmd.Parameters.Add("@D6", SqlDbType.Decimal).Value = D6
                    cmd.Parameters.Add("@D7", SqlDbType.Decimal).Value = D7
                    cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                    ' executa comando sql e guarda o nr de linhas afectadas
                    afected_rows = cmd.ExecuteNonQuery()

                    ret = True

                Catch ex As Exception
                    ' Devolvido false do método, a mensagem tratada onde o método for usado
                    message = Mensagens.msg_save_error + vbCrLf & "ERROR: " & ex.Message
                    ret = False
                Finally
                    sqlConnection1.Close()
                    cmd = Nothing
                    sqlConnection1 = Nothing
                End Try

                ' retorna o valor verdadeiro/falso do método
                Return ret
            End Function

            ' Método: Actualizar
            ' Retorno: Boolean (True/False)
            ' Parâmetros: none
            Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
                Dim ret As Boolean = False

                Dim sqlConnection1 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                ' abre ligação à base de dados
                sqlConnection1.Open()
                cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
                If trans IsNot Nothing Then cmd.Transaction = trans

                ' declaração do comando a instrução sql
                Try
                    ' Rewrites the quantity and every dimension, plus the alteration audit. The
                    ' key stays fixed.
                    cmd.CommandText = "UPDATE Mov_PedidosCotacao_Lin_Detalhes " & _
                                        "SET fltQtd = @Qtd, fltD1 = @D1, fltD2 = @D2, fltD3 = @D3, " & _
                                        "fltD4 = @D4, fltD5 = @D5, fltD6 = @D6, fltD7 = @D7, " & _
                                      "dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " & _
                                        "WHERE strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha"


                    cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha
                    cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
                    cmd.Parameters.Add("@D1", SqlDbType.Decimal).Value = D1
                    cmd.Parameters.Add("@D2", SqlDbType.Decimal).Value = D2
                    cmd.Parameters.Add("@D3", SqlDbType.Decimal).Value = D3
                    cmd.Parameters.Add("@D4", SqlDbType.Decimal).Value = D4
                    cmd.Parameters.Add("@D5", SqlDbType.Decimal).Value = D5
                    cmd.Parameters.Add("@D6", SqlDbType.Decimal).Value = D6
                    cmd.Parameters.Add("@D7", SqlDbType.Decimal).Value = D7
                    cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                    ' executa comando sql e guarda o nr de linhas afectadas
                    afected_rows = cmd.ExecuteNonQuery()

                    ret = True

                Catch ex As Exception
                    ' Devolvido false do método, a mensagem tratada onde o método for usado
                    message = Mensagens.msg_save_error + vbCrLf & "ERROR: " & ex.Message
                    ret = False
                Finally
                    sqlConnection1.Close()
                    cmd = Nothing
                    sqlConnection1 = Nothing
                End Try

                ' retorna o valor verdadeiro/falso do método
                Return ret
            End Function

            ' Método: Eliminar/Recuperar
            ' Retorno: Boolean (True/False)
            ' Parâmetros: Boolean
            Private Function delete(eliminar As Boolean) As Boolean
                ' Unlike the other writers, takes no connection or transaction. Its open is inside
                ' the Try, so a failed open becomes False with msg_delete_error.
                Dim ret As Boolean = False

                Dim sqlConnection1 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                ' declaração do comando a instrução sql
                Try
                    ' abre ligação à base de dados
                    sqlConnection1.Open()
                    cmd.Connection = sqlConnection1

                    ' Changes the flag only when it differs from the requested state, like the
                    ' line and header versions.
                    cmd.CommandText = "UPDATE Mov_PedidosCotacao_Lin_Detalhes " & _
                                      "SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User " & _
                                      "WHERE (strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha) AND NOT (bitEliminado = @Eliminado)"


                    cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
                    cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                    cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha
                    cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
                    cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

                    ' executa comando sql e guarda o nr de linhas afectadas
                    afected_rows = cmd.ExecuteNonQuery()

                    ret = True

                Catch ex As Exception
                    ret = False
                    ' Devolvido false do método, a mensagem tratada onde o método for usado
                    message = Mensagens.msg_delete_error + vbCrLf & "ERROR: " & ex.Message
                Finally
                    sqlConnection1.Close()
                    cmd = Nothing
                    sqlConnection1 = Nothing
                End Try

                Return ret
            End Function

            ''' <summary>
            ''' Returns the stored flag for one detail. No match or an error leaves False.
            ''' </summary>
            Public Shared Function isEliminada(NumDoc As String, Posicao As Integer, Linha As Integer) As String
                Dim ret As Boolean = False
                Dim Connection As New SqlConnection(conexao)
                Dim Command As New SqlCommand
                Try
                    With Connection
                        .Open()
                        With Command
                            .Connection = Connection

                            .CommandText = "SELECT bitEliminado FROM Mov_PedidosCotacao_Lin_Detalhes " & _
                                           "WHERE strNumero = @Numero AND intPosicao = @Posicao AND intLinha = @Linha"
                            .Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc
                            .Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
                            .Parameters.Add("@Linha", SqlDbType.Int).Value = Linha

                            ret = .ExecuteScalar()
                        End With
                    End With
                Catch ex As Exception

                Finally
                    Connection.Close()
                    Command = Nothing
                    Connection = Nothing
                End Try
                Return ret
            End Function

            ''' <summary>
            ''' Physically removes every detail row of one line and returns how many were deleted. A
            ''' query error returns 0, while a failure to open the private connection is thrown.
            ''' </summary>
            Public Shared Function EliminarDetalhes(NumDoc As String, Posicao As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer
                Dim ret As Integer = 0

                Dim sqlConnection1 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                sqlConnection1.Open()
                cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
                If trans IsNot Nothing Then cmd.Transaction = trans

                Try
                    ' declaração do comando a instrução sql
                    cmd.CommandText = "DELETE FROM Mov_PedidosCotacao_Lin_Detalhes " & _
                                      "WHERE strNumero = @Numero AND intPosicao = @Posicao"

                    cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumDoc
                    cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao

                    ' executa comando sql e guarda o nr de linhas afectadas
                    ret = cmd.ExecuteNonQuery()

                Catch ex As Exception

                Finally
                    sqlConnection1.Close()
                    cmd = Nothing
                    sqlConnection1 = Nothing
                End Try

                ' retorna o nr de linhas afectadas
                Return ret
            End Function

            ''' <summary>
            ''' Columns are named "Linha", "Qtd." and D1 to D7, the names TratarDetalhes reads. A
            ''' grid bound to this table can therefore be saved back through Linha.Detalhes. Posicao
            ''' and CasasDecimais are Integers written into the text, while NumDoc goes as a
            ''' parameter.
            ''' </summary>
            Public Shared Function GetView(NumDoc As String, Posicao As Integer, Optional CasasDecimais As Integer = 8) As DataTable
                Dim dt As New DataTable
                ' Each value is cast to DECIMAL(16, CasasDecimais). With the default 8, values up
                ' to 99999999.99999999 fit, and deleted details are listed too.
                Dim query As String = _
                    "SELECT intLinha AS [Linha], CONVERT(DECIMAL(16, " & CasasDecimais & "), fltQtd) AS [Qtd.], " & _
                        "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD1) AS [D1], " & _
                        "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD2) AS [D2], " & _
                        "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD3) AS [D3], " & _
                        "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD4) AS [D4], " & _
                        "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD5) AS [D5], " & _
                        "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD6) AS [D6], " & _
                        "CONVERT(DECIMAL(16, " & CasasDecimais & "), fltD7) AS [D7] " & _
                        "FROM Mov_PedidosCotacao_Lin_Detalhes " & _
                        "WHERE strNumero = @NumDoc AND intPosicao = " & Posicao & " " & _
                        "ORDER BY intPosicao, intLinha"

                Try

                    Dim da As New SqlClient.SqlDataAdapter(query, conexao)
                    da.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = If(NumDoc, String.Empty)
                    dt.Locale = Globalization.CultureInfo.InvariantCulture
                    da.Fill(dt)

                Catch ex As SqlClient.SqlException
                    MsgBox(ex.Message)
                End Try

                Return dt
            End Function

#End Region '#Region "Métodos"

            ''' <summary>
            ''' Detail-level texts. Inside Detalhe they shadow the line's and the header's texts of
            ''' the same names.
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

        End Class

    End Class

    ''' <summary>
    ''' One invited supplier of a document, keyed by the document's text number and the supplier
    ''' code. It has no deletion flag, only registration data.
    ''' </summary>
    Public Class Fornecedor

#Region "Propriedades"
        Public Property Id As Integer = 0
        Public Property NumDoc As String = String.Empty
        Public Property CodFornecedor As String = String.Empty
        Public Property NomeFornecedor As String = String.Empty

        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty

        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0
#End Region

#Region "Métodos"

        ' Método: Gravar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            ' inicialização do valor de retorno
            grava = False
            ' inicialização do número de linhas afectadas
            afected_rows = 0
            ' inicialização do texto de erro
            message = String.Empty

            ' Only NumDoc and CodFornecedor are required. The messages are literal texts, not a
            ' Mensagens structure.
            If Not validate_save() Then Exit Function

            ' inserir ou actualizar linha
            Dim isNew As Boolean? = Me.isNew(conn, trans)

            ' Listing the same supplier twice in Fornecedores inserts it once. The second save
            ' finds the row and updates it.
            If isNew Then
                grava = insert(conn, trans)
            Else
                grava = update(conn, trans)
            End If

            If grava Then
                If afected_rows > 0 Then
                End If
            End If

            GetData(conn, trans)
        End Function

        ' Método: Validação dos dados antes de guardar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function validate_save() As Boolean
            If String.IsNullOrWhiteSpace(NumDoc) Then
                message = "Número de Documento não válido."
                Return False
            ElseIf String.IsNullOrWhiteSpace(CodFornecedor) Then
                message = "Fornecedor não válido."
                Return False
            End If
            Return True
        End Function

        ' Método: Verifica se é novo
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean? = True
            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            Try
                ' Exists gives 0 and missing gives 1, keyed by text number and supplier code.
                cmd.CommandText = "SELECT " & _
                                  "CASE WHEN EXISTS " & _
                                  "(SELECT TOP 1 * FROM Mov_PedidosCotacao_Fornecedores WHERE strNumDoc = @NumDoc AND strCodFornecedor = @CodFornecedor) " & _
                                  "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

                cmd.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                cmd.Parameters.Add("@CodFornecedor", SqlDbType.NVarChar).Value = CodFornecedor

                ret = cmd.ExecuteScalar()

            Catch ex As Exception
                ret = Nothing
                message = ex.Message

            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing

            End Try
            Return ret
        End Function

        ' Método: Inserir
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean = False

            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            ' declaração do comando a instrução sql
            Try
                ' Writes the key, the name and the registration audit. Registration time comes
                ' from GETDATE.
                cmd.CommandText = "INSERT INTO Mov_PedidosCotacao_Fornecedores (strNumDoc, strCodFornecedor, strNomeFornecedor, " & _
                                    "dtmDataRegisto, strUserRegisto) VALUES (@NumDoc, @CodFornecedor, @NomeFornecedor, GETDATE(), @User)"

                cmd.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                cmd.Parameters.Add("@CodFornecedor", SqlDbType.NVarChar).Value = CodFornecedor
                cmd.Parameters.Add("@NomeFornecedor", SqlDbType.NVarChar).Value = NomeFornecedor
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                ' executa comando sql e guarda o nr de linhas afectadas
                afected_rows = cmd.ExecuteNonQuery()

                ret = True

            Catch ex As Exception
                ' Devolvido false do método, a mensagem tratada onde o método for usado
                message = "Erro ao gravar pedido de cotação." + vbCrLf & "ERROR: " & ex.Message
                ret = False
            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing
            End Try

            ' retorna o valor verdadeiro/falso do método
            Return ret
        End Function

        ' Método: Actualizar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean = False

            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            ' declaração do comando a instrução sql
            Try
                ' The key columns are set to their own values, so in effect only the name and the
                ' alteration audit change.
                cmd.CommandText = "UPDATE Mov_PedidosCotacao_Fornecedores " & _
                                  "SET strNumDoc = @NumDoc, strCodFornecedor = @CodFornecedor, strNomeFornecedor = @NomeFornecedor, " & _
                                  "dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " & _
                                  "WHERE strNumDoc = @NumDoc AND strCodFornecedor = @CodFornecedor"


                cmd.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                cmd.Parameters.Add("@CodFornecedor", SqlDbType.NVarChar).Value = CodFornecedor
                cmd.Parameters.Add("@NomeFornecedor", SqlDbType.NVarChar).Value = NomeFornecedor
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                ' executa comando sql e guarda o nr de linhas afectadas
                afected_rows = cmd.ExecuteNonQuery()

                ret = True

            Catch ex As Exception
                ' Devolvido false do método, a mensagem tratada onde o método for usado
                message = "Erro ao gravar pedido de cotação." + vbCrLf & "ERROR: " & ex.Message
                ret = False
            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing
            End Try

            ' retorna o valor verdadeiro/falso do método
            Return ret
        End Function

        ' Método: Leitura de dados
        ' Retorno: void
        ' Parâmetros: none
        Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
            Dim sqlConnection As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            Try
                ' Loads by text number and supplier code. With no match, the properties stay as
                ' they were.
                cmd.CommandText = "SELECT intId, strNumDoc, strCodFornecedor, strNomeFornecedor, dtmDataRegisto, " & _
                                    "strUserRegisto " & _
                                    "FROM Mov_PedidosCotacao_Fornecedores " & _
                                    "WHERE strNumDoc = @NumDoc AND strCodFornecedor = @CodFornecedor"

                cmd.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                cmd.Parameters.Add("@CodFornecedor", SqlDbType.NVarChar).Value = CodFornecedor

                Using dataReader As SqlDataReader = cmd.ExecuteReader()
                    dataReader.Read()

                    Id = dataReader("intId")
                    NumDoc = dataReader("strNumDoc")
                    CodFornecedor = dataReader("strCodFornecedor")
                    NomeFornecedor = dataReader("strNomeFornecedor")
                    DataRegisto = dataReader("dtmDataRegisto")
                    UserRegisto = dataReader("strUserRegisto")

                End Using
            Catch ex As Exception

            Finally
                sqlConnection.Close()
                cmd = Nothing
                sqlConnection = Nothing
            End Try
        End Sub

#End Region '#Region "Métodos"

        ''' <summary>
        ''' Sets the key and loads the stored supplier. With no match, only the key is filled.
        ''' </summary>
        Public Shared Function GetDados(NumDoc As String, CodFornecedor As String) As Fornecedor
            GetDados = New Fornecedor
            With GetDados
                .NumDoc = NumDoc
                .CodFornecedor = CodFornecedor

                .GetData()
            End With
        End Function

        Public Shared Function GetFornecedoresView(familias As List(Of String)) As DataTable
            Dim filtroComp As String = String.Empty
            Dim valores As New List(Of String)
            For Each f In familias
                If filtroComp.Length > 0 Then filtroComp &= " AND "
                ' The parameter number is valores.Count taken before the Add. Names therefore run
                ' @Familia0, @Familia1 … in step with the indexes used to add the values below.
                filtroComp &= "Codigo IN (SELECT Codigo FROM USR_SOLRETOR3_VIEW_PedidosCotacao_Fornecedores WHERE Familia = @Familia" & valores.Count & ")"
                valores.Add(If(f, String.Empty))
            Next

            Dim dt As New DataTable
            Dim query As String = _
                "SELECT DISTINCT Codigo AS [Código], Nome " & _
                "FROM USR_SOLRETOR3_VIEW_PedidosCotacao_Fornecedores " & _
                "WHERE " & If(filtroComp.Length > 0, filtroComp, "Codigo IS NULL") & _
                " ORDER BY Nome ASC"

            Try

                Dim da As New SqlClient.SqlDataAdapter(query, conexao)
                For n As Integer = 0 To valores.Count - 1
                    ' Each family value goes as its own NVarChar parameter. A null entry has
                    ' already been turned into an empty string.
                    da.SelectCommand.Parameters.Add("@Familia" & n, SqlDbType.NVarChar).Value = valores(n)
                Next
                dt.Locale = Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)

            Catch ex As SqlClient.SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Suppliers already stored for one document, as code and name, sorted by name.
        ''' </summary>
        Public Shared Function GetFornecedoresView(NumDocPedidoCot As String) As DataTable
            Dim dt As New DataTable
            Dim query As String = _
                "SELECT strCodFornecedor AS [Código], strNomeFornecedor AS [Nome] " & _
                "FROM Mov_PedidosCotacao_Fornecedores " & _
                "WHERE strNumDoc = @NumDoc " & _
                "ORDER BY Nome"

            Try

                Dim da As New SqlClient.SqlDataAdapter(query, conexao)
                da.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = If(NumDocPedidoCot, String.Empty)
                dt.Locale = Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)

            Catch ex As SqlClient.SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

    End Class

    ''' <summary>
    ''' One quoted row per supplier and item (Detalhe = False) or per dimension variant (Detalhe =
    ''' True). A stored record is found by document, supplier, article, D1 to D4 and NomeD1 to NomeD4
    ''' only. Rows that agree on these are treated as the same quote, whatever their D5 to D7.
    ''' </summary>
    Public Class Cotacao

#Region "Propriedades"
        Public Property Id As Integer = 0
        Public Property CodFornecedor As String = String.Empty
        Public Property NumPedidoCot As String = String.Empty
        ''' <summary>
        ''' False for a summary row of an article, True for a row of one dimension variant. This is
        ''' as GetCotacoesView builds them.
        ''' </summary>
        Public Property Detalhe As Boolean = False
        Public Property CodArtigo As String = String.Empty
        Public Property DescArtigo As String = String.Empty
        Public Property QtdUn As Decimal = 0
        Public Property D1 As Decimal = 0
        Public Property D2 As Decimal = 0
        Public Property D3 As Decimal = 0
        Public Property D4 As Decimal = 0
        Public Property D5 As Decimal = 0
        Public Property D6 As Decimal = 0
        Public Property D7 As Decimal = 0
        Public Property NomeD1 As String = String.Empty
        Public Property NomeD2 As String = String.Empty
        Public Property NomeD3 As String = String.Empty
        Public Property NomeD4 As String = String.Empty
        Public Property NomeD5 As String = String.Empty
        Public Property NomeD6 As String = String.Empty
        Public Property NomeD7 As String = String.Empty
        Public Property QtdConsumo As Decimal = 0
        Public Property Observacoes As String = String.Empty
        ''' <summary>
        ''' Holds the quoted price. Together with Adjudicado and DataEntrega it is one of the few
        ''' values an update rewrites.
        ''' </summary>
        Public Property Valor As Decimal = 0
        Public Property DataEntrega As Date? = Nothing
        Public Property Adjudicado As Boolean = False
        ''' <summary>
        ''' Written only by insert and by SetDocEncomendaForn. update leaves it unchanged.
        ''' </summary>
        Public Property NumEncFornecedor As String = String.Empty
        Public Property UserRegisto As String = String.Empty
        Public Property DataRegisto As Date
        Public Property UserAlteracao As String = String.Empty
        Public Property DataAlteracao As Date? = Nothing
        Public Property Eliminado As Boolean = False
        Public Property UserEliminado As String = String.Empty
        Public Property DataEliminado As Date? = Nothing

        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0
#End Region

#Region "Métodos"

        ''' <summary>
        ''' Reloads by the same eleven values isNew uses. When several stored rows share them, the
        ''' reader's first row is the one loaded.
        ''' </summary>
        Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
            Dim sqlConnection As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            Try
                cmd.CommandText = "SELECT intId, strCodFornecedor, strNumPedidoCot, bitDetalhe, strCodArtigo, strDescArtigo, " & _
                                      "fltQtdUn, fltD1, fltD2, fltD3, fltD4, fltD5, fltD6, fltD7, " & _
                                      "strNomeD1, strNomeD2, strNomeD3, strNomeD4, strNomeD5, strNomeD6, strNomeD7, " & _
                                      "fltQtdConsumo, strObservacoes, fltValor, " & _
                                      "dtmDataEntrega, bitAdjudicado, strNumEncFornecedor, dtmDataRegisto, strUserRegisto, " & _
                                      "dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " & _
                                      "FROM Mov_PedidosCotacao_Cotacoes " & _
                                      "WHERE strNumPedidoCot = @Numero AND strCodFornecedor = @Fornecedor AND strCodArtigo = @CodArtigo " & _
                                      "AND fltD1 = @D1 AND fltD2 = @D2 AND fltD3 = @D3 AND fltD4 = @D4 " & _
                                      "AND strNomeD1 = @NomeD1 AND strNomeD2 = @NomeD2 AND strNomeD3 = @NomeD3 AND strNomeD4 = @NomeD4"
                cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumPedidoCot
                cmd.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = CodFornecedor
                cmd.Parameters.Add("@D1", SqlDbType.Decimal).Value = D1
                cmd.Parameters.Add("@D2", SqlDbType.Decimal).Value = D2
                cmd.Parameters.Add("@D3", SqlDbType.Decimal).Value = D3
                cmd.Parameters.Add("@D4", SqlDbType.Decimal).Value = D4
                cmd.Parameters.Add("@NomeD1", SqlDbType.NVarChar).Value = NomeD1
                cmd.Parameters.Add("@NomeD2", SqlDbType.NVarChar).Value = NomeD2
                cmd.Parameters.Add("@NomeD3", SqlDbType.NVarChar).Value = NomeD3
                cmd.Parameters.Add("@NomeD4", SqlDbType.NVarChar).Value = NomeD4
                cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo

                Using dataReader As SqlDataReader = cmd.ExecuteReader()
                    dataReader.Read()

                    Id = dataReader("intId")
                    CodFornecedor = dataReader("strCodFornecedor")
                    NumPedidoCot = dataReader("strNumPedidoCot")
                    Detalhe = dataReader("bitDetalhe")
                    CodArtigo = dataReader("strCodArtigo")
                    DescArtigo = dataReader("strDescArtigo")
                    QtdUn = dataReader("fltQtdUn")
                    D1 = dataReader("fltD1")
                    D2 = dataReader("fltD2")
                    D3 = dataReader("fltD3")
                    D4 = dataReader("fltD4")
                    D5 = dataReader("fltD5")
                    D6 = dataReader("fltD6")
                    D7 = dataReader("fltD7")
                    NomeD1 = dataReader("strNomeD1")
                    NomeD2 = dataReader("strNomeD2")
                    NomeD3 = dataReader("strNomeD3")
                    NomeD4 = dataReader("strNomeD4")
                    NomeD5 = dataReader("strNomeD5")
                    NomeD6 = dataReader("strNomeD6")
                    NomeD7 = dataReader("strNomeD7")
                    QtdConsumo = dataReader("fltQtdConsumo")
                    ' Only notes and delivery date tolerate NULL here. Any other NULL column ends
                    ' the load by exception, with earlier properties already replaced.
                    Observacoes = If(IsDBNull(dataReader("strObservacoes")), "", dataReader("strObservacoes"))
                    Valor = dataReader("fltValor")
                    DataEntrega = If(IsDBNull(dataReader("dtmDataEntrega")), Nothing, dataReader("dtmDataEntrega"))
                    Adjudicado = dataReader("bitAdjudicado")
                    NumEncFornecedor = dataReader("strNumEncFornecedor")
                    DataRegisto = dataReader("dtmDataRegisto")
                    UserRegisto = dataReader("strUserRegisto")
                    If Not IsDBNull(dataReader("dtmDataAlteracao")) Then
                        DataAlteracao = dataReader("dtmDataAlteracao")
                        UserAlteracao = dataReader("strUserAlteracao")
                    End If
                    Eliminado = dataReader("bitEliminado")
                    If Eliminado Then
                        DataEliminado = dataReader("dtmDataEliminado")
                        UserEliminado = dataReader("strUserEliminado")
                    End If
                End Using
            Catch ex As Exception

            Finally
                sqlConnection.Close()
                cmd = Nothing
                sqlConnection = Nothing
            End Try
        End Sub

        ' Método: Gravar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            ' inicialização do valor de retorno
            grava = False
            ' inicialização do número de linhas afectadas
            afected_rows = 0
            ' inicialização do texto de erro
            message = String.Empty

            ' validate_save needs the supplier, the document text, the article code, a
            ' non-negative D1 and a NomeD1.
            If Not validate_save() Then Exit Function

            ' inserir ou actualizar linha
            Dim isNew As Boolean? = Me.isNew(conn, trans)

            ' Insert or update is decided by the eleven-value match.
            If isNew Then
                grava = insert(conn, trans)
            Else
                grava = update(conn, trans)
            End If

            If grava Then
                If afected_rows > 0 Then
                End If
            End If

            GetData(conn, trans)
        End Function

        ' Método: Validação dos dados antes de guardar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function validate_save() As Boolean
            If String.IsNullOrWhiteSpace(CodFornecedor) Then
                message = "Fornecedor não válido."
                Return False
            ElseIf String.IsNullOrWhiteSpace(NumPedidoCot) Then
                message = "Número de Documento não válido."
                Return False
            ElseIf String.IsNullOrWhiteSpace(CodArtigo) Then
                message = "Código de artigo não válido."
                Return False
            ElseIf D1 < 0 Then
                message = "D1 não válida."
                Return False
            ElseIf String.IsNullOrWhiteSpace(NomeD1) Then
                message = "Unidade não válida."
                Return False
            End If
            Return True
        End Function

        ' Método: Verifica se é novo
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean? = True
            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            Try
                ' Yields 0 when a row matches all eleven values, otherwise 1.
                cmd.CommandText = "SELECT " & _
                                  "CASE WHEN EXISTS " & _
                                  "(SELECT TOP 1 * FROM Mov_PedidosCotacao_Cotacoes " & _
                                    "WHERE strNumPedidoCot = @Numero AND strCodFornecedor = @Fornecedor AND strCodArtigo = @CodArtigo " & _
                                      "AND fltD1 = @D1 AND strNomeD1 = @NomeD1 AND fltD2 = @D2 AND strNomeD2 = @NomeD2 " & _
                                      "AND fltD3 = @D3 AND strNomeD3 = @NomeD3 AND fltD4 = @D4 AND strNomeD4 = @NomeD4) " & _
                                  "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

                cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumPedidoCot
                cmd.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = CodFornecedor
                cmd.Parameters.Add("@D1", SqlDbType.Decimal).Value = D1
                cmd.Parameters.Add("@NomeD1", SqlDbType.NVarChar).Value = NomeD1
                cmd.Parameters.Add("@D2", SqlDbType.Decimal).Value = D2
                cmd.Parameters.Add("@NomeD2", SqlDbType.NVarChar).Value = NomeD2
                cmd.Parameters.Add("@D3", SqlDbType.Decimal).Value = D3
                cmd.Parameters.Add("@NomeD3", SqlDbType.NVarChar).Value = NomeD3
                cmd.Parameters.Add("@D4", SqlDbType.Decimal).Value = D4
                cmd.Parameters.Add("@NomeD4", SqlDbType.NVarChar).Value = NomeD4
                cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo

                ret = cmd.ExecuteScalar()

            Catch ex As Exception
                ret = Nothing
                message = ex.Message

            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing

            End Try
            Return ret
        End Function

        ' Método: Inserir
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean = False

            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            ' declaração do comando a instrução sql
            Try
                ' Writes every column, including D5 to D7 and their names, which play no part in
                ' finding the row later. Registration time comes from GETDATE.
                cmd.CommandText = "INSERT INTO Mov_PedidosCotacao_Cotacoes (strCodFornecedor, strNumPedidoCot, bitDetalhe, strCodArtigo, " & _
                                  "strDescArtigo, fltQtdUn, fltD1, fltD2, fltD3, fltD4, fltD5, fltD6, fltD7, " & _
                                  "strNomeD1, strNomeD2, strNomeD3, strNomeD4, strNomeD5, strNomeD6, strNomeD7, " & _
                                  "fltQtdConsumo, strObservacoes, " & _
                                  "fltValor, dtmDataEntrega, bitAdjudicado, strNumEncFornecedor, dtmDataRegisto, strUserRegisto) VALUES " & _
                                  "(@CodFornecedor, @NumPedidoCot, @Detalhe, @CodArtigo, @DescArtigo, @QtdUn, @D1, @D2, @D3, @D4, @D5, @D6, @D7, " & _
                                  "@NomeD1, @NomeD2, @NomeD3, @NomeD4, @NomeD5, @NomeD6, @NomeD7, " & _
                                  "@QtdConsumo, @Observacoes, " & _
                                  "@Valor, @DataEntrega, @Adjudicado, @NumEncFornecedor, GETDATE(), @User)"


                cmd.Parameters.Add("@CodFornecedor", SqlDbType.NVarChar).Value = CodFornecedor
                cmd.Parameters.Add("@NumPedidoCot", SqlDbType.NVarChar).Value = NumPedidoCot
                cmd.Parameters.Add("@Detalhe", SqlDbType.Bit).Value = Detalhe
                cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
                cmd.Parameters.Add("@DescArtigo", SqlDbType.NVarChar).Value = DescArtigo
                cmd.Parameters.Add("@QtdUn", SqlDbType.Decimal).Value = QtdUn
                cmd.Parameters.Add("@D1", SqlDbType.Decimal).Value = D1
                cmd.Parameters.Add("@NomeD1", SqlDbType.NVarChar).Value = NomeD1
                cmd.Parameters.Add("@D2", SqlDbType.Decimal).Value = D2
                cmd.Parameters.Add("@NomeD2", SqlDbType.NVarChar).Value = NomeD2
                cmd.Parameters.Add("@D3", SqlDbType.Decimal).Value = D3
                cmd.Parameters.Add("@NomeD3", SqlDbType.NVarChar).Value = NomeD3
                cmd.Parameters.Add("@D4", SqlDbType.Decimal).Value = D4
                cmd.Parameters.Add("@NomeD4", SqlDbType.NVarChar).Value = NomeD4
                cmd.Parameters.Add("@D5", SqlDbType.Decimal).Value = D5
                cmd.Parameters.Add("@NomeD5", SqlDbType.NVarChar).Value = NomeD5
                cmd.Parameters.Add("@D6", SqlDbType.Decimal).Value = D6
                cmd.Parameters.Add("@NomeD6", SqlDbType.NVarChar).Value = NomeD6
                cmd.Parameters.Add("@D7", SqlDbType.Decimal).Value = D7
                cmd.Parameters.Add("@NomeD7", SqlDbType.NVarChar).Value = NomeD7
                cmd.Parameters.Add("@QtdConsumo", SqlDbType.Decimal).Value = QtdConsumo
                ' Observacoes and DataEntrega go as DBNull when they are Nothing. NumEncFornecedor
                ' is sent as it is.
                cmd.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = If(Observacoes Is Nothing, DBNull.Value, Observacoes)
                cmd.Parameters.Add("@Valor", SqlDbType.Decimal).Value = Valor
                cmd.Parameters.Add("@DataEntrega", SqlDbType.Date).Value = If(DataEntrega Is Nothing, DBNull.Value, DataEntrega)
                cmd.Parameters.Add("@Adjudicado", SqlDbType.Bit).Value = Adjudicado
                cmd.Parameters.Add("@NumEncFornecedor", SqlDbType.NVarChar).Value = NumEncFornecedor
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                ' executa comando sql e guarda o nr de linhas afectadas
                afected_rows = cmd.ExecuteNonQuery()

                ret = True

            Catch ex As Exception
                ' Devolvido false do método, a mensagem tratada onde o método for usado
                message = "Erro ao gravar pedido de cotação." + vbCrLf & "ERROR: " & ex.Message
                ret = False
            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing
            End Try

            ' retorna o valor verdadeiro/falso do método
            Return ret
        End Function

        ' Método: Actualizar
        ' Retorno: Boolean (True/False)
        ' Parâmetros: none
        Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim ret As Boolean = False

            Dim sqlConnection1 As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' abre ligação à base de dados
            sqlConnection1.Open()
            cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
            If trans IsNot Nothing Then cmd.Transaction = trans

            ' declaração do comando a instrução sql
            Try
                ' Only the award flag, the price, the delivery date and the alteration audit
                ' change. Quantities, names, notes and the order number keep their inserted
                ' values.
                cmd.CommandText = "UPDATE Mov_PedidosCotacao_Cotacoes " & _
                                  "SET bitAdjudicado = @Adjudicado, fltValor = @Valor, dtmDataEntrega = @DataEntrega, " & _
                                  "dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " & _
                                  "WHERE strNumPedidoCot = @Numero AND strCodFornecedor = @Fornecedor AND strCodArtigo = @CodArtigo " & _
                                  "AND fltD1 = @D1 AND strNomeD1 = @NomeD1 AND fltD2 = @D2 AND strNomeD2 = @NomeD2 " & _
                                  "AND fltD3 = @D3 AND strNomeD3 = @NomeD3 AND fltD4 = @D4 AND strNomeD4 = @NomeD4"

                cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = NumPedidoCot
                cmd.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = CodFornecedor
                cmd.Parameters.Add("@D1", SqlDbType.Decimal).Value = D1
                cmd.Parameters.Add("@NomeD1", SqlDbType.NVarChar).Value = NomeD1
                cmd.Parameters.Add("@D2", SqlDbType.Decimal).Value = D2
                cmd.Parameters.Add("@NomeD2", SqlDbType.NVarChar).Value = NomeD2
                cmd.Parameters.Add("@D3", SqlDbType.Decimal).Value = D3
                cmd.Parameters.Add("@NomeD3", SqlDbType.NVarChar).Value = NomeD3
                cmd.Parameters.Add("@D4", SqlDbType.Decimal).Value = D4
                cmd.Parameters.Add("@NomeD4", SqlDbType.NVarChar).Value = NomeD4
                cmd.Parameters.Add("@D5", SqlDbType.Decimal).Value = D5
                cmd.Parameters.Add("@NomeD5", SqlDbType.NVarChar).Value = NomeD5
                cmd.Parameters.Add("@D6", SqlDbType.Decimal).Value = D6
                cmd.Parameters.Add("@NomeD6", SqlDbType.NVarChar).Value = NomeD6
                cmd.Parameters.Add("@D7", SqlDbType.Decimal).Value = D7
                cmd.Parameters.Add("@NomeD7", SqlDbType.NVarChar).Value = NomeD7
                cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
                cmd.Parameters.Add("@Valor", SqlDbType.Decimal).Value = Valor
                cmd.Parameters.Add("@DataEntrega", SqlDbType.Date).Value = If(DataEntrega Is Nothing, DBNull.Value, DataEntrega)
                cmd.Parameters.Add("@Adjudicado", SqlDbType.Bit).Value = Adjudicado
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                ' executa comando sql e guarda o nr de linhas afectadas
                afected_rows = cmd.ExecuteNonQuery()

                ret = True

            Catch ex As Exception
                ' Devolvido false do método, a mensagem tratada onde o método for usado
                message = "Erro ao gravar pedido de cotação." + vbCrLf & "ERROR: " & ex.Message
                ret = False
            Finally
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing
            End Try

            ' retorna o valor verdadeiro/falso do método
            Return ret
        End Function

        ''' <summary>
        ''' Writes a supplier order number onto one quote, found by its intId as listed in
        ''' GetEncomendaView. Returns True only when a row changed, and False on no match or on any
        ''' error.
        ''' </summary>
        Public Shared Function SetDocEncomendaForn(EncomendaForn As String, Id As Integer) As Boolean
            SetDocEncomendaForn = False
            Dim con As New SqlConnection(conexao)
            Dim cmd As New SqlCommand
            Try
                con.Open()
                cmd.Connection = con
                cmd.CommandText = "UPDATE Mov_PedidosCotacao_Cotacoes " & _
                                  "SET strNumEncFornecedor = @EncomendaForn " & _
                                  "WHERE intId = @Id"
                cmd.Parameters.Add("@EncomendaForn", SqlDbType.NVarChar).Value = EncomendaForn
                cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Id
                ' ExecuteNonQuery's count is compared with 0, so an unknown Id gives False without
                ' an exception.
                SetDocEncomendaForn = cmd.ExecuteNonQuery > 0
            Catch

            Finally
                con.Close()
                cmd = Nothing
                con = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Reads the order lines of one request and supplier, numbering them 1, 2, 3 … by article
        ''' code. intId is the value SetDocEncomendaForn expects.
        ''' </summary>
        Public Shared Function GetEncomendaView(NumPedidoCot As String, Fornecedor As String) As DataTable
            Dim dt As New DataTable
            Dim query As String = _
                "SELECT intId, " & _
                    "ROW_NUMBER() OVER(ORDER BY CodArtigo) AS [Linha], " & _
                    "CodArtigo AS [Código], " & _
                    "DescArtigo AS [Descrição], " & _
                    "Qtd AS [Qtd.], " & _
                    "Un AS [Un.], " & _
                    "PrecoUn AS [Preço Un.], " & _
                    "DataEntrega AS [Data Entrega] " & _
                "FROM USR_SOLRETOR3_VIEW_PedidosCotacao_Encomenda_Lin " & _
                "WHERE PedidoCotacao = @PedidoCotacao AND Fornecedor = @Fornecedor"

            Try

                Dim da As New SqlClient.SqlDataAdapter(query, conexao)
                da.SelectCommand.Parameters.Add("@PedidoCotacao", SqlDbType.NVarChar).Value = If(NumPedidoCot, String.Empty)
                da.SelectCommand.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = If(Fornecedor, String.Empty)
                dt.Locale = Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)

            Catch ex As SqlClient.SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Reads the detail rows behind one order line, matched by request, supplier, article and
        ''' unit price, and numbered 1, 2, 3 … by D1.
        ''' </summary>
        Public Shared Function GetEncomendaDetalhesView(NumPedidoCot As String, Fornecedor As String, Artigo As String, PrecoUn As Decimal) As DataTable
            Dim dt As New DataTable
            Dim query As String = _
                "SELECT " & _
                    "ROW_NUMBER() OVER(ORDER BY D1) AS [Linha], " & _
                    "PedidoCotacao AS [NumDoc], " & _
                    "Qtd AS [Qtd.], " & _
                    "D1, D2, D3, D4, D5, D6, D7 " & _
                "FROM USR_SOLRETOR3_VIEW_PedidosCotacao_Encomenda_Detalhes " & _
                "WHERE PedidoCotacao = @PedidoCotacao AND Fornecedor = @Fornecedor " & _
                    "AND CodArtigo = @Artigo AND PrecoUn = @PrecoUn"

            Try

                Dim da As New SqlClient.SqlDataAdapter(query, conexao)
                da.SelectCommand.Parameters.Add("@PedidoCotacao", SqlDbType.NVarChar).Value = If(NumPedidoCot, String.Empty)
                da.SelectCommand.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = If(Fornecedor, String.Empty)
                da.SelectCommand.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = If(Artigo, String.Empty)
                ' CStr turns PrecoUn into text using the current culture, and the text then passes
                ' through DoubleToQuery. It is sent as NVarChar, so SQL Server converts it before
                ' comparing it with PrecoUn.
                da.SelectCommand.Parameters.Add("@PrecoUn", SqlDbType.NVarChar).Value = DoubleToQuery(CStr(PrecoUn))
                dt.Locale = Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)

            Catch ex As SqlClient.SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

#End Region

    End Class

#End Region

End Class
