' Reads warehouse rows, each a code and a description, from the USR_SOLRETOR3_VIEW_ERP_Armazens
' view into Class_Erp_Armazem objects. The shared GetLista returns the whole list, and the
' instance method GetDados returns the row for one code. Both open their own connection from
' Class_SolretorGlobais.conexao and run the command on the caller's conn when one is given. They
' attach trans when one is given and close their own connection in Finally.
Imports System.Collections.Generic
Imports System.Data.SqlClient

Public Class Class_Erp_Armazem

    Public Property codigo As String
    Public Property descricao As String

    ''' <summary>
    ''' Empty strings rather than Nothing let callers use both fields without null checks, including
    ''' when GetDados finds no row.
    ''' </summary>
    Public Sub New()
        Me.codigo = String.Empty
        Me.descricao = String.Empty
    End Sub

    Public Shared Function GetLista(Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_Erp_Armazem)
        Dim sLista As New List(Of Class_Erp_Armazem)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT Armazem, Descricao FROM USR_SOLRETOR3_VIEW_ERP_Armazens "
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    ' A row whose Armazem or Descricao cannot become a string, such as a NULL, is
                    ' skipped by the Catch and the loop goes on to the next row.
                    Try
                        Dim sAux As New Class_Erp_Armazem
                        sAux.codigo = reader("Armazem")
                        sAux.descricao = reader("Descricao")
                        sLista.Add(sAux)
                    Catch ex As Exception
                    End Try

                End While
                reader.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            sqlConnection1.Close()
        End Try
        Return sLista
    End Function

    Public Function GetDados(codigo As String,
                        Optional conn As SqlConnection = Nothing,
                        Optional trans As SqlTransaction = Nothing) As Class_Erp_Armazem

        Dim Pag As New Class_Erp_Armazem
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT Armazem, Descricao FROM USR_SOLRETOR3_VIEW_ERP_Armazens WHERE Armazem = @Armazem"
            cmd.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = codigo
            Using reader As SqlDataReader = cmd.ExecuteReader()
                ' When no row matches, the column reads below throw and the inner Catch swallows
                ' the error. The caller then gets an object with empty codigo and descricao.
                reader.Read()
                Try
                    Pag.codigo = reader("Armazem")
                    Pag.descricao = reader("Descricao")
                Catch ex As Exception
                End Try

                reader.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            sqlConnection1.Close()
        End Try
        Return Pag
    End Function

End Class
