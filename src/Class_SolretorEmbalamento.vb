' Loads, lists, saves and soft-deletes packaging records in Tbl_Embalamentos, and lists the
' packaging types in Tbl_Embalamento_Tipos through the nested Tipo class. Shared methods return
' lists, a DataTable or single-value lookups. The instance methods grava, elimina and
' recupera_eliminado check the object's fields, run one write, then call getdata to reload the row
' by its code. The code column is the key for getdata, isNew and isEliminado, while update and
' delete target the row by intId, so an object has to be loaded (id set) before it can be changed.
' Results are reported through the message and afected_rows properties, and most database errors
' are caught here rather than passed to the caller.
Imports System.Data.SqlClient

''' <summary>
''' Data access for one packaging record in Tbl_Embalamentos. Every method opens and closes its
''' own connection to Class_SolretorGlobais.conexao. Writes stamp the user from
''' Class_SolretorGlobais.GlobalUtilizador and the server's GETDATE().
''' </summary>
Public Class Class_SolretorEmbalamento

    ' TIPOS DE EMBALAMENTOS
    Public Structure TIPOS
        Public Shared SACO As String = "SACO"
        Public Shared CAIXA As String = "CX"
        Public Shared PALETE As String = "PLT"
    End Structure

    ' MENSAGENS DA CLASSE
    Public Structure Mensagens
        ''' <summary>
        ''' These texts are put into the message property by the validation and write methods; the
        ''' write errors append the exception text and stack trace after them.
        ''' </summary>
        Public Shared msg_invalid_id As String = "Id não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_desc As String = "Descrição não válida."
        Public Shared msg_save_success As String = "Tipo de embalamento gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar tipo de embalamento."
        Public Shared msg_save_duplicated As String = "Já existe um tipo de embalamento com o mesmo código."
        Public Shared msg_delete_error As String = "Erro ao eliminar embalamento."
        Public Shared msg_deleted As String = "Embalamento já eliminado."
        Public Shared msg_not_deleted As String = "Embalamento não eliminado."
    End Structure

#Region "PROPRIEDADES DA CLASSE"

    ''' <summary>
    ''' Zero means the object has not been loaded from the table; validate_delete refuses to act on
    ''' it, and grava inserts only while it is zero.
    ''' </summary>
    Private _id As Integer = 0
    Private _codigo As String = String.Empty
    Private _descricao As String = String.Empty
    Private _interno As Boolean = False
    Private _externo As Boolean = False
    Private _observacoes As String = String.Empty
    Private _tipo_emb As String = String.Empty

    ''' <summary>
    ''' The date fields stay at Date.MinValue until getdata reads a non-null value for them.
    ''' </summary>
    Private _registo_data As Date
    Private _registo_user As String = String.Empty
    Private _alteracao_data As Date
    Private _alteracao_user As String = String.Empty
    Private _eliminado As Boolean = False
    Private _eliminado_data As Date
    Private _eliminado_user As String = String.Empty

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal id As Integer)
            _id = id
        End Set
    End Property

    Public Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal codigo As String)
            _codigo = codigo
        End Set
    End Property
    Public Property descricao() As String
        Get
            Return _descricao
        End Get
        Set(ByVal descricao As String)
            _descricao = descricao
        End Set
    End Property

    Public Property interno() As Boolean
        Get
            Return _interno
        End Get
        Set(ByVal interno As Boolean)
            _interno = interno
        End Set
    End Property

    Public Property externo() As Boolean
        Get
            Return _externo
        End Get
        Set(ByVal externo As Boolean)
            _externo = externo
        End Set
    End Property

    Public Property observacoes() As String
        Get
            Return _observacoes
        End Get
        Set(ByVal observacoes As String)
            _observacoes = observacoes
        End Set
    End Property
    Public Property tipo_emb() As String
        Get
            Return _tipo_emb
        End Get
        Set(ByVal tipo_emb As String)
            _tipo_emb = tipo_emb
        End Set
    End Property

    Public Property registo_data() As Date
        Get
            Return _registo_data
        End Get
        Set(ByVal registo_data As Date)
            _registo_data = registo_data
        End Set
    End Property

    Public Property registo_user() As String
        Get
            Return _registo_user
        End Get
        Set(ByVal registo_user As String)
            _registo_user = registo_user
        End Set
    End Property

    Public Property alteracao_data() As Date
        Get
            Return _alteracao_data
        End Get
        Set(ByVal alteracao_data As Date)
            _alteracao_data = alteracao_data
        End Set
    End Property

    Public Property alteracao_user() As String
        Get
            Return _alteracao_user
        End Get
        Set(ByVal alteracao_user As String)
            _alteracao_user = alteracao_user
        End Set
    End Property

    Public Property eliminado() As Boolean
        Get
            Return _eliminado
        End Get
        Set(ByVal eliminado As Boolean)
            _eliminado = eliminado
        End Set
    End Property

    Public Property eliminado_data() As Date
        Get
            Return _eliminado_data
        End Get
        Set(ByVal eliminado_data As Date)
            _eliminado_data = eliminado_data
        End Set
    End Property

    Public Property eliminado_user() As String
        Get
            Return _eliminado_user
        End Get
        Set(ByVal eliminado_user As String)
            _eliminado_user = eliminado_user
        End Set
    End Property

    ''' <summary>
    ''' Both are reset at the start of grava, elimina and recupera_eliminado; message holds the last
    ''' validation or database error text, and afected_rows holds the row count of the last write.
    ''' </summary>
    Public Property message As String = String.Empty
    Public Property afected_rows As Integer = 0
