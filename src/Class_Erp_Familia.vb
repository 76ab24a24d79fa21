' Reads family rows from the USR_SOLRETOR3_VIEW_ERP_Familias view. GetLista returns all of them
' with code, description and Tipo. GetDados returns code and description for one code, and GetTipo
' returns only the Tipo of one code. Each method opens its own connection from
' Class_SolretorGlobais.conexao, runs on the caller's conn and trans when given, and closes its
' connection in Finally.
Imports System.Collections.Generic
Imports System.Data.SqlClient

Public Class Class_Erp_Familia

    Public Property codigo As String
    Public Property descricao As String
    Public Property Tipo As String

    Public Sub New()
        Me.codigo = String.Empty
        Me.descricao = String.Empty
        Me.Tipo = String.Empty
    End Sub

    Public Shared Function GetLista(Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_Erp_Familia)
        Dim sLista As New List(Of Class_Erp_Familia)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            ' ORDER BY 1 sorts by the view's first column, whichever it is. Columns are then read
            ' by name, so the view must expose Familia and Descricao for rows to be added.
            cmd.CommandText = "SELECT * FROM USR_SOLRETOR3_VIEW_ERP_Familias ORDER BY 1"
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Try
                        Dim sAux As New Class_Erp_Familia
                        sAux.codigo = reader("Familia")
                        sAux.descricao = If(IsDBNull(reader("Descricao")), "", reader("Descricao"))
                        ' Tipo is read in its own Try. A NULL Tipo, or a view without that column,
                        ' leaves Tipo empty but still adds the row.
                        Try
                            sAux.Tipo = CStr(reader("Tipo"))
                        Catch ex As Exception
                        End Try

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

    Public Shared Function GetDados(codigo As String,
                                    Optional conn As SqlConnection = Nothing,
                                    Optional trans As SqlTransaction = Nothing) As Class_Erp_Familia
        Dim familia As New Class_Erp_Familia
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT Familia, Descricao FROM USR_SOLRETOR3_VIEW_ERP_Familias WHERE Familia = @Familia"
            cmd.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = codigo
            Using reader As SqlDataReader = cmd.ExecuteReader()
                ' No match makes the column read throw, and the Catch returns a family with empty
                ' code and description. This query never reads Tipo, so it stays empty even when
                ' the code is found.
                reader.Read()
                Try
                    familia.codigo = reader("Familia")
                    familia.descricao = If(IsDBNull(reader("Descricao")), "", reader("Descricao"))
                Catch ex As Exception
                End Try

                reader.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            sqlConnection1.Close()
        End Try
        Return familia
    End Function


    Public Shared Function GetTipo(codigo As String,
                    Optional conn As SqlConnection = Nothing,
                    Optional trans As SqlTransaction = Nothing) As String
        Dim res As String = String.Empty
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT Tipo FROM USR_SOLRETOR3_VIEW_ERP_Familias WHERE Familia = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            ' No match returns Nothing from ExecuteScalar. A NULL Tipo raises InvalidCastException
            ' on the string conversion, which is caught, so String.Empty comes back. Any other
            ' exception, including SqlException, propagates after Finally closes the connection.
            res = cmd.ExecuteScalar()
        Catch ex As InvalidCastException
        Finally
            sqlConnection1.Close()
        End Try
        Return res
    End Function

End Class
