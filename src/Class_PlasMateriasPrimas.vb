' Maintains Tbl_TiposMatPrima, the raw-material types with a code and description, and logs each
' insert, update and delete to Tbl_Notificacoes under 'Gestão de Matérias Primas'. Each write
' method runs the change and then the notification through one SqlConnection and one SqlCommand,
' reopening the connection for the second step. A failed change is shown in a message box and ends
' the method before the notification, without an exception for the caller. A failed notification
' is also only shown and leaves the change in place. SelectQuery returns the whole table with
' display aliases as column names.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class Class_PlasMateriasPrimas
    ''' <summary>
    ''' Instance fields; every Shared method below opens its own connection per call rather than
    ''' using these.
    ''' </summary>
    Dim cn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
    Dim command As New SqlCommand
    ''' <summary>
    ''' Executes one SQL text with no parameters; errors after Open are shown and swallowed, and
    ''' Finally closes the connection.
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
    ''' Open() failures reach the caller and skip the notification. Errors after opening are only
    ''' shown in a message box, and a failed insert skips the notification.
    ''' </summary>
    Shared Sub InsertQuery(ByVal codigo As String, ByVal descricao As String)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_TiposMatPrima (strCodMateria, strDescricao) values (@codigo, @descricao)"

            ' Values travel as VarChar parameters, so a description containing quotes is stored as
            ' typed.
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            ' Return in Catch still runs Finally, closing the connection, and skips the
            ' notification below.
            Return
        Finally
            sqlConnection1.Close()
        End Try


        ' The connection closed by the Finally is reopened; cmd keeps its connection and its first
        ' parameters.
        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Matérias Primas', 'Novo tipo de matéria prima adicionado', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

            ' @codigo and @descricao are still on cmd, so these parameters take different names.
            cmd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            ' Concatenating with an empty literal yields a String even when GlobalUtilizador is
            ' Nothing.
            cmd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador & ""

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' A notification error is only shown, and the new material type stays in the table.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            sqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Changes code and description of the row with that intId; the notification records the new
    ''' values, not the old ones.
    ''' </summary>
    Shared Sub UpdateQuery(ByVal id As Integer, ByVal codigo As String, ByVal descricao As String)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "UPDATE Tbl_TiposMatPrima SET strCodMateria = @codigo, strDescricao = @descricao WHERE intId = @id"

            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            ' The affected-row count is not checked, so an id with no row still produces an update
            ' notification.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            ' A failed update leaves before logging, with the connection closed by Finally.
            Return
        Finally
            sqlConnection1.Close()
        End Try


        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            ' dtmDate is taken from the client's clock in 24-hour form, so 2 PM is written with
            ' hour 14.
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Matérias Primas', 'Atualização de tipo de matéria prima', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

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
    ''' Loads every row of Tbl_TiposMatPrima; Fill opens and closes the connection itself.
    ''' </summary>
    Shared Function SelectQuery() As DataTable
        Dim dt As New DataTable
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        cmd.Connection = sqlConnection1
        cmd.CommandText = "Select intId AS ID, strCodMateria AS Código, strDescricao AS Descrição FROM Tbl_TiposMatPrima"

        Try
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter(cmd)

            ' InvariantCulture makes sorting and filtering on this table independent of the user's
            ' regional settings.
            dt.Locale = System.Globalization.CultureInfo.InvariantCulture

            da.Fill(dt)

        Catch ex As Exception
            ' The table is still returned after an error, empty or partly filled.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' descricao is used only for the notification; the delete matches on code alone, so all rows
    ''' with code 'MP1' are removed by one call.
    ''' </summary>
    Shared Sub DeleteQuery(ByVal codigo As String, ByVal descricao As String)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "DELETE FROM Tbl_TiposMatPrima WHERE strCodMateria=@codigo"

            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo

            ' Zero deleted rows is not treated as an error, so a removal is logged even when no
            ' row matched.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Return
        Finally
            sqlConnection1.Close()
        End Try


        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Matérias Primas', 'Remoção de tipo de matérias prima', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

            cmd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            cmd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador & ""

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed notification is only shown; the deletion has already taken effect.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            sqlConnection1.Close()
        End Try
    End Sub
End Class
