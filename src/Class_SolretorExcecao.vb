''' <summary>
''' Loads, lists, saves and deletes rows of Tbl_Excecoes, and links an exception code to machines
''' through Tbl_Maquina_Excecao; each call opens and closes its own SqlConnection built from
''' Class_SolretorGlobais.conexao. An instance holds one row. Find or GetDados fills it by Codigo
''' through getData, grava validates it and then inserts or updates it by Id, and elimina deletes it
''' by Id once no machine still refers to its code. Both grava and elimina reload the row by Codigo
''' afterwards, so Id and the audit fields show what the server stored. Results come back as a
''' Boolean plus the message property, and most methods catch exceptions from their SQL work rather
''' than throwing them.
''' </summary>
Public Class Class_SolretorExcecao

    Public Property Id As Integer = 0
    Public Property Codigo As String = String.Empty
    Public Property Descricao As String = String.Empty
    Public Property DataInicio As DateTime
    Public Property DataFim As DateTime
    Public Property Eliminado As Boolean = False
    Public Property DataRegisto As DateTime
    Public Property UserRegisto As String = String.Empty
    Public Property DataAlteracao As DateTime
    Public Property UserAlteracao As String = String.Empty

    ''' <summary>
    ''' Holds the outcome of the last grava, elimina or assignment. It is empty after success, holds
    ''' a Mensagens text after a failed check, and holds a Mensagens text followed by the exception
    ''' text after a failed command; isNew stores the raw exception text here.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Set from the row count that ExecuteNonQuery returns in insert, update, delete and Atribuir,
    ''' and reset to 0 before each of these operations.
    ''' </summary>
    Private Property afected_rows As Integer = 0


    ''' <summary>
    ''' Fills this instance in place from the row whose strCodigo equals codigo. The parameter is
    ''' untyped, so it is converted to String on assignment. Any field the row does not supply keeps
    ''' the value this instance already holds.
    ''' </summary>
    Public Sub Find(codigo)
        _Codigo = codigo
        getData()
    End Sub

    ''' <summary>
    ''' Builds a fresh instance and loads it by code. Because the instance starts from its defaults,
    ''' a missing code gives Id 0 and empty strings rather than leftover data.
    ''' </summary>
    Public Shared Function GetDados(codigo As String) As Class_SolretorExcecao
        Dim dados = New Class_SolretorExcecao With {.Codigo = codigo}
        dados.getData()
        Return dados
    End Function

    ''' <summary>
    ''' Reads by _Codigo and uses only the first row returned. Eliminado is not read, so it keeps
    ''' its current value. If the connection or the query fails, the error is swallowed and every
    ''' property stays as it was, Id included.
    ''' </summary>
    Private Sub getData()
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Dim leitor As SqlClient.SqlDataReader

        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "SELECT intId, strCodigo, strDescricao, dtmDataInicio, dtmDataFim, " +
                                        " dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao " +
                               "FROM Tbl_Excecoes " +
                               "WHERE strCodigo = @Codigo"
            comm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            leitor = comm.ExecuteReader()
            If Not leitor.Read() Then _Id = 0

            ' Each Try group fails on its own. A NULL in a column, or no matching row at all,
            ' makes that group stop at the failing field, and those properties keep whatever
            ' values they held before, except Id, which no matching row resets to 0.
            Try : _Id = leitor("intId") : _Codigo = leitor("strCodigo") : _Descricao = leitor("strDescricao")
                _DataInicio = leitor("dtmDataInicio") : _DataFim = leitor("dtmDataFim")
            Catch ex As Exception : End Try

            Try : _DataRegisto = leitor("dtmDataRegisto") : _UserRegisto = leitor("strUserRegisto") : Catch ex As Exception : End Try

            Try : _DataAlteracao = leitor("dtmDataAlteracao") : _UserAlteracao = leitor("strUserAlteracao")
            Catch ex As Exception : End Try
            leitor.Close()

        Catch ex As Exception
        Finally : conn.Close() : leitor = Nothing : comm = Nothing : conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Fixed Portuguese texts that the validation, save and delete paths assign to message. They
    ''' are Shared fields, so callers read them as Mensagens.msg_... without an instance.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_id As String = "ID não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_descricao As String = "Descrição não válida."
        Public Shared msg_excecao_inexistente As String = "Exceção inexistente."
        Public Shared msg_maquina_inexistente As String = "Máquina/linha inexistente."
        Public Shared msg_save_success As String = "Exceção gravada com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar exceção."
        Public Shared msg_save_duplicated As String = "Já existe uma exceção com o mesmo código."
        Public Shared msg_deleted As String = "Exceção já eliminada."
        Public Shared msg_delete_error As String = "Erro ao eliminar exceção."
        Public Shared msg_delete_atribuida As String = "Não é possível remover exceção porque esta encontra-se atribuída a uma ou mais máquinas/linhas."

    End Structure

    ''' <summary>
    ''' Returns the rows of Tbl_Excecoes with only Id, Codigo, Descricao and the two dates filled;
    ''' the audit fields keep their defaults. There is no ORDER BY, so the order is whatever the
    ''' server returns. A failed connection or query yields the rows read so far, possibly none.
    ''' </summary>
    Public Shared Function GetLista() As List(Of Class_SolretorExcecao)

        Dim lista As New List(Of Class_SolretorExcecao)

        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Dim leitor As SqlClient.SqlDataReader

        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "SELECT intId, strCodigo, strDescricao, dtmDataInicio, dtmDataFim FROM Tbl_Excecoes"
            leitor = comm.ExecuteReader()

            ' A row that fails to convert, for example with a NULL date, is left out of the list.
            ' Id is read too, so grava and elimina act on the listed row.
            While leitor.Read()

                Dim excecao = New Class_SolretorExcecao
                Try
                    excecao.Id = leitor("intId")
                    excecao.Codigo = leitor("strCodigo")
                    excecao.Descricao = leitor("strDescricao")
                    excecao.DataInicio = leitor("dtmDataInicio")
                    excecao.DataFim = leitor("dtmDataFim")
                    lista.Add(excecao)
                Catch ex As Exception : End Try
            End While
            leitor.Close()

        Catch ex As Exception
        Finally : conn.Close() : leitor = Nothing : comm = Nothing : conn = Nothing
        End Try

        Return lista
    End Function

    ''' <summary>
    ''' Returns True when no row has intId = _Id, False when one does, and Nothing when the query
    ''' fails. The SQL maps existence to bit 0, which is the reverse of Existe.
    ''' </summary>
    Private Function isNew() As Boolean?
        Dim bres As Boolean? = True
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "SELECT CASE WHEN EXISTS " +
                              "(SELECT TOP 1 * FROM Tbl_Excecoes WHERE intId = @ID) " +
                              "THEN CAST(0 AS BIT) " +
                              "ELSE CAST(1 AS BIT) END"
            comm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            ' ExecuteScalar returns the bit as a boxed Boolean, which converts into the nullable
            ' result.
            bres = comm.ExecuteScalar()
        Catch ex As Exception : bres = Nothing : message = ex.Message

        Finally : conn.Close() : comm = Nothing : conn = Nothing
        End Try

        Return bres
    End Function

    ''' <summary>
    ''' Returns True when any row has strCodigo = codigo. Any exception gives False, so a failed
    ''' query looks the same as an absent code to the caller.
    ''' </summary>
    Public Shared Function Existe(codigo As String) As Boolean
        Dim bres As Boolean = False
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "SELECT CASE WHEN EXISTS " +
                              "(SELECT TOP 1 * FROM Tbl_Excecoes WHERE strCodigo = @Codigo) " +
                              "THEN CAST(1 AS BIT) " +
                              "ELSE CAST(0 AS BIT) END"
            comm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo
            bres = comm.ExecuteScalar()
        Catch ex As Exception : bres = False

        Finally : conn.Close() : comm = Nothing : conn = Nothing
        End Try

        Return bres
    End Function

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, leaving that text in message. For
    ''' example, an empty Codigo together with an empty Descricao reports only msg_invalid_cod.
    ''' </summary>
    Private Function validate_save() As Boolean

        If String.IsNullOrWhiteSpace(_Id) Then
            message = Mensagens.msg_invalid_id : Return False
        End If

        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = Mensagens.msg_invalid_cod : Return False
        End If

        If String.IsNullOrWhiteSpace(_Descricao) Then
            message = Mensagens.msg_invalid_descricao : Return False
        End If


        ' The duplicate-code check applies only to new records (Id 0). An existing record is not
        ' checked, and update never writes strCodigo.
        If _Id = 0 AndAlso Existe(_Codigo) Then
            message = Mensagens.msg_save_duplicated : Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Saves this instance: validate_save runs first, then isNew chooses between insert and update
    ''' by Id.
    ''' </summary>
    Public Function grava() As Boolean
        Dim ok As Boolean = False
        afected_rows = 0
        message = String.Empty
        If Not validate_save() Then Return False

        ' Trace: Id 0 with a code not yet in the table makes isNew return True, so insert runs. Id
        ' 7 with row 7 present returns False, so update runs. If isNew returns Nothing, neither
        ' branch is taken, because Not Nothing is also Nothing. In that case ok stays False and
        ' message keeps the exception text.
        Dim novo As Boolean? = isNew()
        If novo Then
            ok = insert()
        ElseIf Not novo Then
            ' Reached only when a row with intId 0 already exists. That row is reported as a
            ' duplicate rather than overwritten.
            If _Id = 0 Then
                message = Mensagens.msg_save_duplicated
                Return ok
            Else
                If Not validate_update() Then ok = False Else ok = update()
            End If
        End If
        If ok Then
            If afected_rows > 0 Then
            End If
        End If
        ' Reloads by Codigo even after a failure. After an insert, this reload is how the new
        ' row's intId reaches Id, because insert does not read it back.
        getData()
        Return ok
    End Function

    ''' <summary>
    ''' Adds a row with the current code, description and dates. The registration date comes from
    ''' the server's GETDATE() and the user from GlobalUtilizador. Returns True once the command
    ''' runs, whatever the row count.
    ''' </summary>
    Private Function insert() As Boolean
        afected_rows = 0
        message = String.Empty
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "INSERT INTO Tbl_Excecoes " +
                               "(strCodigo, strDescricao, dtmDataInicio, dtmDataFim, dtmDataRegisto, strUserRegisto) " +
                               "VALUES(@Codigo, @Descricao, @Inicio, @Fim, GETDATE(), @User)"
            comm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            comm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            comm.Parameters.Add("@Inicio", SqlDbType.DateTime).Value = _DataInicio
            comm.Parameters.Add("@Fim", SqlDbType.DateTime).Value = _DataFim
            comm.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
            afected_rows = comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
            ' 2627 is SQL Server's unique or primary key violation, so that case gets the
            ' duplicate text instead of the generic save error.
            If TypeOf ex Is SqlClient.SqlException Then
                If (TryCast(ex, SqlClient.SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
            End If
            Return False
        Finally : conn.Close() : comm = Nothing : conn = Nothing
        End Try

    End Function

    Private Function validate_update() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Writes the description and both dates to the row with intId = _Id; strCodigo is not in the
    ''' SET list. When Eliminado is True, the alteration date and user are left untouched. If no row
    ''' matches, the method still returns True, with afected_rows at 0.
    ''' </summary>
    Private Function update() As Boolean
        Dim ok As Boolean = False
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "UPDATE Tbl_Excecoes SET" +
                               " strDescricao = @Descricao" +
                               ", dtmDataInicio = @Inicio" +
                               ", dtmDataFim = @Fim " +
                               If(Not Eliminado, ", dtmDataAlteracao = GETDATE()", "") +
                               If(Not Eliminado, ", strUserAlteracao = @User", "") +
                               " WHERE intId = @ID"
            comm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            comm.Parameters.Add("@Inicio", SqlDbType.DateTime).Value = _DataInicio
            comm.Parameters.Add("@Fim", SqlDbType.DateTime).Value = _DataFim
            ' @User is added in both cases. When Eliminado is True the SQL does not reference it.
            comm.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
            comm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            afected_rows = comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
            If TypeOf ex Is SqlClient.SqlException Then
                If (TryCast(ex, SqlClient.SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
            End If
            Return False
        Finally : conn.Close() : comm = Nothing : conn = Nothing
        End Try

    End Function

    ''' <summary>
    ''' A delete needs a non-empty code and no link in Tbl_Maquina_Excecao to that code. IsAtribuida
    ''' is called without a machine, so a link to any machine blocks the delete.
    ''' </summary>
    Private Function validate_delete() As Boolean
        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = Mensagens.msg_invalid_cod : Return False
        End If
        If IsAtribuida(_Codigo) Then
            message = Mensagens.msg_delete_atribuida : Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks by Codigo but deletes by Id, so both must belong to the same row, as they do after
    ''' Find, GetDados or GetLista. After a successful delete the reload finds no row, which sets Id
    ''' to 0 while the other properties keep their values.
    ''' </summary>
    Public Function elimina() As Boolean
        Dim ok As Boolean = False
        afected_rows = 0
        message = String.Empty
        If Not validate_delete() Then Return False
        ok = delete()
        If ok Then
            If afected_rows > 0 Then
            End If
        End If
        getData()
        Return ok
    End Function

    ''' <summary>
    ''' Returns True whenever the command runs, even if no row matched (for example Id 0);
    ''' afected_rows tells the two cases apart.
    ''' </summary>
    Private Function delete() As Boolean
        Dim bres As Boolean = False
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "DELETE FROM Tbl_Excecoes WHERE intId = @ID"
            comm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            afected_rows = comm.ExecuteNonQuery()
            bres = True
        Catch ex As Exception
            bres = False
            message = Mensagens.msg_delete_error + vbNewLine + "ERROR: " + ex.Message
        Finally : conn.Close() : comm = Nothing : conn = Nothing
        End Try
        Return bres
    End Function

    Public Shared Function IsAtribuida(excecao As String, Optional maquina As String = "") As Boolean
        Dim bres As Boolean = False
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "SELECT CASE WHEN EXISTS " +
                              "(SELECT TOP 1 * FROM Tbl_Maquina_Excecao WHERE strCod_Excecao = @Excecao" +
                                    If(Not String.IsNullOrWhiteSpace(maquina), " AND strCod_Maq = @Maquina", "") +
                                  ") " +
                               "THEN CAST(1 AS BIT) " +
                               "ELSE CAST(0 AS BIT) END"
            comm.Parameters.Add("@Excecao", SqlDbType.VarChar).Value = excecao
            comm.Parameters.Add("@Maquina", SqlDbType.VarChar).Value = maquina
            bres = comm.ExecuteScalar()
        Catch ex As Exception
        Finally : conn.Close() : comm = Nothing : conn = Nothing
        End Try
        Return bres
    End Function

    ''' <summary>
    ''' Uses And, not AndAlso, so the line pass runs even when the machine pass fails. The result is
    ''' True only if both passes succeed, and message reflects the last failure.
    ''' </summary>
    Public Function AtribuirMaqsLinhas() As Boolean
        Return AtribuirMaqs() And AtribuirLinhas()
    End Function

    ''' <summary>
    ''' Links this code to each entry with Tipo 1 and stops at the first failure. Links made before
    ''' that failure are not undone. A rerun skips them, because Atribuir treats an existing link as
    ''' success.
    ''' </summary>
    Public Function AtribuirMaqs() As Boolean
        Dim bres = True
        For Each m In Class_SolretorMaquina.getLista(0).FindAll(Function(x) x.Tipo = 1)
            bres = Atribuir(m.Codigo, _Codigo)
            If Not bres Then Exit For
        Next
        Return bres
    End Function

    ''' <summary>
    ''' Same as AtribuirMaqs, but for entries with Tipo 2.
    ''' </summary>
    Public Function AtribuirLinhas() As Boolean
        Dim bres = True
        For Each m In Class_SolretorMaquina.getLista(0).FindAll(Function(x) x.Tipo = 2)
            bres = Atribuir(m.Codigo, _Codigo)
            If Not bres Then Exit For
        Next
        Return bres
    End Function

    ''' <summary>
    ''' Inserts one link between a machine code and an exception code. The checks run before message
    ''' is cleared, so a failed check leaves its Mensagens text in message.
    ''' </summary>
    Private Function Atribuir(maquina As String, excecao As String) As Boolean

        ' An existing assignment is left as it is.
        If IsAtribuida(excecao, maquina) Then Return True
        ' Existe also returns False when its query fails, so that failure is reported here as a
        ' missing exception.
        If Not Existe(excecao) Then message = Mensagens.msg_excecao_inexistente : Return False
        If Not Class_SolretorMaquina.Existe(maquina) Then message = Mensagens.msg_maquina_inexistente : Return False

        afected_rows = 0
        message = String.Empty

        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand

        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "INSERT INTO Tbl_Maquina_Excecao (strCod_Maq, strCod_Excecao, dtmDataRegisto, strUserRegisto) " +
                               "VALUES(@Maquina, @Excecao, GETDATE(), @User)"
            comm.Parameters.Add("@Maquina", SqlDbType.VarChar).Value = maquina
            comm.Parameters.Add("@Excecao", SqlDbType.VarChar).Value = excecao
            comm.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
            afected_rows = comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
            If TypeOf ex Is SqlClient.SqlException Then
                If (TryCast(ex, SqlClient.SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
            End If
            Return False
        Finally : conn.Close() : comm = Nothing : conn = Nothing
        End Try

    End Function


    ''' <summary>
    ''' Returns all Tbl_Excecoes rows with columns aliased to col_excecoes_* names. A SqlException
    ''' is shown in a message box and the table is returned as it stands. Other exceptions are not
    ''' caught.
    ''' </summary>
    Public Shared Function getView() As DataTable
        Dim tabela As New DataTable
        Dim comando As String

        comando = "SELECT intId AS [col_excecoes_id], strCodigo AS [col_excecoes_codigo]" &
                        ", strDescricao AS [col_excecoes_descricao], dtmDataInicio AS [col_excecoes_inicio]" &
                        ", dtmDataFim AS [col_excecoes_fim]" &
                        ", dtmDataRegisto AS [col_excecoes_data_registo]" &
                        ", strUserRegisto AS [col_excecoes_user_registo]" &
                        ", dtmDataAlteracao AS [col_excecoes_data_alteracao]" &
                        ", strUserAlteracao AS [col_excecoes_user_alteracao]" &
                  " FROM Tbl_Excecoes"
        Try
            ' SqlDataAdapter.Fill opens and closes the connection itself, so there is no explicit
            ' Open or Close here.
            Dim reader As New SqlClient.SqlDataAdapter(comando, conexao)
            ' Set before Fill so that string comparisons in the table, as used by sorting and
            ' filtering, do not depend on the machine's regional settings.
            tabela.Locale = Globalization.CultureInfo.InvariantCulture
            reader.Fill(tabela)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message)
        End Try

        Return tabela
    End Function

End Class
