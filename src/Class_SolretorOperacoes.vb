Imports System
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Common

''' <summary>
''' Each method opens its own connection from Class_SolretorGlobais.conexao and closes it before
''' returning. Errors are shown in a message box; a failed insert, update or delete is then rethrown.
''' </summary>
Public Class Class_SolretorOperacoes
    'Variavel global para guardar o objecto command.
    Dim command As New SqlCommand
    ' Metodos simplificados para correr os comandos Sql nas tabelas correspondentes.
    Private Sub ExecuteQuery(ByVal query As String)
        'Variaveis auxiliares para executar o comando Sql.
        Dim cmn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmnd As New SqlCommand

        'Abrir conexao
        cmn.Open()

        'Executar o comando
        Try
            cmnd.Connection = cmn
            cmnd.CommandText = query
            ' The query text runs exactly as given, with no parameters.
            cmnd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            'Fechar conexao
            cmn.Close()
        End Try
    End Sub

    ' Metodo estatico para inserir registos na tabela.
    Public Shared Sub InsertQuery(ByVal codigo As String, ByVal descricao As String)
        'Variaveis auxiliares para executar o comando Sql.
        Dim cmn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmnd As New SqlCommand

        'Abrir conexao
        cmn.Open()

        'Executar o comando
        Try
            cmnd.Connection = cmn
            cmnd.CommandText = "INSERT INTO Tbl_Operacoes (strCodOperacao, strDescricao) values (@codigo, @descricao)"
            cmnd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmnd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            cmnd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Throw
        Finally
            'Fechar conexao
            cmn.Close()
        End Try

        'Abrir conexao
        cmn.Open()

        'Executar o comando
        Try
            ' cmnd still carries the parameters from the first statement, so the notification
            ' parameters need different names (@codigoNoti and so on) to avoid clashing with
            ' @codigo and @descricao.
            cmnd.Connection = cmn
            cmnd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Operações', 'Novo tipo de operação adicionado', @utilizadorNoti, @dataNoti)"
            cmnd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmnd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            cmnd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            ' The timestamp is sent as text in local time on a 24-hour clock, for example 14:07:09
            ' rather than 2:07 PM.
            cmnd.Parameters.Add("@dataNoti", SqlDbType.VarChar).Value = Format(Now, "yyyy-MM-dd HH:mm:ss")
            cmnd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            'Fechar conexao
            cmn.Close()
        End Try
    End Sub

    ' Metodo estatico para atualizar registos existentes na tabela.
    Public Shared Sub UpdateQuery(ByVal id As Integer, ByVal codigo As String, ByVal descricao As String)
        'Variaveis auxiliares para executar o comando Sql.
        Dim cmn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmnd As New SqlCommand

        'Abrir conexao
        cmn.Open()

        'Executar o comando
        Try
            cmnd.Connection = cmn
            cmnd.CommandText = "UPDATE Tbl_Operacoes SET strCodOperacao = @codigo, strDescricao = @descricao WHERE intId = @id"
            cmnd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmnd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmnd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            cmnd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Throw
        Finally
            'Fechar conexao
            cmn.Close()
        End Try

        'Abrir conexao
        cmn.Open()

        'Executar o comando
        Try
            ' The @id, @codigo and @descricao parameters stay attached to cmnd, so the
            ' notification uses distinct names. This insert runs even when the UPDATE matched no
            ' row.
            cmnd.Connection = cmn
            cmnd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Operações', 'Atualização de tipo de operação', @utilizadorNoti, @dataNoti)"
            cmnd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmnd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            cmnd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            cmnd.Parameters.Add("@dataNoti", SqlDbType.VarChar).Value = Format(Now, "yyyy-MM-dd HH:mm:ss")
            cmnd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            'Fechar conexao
            cmn.Close()
        End Try
    End Sub

    ' Metodo estatico para selecionar tudo os registos de uma tabela.
    Public Shared Function SelectQuery() As DataTable
        Dim DT As New DataTable

        Dim cmn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmnd As New SqlCommand

        cmnd.Connection = cmn

        'Executar o comando
        cmnd.CommandText = "Select intId AS ID, strCodOperacao AS Código, strDescricao AS Descrição FROM Tbl_Operacoes"

        Try
            Dim da As New SqlDataAdapter(cmnd)
            ' Invariant culture keeps sorting and filtering of the table independent of the
            ' machine's regional settings.
            DT.Locale = CultureInfo.InvariantCulture
            ' Fill opens and closes the connection itself, which is why there is no explicit Open
            ' here.
            da.Fill(DT)

        Catch ex As Exception
            ' On failure the error is only shown, and the caller still receives a DataTable,
            ' possibly empty.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)

        End Try

        'Retornar a DataTable
        Return DT
    End Function

    ' Metodo estatico para eliminar uma linha da tabela.
    Public Shared Sub DeleteQuery(ByVal codigo As String, ByVal descricao As String)
        'Variaveis auxiliares para executar o comando Sql.
        Dim cmn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmnd As New SqlCommand

        'Abrir conexao
        cmn.Open()

        'Executar o comando
        Try
            cmnd.Connection = cmn
            ' Rows are matched by code, not by intId, so every row with this code is removed.
            ' descricao is used only in the notification.
            cmnd.CommandText = "DELETE FROM Tbl_Operacoes WHERE strCodOperacao=@codigo"
            cmnd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmnd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Throw
        Finally
            'Fechar conexao
            cmn.Close()
        End Try

        'Abrir conexao
        cmn.Open()

        'Executar o comando
        Try
            ' The parameters from the DELETE remain on cmnd, hence the separate *Noti names. The
            ' notification is written even if the DELETE removed nothing.
            cmnd.Connection = cmn
            cmnd.CommandText = "INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) values (@codigoNoti, @descricaoNoti, 'Gestão de Operações', 'Remoção de tipo de operação', @utilizadorNoti, @dataNoti)"
            cmnd.Parameters.Add("@codigoNoti", SqlDbType.VarChar).Value = codigo
            cmnd.Parameters.Add("@descricaoNoti", SqlDbType.VarChar).Value = descricao
            cmnd.Parameters.Add("@utilizadorNoti", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            cmnd.Parameters.Add("@dataNoti", SqlDbType.VarChar).Value = Format(Now, "yyyy-MM-dd HH:mm:ss")
            cmnd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        Finally
            'Fechar conexao
            cmn.Close()
        End Try
    End Sub
End Class
