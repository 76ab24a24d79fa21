' Maintains the Tbl_Impressao table of print types, one code and description per row, and logs
' each change to Tbl_Notificacoes. Insert, update and delete each run two steps through one
' SqlConnection and one SqlCommand: first the change, then a notification row tagged 'Gestão de
' Impressões' with the code, description, current user and the client's clock. The connection is
' opened before each step and closed in its Finally. If the change step fails after opening, the
' error is rethrown to the caller, so no notification is written for it. SelectQuery reads the
' whole table into a DataTable for display.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class Class_PlasImpressao
    ''' <summary>
    ''' Instance fields; each Shared method below creates its own connection and command per call
    ''' and does not use these.
    ''' </summary>
    Dim cn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
    Dim command As New SqlCommand
    ''' <summary>
    ''' Runs one SQL text with no parameters on a fresh connection. Errors after Open are shown in a
    ''' message box and not rethrown, so the caller cannot tell that the statement failed.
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
    ''' Open() sits outside the Try, so a connection failure reaches the caller and no notification
    ''' is written. Errors after opening appear in a message box and are then rethrown, so the
    ''' notification step does not run.
    ''' </summary>
    Shared Sub InsertQuery(ByVal codigo As String, ByVal descricao As String)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Impressao (strCodImpressao, strDescricao) values (@codigo, @descricao)"

            ' Both values are sent as VarChar parameters, so quotes inside a code or description
            ' reach the table as typed.
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            ' Throw runs after the Finally below has closed the connection, and it leaves the
            ' method before the notification step.
            Throw
        Finally
            sqlConnection1.Close()
        End Try


        ' The same connection object is opened again after the Finally closed it; a closed
        ' SqlConnection can be reopened.
        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            ' dtmDate comes from the client's clock as text in 24-hour form, so 2 PM is written
            ' with hour 14; the action columns are fixed literals for this screen.
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Impressões', 'Novo tipo de impressão adicionado', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

            ' cmd still holds @codigo and @descricao from the first step, so the notification adds
            ' new names rather than adding those names a second time.
            cmd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            ' Concatenating with an empty literal gives a String even when GlobalUtilizador is
            ' Nothing.
            cmd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador & ""

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' Unlike the first step, a failed notification is not rethrown, so the change stays in
            ' Tbl_Impressao without a log row.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            sqlConnection1.Close()
        End Try
    End Sub

    Shared Sub UpdateQuery(ByVal id As Integer, ByVal codigo As String, ByVal descricao As String)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "UPDATE Tbl_Impressao SET strCodImpressao = @codigo, strDescricao = @descricao WHERE intId = @id"

            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            ' The affected-row count is ignored, so an id with no matching row still gets an
            ' 'Atualização de tipo de impressão' notification.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Throw
        Finally
            sqlConnection1.Close()
        End Try


        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Impressões', 'Atualização de tipo de impressão', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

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
    ''' The column aliases (ID, Código, Descrição) become the DataTable's column names. Fill opens
    ''' and closes the connection itself, so Open is not called here.
    ''' </summary>
    Shared Function SelectQuery() As DataTable
        Dim dt As New DataTable
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        cmd.Connection = sqlConnection1
        cmd.CommandText = "Select intId AS ID, strCodImpressao AS Código, strDescricao AS Descrição FROM Tbl_Impressao"

        Try
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter(cmd)

            ' InvariantCulture sets how the table compares strings when sorting and filtering,
            ' whatever the user's regional settings are.
            dt.Locale = System.Globalization.CultureInfo.InvariantCulture

            da.Fill(dt)

        Catch ex As Exception
            ' On error the message is shown, and the empty or partly filled table is still
            ' returned.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' descricao only feeds the notification. The delete matches on the code alone, so two rows
    ''' with code 'A1' are both removed and one notification is written.
    ''' </summary>
    Shared Sub DeleteQuery(ByVal codigo As String, ByVal descricao As String)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "DELETE FROM Tbl_Impressao WHERE strCodImpressao=@codigo"

            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo

            ' Zero matching rows is not an error here, so a removal is logged even when nothing
            ' was deleted.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Throw
        Finally
            sqlConnection1.Close()
        End Try


        sqlConnection1.Open()
        Try
            cmd.Connection = sqlConnection1
            cmd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Impressões', 'Remoção de tipo de impressão', @utilizadorNoti, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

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
End Class
