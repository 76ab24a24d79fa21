' Reads and writes rows of Tbl_MotivosInterrupcao, each with a code and a description. Each
' insert, update or delete that does not throw is followed by a row in Tbl_Notificacoes labelled
' 'Gestão de Motivos de Interrupção'. That row records the code, the description, the action, the
' current user and the local time. Every public member is Shared and opens its own connection from
' Class_SolretorGlobais.conexao, so calls share no state. SelectQuery hands back the full table
' for display.
Imports System.Data.SqlClient
Public Class Class_SolretorMotInterrupcao

    Private cn As New SqlConnection(Class_SolretorGlobais.conexao)
    Private command As New SqlCommand

    ''' <summary>
    ''' Runs arbitrary command text on local objects that shadow the class fields cn and command; an
    ''' exception becomes a message box, and the Finally closes the connection.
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
    ''' Runs the insert and then the notification on the same connection and command. Because
    ''' cn.Open comes before the Try, a connection failure propagates to the caller rather than
    ''' being shown.
    ''' </summary>
    Public Shared Sub InsertQuery(codigo As String, descricao As String)
        Dim cn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command = New SqlCommand()

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "INSERT INTO Tbl_MotivosInterrupcao (strCodigo, strDescricao) values (@codigo, @descricao)"

            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            ' Returning from the Catch skips the notification when the insert throws; the Finally
            ' runs before the method exits.
            Return
        Finally
            cn.Close()
        End Try

        '' Grava Notificação

        cn.Open()

        Try
            ' The connection is reopened after Close and the command reused with its earlier
            ' @codigo and @descricao parameters still attached, hence the separate *Noti parameter
            ' names.
            command.Connection = cn

            ' The timestamp is concatenated in year-month-day hours:minutes:seconds form from the
            ' local 24-hour clock. Only the code, description and user are bound as parameters.
            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, " &
                                  "strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, " &
                                  "@descricaoNoti, 'Gestão de Motivos de Interrupção', 'Novo motivo de interrupção adicionado', " &
                                  "@utilizadorNoti, '" + Format(Now(), "yyyy-MM-dd HH:mm:ss") + "')"

            command.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            ' A Nothing user is stored as an empty string.
            command.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = If(Class_SolretorGlobais.GlobalUtilizador, "")

            command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The WHERE uses intId, so both code and description can be rewritten. An id that matches no
    ''' row still leads to a notification, because the affected-row count is ignored.
    ''' </summary>
    Public Shared Sub UpdateQuery(id As Integer, codigo As String, descricao As String)
        Dim cn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command = New SqlCommand()

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "UPDATE Tbl_MotivosInterrupcao SET strCodigo = @codigo, strDescricao = @descricao WHERE intId = @id"

            command.Parameters.Add("@id", SqlDbType.Int).Value = id
            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            command.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Return
        Finally
            cn.Close()
        End Try

        '' Grava Notificação

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, " &
                                  "strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, " &
                                  "@descricaoNoti, 'Gestão de Motivos de Interrupção', 'Atualização de motivo de interrupção', " &
                                  "@utilizadorNoti, '" + Format(Now(), "yyyy-MM-dd HH:mm:ss") + "')"

            ' The notification carries the values just written, not the previous ones.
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
    ''' The adapter opens and closes the connection during Fill. Columns are aliased to ID, Código
    ''' and Descrição for display. If Fill throws, the message is shown and the table created
    ''' beforehand is returned, never Nothing.
    ''' </summary>
    Public Shared Function SelectQuery() As DataTable
        Dim output As New DataTable
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand()
        command.Connection = cn
        command.CommandText = "Select intId AS ID, strCodigo AS Código, strDescricao AS Descrição FROM Tbl_MotivosInterrupcao"
        Dim da As SqlDataAdapter

        Try
            da = New SqlDataAdapter(command)
            ' Invariant culture keeps the table's string comparison and sorting independent of the
            ' machine's locale.
            output.Locale = System.Globalization.CultureInfo.InvariantCulture
            da.Fill(output)
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try

        Return output
    End Function

    ''' <summary>
    ''' Removes every row whose strCodigo equals the code, whatever its id; descricao only feeds the
    ''' notification text.
    ''' </summary>
    Public Shared Sub DeleteQuery(codigo As String, descricao As String)
        Dim cn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command = New SqlCommand()

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "DELETE FROM Tbl_MotivosInterrupcao WHERE strCodigo = @codigo"

            ' Nothing is turned into an empty string here, so the DELETE then matches rows with an
            ' empty code.
            command.Parameters.Add("@codigo", SqlDbType.VarChar).Value = If(codigo, "")

            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Return
        Finally
            cn.Close()
        End Try

        '' Grava Notificação

        cn.Open()

        Try
            command.Connection = cn

            command.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, " &
                                  "strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, " &
                                  "@descricaoNoti, 'Gestão de Motivos de Interrupção', " &
                                  "'Remoção de motivo de interrupção', @utilizadorNoti, '" +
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
