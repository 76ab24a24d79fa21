' Maintains Tbl_Maquinas, where each machine has a code, description, operation id and
' availability bit, and logs each change to Tbl_Notificacoes under 'Gestão de Máquinas'. Insert,
' update and delete each run the change and then a notification through the same connection and
' command, opening and closing the connection around each step. If the change step throws after
' opening, the error is shown and the method returns at once, so no notification is written and
' the caller gets no exception. SelectQuery lists the machines with their raw operation id, and
' SelectTiposOperacao lists Tbl_Operacoes codes and descriptions.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class Class_PlasMaquinas
    ''' <summary>
    ''' Instance fields; the Shared methods below create their own connection and command per call
    ''' instead.
    ''' </summary>
    Dim cn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
    Dim command As New SqlCommand
    ''' <summary>
    ''' Runs one SQL text with no parameters on a fresh connection; errors after Open are shown in a
    ''' message box and swallowed.
    ''' </summary>
    Private Sub ExecuteQuery(ByVal query As String)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = query
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            sqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' New machines are always stored with bitDisponivel '1', which SQL Server converts to bit 1.
    ''' Open() failures reach the caller. Later errors are only shown in a message box, and a
    ''' failed insert skips the notification.
    ''' </summary>
    Shared Sub InsertQuery(ByVal codigo As String, ByVal descricao As String, ByVal idOperacao As Integer)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Maquinas (strCodMaquina, strDescricao, intIdOperacao, bitDisponivel) values (@codigo, @descricao, @idOperacao, '1')"

            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            ' idOperacao is added as a VarChar parameter, so the Integer goes as text, 7 as '7',
            ' and SQL Server converts it to the column's type.
            cmd.Parameters.Add("@idOperacao", SqlDbType.VarChar).Value = idOperacao

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            ' Return inside Catch still runs Finally, so the connection is closed before leaving,
            ' and the notification step below is skipped.
            Return
        Finally
            sqlConnection1.Close()
        End Try


        ' The connection closed in the Finally is opened again for the second step.
        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Máquinas', 'Nova máquina adicionada', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

            ' cmd keeps the three parameters from the insert, so the notification uses new names
            ' with the Noti suffix.
            cmd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            ' Concatenating with an empty literal gives a String even when GlobalUtilizador is
            ' Nothing.
            cmd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador & ""

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed notification is shown but not returned to the caller, and the machine row
            ' stays inserted.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            sqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites code, description and operation of the row with that intId; bitDisponivel keeps its
    ''' current value.
    ''' </summary>
    Shared Sub UpdateQuery(ByVal id As Integer, ByVal codigo As String, ByVal descricao As String, ByVal idOperacao As Integer)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "UPDATE Tbl_Maquinas SET strCodMaquina = @codigo, strDescricao = @descricao, intIdOperacao = @idOperacao WHERE intId = @id"

            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            cmd.Parameters.Add("@idOperacao", SqlDbType.VarChar).Value = idOperacao

            ' The affected-row count is ignored, so an unknown id still leads to an 'Atualização
            ' de máquina' notification.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            ' Leaving here skips the notification; Finally still closes the connection.
            Return
        Finally
            sqlConnection1.Close()
        End Try


        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Máquinas', 'Atualização de máquina', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

            cmd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            cmd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador & ""

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            sqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Operação holds the stored intIdOperacao number, not a description. Fill opens and closes the
    ''' connection by itself.
    ''' </summary>
    Shared Function SelectQuery() As DataTable
        Dim dt As New DataTable
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        cmd.Connection = sqlConnection1
        cmd.CommandText = "Select intId AS ID, strCodMaquina AS Código, strDescricao AS Descrição, intIdOperacao AS Operação FROM Tbl_Maquinas"

        Try
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter(cmd)

            dt.Locale = System.Globalization.CultureInfo.InvariantCulture

            da.Fill(dt)

        Catch ex As Exception
            ' On error the empty or partly filled table is still returned after the message.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Deletes only rows that match both code and operation: 'M1' under operation 3 is removed
    ''' while 'M1' under operation 5 stays. descricao only feeds the notification.
    ''' </summary>
    Shared Sub DeleteQuery(ByVal codigo As String, ByVal descricao As String, ByVal idOperacao As Integer)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "DELETE FROM Tbl_Maquinas WHERE strCodMaquina=@codigo AND intIdOperacao=@idOperacao"

            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            ' Here idOperacao is added with type Int, while the insert and update send it as
            ' VarChar.
            cmd.Parameters.Add("@idOperacao", SqlDbType.Int).Value = idOperacao

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            ' A failed delete returns before logging; the connection is closed by Finally.
            Return
        Finally
            sqlConnection1.Close()
        End Try


        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Máquinas', 'Remoção de máquina', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

            cmd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            cmd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador & ""

            ' A removal is logged even when no row matched, since the delete's row count is not
            ' checked.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            sqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the code and description columns of Tbl_Operacoes, with the aliases Código and
    ''' Descrição as column names.
    ''' </summary>
    Shared Function SelectTiposOperacao() As DataTable
        Dim dt As New DataTable
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        cmd.Connection = sqlConnection1
        cmd.CommandText = "Select strCodOperacao AS Código, strDescricao AS Descrição FROM Tbl_Operacoes"

        Try
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter(cmd)

            dt.Locale = System.Globalization.CultureInfo.InvariantCulture

            da.Fill(dt)

        Catch ex As Exception
            ' The message is shown and the table returned as filled so far, possibly empty.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        End Try

        Return dt
    End Function
End Class
