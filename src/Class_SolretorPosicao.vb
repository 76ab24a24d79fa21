''' <summary>
''' Holds a storage position's id, code and description through plain properties whose values are
''' kept in private fields. The shared GetLista opens a connection from
''' Class_SolretorGlobais.conexao, reads Tbl_Armazens_Posicoes and returns a list of
''' Class_SolretorEstante objects rather than of this class.
''' </summary>
Public Class Class_SolretorPosicao

    Private intId As Integer
    Private strCodEstante As String
    Private strDescricao As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property id() As Integer
        Get
            Return MyClass.intId
        End Get
        Set(ByVal value As Integer)
            MyClass.intId = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as codigo but backed by strCodEstante.
    ''' </summary>
    Public Property codigo() As String
        Get
            Return MyClass.strCodEstante
        End Get
        Set(ByVal value As String)
            MyClass.strCodEstante = value
        End Set
    End Property

    Public Property descricao() As String
        Get
            Return MyClass.strDescricao
        End Get
        Set(ByVal value As String)
            MyClass.strDescricao = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Class_SolretorEstante objects filled from Tbl_Armazens_Posicoes, with StrCodPosicao
    ''' mapped to codigo. By default, rows with bitEliminado set are left out.
    ''' </summary>
    Public Shared Function GetLista(Optional ByVal mostrarEliminados As Boolean = False) As List(Of Class_SolretorEstante)
        Dim ListaObjectos As New List(Of Class_SolretorEstante)

        Dim objConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim objCommand As New SqlClient.SqlCommand
        Dim objDataReader As SqlClient.SqlDataReader

        Try
            objConnection.Open()
            objCommand.Connection = objConnection
            ' The filter is a fixed literal chosen by the flag, so no caller text enters the SQL.
            objCommand.CommandText = "SELECT IntId, StrCodPosicao, StrDescricao, bitEliminado FROM Tbl_Armazens_Posicoes" & If(mostrarEliminados = False, " WHERE bitEliminado = '0'", "")
            objDataReader = objCommand.ExecuteReader

            Do While objDataReader.Read
                Dim objRegisto As New Class_SolretorEstante
                ' Each value is assigned through implicit conversion, so the reader's column types
                ' must match the target properties.
                objRegisto.id = objDataReader("intId")
                objRegisto.codigo = objDataReader("StrCodPosicao")
                objRegisto.descricao = objDataReader("StrDescricao")
                objRegisto.eliminado = objDataReader("bitEliminado")
                ListaObjectos.Add(objRegisto)
            Loop

            objDataReader.Close()

        Catch ex As Exception
            ' A bare Throw passes the original exception up unchanged, after Finally runs.
            Throw
        Finally
            ' Runs on success and on failure, so the connection is closed either way.
            objConnection.Close()
            objDataReader = Nothing
            objCommand = Nothing
            objConnection = Nothing
        End Try

        ' Returns an empty list when no rows match.
        Return ListaObjectos
    End Function

End Class