#End Region

#Region "METODOS DE CLASSE"

    ''' <summary>
    ''' Returns every row, including deleted ones. intId is not read, so each item has id 0 and must
    ''' be reloaded with getDados before grava can update it or elimina can act on it. Any error,
    ''' including a null in one of the read columns, ends the loop and the rows read so far are
    ''' returned.
    ''' </summary>
    Public Shared Function GetLista() As List(Of Class_SolretorEmbalamento)

        Dim _lista As New List(Of Class_SolretorEmbalamento)
        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand
        Dim _dr As SqlDataReader

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "SELECT strCodigo, strDescricao, strTipo, bitInterno, bitExterno, bitEliminado " _
                             & "FROM Tbl_Embalamentos "

            _dr = _cmd.ExecuteReader()

            While _dr.Read()
                ' A fresh object is made for each row; only the selected columns are set and the
                ' other fields keep their defaults.
                Dim dados As New Class_SolretorEmbalamento
                dados.tipo_emb = _dr("strTipo")
                dados.codigo = _dr("strCodigo")
                dados.descricao = _dr("strDescricao")
                dados.interno = _dr("bitInterno")
                dados.externo = _dr("bitExterno")
                dados.eliminado = _dr("bitEliminado")
                _lista.Add(dados)
                dados = Nothing
            End While

            _dr.Close()
        Catch ex As Exception
        Finally
            _conn.Close()
            _dr = Nothing
            _cmd = Nothing
            _conn = Nothing
        End Try

        Return _lista

    End Function

    ''' <summary>
    ''' Same as GetLista but only for rows with bitInterno = 1; externo is not read, so it stays
    ''' False on every item.
    ''' </summary>
    Public Shared Function GetListaInternos() As List(Of Class_SolretorEmbalamento)

        Dim _lista As New List(Of Class_SolretorEmbalamento)
        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand
        Dim _dr As SqlDataReader

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "SELECT strCodigo, strDescricao, strTipo, bitInterno, bitEliminado " _
                             & "FROM Tbl_Embalamentos " _
                             & "WHERE bitInterno = 1"

            _dr = _cmd.ExecuteReader()

            While _dr.Read()
                Dim dados As New Class_SolretorEmbalamento
                dados.codigo = _dr("strCodigo")
                dados.descricao = _dr("strDescricao")
                dados.tipo_emb = _dr("strTipo")
                dados.interno = _dr("bitInterno")
                dados.eliminado = _dr("bitEliminado")
                _lista.Add(dados)
                dados = Nothing
            End While

            _dr.Close()
        Catch ex As Exception
        Finally
            _conn.Close()
            _dr = Nothing
            _cmd = Nothing
            _conn = Nothing
        End Try

        Return _lista

    End Function

    ''' <summary>
    ''' Same as GetLista but only for rows with bitExterno = 1; interno is not read, so it stays
    ''' False on every item.
    ''' </summary>
    Public Shared Function GetListaExternos() As List(Of Class_SolretorEmbalamento)

        Dim _lista As New List(Of Class_SolretorEmbalamento)
        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand
        Dim _dr As SqlDataReader

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "SELECT strCodigo, strDescricao, strTipo, bitExterno, bitEliminado " _
                             & "FROM Tbl_Embalamentos " _
                             & "WHERE bitExterno = 1"

            _dr = _cmd.ExecuteReader()

            While _dr.Read()
                Dim dados As New Class_SolretorEmbalamento
                dados.codigo = _dr("strCodigo")
                dados.descricao = _dr("strDescricao")
                dados.tipo_emb = _dr("strTipo")
                dados.externo = _dr("bitExterno")
                dados.eliminado = _dr("bitEliminado")
                _lista.Add(dados)
                dados = Nothing
            End While

            _dr.Close()
        Catch ex As Exception
        Finally
            _conn.Close()
            _dr = Nothing
            _cmd = Nothing
            _conn = Nothing
        End Try

        Return _lista

    End Function
    ''' <summary>
    ''' Loads by code through getdata; if no row has that code, the object keeps its defaults (id 0)
    ''' with only codigo set.
    ''' </summary>
    Public Shared Function getDados(ByVal codigo As String) As Class_SolretorEmbalamento

        Dim emb As New Class_SolretorEmbalamento

        emb.codigo = codigo
        emb.getdata()

        Return emb

    End Function

    ''' <summary>
    ''' Looks up the code for the id and then loads the full row by that code, so if two rows share
    ''' a code, getdata reads whichever the server returns first.
    ''' </summary>
    Public Shared Function getDados(ByVal id As Integer) As Class_SolretorEmbalamento

        Dim emb As New Class_SolretorEmbalamento

        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "SELECT strCodigo FROM Tbl_Embalamentos WHERE intId = @ID"
            _cmd.Parameters.Add("@ID", SqlDbType.Int).Value = id

            ' When no row has the id, ExecuteScalar gives Nothing, codigo becomes Nothing and
            ' getdata loads nothing, so every other field keeps its default.
            emb.codigo = _cmd.ExecuteScalar
            emb.getdata()
        Catch ex As Exception
        Finally
            _conn.Close()
            _cmd = Nothing
            _conn = Nothing
        End Try

        Return emb

    End Function
    ''' <summary>
    ''' Looks up a type's description in Tbl_Embalamento_Tipos by its code, for example TIPOS.CAIXA.
    ''' With no matching row the result is Nothing; on an error it stays an empty string.
    ''' </summary>
    Public Shared Function getDescricaoTipo(ByVal tipo As String) As String

        Dim desc As String = String.Empty

        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "SELECT strDescricao FROM Tbl_Embalamento_Tipos " _
                             & "WHERE strCodigo = @Tipo"
            _cmd.Parameters.Add("@Tipo", SqlDbType.NVarChar).Value = tipo

            desc = _cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            _conn.Close()
            _cmd = Nothing
            _conn = Nothing
        End Try

        Return desc

    End Function
    ''' <summary>
    ''' Reads the deleted flag for a code straight from the table without loading an object. A
    ''' missing row converts Nothing to False, an error also leaves False, and the Boolean is
    ''' returned converted to its text.
    ''' </summary>
    Public Shared Function isEliminado(ByVal codigo As String) As String

        Dim dev As Boolean = False

        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "SELECT bitEliminado FROM Tbl_Embalamentos WHERE strCodigo = @Codigo"
            _cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo

            dev = _cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            _conn.Close()
            _cmd = Nothing
            _conn = Nothing
        End Try

        Return dev

    End Function
    ''' <summary>
    ''' Decides between insert and update by looking the code up in the table; a loaded object
    ''' (id set) is updated by id, even when its code was changed to an unused one.
    ''' Afterwards it reloads the row by code, so id and the server-side dates are filled in.
    ''' </summary>
    Public Function grava() As Boolean

        Dim resultado As Boolean = False
        Dim nNovo As Nullable(Of Boolean)

        Me.afected_rows = 0
        Me.message = String.Empty

        ' A validation failure returns before the reload, so the object keeps the caller's values
        ' and the validation message.
        If validate_save() = False Then Return resultado

        ' isNew returns False both when the code exists and when the lookup failed; only the
        ' message set by its error handler tells the two apart, and clearing nNovo makes both
        ' branches below skip.
        nNovo = isNew()
        If Me.message <> String.Empty Then nNovo = Nothing
        ' Worked cases: a new code with id 0 inserts; an existing code with id 0 stops with the
        ' duplicate-code message; any code with the id set updates that id.
        If nNovo = True AndAlso Me._id = 0 Then
            resultado = Me.insert
        ElseIf nNovo.HasValue Then
            If Me._id = 0 Then
                ' Reached when the code already exists and the object was never loaded; returning
                ' here skips the reload, so the typed values are kept.
                Me.message = Mensagens.msg_save_error & vbNewLine & "Código já existente."
                Return resultado
            End If
            resultado = Me.update
        End If

        If resultado = True Then
            If Me.afected_rows > 0 Then
            End If
        End If

        ' Reloading by the saved code fills in id and the server dates after an insert; after a
        ' failed write it replaces the unsaved fields with the stored row, if a row has that code.
        Me.getdata()

        Return resultado

    End Function

    ''' <summary>
    ''' Soft delete: delete(True) sets bitEliminado instead of removing the row. validate_delete
    ''' reloads the row first, so unsaved changes to other fields are lost.
    ''' </summary>
    Public Function elimina() As Boolean

        Dim resultado As Boolean = False
        Dim eliminar As Boolean

        Me.afected_rows = 0
        Me.message = String.Empty

        eliminar = True

        ' The reload inside validate_delete goes by code, so if codigo was edited without saving,
        ' the row holding the new code (if any) is loaded and its id is the one deleted.
        If validate_delete(eliminar) = False Then Return resultado

        resultado = Me.delete(eliminar)

        If resultado = True Then
            If Me.afected_rows > 0 Then
            End If
        End If

        Me.getdata()

        Return resultado

    End Function
    ''' <summary>
    ''' Reverses a soft delete through delete(False), which stamps the alteration columns instead of
    ''' the deletion ones; it uses the same validation and reload as elimina.
    ''' </summary>
    Public Function recupera_eliminado() As Boolean

        Dim resultado As Boolean = False
        Dim eliminar As Boolean

        Me.afected_rows = 0
        Me.message = String.Empty

        eliminar = False

        If validate_delete(eliminar) = False Then Return resultado

        resultado = Me.delete(eliminar)

        If resultado = True Then
            If Me.afected_rows > 0 Then
            End If
        End If

        Me.getdata()

        Return resultado

    End Function
    ''' <summary>
    ''' Only code and description are required; type, flags and notes may be empty.
    ''' </summary>
    Private Function validate_save() As Boolean
        If String.IsNullOrWhiteSpace(_codigo) = True Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If

        If String.IsNullOrWhiteSpace(_descricao) = True Then
            message = Mensagens.msg_invalid_desc
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The reload by code makes the check below use the stored flag. For example, elimina passes
    ''' True, so a row already stored with bitEliminado = 1 is rejected with msg_not_deleted;
    ''' recupera_eliminado passes False, so a row that is not deleted is rejected.
    ''' </summary>
    Private Function validate_delete(ByVal eliminar As Boolean) As Boolean

        If _id = 0 Then
            message = Mensagens.msg_invalid_id
            Return False
        End If

        If String.IsNullOrWhiteSpace(_codigo) = True Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If

        getdata()

        If _eliminado = eliminar Then
            message = Mensagens.msg_not_deleted
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' Returns True only when no row has the current code: the query yields bit 0 when a match
    ''' exists and 1 otherwise. On an error the message is filled with the exception and stack trace
    ''' and False is returned, which grava detects through message.
    ''' </summary>
    Private Function isNew() As Boolean

        Dim resultado As Nullable(Of Boolean) = True

        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "SELECT " _
                             & "CASE " _
                             & "WHEN EXISTS " _
                             & "(" _
                             & "SELECT TOP 1 * FROM Tbl_Embalamentos " _
                             & "WHERE strCodigo = @Codigo" _
                             & ") " _
                             & "THEN CAST(0 AS BIT) " _
                             & "ELSE CAST(1 AS BIT) " _
                             & "END"

            _cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo

            resultado = _cmd.ExecuteScalar
        Catch ex As Exception
            resultado = Nothing
            message = ex.Message & vbNewLine & ex.StackTrace
        Finally
            _conn.Close()
            _cmd = Nothing
            _conn = Nothing
        End Try

        Return resultado.GetValueOrDefault(False)

    End Function
    ''' <summary>
    ''' Adds a row with the server's GETDATE() as its registration date. intId is not supplied here;
    ''' grava reads the value the row received through its later getdata call.
    ''' </summary>
    Private Function insert() As Boolean

        insert = False

        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "INSERT INTO " _
                             & "Tbl_Embalamentos (strCodigo, strDescricao, strTipo, bitInterno, bitExterno, strObs, dtmDataRegisto, strUserRegisto) " _
                             & "VALUES (@Codigo, @Descricao, @Tipo, @Interno, @Externo, @Observacoes, GETDATE(), @Registo_User)"

            _cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            _cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _descricao
            _cmd.Parameters.Add("@Tipo", SqlDbType.VarChar).Value = _tipo_emb
            _cmd.Parameters.Add("@Interno", SqlDbType.Bit).Value = _interno
            _cmd.Parameters.Add("@Externo", SqlDbType.Bit).Value = _externo
            _cmd.Parameters.Add("@Observacoes", SqlDbType.VarChar).Value = _observacoes
            _cmd.Parameters.Add("@Registo_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            ' afected_rows is set only when the command succeeds; on an exception it keeps the 0
            ' that grava set.
            afected_rows = _cmd.ExecuteNonQuery()

            insert = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message & vbNewLine & ex.StackTrace
            If TypeOf ex Is SqlClient.SqlException Then
                ' Error 2627 is SQL Server's unique key violation, so a duplicate key reported by
                ' the database replaces the generic save text with the duplicate message.
                If (TryCast(ex, SqlClient.SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message & vbNewLine & ex.StackTrace
                End If
            End If
            insert = False
        Finally
            _conn.Close()
            _cmd = Nothing
            _conn = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Writes every editable field, including the code, to the row with the object's id, and stamps
    ''' the alteration date and user. If no row has that id it still returns True, with afected_rows
    ''' 0.
    ''' </summary>
    Private Function update() As Boolean

        update = False

        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "UPDATE Tbl_Embalamentos " _
                             & "SET strCodigo = @Codigo, " _
                             & "strDescricao = @Descricao, " _
                             & "strTipo = @Tipo, " _
                             & "bitInterno = @Interno, " _
                             & "bitExterno = @Externo, " _
                             & "strObs = @Observacoes, " _
                             & "dtmDataAlteracao = GETDATE(), " _
                             & "strUserAlteracao = @Alteracao_User " _
                             & "WHERE intId = @Id"

            ' id is read through the property, which returns the same value as _id.
            _cmd.Parameters.Add("@Id", SqlDbType.Int).Value = id
            _cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            _cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _descricao
            _cmd.Parameters.Add("@Tipo", SqlDbType.VarChar).Value = _tipo_emb
            _cmd.Parameters.Add("@Interno", SqlDbType.Bit).Value = _interno
            _cmd.Parameters.Add("@Externo", SqlDbType.Bit).Value = _externo
            _cmd.Parameters.Add("@Observacoes", SqlDbType.VarChar).Value = _observacoes
            _cmd.Parameters.Add("@Alteracao_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = _cmd.ExecuteNonQuery()

            update = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message & vbNewLine & ex.StackTrace
            If TypeOf ex Is SqlClient.SqlException Then
                If (TryCast(ex, SqlClient.SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message & vbNewLine & ex.StackTrace
                End If
            End If
            update = False
        Finally
            _conn.Close()
            _cmd = Nothing
            _conn = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Switches bitEliminado for the row with the object's id. With eliminar True it stamps
    ''' dtmDataEliminado and strUserEliminado; with False it stamps dtmDataAlteracao and
    ''' strUserAlteracao, so the earlier deletion stamp stays in the row.
    ''' </summary>
    Private Function delete(ByVal eliminar As Boolean) As Boolean

        delete = False

        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand

        Try
            _conn.Open()
            _cmd.Connection = _conn
            _cmd.CommandText = "UPDATE Tbl_Embalamentos " _
                             & "SET bitEliminado = @Eliminado, " _
                             & If(eliminar = True, "dtmDataEliminado", "dtmDataAlteracao") & " = GETDATE(), " _
                             & If(eliminar = True, "strUserEliminado", "strUserAlteracao") & " = @User " _
                             & "WHERE (intId = @Id) AND NOT (bitEliminado = @Eliminado)"

            _cmd.Parameters.Add("@Id", SqlDbType.Int).Value = _id
            _cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
            _cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            ' The NOT condition leaves a row already in the requested state unchanged, giving
            ' afected_rows 0 while still returning True; a NULL bitEliminado also fails that
            ' condition, so such a row is not changed either.
            afected_rows = _cmd.ExecuteNonQuery()

            delete = True
        Catch ex As Exception
            delete = False
            message = Mensagens.msg_delete_error & vbNewLine & "ERROR: " & ex.Message & vbNewLine & ex.StackTrace
        Finally
            _conn.Close()
            _cmd = Nothing
            _conn = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Loads the first row whose strCodigo equals codigo into every field, id included. If no row
    ''' matches, reading the first column raises, the outer handler catches it and every field is
    ''' left as it was.
    ''' </summary>
    Private Sub getdata()

        Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim _cmd As New SqlCommand
        Dim _drTemp As SqlDataReader

        Try
            _conn.Open()
            _cmd.Connection = _conn

            _cmd.CommandText = "SELECT intId, " _
                             & "strCodigo, " _
                             & "strDescricao, " _
                             & "strTipo, " _
                             & "bitInterno, " _
                             & "bitExterno, " _
                             & "strObs, " _
                             & "dtmDataRegisto, " _
                             & "strUserRegisto, " _
                             & "dtmDataAlteracao, " _
                             & "strUserAlteracao, " _
                             & "bitEliminado, " _
                             & "dtmDataEliminado, " _
                             & "strUserEliminado " _
                             & "FROM Tbl_Embalamentos " _
                             & "WHERE strCodigo = @Codigo"

            _cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = _codigo

            _drTemp = _cmd.ExecuteReader
            _drTemp.Read()

            ' These columns have no handler of their own, so a null in any of them ends the load
            ' here: earlier fields are already overwritten and later ones keep their old values.
            _id = _drTemp("intId")
            _codigo = _drTemp("strCodigo")
            _descricao = _drTemp("strDescricao")
            _tipo_emb = _drTemp("strTipo")
            _interno = _drTemp("bitInterno")
            _externo = _drTemp("bitExterno")

            ' Each optional group has its own handler, so a null value, which raises when assigned
            ' to a String or Date, only skips that group.
            Try
                _observacoes = _drTemp("strObs")
            Catch ex As Exception
            End Try

            Try
                _registo_data = _drTemp("dtmDataRegisto")
                _registo_user = _drTemp("strUserRegisto")
            Catch ex As Exception
            End Try

            Try
                _alteracao_data = _drTemp("dtmDataAlteracao")
                _alteracao_user = _drTemp("strUserAlteracao")
            Catch ex As Exception
            End Try

            ' _eliminado is assigned before the dates, so for a row never deleted (null
            ' dtmDataEliminado) the flag is still read and only the deletion date and user are
            ' skipped.
            Try
                _eliminado = _drTemp("bitEliminado")
                _eliminado_data = _drTemp("dtmDataEliminado")
                _eliminado_user = _drTemp("strUserEliminado")
            Catch ex As Exception
            End Try

            _drTemp.Close()
        Catch ex As Exception
        Finally
            _conn.Close()
            _drTemp = Nothing
            _cmd = Nothing
            _conn = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Returns the whole table with fixed col_ column aliases; Fill opens and closes the connection
    ''' itself. A SqlException is shown in a message box and the table is returned as filled so far;
    ''' other exceptions reach the caller.
    ''' </summary>
    Public Shared Function getView() As DataTable

        Dim _dt As New DataTable

        Dim _sql As String = "SELECT intId AS [col_id], " _
                          & "strCodigo AS [col_codigo], " _
                          & "strDescricao AS [col_descricao], " _
                          & "bitInterno AS [col_interno], " _
                          & "bitExterno AS [col_externo], " _
                          & "strTipo AS [col_tipo], " _
                          & "strObs AS [col_obs], " _
                          & "dtmDataRegisto AS [col_data_registo], " _
                          & "strUserRegisto AS [col_user_registo], " _
                          & "dtmDataAlteracao AS [col_data_alteracao], " _
                          & "strUserAlteracao AS [col_user_alteracao], " _
                          & "bitEliminado AS [col_eliminado], " _
                          & "dtmDataEliminado AS [col_data_eliminado], " _
                          & "strUserEliminado AS [col_user_eliminado] " _
                          & "FROM Tbl_Embalamentos"

        Try
            Dim _da As New SqlClient.SqlDataAdapter(_sql, Class_SolretorGlobais.conexao)
            ' Invariant culture keeps the table's sorting and filtering comparisons independent of
            ' the user's regional settings.
            _dt.Locale = Globalization.CultureInfo.InvariantCulture
            _da.Fill(_dt)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try

        Return _dt

    End Function
#End Region

#Region "CLASSES ANINHADAS"
    ''' <summary>
    ''' One row of Tbl_Embalamento_Tipos; its Codigo is the value getDescricaoTipo looks up.
    ''' </summary>
    Public Class Tipo

        Private _Id As Integer = 0
        Private _Codigo As String = String.Empty
        Private _Descricao As String = String.Empty

        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Id As Integer)
                _Id = Id
            End Set
        End Property

        Public Property Codigo() As String
            Get
                Return _Codigo
            End Get
            Set(ByVal Codigo As String)
                _Codigo = Codigo
            End Set
        End Property

        Public Property Descricao() As String
            Get
                Return _Descricao
            End Get
            Set(ByVal Descricao As String)
                _Descricao = Descricao
            End Set
        End Property

        ''' <summary>
        ''' Lists all types. A row whose values cannot be assigned, such as a null, is skipped by
        ''' the inner handler instead of ending the list, while any other error returns the types
        ''' read so far.
        ''' </summary>
        Public Shared Function getLista() As List(Of Class_SolretorEmbalamento.Tipo)

            Dim _lista As New List(Of Class_SolretorEmbalamento.Tipo)
            Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim _cmd As New SqlCommand
            Dim _dr As SqlDataReader

            Try
                _conn.Open()
                _cmd.Connection = _conn
                _cmd.CommandText = "SELECT intId, strCodigo, strDescricao FROM Tbl_Embalamento_Tipos"

                _dr = _cmd.ExecuteReader()

                While _dr.Read()
                    Dim dados As New Class_SolretorEmbalamento.Tipo

                    Try
                        dados.Id = _dr("intId")
                        dados.Codigo = _dr("strCodigo")
                        dados.Descricao = _dr("strDescricao")
                        _lista.Add(dados)
                    Catch ex As Exception
                    End Try
                End While

                _dr.Close()
            Catch ex As Exception
            Finally
                _conn.Close()
                _dr = Nothing
                _cmd = Nothing
                _conn = Nothing
            End Try

            Return _lista

        End Function

    End Class
#End Region

End Class
