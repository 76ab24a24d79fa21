''' <summary>
''' Manages the urgency types kept in Tbl_Urgencia through shared methods that insert, update, list
''' and delete rows, each opening and closing its own SqlConnection from the global conexao string.
''' Every write runs in two steps: first the change to Tbl_Urgencia, then a matching row in
''' Tbl_Notificacoes with a fixed form label, an action text, the current user and a timestamp. A
''' Catch that exits the method stops the second step, so a notification is written only after the
''' change itself did not fail. Errors are shown in a message box and are not passed on to the
''' caller.
''' </summary>
Public Class Class_SolretorUrgencias
    Dim cn As New SqlClient.SqlConnection(conexao)
    Dim command As New SqlClient.SqlCommand


    ''' <summary>
    ''' Runs the given text as a non-query on a fresh connection. Failures are shown, not rethrown,
    ''' so the caller cannot tell whether the statement ran.
    ''' </summary>
    Private Sub ExecuteQuery(query As String)
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim command As New SqlClient.SqlCommand
        ' Open is outside the Try, so a failure to connect reaches the caller instead of the
        ' message box, here and in every method below.
        cn.Open()
        Try
            command.Connection = cn
            command.CommandText = query
            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            cn.Close()
        End Try
    End Sub

    '----------------------------------------------------------------INSERT DA TABELA-------------------------------------------------------------
    Public Shared Sub InsertQuery(ByVal codigo As String, ByVal descricao As String)
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim command As New SqlClient.SqlCommand
        cn.Open()

        Try
            command.Connection = cn
            command.CommandText = "INSERT INTO Tbl_Urgencia (strCodigoUrgencia, strDescricao) values (@codigo, @descricao)"
            ' Parameters are typed VarChar and bound by name, so the code and description go into
            ' the statement as values.
            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            ' Finally still closes the connection before this exit, and leaving here skips the
            ' notification for an insert that failed.
            Exit Sub
        Finally
            cn.Close()
        End Try

        'Inserir trigger notificação-----------------------------------------------------------------------------------
        cn.Open()
        Try
            command.Connection = cn
            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Urgências', 'Novo tipo de urgência adicionado', @utilizadorNoti, @dataNoti)"
            command.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            ' A user that is Nothing is logged as an empty string.
            command.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = If(GlobalUtilizador, "")
            ' The timestamp is sent as text. HH is the 24-hour clock, so half past two in the
            ' afternoon is written as 14:30:00.
            command.Parameters.Add("@dataNoti", SqlDbType.VarChar).Value = Format(Now, "yyyy-MM-dd HH:mm:ss")

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            cn.Close()
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------UPDATE DA TABELA-------------------------------------------------------------
    Public Shared Sub UpdateQuery(ByVal id As Integer, ByVal codigo As String, ByVal descricao As String)
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim command As New SqlClient.SqlCommand
        cn.Open()
        Try
            command.Connection = cn
            ' The row is found by intId, so its code can be changed. The notification logs the new
            ' code and description.
            command.CommandText = "UPDATE Tbl_Urgencia SET strCodigoUrgencia = @codigo, strDescricao = @descricao WHERE intId = @id"
            command.Parameters.Add("@id", SqlDbType.Int).Value = id
            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            ' As in the insert, a failed update ends here with no notification.
            Exit Sub
        Finally
            cn.Close()
        End Try

        'Inserir update de notificação
        cn.Open()
        Try
            command.Connection = cn
            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Urgências', 'Atualização de tipo de urgência', @utilizadorNoti, @dataNoti)"
            command.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            command.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = If(GlobalUtilizador, "")
            command.Parameters.Add("@dataNoti", SqlDbType.VarChar).Value = Format(Now, "yyyy-MM-dd HH:mm:ss")

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            cn.Close()
        End Try

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------

    '--------------------------------------------------------------SELECT DA TABELA---------------------------------------------------------------
    Public Shared Function SelectQuery() As DataTable
        Dim dt As New DataTable
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim command As New SqlClient.SqlCommand
        command.Connection = cn
        ' The aliases rename the columns to ID, Código and Descrição for the caller's display.
        command.CommandText = "Select intId AS ID, strCodigoUrgencia AS Código, strDescricao AS Descrição FROM Tbl_Urgencia"

        Try
            ' The connection is never opened here. Fill opens a closed connection itself and
            ' closes it again when done.
            Dim da As New SqlClient.SqlDataAdapter(command)
            dt.Locale = System.Globalization.CultureInfo.InvariantCulture
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
        ' On an error the table comes back empty or partly filled. The caller cannot tell this
        ' from a table with no rows.
        Return dt
    End Function
    '---------------------------------------------------------------------------------------------------------------------------------------------

    '--------------------------------------------------------------DELETE DA TABELA---------------------------------------------------------------
    Public Shared Sub DeleteQuery(ByVal codigo As String, ByVal descricao As String)
        Dim cn As New SqlClient.SqlConnection(conexao)
        Dim command As New SqlClient.SqlCommand
        cn.Open()
        Try
            command.Connection = cn
            ' Rows are matched by code, not by id, so every row with that code is removed. The
            ' description is used only in the notification.
            command.CommandText = "DELETE FROM Tbl_Urgencia WHERE strCodigoUrgencia=@codigo"
            ' A null code is sent as an empty string, here and in the notification below.
            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = If(codigo, "")
            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            ' A failed delete ends here without a notification.
            Exit Sub
        Finally
            cn.Close()
        End Try

        'Inserir delete de notificação
        cn.Open()
        Try
            command.Connection = cn
            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Urgências', 'Remoção de tipo de urgência', @utilizadorNoti, @dataNoti)"
            command.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = If(codigo, "")
            command.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            command.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = If(GlobalUtilizador, "")
            command.Parameters.Add("@dataNoti", SqlDbType.VarChar).Value = Format(Now, "yyyy-MM-dd HH:mm:ss")

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            cn.Close()
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------------
End Class
