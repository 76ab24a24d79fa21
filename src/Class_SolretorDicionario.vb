' Loads form-field labels from SQL Server into dictionaries keyed by form name, " - " and field
' name, and answers label, access-level and permission queries. The instance methods
' GetDicionarioBase and GetDicionario read all entries or one language's entries. The shared
' lookups UpdateText, GetNivel, GetForms and GetTraducoesView read Class_SolretorGlobais.dic and
' dic_base instead of the database, so those dictionaries must be filled before they are called.
' GetNivelFormulario, GetFormPermissions and GetNiveis query the database on every call through
' Class_SolretorGlobais.conexaolog.
Imports System.Data.SqlClient

''' <summary>
''' Holds one dictionary entry: a translated label for a form field, with its size and access level.
''' It also provides the shared lookups over Class_SolretorGlobais.dic and dic_base.
''' </summary>
Public Class Class_SolretorDicionario

#Region "Variáveis Internas"


    ''' <summary>
    ''' These defaults stay in place when a loader does not read a column: GetDicionario never sets
    ''' tamanho or nivel, so its items keep 0 and 9.
    ''' </summary>
    Private intId As Integer = 0
    Private strHash As String = String.Empty
    Private strNomeForm As String = String.Empty
    Private strNomeCampo As String = String.Empty
    Private intTamanho As Integer = 0
    Private strLingua As String = String.Empty
    Private strTexto As String = String.Empty
    Private intNivel As String = 9
#End Region


