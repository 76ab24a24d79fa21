' Represents a shelf (id, code, description, deleted flag) and loads shelves from
' Tbl_Armazens_Estantes through the connection string in Class_SolretorGlobais.conexao. GetLista
' builds the query, maps each row into a new object and returns the list, leaving out rows flagged
' as deleted unless asked otherwise.
Imports System.Data.SqlClient

Public Class Class_SolretorEstante

    Private intId As Integer
    Private strCodEstante As String
    Private strDescricao As String
    ''' <summary>
    ''' A soft-delete flag: deleted shelves stay in the table and are filtered by the query.
    ''' </summary>
    Private bitEliminado As Boolean

    Public Property id() As Integer
        Get
            Return intId
        End Get
        Set(ByVal value As Integer)
            intId = value
        End Set
    End Property

    Public Property codigo() As String
        Get
            Return strCodEstante
        End Get
        Set(ByVal value As String)
            strCodEstante = value
        End Set
    End Property

    Public Property descricao() As String
        Get
            Return strDescricao
        End Get
        Set(ByVal value As String)
            strDescricao = value
        End Set
    End Property

    Public Property eliminado() As Boolean
        Get
            Return bitEliminado
        End Get
        Set(ByVal value As Boolean)
            bitEliminado = value
        End Set
    End Property

    ''' <summary>
    ''' With the default False, the query gets WHERE bitEliminado = 0, so only active shelves are
    ''' returned. Passing True drops the filter and returns all of them.
    ''' </summary>
    Public Shared Function GetLista(Optional ByVal mostrarEliminados As Boolean = False) As List(Of Class_SolretorEstante)

        Dim listaRetorno As List(Of Class_SolretorEstante) = New List(Of Class_SolretorEstante)()

        Dim conn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As SqlCommand = New SqlCommand()
        Dim objReader As SqlDataReader

        Try

            conn.Open()

            comm.Connection = conn
            comm.CommandText = "SELECT IntId, StrCodEstante, StrDescricao, bitEliminado FROM Tbl_Armazens_Estantes" & _
                                If(mostrarEliminados = False, " WHERE bitEliminado = 0", "")
            objReader = comm.ExecuteReader()

            ' Values are assigned with no null checks, so a null code or description throws.
            ' Because there is no per-row Try, that ends the loop, and the rows read so far are
            ' returned.
            While objReader.Read()
                Dim tmp_solretor As Class_SolretorEstante = New Class_SolretorEstante()
                tmp_solretor.id = objReader("intId")
                tmp_solretor.codigo = objReader("StrCodEstante")
                tmp_solretor.descricao = objReader("StrDescricao")
                tmp_solretor.eliminado = objReader("bitEliminado")
                listaRetorno.Add(tmp_solretor)
            End While
            objReader.Close()

        Catch ex As Exception

        Finally
            conn.Close()
            objReader = Nothing
            comm = Nothing
            conn = Nothing
        End Try

        Return listaRetorno
    End Function


End Class
