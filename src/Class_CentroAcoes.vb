Imports System.Data.SqlClient

''' <summary>
''' Reads the actions recorded in Tbl_Notificacoes (written by the Plas* classes and the other
''' management classes) for the action centre. Fill opens and closes the connection itself; on
''' error the message is shown and the table comes back empty or partly filled.
''' </summary>
Public Class Class_CentroAcoes
    Private Const SelectNotificacoes As String = "Select strCodNotificacao AS Código, strDescricao AS Descrição, strFormAcao AS Separador, strTipoAcao AS [Tipo de Ação], strUtilizador AS Utilizador, dtmDate AS Data FROM Tbl_Notificacoes"

    Private Shared Function Preencher(ByVal cmd As SqlCommand) As DataTable
        Dim dt As New DataTable
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)

        cmd.Connection = sqlConnection1
        Try
            Dim da As New SqlDataAdapter(cmd)
            dt.Locale = System.Globalization.CultureInfo.InvariantCulture
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        End Try

        Return dt
    End Function

    Shared Function SelectQuery() As DataTable
        Return Preencher(New SqlCommand(SelectNotificacoes & " ORDER BY dtmDate DESC"))
    End Function

    ''' <summary>
    ''' Rows whose code, description, separator, action type or user contain the text.
    ''' </summary>
    Shared Function SelectPesquisa(ByVal texto As String) As DataTable
        Dim cmd As New SqlCommand(SelectNotificacoes & " WHERE strCodNotificacao LIKE @texto OR strDescricao LIKE @texto OR strFormAcao LIKE @texto OR strTipoAcao LIKE @texto OR strUtilizador LIKE @texto ORDER BY dtmDate DESC")
        cmd.Parameters.Add("@texto", SqlDbType.NVarChar).Value = "%" & texto & "%"
        Return Preencher(cmd)
    End Function

    Shared Function SelectSeparadores() As DataTable
        Return Preencher(New SqlCommand("Select DISTINCT strFormAcao AS Separador FROM Tbl_Notificacoes ORDER BY strFormAcao"))
    End Function

    Shared Function SelectTiposAcao() As DataTable
        Return Preencher(New SqlCommand("Select DISTINCT strTipoAcao AS [Tipo de Ação] FROM Tbl_Notificacoes ORDER BY strTipoAcao"))
    End Function
End Class