#Region "Propriedades"

    Public Property id As Integer
        Get
            Return intId
        End Get
        Set(value As Integer)
            intId = value
        End Set
    End Property

    Public Property hash As String
        Get
            Return strHash
        End Get
        Set(value As String)
            strHash = value
        End Set
    End Property

    Public Property nomeForm As String
        Get
            Return strNomeForm
        End Get
        Set(value As String)
            strNomeForm = value
        End Set
    End Property

    Public Property nomeCampo As String
        Get
            Return strNomeCampo
        End Get
        Set(value As String)
            strNomeCampo = value
        End Set
    End Property

    Public Property tamanho As Integer
        Get
            Return intTamanho
        End Get
        Set(value As Integer)
            intTamanho = value
        End Set
    End Property

    Public Property lingua As String
        Get
            Return strLingua
        End Get
        Set(value As String)
            strLingua = value
        End Set
    End Property

    Public Property texto As String
        Get
            Return strTexto
        End Get
        Set(value As String)
            strTexto = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 9, the same level GetNivel returns for a key it cannot find.
    ''' </summary>
    Public Property nivel As Integer
        Get
            Return intNivel
        End Get
        Set(value As Integer)
            intNivel = value
        End Set
    End Property

#End Region

#Region "Construtores"

#End Region

#Region "Destrutor"

#End Region

#Region "Métodos Privados"

#End Region

#Region "Métodos Públicos"


    ''' <summary>
    ''' Reads every row of the levels view into a dictionary keyed by form, " - " and field. For
    ''' example, form "FrmA" and field "Nome" give the key "FrmA - Nome". A failure to open or query
    ''' is swallowed, so the caller gets the rows read before the error, possibly none.
    ''' </summary>
    Public Function GetDicionarioBase() As Dictionary(Of String, Class_SolretorDicionario)

        Dim listRes As New Dictionary(Of String, Class_SolretorDicionario)

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexaolog)
        Dim sqlCmd As New SqlCommand
        Dim sqlReader As SqlDataReader


        Try

            sqlConn.Open()

            sqlCmd.Connection = sqlConn

            sqlCmd.CommandText = "SELECT intId, strHash, strForm, strCampo, intTamanho, strLingua, strTexto, intNivel " &
                                 "FROM USR_Solretor3_View_DicionarioNiveis"
            sqlReader = sqlCmd.ExecuteReader
            Dim item As Class_SolretorDicionario

            While sqlReader.Read

                ' A failed cast, such as a DBNull column, or a key that already exists makes CType
                ' or Add throw. That row is skipped and the loop goes on, so for duplicate keys
                ' the first row read wins.
                Try
                    item = New Class_SolretorDicionario
                    item.id = CType(sqlReader.Item("intId"), Integer)
                    item.hash = CType(sqlReader.Item("strHash"), String)
                    item.nomeForm = CType(sqlReader.Item("strForm"), String)
                    item.nomeCampo = CType(sqlReader.Item("strCampo"), String)
                    item.tamanho = CType(sqlReader.Item("intTamanho"), Integer)
                    item.lingua = CType(sqlReader.Item("strLingua"), String)
                    item.texto = CType(sqlReader.Item("strTexto"), String)
                    item.nivel = CType(sqlReader.Item("intNivel"), Integer)
                    listRes.Add(item.nomeForm + " - " + item.nomeCampo, item)
                Catch ex As Exception

                End Try

            End While

            sqlReader.Close()

        Catch ex As Exception

        Finally
            ' This runs even when Open failed; closing a connection that never opened does
            ' nothing.
            sqlConn.Close()
            sqlReader = Nothing
            sqlCmd = Nothing
            sqlConn = Nothing
        End Try


        Return listRes
    End Function

    ''' <summary>
    ''' Same shape as GetDicionarioBase but reads from the dictionary table, filtered by language
    ''' through a parameter. Size and level are not selected, so every item keeps 0 and 9.
    ''' </summary>
    Public Function GetDicionario(ByVal lingua As String) As Dictionary(Of String, Class_SolretorDicionario)

        Dim listRes As New Dictionary(Of String, Class_SolretorDicionario)

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexaolog)
        Dim sqlCmd As New SqlCommand
        Dim sqlReader As SqlDataReader


        Try

            sqlConn.Open()

            sqlCmd.Connection = sqlConn

            sqlCmd.CommandText = "SELECT " &
                             "intId, " &
                             "strHash, " &
                             "strForm, " &
                             "strCampo, " &
                             "strLingua, " &
                             "strTexto FROM USR_SOLRETOR3_Dicionario WHERE strLingua = @Idioma"
            sqlCmd.Parameters.Add("@Idioma", SqlDbType.NVarChar).Value = lingua
            sqlReader = sqlCmd.ExecuteReader
            Dim item As Class_SolretorDicionario

            While sqlReader.Read

                ' Same per-row catch as in GetDicionarioBase: bad or duplicate rows are dropped
                ' without stopping the loop.
                Try
                    item = New Class_SolretorDicionario
                    item.id = CType(sqlReader.Item("intId"), Integer)
                    item.hash = CType(sqlReader.Item("strHash"), String)
                    item.nomeForm = CType(sqlReader.Item("strForm"), String)
                    item.nomeCampo = CType(sqlReader.Item("strCampo"), String)
                    item.lingua = CType(sqlReader.Item("strLingua"), String)
                    item.texto = CType(sqlReader.Item("strTexto"), String)

                    listRes.Add(item.nomeForm + " - " + item.nomeCampo, item)
                Catch ex As Exception

                End Try

            End While

            sqlReader.Close()

        Catch ex As Exception

        Finally
            sqlConn.Close()
            sqlReader = Nothing
            sqlCmd = Nothing
            sqlConn = Nothing
        End Try


        Return listRes
    End Function


#End Region

