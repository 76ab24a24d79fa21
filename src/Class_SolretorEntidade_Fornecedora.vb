Imports System.Data.SqlClient

''' <summary>
''' Supplier entity type read from Tbl_TiposEntidades_Fornecedoras. Only the id and the name are
''' kept.
''' </summary>
Public Class Class_SolretorEntidade_Fornecedora

#Region "Propriedades"
    ''' <summary>
    ''' ID da entidade
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Id As Int32

    Public Property Nome As String
#End Region ' Propreidades

#Region "Construtores"
    ''' <summary>
    ''' Construtor Vazio
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' A new instance starts with id 0 and an empty name, never Nothing.
        Id = 0
        Nome = String.Empty
    End Sub
#End Region ' Construtores

#Region "Shared Functions"
    ''' <summary>
    ''' Retorna a lista de tipos de entidades.
    ''' </summary>
    ''' <returns>Lista genérica de entidades (Class_SolretorEntidade_Fornecedora).</returns>
    ''' <remarks>Cria uma nova ligação à base de dados pelo que não deve ser utilizada em transações.</remarks>
    Public Shared Function GetLista() As List(Of Class_SolretorEntidade_Fornecedora)
        Dim _Lista As New List(Of Class_SolretorEntidade_Fornecedora)
        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand
        Dim SQLDataReader As SqlDataReader

        ' Any error ends the read and is passed on to the caller.
        Try
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            ' Sorted by name so callers can show the list as it comes.
            SQLComm.CommandText = "SELECT intId, strNome FROM Tbl_TiposEntidades_Fornecedoras ORDER BY strNome ASC"

            SQLDataReader = SQLComm.ExecuteReader

            While SQLDataReader.Read
                Dim _Tmp As New Class_SolretorEntidade_Fornecedora

                _Tmp.Id = SQLDataReader.Item("intId")
                _Tmp.Nome = SQLDataReader.Item("strNome")

                _Lista.Add(_Tmp)
            End While
            SQLDataReader.Close()

        Catch ex As Exception
            Throw
        Finally
            SQLConn.Close()
            SQLDataReader = Nothing
            SQLComm = Nothing
            SQLConn = Nothing
        End Try

        Return _Lista
    End Function
#End Region ' Shared Functions


End Class
