' Models one warehouse location row of Tbl_ArmazensLocalizacoes, including its placement details
' and the audit fields for registration, change and deletion. GetLista builds light objects that
' carry only id, codigo and codArmazem, optionally limited to one warehouse and to rows not
' flagged as deleted. GetCodArmazem looks up which warehouse owns a given location code. Each
' query opens and closes its own connection from Class_SolretorGlobais.conexao, so the calls need
' no particular order.
Imports System.Data.SqlClient


''' <summary>
''' Classe responsável pelas querys da entidade Localizações.
''' </summary>
Public Class Class_SolretorLocalizacao

#Region "Propriedades"

    Private intId As Integer
    Public Property id() As Integer
        Get
            Return intId
        End Get
        Set(ByVal value As Integer)
            intId = value
        End Set
    End Property

    Private strCodigo As String
    Public Property codigo() As String
        Get
            Return strCodigo
        End Get
        Set(ByVal value As String)
            strCodigo = value
        End Set
    End Property

    Private strCodArmazem As String
    Public Property codArmazem() As String
        Get
            Return strCodArmazem
        End Get
        Set(ByVal value As String)
            strCodArmazem = value
        End Set
    End Property

    Private strEstante As String
    Public Property estante() As String
        Get
            Return strEstante
        End Get
        Set(ByVal value As String)
            strEstante = value
        End Set
    End Property

    Private strPosicao As String
    Public Property posicao() As String
        Get
            Return strPosicao
        End Get
        Set(ByVal value As String)
            strPosicao = value
        End Set
    End Property

    Private intNivel As Integer
    Public Property nivel() As Integer
        Get
            Return intNivel
        End Get
        Set(ByVal value As Integer)
            intNivel = value
        End Set
    End Property

    Private intQtdDimensoes As Integer
    Public Property qtdDimensoes() As Integer
        Get
            Return intQtdDimensoes
        End Get
        Set(value As Integer)
            intQtdDimensoes = value
        End Set
    End Property

    Private bitPushback As Boolean
    Public Property pushback As Boolean
        Get
            Return bitPushback
        End Get
        Set(value As Boolean)
            bitPushback = value
        End Set
    End Property

    Private dtmDataRegisto As Date
    Public Property dataRegisto() As Date
        Get
            Return dtmDataRegisto
        End Get
        Set(ByVal value As Date)
            dtmDataRegisto = value
        End Set
    End Property

    Private strUserRegisto As String
    Public Property userRegisto() As String
        Get
            Return strUserRegisto
        End Get
        Set(ByVal value As String)
            strUserRegisto = value
        End Set
    End Property

    Private dtmDataAlteracao As Date
    Public Property dataAlteracao() As Date
        Get
            Return dtmDataAlteracao
        End Get
        Set(ByVal value As Date)
            dtmDataAlteracao = value
        End Set
    End Property

    Private strUserAlteracao As String
    Public Property userAlteracao() As String
        Get
            Return strUserAlteracao
        End Get
        Set(ByVal value As String)
            strUserAlteracao = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the bitEliminado column that GetLista tests. Flagged rows remain in the table and
    ''' are listed only when mostrarEliminados is True.
    ''' </summary>
    Private bitEliminado As Boolean
    Public Property eliminado() As Boolean
        Get
            Return bitEliminado
        End Get
        Set(ByVal value As Boolean)
            bitEliminado = value
        End Set
    End Property

    Private dtmDataEliminado As Date
    Public Property dataEliminado() As Date
        Get
            Return dtmDataEliminado
        End Get
        Set(ByVal value As Date)
            dtmDataEliminado = value
        End Set
    End Property

    Private strUserEliminado As String
    Public Property userEliminado() As String
        Get
            Return strUserEliminado
        End Get
        Set(ByVal value As String)
            strUserEliminado = value
        End Set
    End Property

#End Region

#Region "Listas"

    ''' <summary>
    ''' Only id, codigo and codArmazem are filled; every other property keeps its default (Nothing,
    ''' 0, False or Date.MinValue). Any failure is swallowed and leaves the list empty or partial.
    ''' </summary>
    Public Shared Function GetLista(codArmazem As String, mostrarEliminados As Boolean) As List(Of Class_SolretorLocalizacao)
        Dim lista As New List(Of Class_SolretorLocalizacao)()
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand()
        Dim dr As SqlDataReader
        Try
            conn.Open()

            cmd.Connection = conn
            cmd.CommandText = "SELECT [IntId], " &
                                    "[StrCodigo], " &
                                    "[StrCodArmazem]" &
                                " FROM [Tbl_ArmazensLocalizacoes]" &
                                " WHERE " & If(Not mostrarEliminados, "bitEliminado = '0'", "(bitEliminado = '0' OR bitEliminado = '1')") &
                                If(Not String.IsNullOrWhiteSpace(codArmazem), " AND StrCodArmazem = @CodArmazem", "")
            ' Uses the same test as the query text, so the parameter exists exactly when the SQL
            ' names it. A blank or whitespace-only codArmazem means all warehouses.
            If Not String.IsNullOrWhiteSpace(codArmazem) Then
                cmd.Parameters.Add("@CodArmazem", SqlDbType.NVarChar).Value = codArmazem
            End If
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                Dim item As New Class_SolretorLocalizacao

                With item
                    ' A NULL in StrCodigo or StrCodArmazem makes its cast throw. With no per-row
                    ' Try, that ends the read, and the rows collected so far are returned.
                    .id = CType(dr("intId"), Integer)
                    .codigo = CType(dr("StrCodigo"), String)
                    .codArmazem = CType(dr("StrCodArmazem"), String)
                End With

                lista.Add(item)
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

#Region "GET'S"

    ''' <summary>
    ''' Returns the StrCodArmazem of the location whose StrCodigo equals localizacao. If several
    ''' rows share that code, ExecuteScalar takes the first column of the first row.
    ''' </summary>
    Public Shared Function GetCodArmazem(localizacao As String) As String
        Dim result As String = String.Empty
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()

            cmd.Connection = conn
            cmd.CommandText = "SELECT StrCodArmazem FROM Tbl_ArmazensLocalizacoes WHERE StrCodigo = @Localizacao"
            cmd.Parameters.Add("@Localizacao", SqlDbType.NVarChar).Value = localizacao

            ' When no row matches, ExecuteScalar returns Nothing, and CStr gives Nothing rather
            ' than String.Empty. A DBNull value makes CStr throw, so the Catch leaves result as
            ' String.Empty.
            result = CStr(cmd.ExecuteScalar())

        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return result
    End Function

#End Region

End Class
