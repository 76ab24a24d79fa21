Imports System.Data.SqlClient

''' <summary>
''' Holds one listing map, identified by family and name, together with the database view it reads
''' from and the child rows that hang on it: identifying columns, filters and profile permissions.
''' The nested Vista, Filtro, ColunaIdentificadora and Permissao classes persist those child rows.
''' Each data method opens its own connection from Class_SolretorGlobais.conexao and closes it in
''' Finally. Instance methods report failure by returning False and leaving the reason in message.
''' </summary>
Public Class Class_SolretorMapa
    ''' <summary>
    ''' Stays 0 until grava or GetDados reads the row's intId. The child rows are keyed by this
    ''' value, so it must be filled before delete or any child save.
    ''' </summary>
    Property Id As Integer = 0
    ''' <summary>
    ''' A family is itself stored as a row of Tbl_Mapas_Listagens with strFamiliaMapa NULL and
    ''' strNomeMapa equal to the family name. That is what ExisteFamilia, CriarFamilia and
    ''' GetIdFamilia look for.
    ''' </summary>
    Property Familia As String = String.Empty
    Property Nome As String = String.Empty
    ''' <summary>
    ''' On save this is stored as the text "SELECT * FROM " + View in strQuery. GetDados copies
    ''' strQuery back into View, so after a load View holds the whole query text, for example
    ''' "SELECT * FROM USR_X", rather than the bare view name.
    ''' </summary>
    Property View As String = String.Empty
    ''' <summary>
    ''' On save the database rows for this map are deleted and rebuilt from these three lists. An
    ''' empty list therefore leaves the map with no rows of that kind.
    ''' </summary>
    Property ColunasIdent As List(Of ColunaIdentificadora) = New List(Of ColunaIdentificadora)
    Property Filtros As List(Of Filtro) = New List(Of Filtro)
    Property Permissoes As List(Of Permissao) = New List(Of Permissao)
    Property DataRegisto As DateTime
    Property UserRegisto As String = String.Empty
    Property Eliminado As Boolean = False
    Property DataEliminado As DateTime? = Nothing
    Property UserEliminado As String = String.Empty
    ''' <summary>
    ''' Cleared at the start of grava and elimina. The failing step writes its reason here, and
    ''' callers read it after a False return.
    ''' </summary>
    Property message As String = String.Empty
    ''' <summary>
    ''' Written only by delete, from the row count of its DELETE batch. grava and elimina reset it
    ''' to 0.
    ''' </summary>
    Private Property afected_rows As Integer = 0

    ''' <summary>
    ''' The message texts are Shared fields rather than constants. Assigning one changes the text
    ''' for every instance and for every later call.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_familia As String = "Família não válida."
        Public Shared msg_invalid_mapa As String = "Mapa não válido."
        Public Shared msg_invalid_nome As String = "Nome não válido."
        Public Shared msg_invalid_view As String = "View não válida."
        Public Shared msg_save_success As String = "Mapa gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar Mapa."
        Public Shared msg_save_duplicated As String = "Já existe um mapa com o mesmo nome."
        Public Shared msg_deleted As String = "Mapa eliminado."
        Public Shared msg_delete_error As String = "Erro ao eliminar mapa."
    End Structure


    ''' <summary>
    ''' Looks up the intId of the row with the given family and name and passes it back through the
    ''' ByRef argument. When no row matches, ExecuteScalar returns Nothing, which converts to 0. Any
    ''' exception also yields 0, so callers treat a value below 1 as "not found or not readable".
    ''' </summary>
    Public Shared Sub GetId(ByRef IdMapa As Integer, FamiliaMapa As String, NomeMapa As String)
        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn

            sqlComm.CommandText = "SELECT intId FROM Tbl_Mapas_Listagens WHERE strFamiliaMapa = @Familia AND strNomeMapa = @NomeMapa"

            sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = FamiliaMapa
            sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = NomeMapa

            ' The value is converted directly from the scalar. For "Vendas"/"Mensal" stored with
            ' intId 42 this gives 42. With no such row, Nothing converts to 0.
            IdMapa = CType(sqlComm.ExecuteScalar(), Integer)

        Catch ex As Exception
            IdMapa = 0

        Finally
            ' Closing in Finally releases the connection on both success and failure. Setting the
            ' variables to Nothing afterwards only drops the local references.
            sqlConn.Close()

            sqlComm = Nothing
            sqlConn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether the family header row for Me.Familia exists, meaning a row with NULL
    ''' strFamiliaMapa whose strNomeMapa is the family name. Exceptions are swallowed and leave the
    ''' result False. In that case grava will try to create the family.
    ''' </summary>
    Private Function ExisteFamilia() As Boolean
        ExisteFamilia = False
        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn

            ' CASE WHEN EXISTS always yields exactly one bit value, so ExecuteScalar never returns
            ' Nothing here.
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Mapas_Listagens WHERE strFamiliaMapa IS NULL AND strNomeMapa = @Familia) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

            sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = Me.Familia

            ExisteFamilia = CType(sqlComm.ExecuteScalar(), Boolean)

        Catch ex As Exception

        Finally
            sqlConn.Close()

            sqlComm = Nothing
            sqlConn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Inserts the family header row. Only strNomeMapa is filled, with the family name, and
    ''' strFamiliaMapa is left NULL, which is the shape ExisteFamilia and GetIdFamilia match on. It
    ''' runs validate_save first, so Nome and View must also be set even though they are not
    ''' written.
    ''' </summary>
    Private Function CriarFamilia() As Boolean
        CriarFamilia = False
        Dim afected As Integer = 0

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        If Not validate_save() Then
            Return False
        End If

        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "INSERT INTO Tbl_Mapas_Listagens (strNomeMapa) VALUES(@NomeMapa)"

            sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = Me.Familia

            afected = sqlComm.ExecuteNonQuery()

            CriarFamilia = True

        Catch ex As Exception
            message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
            If TypeOf ex Is SqlException Then
                ' Error number 2627 is SQL Server's violation of a primary key or unique
                ' constraint. A repeated key therefore gets the duplicate-name text instead of the
                ' generic save error.
                If DirectCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
            End If
            CriarFamilia = False
        Finally
            sqlConn.Close()

            sqlComm = Nothing
            sqlConn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs the steps in this order: validate, decide new or existing, ensure the family row,
    ''' insert or update the map row, re-read Id, then replace identifying columns, filters and
    ''' permissions. It stops at the first step that fails. Each step runs on its own connection
    ''' with no shared transaction, so a later failure leaves the earlier writes in place.
    ''' </summary>
    Public Function grava() As Boolean
        grava = False
        afected_rows = 0
        message = String.Empty

        If Not validate_save() Then
            Return False
        End If

        ' isNew returns False when its query throws, and it writes the exception text to message.
        ' Because message was just cleared, a non-empty message here means the check itself
        ' failed. The save must not go on as an update.
        Dim novo As Boolean = isNew()
        If Not String.IsNullOrEmpty(message) Then
            Return False
        End If

        If novo Then
            ' The family header row is created before the first map in that family. CriarFamilia's
            ' result is not checked, so the map row is inserted either way.
            If Not ExisteFamilia() Then
                CriarFamilia()
            End If

            grava = insert()
        Else
            grava = update()
        End If

        ' Id is re-read from the database in both branches, because insert does not return the new
        ' identity. _Id is passed ByRef, so the property itself receives the value. For example,
        ' after inserting "Vendas"/"Mensal" this fills Id with that row's intId, and all child
        ' rows are then written under it.
        Class_SolretorMapa.GetId(_Id, Familia, Nome)
        ' A write that reported success but whose row cannot be found again by family and name is
        ' turned into a save failure. This stops child rows from being written under Id 0.
        If grava AndAlso _Id < 1 Then
            message = Mensagens.msg_save_error
            grava = False
        End If

        ' Each child step runs only if everything before it succeeded, so message holds the reason
        ' from the first failure.
        If grava Then
            grava = GravarColunasIdentificadoras()
        End If

        If grava Then
            grava = GravarFiltros()
        End If

        If grava Then
            grava = GravarPermissoes()
        End If

        If grava Then
            If afected_rows > 0 Then

            End If
        End If
    End Function
    ''' <summary>
    ''' Deletes every identifying column stored for Id, then saves each item in the list with IdMapa
    ''' set to this map. After the delete each item's isNew finds no row, so it goes through insert.
    ''' On the first failing item, that item's message is copied up and the loop stops. Items saved
    ''' before it remain stored.
    ''' </summary>
    Private Function GravarColunasIdentificadoras() As Boolean
        Class_SolretorMapa.ColunaIdentificadora.EliminarColunas(Me.Id)

        For Each col In Me.ColunasIdent
            col.IdMapa = Me.Id
            If Not col.grava() Then
                message = col.message
                Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Uses the same delete-then-reinsert scheme as the identifying columns. Every stored filter
    ''' for Id is removed, and each list item is stamped with Id and saved until the first failure.
    ''' </summary>
    Private Function GravarFiltros() As Boolean
        Filtro.EliminarFiltros(Me.Id)

        For Each itemFiltro In Me.Filtros
            itemFiltro.IdMapa = Me.Id
            If Not itemFiltro.grava() Then
                message = itemFiltro.message
                Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Writes each selected profile twice: once for this map and once for its family header row.
    ''' Both ids are cleared first, so after the call the family row carries exactly this map's
    ''' profiles. That replaces whatever an earlier save of another map in the same family wrote
    ''' there.
    ''' </summary>
    Private Function GravarPermissoes() As Boolean
        Dim idPai As Integer = GetIdFamilia()

        Permissao.EliminarPermissoes(Me.Id)
        Permissao.EliminarPermissoes(idPai)

        ' These are new Permissao objects that copy only IdPerfil. Their IdMapa points at the
        ' family row instead of the map.
        Dim permissoesPai As List(Of Permissao) = New List(Of Permissao)

        For Each itemPermissao In Me.Permissoes
            Dim permissoPai As New Permissao
            permissoPai.IdMapa = idPai
            permissoPai.IdPerfil = itemPermissao.IdPerfil

            permissoesPai.Add(permissoPai)

        Next

        ' The combined list holds the same Permissao objects as Me.Permissoes, not copies. Setting
        ' IdMapa below therefore also changes the caller's items.
        Dim todasPermissoes As New List(Of Permissao)(Me.Permissoes)
        todasPermissoes.AddRange(permissoesPai)

        For Each itemPermissao In todasPermissoes
            ' The map's own entries usually arrive with IdMapa 0 and receive Me.Id here. The
            ' family copies also fall back to Me.Id when GetIdFamilia found no family row and
            ' returned 0.
            If itemPermissao.IdMapa < 1 Then
                itemPermissao.IdMapa = Me.Id
            End If
            If Not itemPermissao.grava() Then
                message = itemPermissao.message
                Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Finds the family header row for the map whose intId is _Id. The subquery reads that map's
    ''' strFamiliaMapa, and the outer query finds the row with NULL family whose name matches it. No
    ''' match converts Nothing to 0, and exceptions are swallowed, which also leaves 0.
    ''' </summary>
    Private Function GetIdFamilia() As Integer
        GetIdFamilia = 0
        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT intId FROM Tbl_Mapas_Listagens WHERE strFamiliaMapa IS NULL AND strNomeMapa = (SELECT strFamiliaMapa FROM Tbl_Mapas_Listagens WHERE intId = @ID)"

            sqlComm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

            GetIdFamilia = CInt(sqlComm.ExecuteScalar())

        Catch ex As Exception

        Finally
            sqlConn.Close()

            sqlComm = Nothing
            sqlConn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes only the map row, with family, name and query text. Called directly, it skips family
    ''' creation, the Id refresh and the child saves that grava performs. It repeats validate_save
    ''' so public callers are checked too.
    ''' </summary>
    Public Function insert() As Boolean
        insert = False
        Dim afected As Integer = 0

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        If Not validate_save() Then
            Return False
        End If

        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "INSERT INTO Tbl_Mapas_Listagens (strFamiliaMapa, strNomeMapa, strQuery) VALUES(@Familia, @NomeMapa, @Query)"

            sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = _Familia
            sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = _Nome
            ' The stored query is built from the view name. For example, View
            ' "USR_SOLRETOR3_XX_LST_A" is stored as "SELECT * FROM USR_SOLRETOR3_XX_LST_A".
            sqlComm.Parameters.Add("@Query", SqlDbType.NVarChar).Value = "SELECT * FROM " + _View

            afected = sqlComm.ExecuteNonQuery()

            insert = True

        Catch ex As Exception
            message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
            If TypeOf ex Is SqlException Then
                If DirectCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
            End If
            insert = False
        Finally
            sqlConn.Close()

            sqlComm = Nothing
            sqlConn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Matches the row by family and name and writes those same two values back. In effect only
    ''' strQuery changes. A map whose family or name was edited is not found by isNew, so grava
    ''' sends it through insert instead. Zero matched rows still counts as success.
    ''' </summary>
    Public Function update() As Boolean
        update = False
        Dim afected As Integer = 0

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        If Not validate_save() Then
            Return False
        End If

        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "UPDATE Tbl_Mapas_Listagens SET strFamiliaMapa = @Familia, strNomeMapa = @NomeMapa, strQuery = @Query WHERE strFamiliaMapa = @Familia AND strNomeMapa = @NomeMapa"

            sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = _Familia
            sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = _Nome
            sqlComm.Parameters.Add("@Query", SqlDbType.NVarChar).Value = "SELECT * FROM " + _View

            afected = sqlComm.ExecuteNonQuery()

            update = True

        Catch ex As Exception
            message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
            update = False
        Finally
            sqlConn.Close()

            sqlComm = Nothing
            sqlConn = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Checks Familia, then Nome, then View. Whitespace-only values count as missing. The first
    ''' failing check sets its message and returns False.
    ''' </summary>
    Private Function validate_save() As Boolean
        If String.IsNullOrWhiteSpace(_Familia) Then
            message = Mensagens.msg_invalid_familia
            Return False
        End If

        If String.IsNullOrWhiteSpace(_Nome) Then
            message = Mensagens.msg_invalid_nome
            Return False
        End If

        If String.IsNullOrWhiteSpace(_View) Then
            message = Mensagens.msg_invalid_view
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Returns True when no row with this family and name exists yet. On a query error the nullable
    ''' result becomes Nothing and the exception text goes to message.
    ''' </summary>
    Private Function isNew() As Boolean
        Dim check As Boolean? = True

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn

            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Mapas_Listagens WHERE strFamiliaMapa = @Familia AND strNomeMapa = @Nome) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

            sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = _Familia
            sqlComm.Parameters.Add("@Nome", SqlDbType.NVarChar).Value = _Nome
            check = CType(sqlComm.ExecuteScalar(), Boolean?)

        Catch ex As Exception
            check = Nothing
            message = ex.Message
        Finally
            sqlConn.Close()

            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        ' GetValueOrDefault turns Nothing into False, so after an error this looks like
        ' "existing". grava relies on message to tell the two cases apart.
        Return check.GetValueOrDefault()
    End Function

    ''' <summary>
    ''' Clears the previous outcome and then deletes the map through delete. The result is True only
    ''' when the final DELETE batch ran without an exception, even if it matched no rows.
    ''' </summary>
    Public Function elimina() As Boolean
        elimina = False
        afected_rows = 0
        message = String.Empty

        If Not validate_delete() Then
            Return False
        End If

        elimina = delete()

        If elimina Then
            If afected_rows > 0 Then

            End If
        End If
    End Function
    Private Function validate_delete() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Relies on Id, Familia and Nome all describing the same map. The child rows and the map row
    ''' are removed by Id, while the saved views are removed by family and name. The three child
    ''' deletes swallow their own errors, so result reflects only the final batch.
    ''' </summary>
    Private Function delete() As Boolean
        Dim result As Boolean = False

        ' The rows hanging on the map by its id, as grava replaces them
        ColunaIdentificadora.EliminarColunas(_Id)
        Filtro.EliminarFiltros(_Id)
        Permissao.EliminarPermissoes(_Id)

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            ' Its views (by family and name) and the map itself.
            sqlComm.CommandText = "DELETE FROM Tbl_Mapas_Vistas WHERE strFamiliaMapa = @Familia AND strNomeMapa = @NomeMapa; " +
                                  "DELETE FROM Tbl_Mapas_Listagens WHERE intId = @Id"

            sqlComm.Parameters.Add("@Id", SqlDbType.Int).Value = _Id
            sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = _Familia
            sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = _Nome

            ' ExecuteNonQuery on the two-statement batch returns the rows removed by both DELETE
            ' statements together.
            afected_rows = sqlComm.ExecuteNonQuery()

            result = True

        Catch ex As Exception
            message = Mensagens.msg_delete_error + ControlChars.NewLine + "ERROR: " + ex.Message
            result = False
        Finally
            sqlConn.Close()

            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Loads the map named by Me.Familia and Me.Nome into a new instance rather than into Me. With
    ''' IdPerfil set, a map is returned only if that profile has a row for it in Tbl_Mapas_Perfis.
    ''' When nothing matches, the result keeps Id 0 and empty strings. The child lists are not
    ''' loaded.
    ''' </summary>
    Public Function GetDados(Optional IdPerfil As Integer? = Nothing) As Class_SolretorMapa
        Dim Mapa As New Class_SolretorMapa

        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Dim dr As SqlDataReader

        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn

            ' The profile clause and its parameter are added together, so @IdPerfil exists only
            ' when the clause uses it.
            sqlComm.CommandText = "SELECT intId, strQuery FROM Tbl_Mapas_Listagens WHERE strFamiliaMapa = @Familia AND strNomeMapa = @NomeMapa" + If(IdPerfil.HasValue, " AND intId IN (SELECT intIdMapa FROM Tbl_Mapas_Perfis WHERE intIdPerfil = @IdPerfil)", "")

            sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = Me.Familia
            sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = Me.Nome
            If IdPerfil.HasValue Then sqlComm.Parameters.Add("@IdPerfil", SqlDbType.Int).Value = IdPerfil.Value

            dr = sqlComm.ExecuteReader

            ' Only the first matching row is read. Family and name are copied from Me because the
            ' query does not select them.
            If dr.HasRows Then
                dr.Read()
                With Mapa
                    .Familia = Me.Familia
                    .Nome = Me.Nome
                    .Id = CInt(dr("intId"))
                    ' A NULL strQuery makes CStr throw. The catch below then records the message
                    ' on both objects, leaving Mapa with Id already set but View empty.
                    .View = CStr(dr("strQuery"))
                End With
            End If

            dr.Close()

        Catch ex As Exception
            Mapa.message = ex.Message
            message = ex.Message
        Finally
            sqlConn.Close()

            dr = Nothing
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        Return Mapa
    End Function
    ''' <summary>
    ''' Returns the stored query text for the map named by Me.Familia and Me.Nome. A NULL column
    ''' becomes "" through COALESCE. A missing row gives Nothing, which is mapped to "" at the end.
    ''' A failed query also returns "", because exceptions are swallowed.
    ''' </summary>
    Public Function GetView() As String
        GetView = String.Empty
        Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand
        Try
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT COALESCE(strQuery, '') FROM Tbl_Mapas_Listagens WHERE strFamiliaMapa = @Familia AND strNomeMapa = @NomeMapa"

            sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = Me.Familia
            sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = Me.Nome

            GetView = CType(sqlComm.ExecuteScalar(), String)

        Catch ex As Exception

        Finally
            sqlConn.Close()
            sqlComm = Nothing
            sqlConn = Nothing
        End Try

        If GetView Is Nothing Then
            GetView = ""
        End If
    End Function
    ''' <summary>
    ''' Lists every row of Tbl_Mapas_Listagens, family header rows included, under fixed column
    ''' names. The constant '' columns exist only so the table carries those columns. With IdPerfil,
    ''' only maps linked to that profile are returned. In an ascending ORDER BY, SQL Server puts the
    ''' NULL families of header rows first. Errors are shown in a message box, and an empty table is
    ''' returned.
    ''' </summary>
    Public Shared Function GetView(Optional IdPerfil As Integer? = Nothing) As DataTable
        GetView = New DataTable
        Dim query As String = "SELECT strFamiliaMapa AS [col_familia], strNomeMapa AS [col_mapa], strQuery AS [col_query], '' AS [col_vista], '' AS [col_layout], '' AS [col_user], " +
                              "strColunaIdentificadora AS [col_col_identificadora], strFormulario AS [col_formulario], " +
                              "'' AS [col_filtro_aplicado], COALESCE(intId, 0) AS [col_id] " +
                              "FROM Tbl_Mapas_Listagens " +
                              If(IdPerfil.HasValue, "WHERE intId IN (SELECT intIdMapa FROM Tbl_Mapas_Perfis WHERE intIdPerfil = " & IdPerfil.Value & ") ", " ") +
                              "ORDER BY strFamiliaMapa"

        Try
            Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            ' An invariant locale makes sorting, filtering and string comparison on the table
            ' independent of the user's regional settings.
            GetView.Locale = System.Globalization.CultureInfo.InvariantCulture
            dataAdapter.Fill(GetView)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Runs the given SQL text as it is, typically a map's stored "SELECT * FROM view". The result
    ''' holds whatever columns that query returns.
    ''' </summary>
    Public Shared Function GetMapaView(query As String) As DataTable
        GetMapaView = New DataTable

        Try
            Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            GetMapaView.Locale = System.Globalization.CultureInfo.InvariantCulture
            dataAdapter.Fill(GetMapaView)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Returns each distinct family value once. Header rows have a NULL family, which COALESCE
    ''' turns into one '' entry that sorts first. ORDER BY refers to the Familia alias.
    ''' </summary>
    Public Shared Function GetFamiliasView() As DataTable
        GetFamiliasView = New DataTable
        Dim query As String = "SELECT DISTINCT COALESCE(strFamiliaMapa, '') As [Familia] FROM Tbl_Mapas_Listagens ORDER BY Familia"

        Try
            Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            GetFamiliasView.Locale = System.Globalization.CultureInfo.InvariantCulture
            dataAdapter.Fill(GetFamiliasView)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    Public Shared Function GetViewsView() As DataTable
        GetViewsView = New DataTable
        ' In LIKE, each underscore matches any single character, so names with another character
        ' in those positions also match the prefix.
        Dim query As String = "SELECT name AS Tabela FROM sys.views WHERE name LIKE 'USR_SOLRETOR3_XX_LST%'"

        Try
            Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            GetViewsView.Locale = System.Globalization.CultureInfo.InvariantCulture
            dataAdapter.Fill(GetViewsView)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Lists the columns of the named table or view whose data type contains "varchar", which
    ''' covers both varchar and nvarchar. The name goes through Class_SolretorGlobais.StringToQuery
    ''' before it is placed inside the N'...' literal.
    ''' </summary>
    Public Shared Function GetColunasTabela(Tabela As String) As DataTable
        GetColunasTabela = New DataTable
        Dim query As String = "SELECT COLUMN_NAME AS [Coluna] FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = N'" + Class_SolretorGlobais.StringToQuery(Tabela) + "' AND DATA_TYPE LIKE '%varchar%'"

        Try
            Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            GetColunasTabela.Locale = System.Globalization.CultureInfo.InvariantCulture
            dataAdapter.Fill(GetColunasTabela)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Builds the filter grid for a map. Saved filters come with Selecionado 1 and their stored
    ''' name, type and mandatory flag. Every other column of the view follows with Selecionado 0 and
    ''' an empty name. For example, with view columns A, B, C and a saved filter on B, the rows are
    ''' A(0), B(1), C(0), ordered by column.
    ''' </summary>
    Public Shared Function GetFiltrosView(nomeView As String, IdMapa As Integer) As DataTable
        GetFiltrosView = New DataTable

        Dim query As String = "SELECT " +
                                "CAST(1 AS BIT) AS [Selecionado], " +
                                "strNomeFiltro AS [Filtro], " +
                                "strNomeColuna AS [Coluna], " +
                                "strTipoColuna AS [Tipo], " +
                                "CAST(bitObrigatorio AS BIT) AS [Obrigatório] " +
                              "FROM Tbl_Mapas_Filtros " +
                              "WHERE intIdMapa = " & IdMapa &
                              "UNION " +
                              "SELECT CAST(0 AS BIT) AS [Selecionado], " +
                                "'' AS [Filtro], " +
                                "COLUMN_NAME AS [Coluna], " +
                                "DATA_TYPE AS [Tipo], " +
                                "CAST(0 AS BIT) AS [Obrigatório] " +
                              "FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = N'" + Class_SolretorGlobais.StringToQuery(nomeView) + "' AND NOT COLUMN_NAME IN " +
                              "(SELECT strNomeColuna FROM Tbl_Mapas_Filtros WHERE intIdMapa = " & IdMapa & ") " +
                              "ORDER BY Coluna"

        Try
            Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            GetFiltrosView.Locale = System.Globalization.CultureInfo.InvariantCulture
            dataAdapter.Fill(GetFiltrosView)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A per-user saved layout of a map, identified by family, map name, description (NomeVista)
    ''' and user. Saves always use Class_SolretorGlobais.GlobalUtilizador as the owner. The User
    ''' property is only filled by getVistas.
    ''' </summary>
    Public Class Vista
        Property Id As Integer = 0
        Property NomeVista As String = String.Empty
        Property Familia As String = String.Empty
        Property StreamSettings As String = String.Empty
        Property NomeMapa As String = String.Empty
        Property User As String = String.Empty
        Property message As String = String.Empty
        Private Property afected_rows As Integer = 0
        Property FiltroAplicado As String = String.Empty

        ''' <summary>
        ''' isNew returns Nothing when its query fails. In VB a Nothing Boolean? counts as False in
        ''' If, and Not Nothing is also Nothing, so neither branch runs. grava then stays False,
        ''' with message set by isNew.
        ''' </summary>
        Public Function grava() As Boolean
            grava = False
            afected_rows = 0
            message = String.Empty

            If Not validate_save() Then
                Return False
            End If

            Dim novo As Boolean? = isNew()
            If novo Then
                grava = insert()
            ElseIf Not novo Then
                grava = update()
            End If
            If grava Then
                If afected_rows > 0 Then

                End If
            End If
        End Function
        ''' <summary>
        ''' Checks family, then map name, then view name. Whitespace-only counts as missing, and the
        ''' first failure sets message.
        ''' </summary>
        Private Function validate_save() As Boolean
            If String.IsNullOrWhiteSpace(_Familia) Then
                message = Mensagens.msg_invalid_familia
                Return False
            End If

            If String.IsNullOrWhiteSpace(_NomeMapa) Then
                message = Mensagens.msg_invalid_mapa
                Return False
            End If

            If String.IsNullOrWhiteSpace(_NomeVista) Then
                message = Mensagens.msg_invalid_nome
                Return False
            End If

            Return True
        End Function
        ''' <summary>
        ''' Checks whether the current global user already has a view with this description for this
        ''' family and map. It gives True when none exists, False when one does, and Nothing on a
        ''' query error.
        ''' </summary>
        Private Function isNew() As Boolean?
            Dim check As Boolean? = True

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Mapas_Vistas WHERE strFamiliaMapa = @Familia AND strNomeMapa = @Mapa AND strDescricao = @Nome AND strUser = @User) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

                sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = _Familia
                sqlComm.Parameters.Add("@Mapa", SqlDbType.NVarChar).Value = _NomeMapa
                sqlComm.Parameters.Add("@Nome", SqlDbType.NVarChar).Value = _NomeVista
                sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                check = CType(sqlComm.ExecuteScalar(), Boolean?)

            Catch ex As Exception
                check = Nothing
                message = ex.Message
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try

            Return check
        End Function

        ''' <summary>
        ''' Inserts a new view row owned by the current global user, storing the serialized settings
        ''' text and the applied filter as given.
        ''' </summary>
        Public Function insert() As Boolean
            insert = False
            Dim afected As Integer = 0

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            If Not validate_save() Then
                Return False
            End If

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn
                sqlComm.CommandText = "INSERT INTO Tbl_Mapas_Vistas (strDescricao, strFamiliaMapa, strNomeMapa, strStreamSettings, strUser, strFiltroAplicado) VALUES(@NomeVista, @FamiliaMapa, @NomeMapa, @Stream, @User, @FiltroAplicado)"

                sqlComm.Parameters.Add("@NomeVista", SqlDbType.NVarChar).Value = NomeVista
                sqlComm.Parameters.Add("@FamiliaMapa", SqlDbType.NVarChar).Value = Familia
                sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = NomeMapa
                sqlComm.Parameters.Add("@Stream", SqlDbType.NVarChar).Value = StreamSettings
                sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                sqlComm.Parameters.Add("@FiltroAplicado", SqlDbType.NVarChar).Value = _FiltroAplicado

                afected = sqlComm.ExecuteNonQuery()

                insert = True

            Catch ex As Exception
                message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
                insert = False
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Function
        ''' <summary>
        ''' Finds the row by family, map, description and current user, and writes the same key
        ''' values back. In effect only the applied filter and StreamSettings change.
        ''' </summary>
        Public Function update() As Boolean
            update = False
            Dim afected As Integer = 0

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            If Not validate_save() Then
                Return False
            End If

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn
                sqlComm.CommandText = "UPDATE Tbl_Mapas_Vistas SET strDescricao = @NomeVista, strFamiliaMapa = @FamiliaMapa, strNomeMapa = @NomeMapa, strFiltroAplicado = @FiltroAplicado, strStreamSettings = @Stream WHERE strFamiliaMapa = @FamiliaMapa AND strNomeMapa = @NomeMapa AND strDescricao = @NomeVista AND strUser = @User"

                sqlComm.Parameters.Add("@FamiliaMapa", SqlDbType.NVarChar).Value = _Familia
                sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = _NomeMapa
                sqlComm.Parameters.Add("@NomeVista", SqlDbType.NVarChar).Value = _NomeVista
                sqlComm.Parameters.Add("@FiltroAplicado", SqlDbType.NVarChar).Value = _FiltroAplicado
                sqlComm.Parameters.Add("@Stream", SqlDbType.NVarChar).Value = _StreamSettings
                sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                afected = sqlComm.ExecuteNonQuery()

                update = True

            Catch ex As Exception
                message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
                update = False
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Function

        Public Shared Function getVistas(user As String, Optional todos As Boolean = False) As List(Of Vista)
            getVistas = New List(Of Vista)

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Dim dr As SqlDataReader

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                sqlComm.CommandText = "SELECT intId, strDescricao, strFamiliaMapa, strNomeMapa, strStreamSettings, strUser, strFiltroAplicado FROM Tbl_Mapas_Vistas " + If(Not todos, "WHERE strUser = @User", "")

                sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = user

                dr = sqlComm.ExecuteReader

                ' A row whose required columns fail to convert, for example a NULL description, is
                ' skipped by the inner catch. A NULL applied filter only becomes "". An error
                ' outside the loop returns the views already collected.
                While dr.Read()
                    Dim Vista As New Vista

                    Try
                        With Vista
                            .Id = CInt(dr("intId"))
                            .NomeVista = CStr(dr("strDescricao"))
                            .Familia = CStr(dr("strFamiliaMapa"))
                            .NomeMapa = CStr(dr("strNomeMapa"))
                            .StreamSettings = CStr(dr("strStreamSettings"))
                            .User = CStr(dr("strUser"))
                            Try
                                .FiltroAplicado = CStr(dr("strFiltroAplicado"))
                            Catch ex As Exception
                                .FiltroAplicado = ""
                            End Try
                        End With
                        getVistas.Add(Vista)
                    Catch ex As Exception

                    End Try
                End While

                dr.Close()
            Catch ex As Exception

            Finally
                sqlConn.Close()

                dr = Nothing
                sqlComm = Nothing
                sqlConn = Nothing
            End Try

            Return getVistas
        End Function

        ''' <summary>
        ''' Returns the description and applied filter of each view the current global user saved
        ''' for the given map. The three values are embedded as quoted literals after passing
        ''' through Class_SolretorGlobais.StringToQuery.
        ''' </summary>
        Public Shared Function getViewByMapa(familiaMapa As String, nomeMapa As String) As DataTable
            getViewByMapa = New DataTable

            Dim query As String = "SELECT strDescricao AS [col_nome_vista], strFiltroAplicado AS [col_filtro_aplicado] " +
                              "FROM Tbl_Mapas_Vistas WHERE strNomeMapa = '" +
                              Class_SolretorGlobais.StringToQuery(nomeMapa) + "' AND strFamiliaMapa = '" +
                              Class_SolretorGlobais.StringToQuery(familiaMapa) + "' AND strUser = '" +
                              Class_SolretorGlobais.StringToQuery(Class_SolretorGlobais.GlobalUtilizador) + "'"

            Try
                Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
                getViewByMapa.Locale = System.Globalization.CultureInfo.InvariantCulture
                dataAdapter.Fill(getViewByMapa)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End Function
    End Class

    ''' <summary>
    ''' One view column offered as a filter on a map, with display name, data type text and
    ''' mandatory flag. A filter row is identified by IdMapa plus column name.
    ''' </summary>
    Public Class Filtro
        ''' <summary>
        ''' This nested Mensagens hides the outer one. Inside Filtro, Mensagens.msg_save_error
        ''' refers to these fields.
        ''' </summary>
        Public Structure Mensagens
            Public Shared msg_invalid_id_mapa As String = "Id Mapa não válida."
            Public Shared msg_invalid_nome_coluna As String = "Nome coluna não válido."
            Public Shared msg_invalid_tipo_coluna As String = "Tipo coluna não válido."

            Public Shared msg_invalid_view As String = "View não válida."
            Public Shared msg_save_success As String = "Mapa gravado com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar Mapa."
            Public Shared msg_save_duplicated As String = "Já existe um mapa com o mesmo nome."
            Public Shared msg_deleted As String = "Mapa eliminado."
            Public Shared msg_delete_error As String = "Erro ao eliminar mapa."

        End Structure

        Property Id As Integer = 0
        Property IdMapa As Integer = 0
        Property NomeColuna As String = String.Empty
        Property TipoColuna As String = String.Empty
        Property NomeFiltro As String = String.Empty
        Property Obrigatorio As Boolean = False
        Property UserRegisto As String = String.Empty
        Property DataRegisto As DateTime? = Nothing
        Property UserAlteracao As String = String.Empty
        Property DataAlteracao As DateTime? = Nothing
        ''' <summary>
        ''' Filled only by getFiltros. update writes the deleting user from
        ''' Class_SolretorGlobais.GlobalUtilizador instead of from this field.
        ''' </summary>
        Private _UserEliminado As String = String.Empty
        Property DataEliminado As DateTime? = Nothing
        Public Property Eliminado As Boolean = False
        Property message As String = String.Empty
        Private Property afected_rows As Integer = 0

        ''' <summary>
        ''' Removes every filter stored for the map id. Errors are swallowed, so the caller cannot
        ''' tell whether the delete ran.
        ''' </summary>
        Public Shared Sub EliminarFiltros(IdMapa As Integer)
            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                sqlComm.CommandText = "DELETE FROM Tbl_Mapas_Filtros WHERE intIdMapa = @IdMapa"

                sqlComm.Parameters.Add("@IdMapa", SqlDbType.Int).Value = IdMapa

                sqlComm.ExecuteNonQuery()

            Catch ex As Exception

            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' Uses the same flow as Vista.grava: validation, then isNew chooses insert or update. A
        ''' Nothing result from a failed check runs neither branch and returns False.
        ''' </summary>
        Public Function grava() As Boolean
            grava = False
            afected_rows = 0
            message = String.Empty

            If Not validate_save() Then
                Return False
            End If

            Dim novo As Boolean? = isNew()
            If novo Then
                grava = insert()
            ElseIf Not novo Then
                grava = update()
            End If
            If grava Then
                If afected_rows > 0 Then

                End If
            End If
        End Function
        ''' <summary>
        ''' The column name and column type must be non-blank. The first failing check sets message.
        ''' </summary>
        Private Function validate_save() As Boolean
            If String.IsNullOrWhiteSpace(CStr(_IdMapa)) Then
                message = Mensagens.msg_invalid_id_mapa
                Return False
            End If

            If String.IsNullOrWhiteSpace(_NomeColuna) Then
                message = Mensagens.msg_invalid_nome_coluna
                Return False
            End If

            If String.IsNullOrWhiteSpace(_TipoColuna) Then
                message = Mensagens.msg_invalid_tipo_coluna
                Return False
            End If

            Return True
        End Function
        ''' <summary>
        ''' Looks for an existing filter with this column on this map. It gives True when none
        ''' exists and Nothing with message set on error.
        ''' </summary>
        Private Function isNew() As Boolean?
            Dim check As Boolean? = True

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Mapas_Filtros WHERE strNomeColuna = @Coluna AND intIdMapa = @IdMapa) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

                sqlComm.Parameters.Add("@Coluna", SqlDbType.NVarChar).Value = _NomeColuna
                sqlComm.Parameters.Add("@IdMapa", SqlDbType.NVarChar).Value = _IdMapa
                check = CType(sqlComm.ExecuteScalar(), Boolean?)

            Catch ex As Exception
                check = Nothing
                message = ex.Message
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try

            Return check
        End Function
        ''' <summary>
        ''' Inserts the filter with registration user and time. GETDATE() takes the time from the
        ''' database server, not the client.
        ''' </summary>
        Public Function insert() As Boolean
            insert = False
            Dim afected As Integer = 0

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            If Not validate_save() Then
                Return False
            End If

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn
                sqlComm.CommandText = "INSERT INTO Tbl_Mapas_Filtros (intIdMapa,strNomeColuna,strTipoColuna,strNomeFiltro, bitObrigatorio,strUserRegisto,dtmDataRegisto) VALUES(@IdMapa, @NomeColuna, @TipoColuna, @NomeFiltro, @Obrigatorio, @User, GETDATE())"

                sqlComm.Parameters.Add("@IdMapa", SqlDbType.NVarChar).Value = _IdMapa
                sqlComm.Parameters.Add("@NomeColuna", SqlDbType.NVarChar).Value = _NomeColuna
                sqlComm.Parameters.Add("@TipoColuna", SqlDbType.NVarChar).Value = _TipoColuna
                sqlComm.Parameters.Add("@NomeFiltro", SqlDbType.NVarChar).Value = _NomeFiltro
                sqlComm.Parameters.Add("@Obrigatorio", SqlDbType.Bit).Value = _Obrigatorio
                sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                afected = sqlComm.ExecuteNonQuery()

                insert = True

            Catch ex As Exception
                message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
                insert = False
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Function
        ''' <summary>
        ''' Finds the filter by column and map. It updates the display name, mandatory flag, change
        ''' stamp and deletion fields. When Eliminado is True, the deleting user and the current
        ''' client time are written. Otherwise both deletion columns are set to NULL.
        ''' </summary>
        Public Function update() As Boolean
            update = False
            Dim afected As Integer = 0

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            If Not validate_save() Then
                Return False
            End If

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn
                sqlComm.CommandText = "UPDATE Tbl_Mapas_filtros SET strNomeFiltro = @NomeFiltro, bitObrigatorio = @Obrigatorio, strUserAlteracao = @UserAlteracao, dtmDataAlteracao = GETDATE(), strUserEliminado = @UserEliminado, dtmDataEliminado = @DataEliminado, bitEliminado = @bitEliminado WHERE strNomeColuna = @Coluna AND intIdMapa = @IdMapa"

                sqlComm.Parameters.Add("@NomeFiltro", SqlDbType.NVarChar).Value = _NomeFiltro
                sqlComm.Parameters.Add("@UserAlteracao", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                sqlComm.Parameters.Add("@UserEliminado", SqlDbType.NVarChar).Value = If(_Eliminado = True, CObj(Class_SolretorGlobais.GlobalUtilizador), DBNull.Value)
                sqlComm.Parameters.Add("@DataEliminado", SqlDbType.DateTime).Value = If(_Eliminado = True, CObj(DateTime.Now), DBNull.Value)
                sqlComm.Parameters.Add("@Coluna", SqlDbType.NVarChar).Value = _NomeColuna
                sqlComm.Parameters.Add("@IdMapa", SqlDbType.Int).Value = _IdMapa
                sqlComm.Parameters.Add("@bitEliminado", SqlDbType.NVarChar).Value = _Eliminado
                sqlComm.Parameters.Add("@Obrigatorio", SqlDbType.Bit).Value = _Obrigatorio

                afected = sqlComm.ExecuteNonQuery()

                update = True

            Catch ex As Exception
                message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
                update = False
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Loads the map's filters in intId order, which is their insertion order. Each column is
        ''' read in its own Try, so a NULL or bad value gives that field's default instead of losing
        ''' the row.
        ''' </summary>
        Public Shared Function getFiltros(IdMapa As Integer) As List(Of Filtro)
            getFiltros = New List(Of Filtro)

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Dim dr As SqlDataReader

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                sqlComm.CommandText = "SELECT [intId] ,[intIdMapa] ,[strNomeColuna] ,[strTipoColuna] ,[strNomeFiltro], [bitObrigatorio], [strUserRegisto] ,[dtmDataRegisto] ,[strUserAlteracao] ,[dtmDataAlteracao] ,[strUserEliminado], [dtmDataEliminado] ,[bitEliminado] " +
                          "From [dbo].[Tbl_Mapas_Filtros] " +
                          "WHERE intIdMapa = @IdMapa ORDER BY intId"

                sqlComm.Parameters.Add("@IdMapa", SqlDbType.NVarChar).Value = IdMapa

                dr = sqlComm.ExecuteReader

                While dr.Read()
                    Dim novoFiltro As New Filtro
                    Try
                        novoFiltro.Id = CInt(dr("intId"))
                    Catch ex As Exception
                        novoFiltro.Id = 0
                    End Try
                    Try
                        novoFiltro.IdMapa = CInt(dr("intIdMapa"))
                    Catch ex As Exception
                        novoFiltro.IdMapa = 0
                    End Try
                    Try
                        novoFiltro.NomeColuna = CStr(dr("strNomeColuna"))
                    Catch ex As Exception
                        novoFiltro.NomeColuna = ""
                    End Try
                    Try
                        novoFiltro.TipoColuna = CStr(dr("strTipoColuna"))
                    Catch ex As Exception
                        novoFiltro.TipoColuna = ""
                    End Try
                    Try
                        novoFiltro.NomeFiltro = CStr(dr("strNomeFiltro"))
                    Catch ex As Exception
                        novoFiltro.NomeFiltro = ""
                    End Try
                    ' bitObrigatorio has no guard. A NULL there throws to the outer catch, which
                    ' ends the read and returns the filters collected before that row.
                    novoFiltro.Obrigatorio = CBool(dr("bitObrigatorio"))
                    Try
                        novoFiltro.UserRegisto = CStr(dr("strUserRegisto"))
                    Catch ex As Exception
                        novoFiltro.UserRegisto = ""
                    End Try
                    Try
                        ' Converting DBNull to DateTime? throws, so a NULL date ends up as Nothing
                        ' through the catch.
                        novoFiltro.DataRegisto = CType(dr("dtmDataRegisto"), DateTime?)
                    Catch ex As Exception
                        novoFiltro.DataRegisto = Nothing
                    End Try
                    Try
                        novoFiltro.UserAlteracao = CStr(dr("strUserAlteracao"))
                    Catch ex As Exception
                        novoFiltro.UserAlteracao = ""
                    End Try
                    Try
                        novoFiltro.DataAlteracao = CType(dr("dtmDataAlteracao"), DateTime?)
                    Catch ex As Exception
                        novoFiltro.DataAlteracao = Nothing
                    End Try
                    Try
                        novoFiltro._UserEliminado = CStr(dr("strUserEliminado"))
                    Catch ex As Exception
                        novoFiltro._UserEliminado = ""
                    End Try
                    Try
                        novoFiltro.DataEliminado = CType(dr("dtmDataEliminado"), DateTime?)
                    Catch ex As Exception
                        novoFiltro.DataEliminado = Nothing
                    End Try
                    Try
                        novoFiltro.Eliminado = CBool(dr("bitEliminado"))
                    Catch ex As Exception
                        novoFiltro.Eliminado = False
                    End Try

                    getFiltros.Add(novoFiltro)
                End While

                dr.Close()
            Catch ex As Exception

            Finally
                sqlConn.Close()

                dr = Nothing
                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns column and display name of the map's filters whose stored type text equals one
        ''' of five date or time type names exactly. A filter typed, for example, "datetimeoffset"
        ''' is not included.
        ''' </summary>
        Public Shared Function getFiltrosDate(IdMapa As Integer) As DataTable
            getFiltrosDate = New DataTable
            Dim query As String = "SELECT [strNomeColuna], [strNomeFiltro] " +
                          "From [dbo].[Tbl_Mapas_Filtros] " +
                          "WHERE intIdMapa = " & IdMapa & " AND" +
                          " (strTipoColuna = '" + "date" + "' OR " +
                          " strTipoColuna = '" + "datetime" + "' OR " +
                          " strTipoColuna = '" + "datetime2" + "' OR " +
                          " strTipoColuna = '" + "smalldatetime" + "' OR " +
                          " strTipoColuna = '" + "time" + "')" + "ORDER BY intId"

            Try
                Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
                getFiltrosDate.Locale = System.Globalization.CultureInfo.InvariantCulture
                dataAdapter.Fill(getFiltrosDate)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Function
    End Class
    ''' <summary>
    ''' Links a view column to a form name for a map. isNew identifies a row by map, column and
    ''' form, while update matches only by map and column.
    ''' </summary>
    Public Class ColunaIdentificadora
        Public Structure Mensagens
            Public Shared msg_invalid_id_mapa As String = "Id Mapa não válida."
            Public Shared msg_invalid_nome_coluna As String = "Nome coluna não válido."
            Public Shared msg_invalid_tipo_coluna As String = "Tipo coluna não válido."

            Public Shared msg_invalid_view As String = "View não válida."
            Public Shared msg_save_success As String = "Mapa gravado com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar Mapa."
            Public Shared msg_save_duplicated As String = "Já existe um mapa com o mesmo nome."
            Public Shared msg_deleted As String = "Mapa eliminado."
            Public Shared msg_delete_error As String = "Erro ao eliminar mapa."
        End Structure

        Property Id As Integer = 0
        Property IdMapa As Integer = 0
        Property NomeColuna As String = String.Empty
        Property NomeFormulario As String = String.Empty
        Property UserRegisto As String = String.Empty
        Property DataRegisto As DateTime
        Property UserAlteracao As String = Nothing
        Property DataAlteracao As DateTime? = Nothing
        Property UserEliminado As String = Nothing
        Property DataEliminado As DateTime? = Nothing
        Property Eliminado As Boolean = False
        Property message As String = String.Empty
        Private Property afected_rows As Integer = 0

        ''' <summary>
        ''' Removes every identifying column stored for the map id. Errors are swallowed.
        ''' </summary>
        Public Shared Sub EliminarColunas(IdMapa As Integer)
            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                sqlComm.CommandText = "DELETE FROM Tbl_Mapas_Colunas_Identificadoras WHERE intIdMapa = @IdMapa"

                sqlComm.Parameters.Add("@IdMapa", SqlDbType.Int).Value = IdMapa

                sqlComm.ExecuteNonQuery()

            Catch ex As Exception

            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Uses the same validate and isNew flow as Filtro.grava. A failed existence check leaves
        ''' the result False with message set.
        ''' </summary>
        Public Function grava() As Boolean
            grava = False
            afected_rows = 0
            message = String.Empty

            If Not validate_save() Then
                Return False
            End If

            Dim novo As Boolean? = isNew()
            If novo Then
                grava = insert()
            ElseIf Not novo Then
                grava = update()
            End If
            If grava Then
                If afected_rows > 0 Then

                End If
            End If
        End Function
        ''' <summary>
        ''' The column name and the form name must both be non-blank. The first failing check sets
        ''' message.
        ''' </summary>
        Private Function validate_save() As Boolean
            If String.IsNullOrWhiteSpace(CStr(IdMapa)) Then
                message = Mensagens.msg_invalid_id_mapa
                Return False
            End If

            If String.IsNullOrWhiteSpace(NomeColuna) Then
                message = Mensagens.msg_invalid_nome_coluna
                Return False
            End If

            If String.IsNullOrWhiteSpace(NomeFormulario) Then
                message = Mensagens.msg_invalid_nome_coluna
                Return False
            End If

            Return True
        End Function
        ''' <summary>
        ''' Treats the row as existing only when map, column and form all match. The same column
        ''' paired with a different form counts as new.
        ''' </summary>
        Private Function isNew() As Boolean?
            Dim check As Boolean? = True

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Mapas_Colunas_Identificadoras WHERE strNomeColuna = @Coluna AND intIdMapa = @IdMapa AND strNomeFormulario = @Formulario) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

                sqlComm.Parameters.Add("@Coluna", SqlDbType.NVarChar).Value = NomeColuna
                sqlComm.Parameters.Add("@IdMapa", SqlDbType.NVarChar).Value = IdMapa
                sqlComm.Parameters.Add("@Formulario", SqlDbType.NVarChar).Value = NomeFormulario
                check = CType(sqlComm.ExecuteScalar(), Boolean?)

            Catch ex As Exception
                check = Nothing
                message = ex.Message
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try

            Return check
        End Function
        ''' <summary>
        ''' Inserts the pairing with registration user and a server-side GETDATE() timestamp.
        ''' </summary>
        Public Function insert() As Boolean
            insert = False
            Dim afected As Integer = 0

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            If Not validate_save() Then
                Return False
            End If

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn
                sqlComm.CommandText = "INSERT INTO Tbl_Mapas_Colunas_Identificadoras (intIdMapa,strNomeColuna,strNomeFormulario,strUserRegisto,dtmDataRegisto) VALUES(@IdMapa, @NomeColuna, @NomeFormulario, @User, GETDATE())"

                sqlComm.Parameters.Add("@IdMapa", SqlDbType.NVarChar).Value = IdMapa
                sqlComm.Parameters.Add("@NomeColuna", SqlDbType.NVarChar).Value = NomeColuna
                sqlComm.Parameters.Add("@NomeFormulario", SqlDbType.NVarChar).Value = _NomeFormulario
                sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                afected = sqlComm.ExecuteNonQuery()

                insert = True

            Catch ex As Exception
                message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
                insert = False
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Function
        ''' <summary>
        ''' Matches by column and map only. It changes just the change stamp and deletion fields,
        ''' and the form name is not rewritten. When Eliminado is True, the deleting user and the
        ''' client time are written. Otherwise both are NULL.
        ''' </summary>
        Public Function update() As Boolean
            update = False
            Dim afected As Integer = 0

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            If Not validate_save() Then
                Return False
            End If

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn
                sqlComm.CommandText = "UPDATE Tbl_Mapas_Colunas_Identificadoras SET strUserAlteracao = @UserAlteracao, dtmDataAlteracao = GETDATE(), strUserEliminado = @UserEliminado, dtmDataEliminado = @DataEliminado, bitEliminado = @bitEliminado WHERE strNomeColuna = @Coluna AND intIdMapa = @IdMapa"

                sqlComm.Parameters.Add("@UserAlteracao", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                sqlComm.Parameters.Add("@UserEliminado", SqlDbType.NVarChar).Value = If(Eliminado = True, CObj(Class_SolretorGlobais.GlobalUtilizador), DBNull.Value)
                sqlComm.Parameters.Add("@DataEliminado", SqlDbType.DateTime).Value = If(Eliminado = True, CObj(DateTime.Now), DBNull.Value)
                sqlComm.Parameters.Add("@Coluna", SqlDbType.NVarChar).Value = NomeColuna
                sqlComm.Parameters.Add("@IdMapa", SqlDbType.Int).Value = IdMapa
                sqlComm.Parameters.Add("@bitEliminado", SqlDbType.NVarChar).Value = Eliminado

                afected = sqlComm.ExecuteNonQuery()

                update = True

            Catch ex As Exception
                message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
                If TypeOf ex Is SqlException Then
                    If DirectCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
                update = False
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns column and form for the map's identifying columns in insertion order. Errors are
        ''' shown in a message box, and an empty table is returned.
        ''' </summary>
        Public Shared Function GetColunasIdentificadorasView(IdMapa As Integer) As DataTable
            GetColunasIdentificadorasView = New DataTable
            Dim query As String = "SELECT strNomeColuna AS [Coluna], strNomeFormulario AS [Formulário] FROM Tbl_Mapas_Colunas_Identificadoras WHERE intIdMapa = " & IdMapa & " ORDER BY intId"

            Try
                Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
                GetColunasIdentificadorasView.Locale = System.Globalization.CultureInfo.InvariantCulture
                dataAdapter.Fill(GetColunasIdentificadorasView)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Function
    End Class
    ''' <summary>
    ''' One row of Tbl_Mapas_Perfis linking a map id to a profile id. There is no existence check or
    ''' update, so grava always inserts. Callers clear the map's rows first with EliminarPermissoes.
    ''' </summary>
    Public Class Permissao
        Public Structure Mensagens
            Public Shared msg_invalid_id_mapa As String = "ID Mapa não válido."
            Public Shared msg_invalid_id_perfil As String = "ID Perfil não válido."
            Public Shared msg_save_error As String = "Não foi possível gravar permissão."
        End Structure

        Public Property Id As Integer = 0
        Public Property IdMapa As Integer = 0
        Public Property IdPerfil As Integer = 0
        Public Property message As String = String.Empty
        Private Property afected_rows As Integer = 0

        ''' <summary>
        ''' Removes every profile link for the given map id. Errors are swallowed.
        ''' </summary>
        Public Shared Sub EliminarPermissoes(IdMapa As Integer)
            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                sqlComm.CommandText = "DELETE FROM Tbl_Mapas_Perfis WHERE intIdMapa = @IdMapa"

                sqlComm.Parameters.Add("@IdMapa", SqlDbType.Int).Value = IdMapa

                sqlComm.ExecuteNonQuery()

            Catch ex As Exception

            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' Validates both ids and then always inserts. Repeated calls for the same pair insert
        ''' again, and only table constraints can reject a duplicate.
        ''' </summary>
        Public Function grava() As Boolean
            grava = False
            afected_rows = 0
            message = String.Empty

            If Not validate_save() Then
                Return False
            End If

            grava = insert()

            If grava Then
                If afected_rows > 0 Then

                End If
            End If
        End Function
        ''' <summary>
        ''' Performs no validation of its own. Only grava checks that both ids are above 0.
        ''' </summary>
        Public Function insert() As Boolean
            insert = False
            Dim afected As Integer = 0

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn
                sqlComm.CommandText = "INSERT INTO Tbl_Mapas_Perfis (intIdMapa, intIdPerfil) VALUES(@IdMapa, @IdPerfil)"

                sqlComm.Parameters.Add("@IdMapa", SqlDbType.Int).Value = IdMapa
                sqlComm.Parameters.Add("@IdPerfil", SqlDbType.NVarChar).Value = IdPerfil

                afected = sqlComm.ExecuteNonQuery()

                insert = True

            Catch ex As Exception
                message = Mensagens.msg_save_error + ControlChars.NewLine + "ERROR: " + ex.Message
                insert = False
            Finally
                sqlConn.Close()

                sqlComm = Nothing
                sqlConn = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Both ids must be greater than 0. For example, IdMapa 5 with IdPerfil 0 is rejected with
        ''' the profile message.
        ''' </summary>
        Private Function validate_save() As Boolean
            If Not IdMapa > 0 Then
                message = Mensagens.msg_invalid_id_mapa
                Return False
            End If

            If Not IdPerfil > 0 Then
                message = Mensagens.msg_invalid_id_perfil
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Builds the permission grid for a map. Profiles already linked to it come with
        ''' Selecionado 1, and every active profile not yet linked follows with Selecionado 0, all
        ''' ordered by name. UNION also removes exact duplicate rows.
        ''' </summary>
        Public Shared Function GetView(IdMapa As Integer) As DataTable
            GetView = New DataTable
            Dim query As String = "SELECT CAST(1 AS BIT) AS Selecionado, IdPerfil AS ID, Nome FROM USR_SOLRETOR3_VIEW_Mapas_Perfis WHERE IdMapa = " & IdMapa & vbNewLine &
                                  "UNION SELECT CAST(0 AS BIT) AS Selecionado, Id AS ID, Nome FROM USR_SOLRETOR3_VIEW_Perfis WHERE Ativo = 1 AND Id NOT IN (SELECT IdPerfil FROM USR_SOLRETOR3_VIEW_Mapas_Perfis WHERE IdMapa = " & IdMapa & ") ORDER BY Nome"

            Try
                Dim dataAdapter = New SqlDataAdapter(query, Class_SolretorGlobais.conexao)
                GetView.Locale = System.Globalization.CultureInfo.InvariantCulture
                dataAdapter.Fill(GetView)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Function
    End Class
End Class
