Imports System.Data.SqlClient

''' <summary>
''' Classe para gestão de tipos de entidade em Tbl_TiposEntidades
''' </summary>
''' <remarks></remarks>
Public Class Class_SolretorEntidade
#Region "Campos"
    Private intId As Integer
    Private intCodigo As Integer
    Private strNome As String
#End Region ' Campos

#Region "Propriedades"
    Public Property id() As Integer
        Get
            Return intId
        End Get
        Set(value As Integer)
            intId = value
        End Set
    End Property
    Public Property codigo() As Integer
        Get
            Return intCodigo
        End Get
        Set(value As Integer)
            intCodigo = value
        End Set
    End Property
    Public Property nome() As String
        Get
            Return strNome
        End Get
        Set(value As String)
            strNome = value
        End Set
    End Property
#End Region ' Propreidades

#Region "Shared Functions"
    ''' <summary>
    ''' Retorna a lista de tipos de entidades.
    ''' </summary>
    ''' <returns>Lista genérica de entidades (Class_SolretorEntidade).</returns>
    ''' <remarks>Cria uma nova ligação à base de dados pelo que não deve ser utilizada em transações.</remarks>
    Public Shared Function GetLista() As List(Of Class_SolretorEntidade)
        ' No ORDER BY is used, so the order of the list is whatever SQL Server returns.
        Dim result As New List(Of Class_SolretorEntidade)
        'Abre ligação à Base de Dados
        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand
        Dim SQLDataReader As SqlDataReader
        ' Any error, including a failed Open, ends the read and is passed on to the caller
        ' after the connection is closed.
        Try
            'Abre SQL Server Connection
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            SQLComm.CommandText = "SELECT intId, intCodigo, strNome FROM Tbl_TiposEntidades"
            SQLDataReader = SQLComm.ExecuteReader

            While SQLDataReader.Read
                Dim tmp As New Class_SolretorEntidade()
                ' Item values are converted implicitly. A NULL in any of these three columns stops
                ' the read at that row.
                tmp.id = SQLDataReader.Item("intId")
                tmp.codigo = SQLDataReader.Item("intCodigo")
                tmp.nome = SQLDataReader.Item("strNome")
                result.Add(tmp)
            End While
            SQLDataReader.Close()
        Catch ex As Exception
            Throw
        Finally
            'Fecha ligação à Base de Dados
            SQLConn.Close()
            SQLDataReader = Nothing
            SQLComm = Nothing
            SQLConn = Nothing
        End Try

        Return result
    End Function
#End Region ' Shared Functions
End Class
