' Reads and writes rows of Tbl_TiposProduto, each holding a code and a description. Each insert,
' update or delete that does not throw is followed by a row in Tbl_Notificacoes. That row records
' the code, the description, a fixed form and action label, the current user and the local time.
' The public members are Shared, and each one builds its own connection from
' Class_SolretorGlobais.conexao, so nothing is kept between calls. SelectQuery returns the whole
' table with display-ready column names.
Imports System.Data.SqlClient
Public Class Class_PlasTiposProduto

    Private cn As New SqlConnection(Class_SolretorGlobais.conexao)
    Private command As New SqlCommand

    ''' <summary>
    ''' Runs any command text on a local connection and command, which shadow the class fields of
    ''' the same names. Errors appear in a message box, and the Finally closes the connection either
    ''' way.
    ''' </summary>
    Private Sub ExecuteQuery(query As String)
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand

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

    ''' <summary>
    ''' Writes in two steps on one connection and one command: the insert first, then the
    ''' notification. cn.Open sits before the Try, so a failure to connect reaches the caller
    ''' instead of a message box.
    ''' </summary>
    Public Shared Sub InsertQuery(codigo As String, descricao As String)
        Dim cn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command = New SqlCommand()

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "INSERT INTO Tbl_TiposProduto (strCodTipos, strDescricao) values (@codigo, @descricao)"

            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            ' Leaving here skips the notification when the insert fails; the Finally still closes
            ' the connection on the way out.
            Exit Sub
        Finally
            cn.Close()
        End Try

        '' Grava Notificação

        cn.Open()

        Try
            ' The closed connection is reopened and the same command reused. The @codigo and
            ' @descricao parameters from the insert stay in its Parameters collection, so the
            ' notification binds its values under new names.
            command.Connection = cn

            ' The time is written as a literal in year-month-day hours:minutes:seconds form on a
            ' 24-hour local clock, so 2 PM is stored with hour 14. Only the caller-supplied values
            ' go through parameters.
            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, " &
                                  "strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, " &
                                  "@descricaoNoti, 'Gestão de Produtos', 'Novo tipo de produto adicionado', " &
                                  "@utilizadorNoti, '" + Format(Now(), "yyyy-MM-dd HH:mm:ss") + "')"

            command.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            command.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = If(Class_SolretorGlobais.GlobalUtilizador, "")

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Matches the row by intId, so the code itself can be changed. The row count from
    ''' ExecuteNonQuery is not checked, so the notification is written even when no row has that id.
    ''' </summary>
    Public Shared Sub UpdateQuery(id As Integer, codigo As String, descricao As String)
        Dim cn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command = New SqlCommand()

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "UPDATE Tbl_TiposProduto SET strCodTipos = @codigo, strDescricao = @descricao WHERE intId = @id"

            command.Parameters.Add("@id", SqlDbType.Int).Value = id
            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Exit Sub
        Finally
            cn.Close()
        End Try

        '' Grava Notificação

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, " &
                                  "strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, " &
                                  "@descricaoNoti, 'Gestão de Produtos', 'Atualização de tipo de produto', " &
                                  "@utilizadorNoti, '" + Format(Now(), "yyyy-MM-dd HH:mm:ss") + "')"

            ' The notification records the new code and description, not the values that were
            ' replaced.
            command.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            command.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = If(Class_SolretorGlobais.GlobalUtilizador, "")

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fill opens and closes the connection itself, so no explicit Open is needed. On error the
    ''' message is shown and the table created above is still returned, so the result is never
    ''' Nothing.
    ''' </summary>
    Public Shared Function SelectQuery() As DataTable
        Dim output As New DataTable
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand()
        command.Connection = cn
        command.CommandText = "Select intId AS ID, strCodTipos AS Código, strDescricao AS Descrição FROM Tbl_TiposProduto"
        Dim da As SqlDataAdapter

        Try
            da = New SqlDataAdapter(command)
            ' The invariant culture fixes how the DataTable compares and sorts strings, whatever
            ' the machine's regional settings.
            output.Locale = System.Globalization.CultureInfo.InvariantCulture
            da.Fill(output)
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try

        Return output
    End Function

    ''' <summary>
    ''' Deletes by code, not by id, so every row carrying that code is removed; descricao is used
    ''' only in the notification.
    ''' </summary>
    Public Shared Sub DeleteQuery(codigo As String, descricao As String)
        Dim cn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command = New SqlCommand()

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "DELETE FROM Tbl_TiposProduto WHERE strCodTipos = @codigo"

            ' A Nothing code becomes an empty string, which makes the DELETE target rows whose
            ' code is empty.
            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = If(codigo, "")

            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Exit Sub
        Finally
            cn.Close()
        End Try

        '' Grava Notificação

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, " &
                                  "strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, " &
                                  "@descricaoNoti, 'Gestão de Produtos', " &
                                  "'Remoção de tipo de produto', @utilizadorNoti, '" +
                                  Format(Now(), "yyyy-MM-dd HH:mm:ss") + "')"

            command.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = If(codigo, "")
            command.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            command.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = If(Class_SolretorGlobais.GlobalUtilizador, "")

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            cn.Close()
        End Try
    End Sub

End Class
