''' <summary>
''' Reads article types (a code and a description) from a database view, either as the whole list
''' sorted by code or as the one entry for a given code. Both queries open their own connection, run
''' on the caller's connection and transaction when these are given, and close only their own.
''' Errors while reading a row are swallowed, so rows can be left out or fields left empty.
''' </summary>
Public Class Class_Erp_TipoArtigo


#Region "Construtores"



#End Region

#Region "Propriedades"


    ''' <summary>
    ''' Both fields start empty, and that is what a lookup with no match returns.
    ''' </summary>
    Public Property codigo As String = String.Empty
    Public Property descricao As String = String.Empty

#End Region

#Region "Funções e Métodos"

    Public Shared Function GetLista(Optional conn As SqlClient.SqlConnection = Nothing,
                Optional trans As SqlClient.SqlTransaction = Nothing) As List(Of Class_Erp_TipoArtigo)
        Dim list1 As List(Of Class_Erp_TipoArtigo) = New List(Of Class_Erp_TipoArtigo)
        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        cn.Open()
        ' A caller's connection takes precedence; the one opened above then sits idle and is still
        ' closed in Finally.
        cmd.Connection = If(conn, cn)
        If Not IsNothing(trans) Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT TipoArtigo, Descricao " &
                              "FROM USR_SOLRETOR3_VIEW_ERP_TiposArtigo " &
                              "ORDER BY TipoArtigo ASC"
            Using dr = cmd.ExecuteReader
                Do While dr.Read
                    ' A row whose code cannot be read is dropped without raising an error.
                    Try
                        Dim item As Class_Erp_TipoArtigo = New Class_Erp_TipoArtigo
                        item.codigo = dr("TipoArtigo")
                        item.descricao = If(IsDBNull(dr("Descricao")), "", dr("Descricao"))
                        list1.Add(item)
                    Catch ex As Exception

                    End Try
                Loop
                dr.Close()
            End Using

        Catch ex As Exception
            Throw
        Finally
            cn.Close()
        End Try

        ' Never Nothing: if the query fails, the error is passed on to the caller.
        Return list1
    End Function

    ''' <summary>
    ''' Ignores the instance it is called on and returns a new object.
    ''' </summary>
    Public Function GetDados(codigo As String,
               Optional conn As SqlClient.SqlConnection = Nothing,
                Optional trans As SqlClient.SqlTransaction = Nothing) As Class_Erp_TipoArtigo

        Dim item As Class_Erp_TipoArtigo = New Class_Erp_TipoArtigo
        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        cn.Open()
        cmd.Connection = If(conn, cn)
        If Not IsNothing(trans) Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT TipoArtigo, Descricao " &
                              "FROM USR_SOLRETOR3_VIEW_ERP_TiposArtigo " &
                              "WHERE TipoArtigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            Using dr = cmd.ExecuteReader
                ' Only the first matching row is used; with no row, the reads below fail inside
                ' the Try and the returned object keeps its empty fields.
                dr.Read()
                Try
                    item.codigo = dr("TipoArtigo")
                    item.descricao = dr("Descricao")
                Catch ex As Exception

                End Try
                dr.Close()
            End Using

        Catch ex As Exception
            Throw
        Finally
            cn.Close()
        End Try

        Return item
    End Function

#End Region

End Class