#Region "Métodos Estáticos"

    ''' <summary>
    ''' Looks in the language dictionary dic first, then in dic_base, and finally returns the key
    ''' itself. For example, if "FrmA - Nome" is in neither, the result is the text "FrmA - Nome",
    ''' so a field without a translation still shows a label.
    ''' </summary>
    Public Shared Function UpdateText(ByVal nomeForm As String, ByVal nomeCampo As String) As String

        Dim strRes As String = String.Empty

        If Class_SolretorGlobais.dic.ContainsKey(nomeForm + " - " + nomeCampo) Then
            strRes = Class_SolretorGlobais.dic(nomeForm + " - " + nomeCampo).texto
        ElseIf Class_SolretorGlobais.dic_base.ContainsKey(nomeForm + " - " + nomeCampo) Then
            strRes = Class_SolretorGlobais.dic_base(nomeForm + " - " + nomeCampo).texto
        Else
            strRes = nomeForm + " - " + nomeCampo
        End If


        Return strRes

    End Function

    ''' <summary>
    ''' Reads the level only from dic_base, because GetDicionario loads entries without a level. A
    ''' missing key returns 9.
    ''' </summary>
    Public Shared Function GetNivel(ByVal nomeForm As String, ByVal nomeCampo As String) As Integer

        Dim intRes As Integer = 9

        If Class_SolretorGlobais.dic_base.ContainsKey(nomeForm + " - " + nomeCampo) Then
            intRes = Class_SolretorGlobais.dic_base(nomeForm + " - " + nomeCampo).nivel
        End If


        Return intRes

    End Function

    ''' <summary>
    ''' Returns the level for one form under one profile, matched on both values.
    ''' </summary>
    Public Shared Function GetNivelFormulario(ByVal idPerfil As Integer, ByVal nomeForm As String) As Integer

        Dim intRes As Integer = 1

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexaolog)
        Dim sqlCmd As New SqlCommand


        Try

            sqlConn.Open()

            sqlCmd.Connection = sqlConn

            sqlCmd.CommandText = "SELECT intNivel FROM USR_SOLRETOR3_PerfisFormularios WHERE intIdPerfil = @IdPerfil AND strNomeFormulario = @NomeForm"
            sqlCmd.Parameters.Add("@IdPerfil", SqlDbType.Int).Value = idPerfil
            sqlCmd.Parameters.Add("@NomeForm", SqlDbType.NVarChar).Value = nomeForm


            ' If no row matches, ExecuteScalar returns Nothing and CType turns it into 0. A DBNull
            ' column keeps the default of 1; a failure to open or query reaches the caller.
            intRes = CType(sqlCmd.ExecuteScalar, Integer)

        Catch ex As InvalidCastException
        Finally
            sqlConn.Close()
            sqlCmd = Nothing
            sqlConn = Nothing
        End Try


        Return intRes
    End Function

    ''' <summary>
    ''' Results come back through the three ByRef flags, not a return value.
    ''' </summary>
    Public Shared Sub GetFormPermissions(ByVal idPerfil As Integer, ByVal nomeForm As String, ByRef bitCriar As Boolean, ByRef bitAlterar As Boolean, ByRef bitEliminar As Boolean)


        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexaolog)
        Dim sqlCmd As New SqlCommand
        Dim sqlReader As SqlDataReader


        ' An error while opening or querying is swallowed here before any flag is assigned, so the
        ' caller's variables keep the values they had.
        Try

            sqlConn.Open()

            sqlCmd.Connection = sqlConn

            sqlCmd.CommandText = "SELECT bitCriar, bitAlterar, bitEliminar FROM USR_SOLRETOR3_PerfisFormularios WHERE intIdPerfil = @IdPerfil AND strNomeFormulario = @NomeForm"
            sqlCmd.Parameters.Add("@IdPerfil", SqlDbType.Int).Value = idPerfil
            sqlCmd.Parameters.Add("@NomeForm", SqlDbType.NVarChar).Value = nomeForm


            sqlReader = sqlCmd.ExecuteReader
            ' The result of Read is not checked. With no matching row, reading a column throws,
            ' and the inner catch sets all three flags to False. It does the same when a column is
            ' DBNull. Only the first matching row is used.
            sqlReader.Read()

            Try
                bitCriar = CType(sqlReader.Item("bitCriar"), Boolean)
                bitAlterar = CType(sqlReader.Item("bitAlterar"), Boolean)
                bitEliminar = CType(sqlReader.Item("bitEliminar"), Boolean)
            Catch ex As Exception
                bitCriar = False
                bitAlterar = False
                bitEliminar = False
            End Try

            sqlReader.Close()


        Catch ex As Exception

        Finally
            sqlConn.Close()
            sqlReader = Nothing
            sqlCmd = Nothing
            sqlConn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the dic_base entries whose field name is exactly "Form". Keys are unique per form and
    ''' field, so the list holds at most one item per form.
    ''' </summary>
    Public Shared Function GetForms() As List(Of Class_SolretorDicionario)
        Dim list As New List(Of Class_SolretorDicionario)

        For Each solretor As KeyValuePair(Of String, Class_SolretorDicionario) In Class_SolretorGlobais.dic_base
            If solretor.Value.nomeCampo = "Form" Then
                list.Add(solretor.Value)
            End If
        Next

        Return list
    End Function

    ''' <summary>
    ''' Maps each field hash of one form to its level, as read from the levels view.
    ''' </summary>
    Public Shared Function GetNiveis(ByVal formulario As String) As Dictionary(Of String, Integer)

        Dim dicRes As New Dictionary(Of String, Integer)

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexaolog)
        Dim sqlCmd As New SqlCommand

        ' Open is outside the Try, so a connection failure reaches the caller. Query errors below
        ' are swallowed and return an empty or partial dictionary.
        sqlConn.Open()
        sqlCmd.Connection = sqlConn

        Try

            sqlCmd.CommandText = "SELECT strHash, intNivel FROM USR_Solretor3_View_DicionarioNiveis WHERE strForm = @Form"
            sqlCmd.Parameters.Add("@Form", SqlDbType.VarChar).Value = formulario

            Using sqlReader As SqlDataReader = sqlCmd.ExecuteReader
                While sqlReader.Read

                    ' A duplicate hash or a DBNull value throws, and that row is skipped; the
                    ' first level read for a hash is kept.
                    Try
                        dicRes.Add(CType(sqlReader.Item("strHash"), String), CType(sqlReader.Item("intNivel"), Integer))
                    Catch ex As Exception

                    End Try

                End While

                sqlReader.Close()
            End Using

        Catch ex As Exception

        Finally
            sqlConn.Close()
        End Try

        Return dicRes

    End Function
    ''' <summary>
    ''' GetTraducoesView
    ''' </summary>
    ''' <param name="formulario">Nome do formulario</param>
    Public Shared Function GetTraducoesView(ByVal formulario As String) As DataTable
        ' Builds a grid source for one form from dic_base rather than the database. The columns
        ' are added without a type, so each one holds strings.
        Dim dtRes As New DataTable

        With dtRes.Columns
            .Add("col_hash")
            .Add("col_campo")
            .Add("col_text")
            .Add("col_nivel")
            .Add("col_traducao")
            .Add("col_tam")
        End With

        For Each solretor As KeyValuePair(Of String, Class_SolretorDicionario) In Class_SolretorGlobais.dic_base
            ' Only entries whose form name equals the argument exactly become rows.
            If solretor.Value.nomeForm = formulario Then
                Dim rowAux As DataRow = dtRes.NewRow()
                rowAux("col_hash") = solretor.Value.hash
                rowAux("col_campo") = solretor.Value.nomeCampo
                ' The text goes through UpdateText, so it shows the current language when present
                ' and otherwise falls back to dic_base or the key.
                rowAux("col_text") = UpdateText(solretor.Value.nomeForm, solretor.Value.nomeCampo)
                ' col_nivel is always 9 and col_traducao always empty here, whatever level the
                ' entry holds.
                rowAux("col_nivel") = 9
                rowAux("col_traducao") = ""
                rowAux("col_tam") = solretor.Value.tamanho
                dtRes.Rows.Add(rowAux)
            End If
        Next


        Return dtRes
    End Function

#End Region

End Class
