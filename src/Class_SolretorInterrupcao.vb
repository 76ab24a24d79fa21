' Holds one interruption type (a code and a description) and loads every row of
' Mov_TiposInterrupcao into a list of these objects. GetLista opens its own connection from
' Class_SolretorGlobais.conexao, fills one new instance per row and closes the connection in
' Finally, so callers need no setup.
Imports System.Data.SqlClient

Public Class Class_SolretorInterrupcao

#Region "Propriedades"

    Private intCodigo As Integer
    Public Property codigo() As Integer
        Get
            Return intCodigo
        End Get
        Set(ByVal value As Integer)
            intCodigo = value
        End Set
    End Property

    Private strDescricao As String
    Public Property descricao() As String
        Get
            Return strDescricao
        End Get
        Set(ByVal value As String)
            strDescricao = value
        End Set
    End Property

#End Region

#Region "Listas"

    ''' <summary>
    ''' If opening or querying fails, the outer Catch discards the error and the caller gets an
    ''' empty or partial list. No ORDER BY is sent, so row order is whatever SQL Server returns.
    ''' </summary>
    Public Shared Function GetLista() As List(Of Class_SolretorInterrupcao)
        Dim lista As New List(Of Class_SolretorInterrupcao)()
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand()
        Dim dr As SqlDataReader
        Try
            conn.Open()

            cmd.Connection = conn
            cmd.CommandText = "SELECT [Codigo]," &
                                    " [Descricao]" &
                                " FROM [Mov_TiposInterrupcao]"
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                Dim item As New Class_SolretorInterrupcao

                ' A row whose Codigo or Descricao cannot be cast, such as a NULL Descricao (DBNull
                ' does not convert to String), is skipped without ending the whole read.
                Try
                    With item
                        .codigo = CType(dr("Codigo"), Integer)
                        .descricao = CType(dr("Descricao"), String)
                    End With

                    lista.Add(item)
                Catch ex As Exception
                    Continue Do
                Finally
                    item = Nothing
                End Try

            Loop
            dr.Close()

        Catch ex As Exception
        Finally
            conn.Close()
            dr = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return lista
    End Function

#End Region

End Class
