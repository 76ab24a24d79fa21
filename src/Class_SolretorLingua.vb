' Reads the language list from USR_SOLRETOR3_Idiomas into a DataTable sorted by language name,
' with columns renamed ID, Abreviatura, Idioma and Língua Base for display.
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Classe responsável pelas querys da entidade Linguas.
''' </summary>
Public Class Class_SolretorLingua

#Region "Views"

    ''' <summary>
    ''' Devolve os dados de todas as línguas do utilizador
    ''' </summary>
    ''' <returns>DataTable</returns>
    Public Shared Function GetView(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As DataTable
        Dim dt As New DataTable()
        Dim connl As New SqlConnection(Class_SolretorGlobais.conexaolog)
        Dim cmd As New SqlCommand

        ' A caller-supplied connection and transaction take precedence, so the read can run inside
        ' an open transaction. Otherwise the local conexaolog connection is used, and
        ' SqlDataAdapter.Fill opens and closes it itself.
        cmd.Connection = If(conn, connl)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If

        cmd.CommandText = "SELECT intId AS ID," &
                                 " strAbreviatura AS Abreviatura," &
                                 " strLingua AS Idioma," &
                                 " bitLinguaBase AS [Língua Base]" &
                            " FROM USR_SOLRETOR3_Idiomas" &
                            " ORDER BY strLingua"

        Try
            Dim da As New SqlDataAdapter(cmd)
            dt.Locale = CultureInfo.InvariantCulture
            da.Fill(dt)
        Catch sqlEx As SqlException
            ' On a SQL error the user sees a message box, and the table is still returned, empty
            ' or partly filled.
            MsgBox(sqlEx.Message)
        End Try

        Return dt
    End Function

#End Region

End Class
