' Reads and writes materials in Tbl_Materiais and their subtypes in Tbl_Materiais_Tipos on SQL
' Server, with most calls opening their own connection from Class_SolretorGlobais.conexao. getdata
' fills an instance by its Codigo. Saving, soft-deleting and restoring all run validation, then
' the write, then a reload from the database, and they report failures through the message
' property rather than by throwing. Saving a material first removes all of its stored subtype rows
' and then saves each entry of Tipos again, so the list in memory becomes the complete set. The
' nested Tipo class follows the same validate, write and reload pattern, keyed on material and
' subtype code, and adds lookups for the default subtype and for density.
Imports System.Data.SqlClient
Public Class Class_SolretorMaterial
    ''' <summary>
    ''' Database identity. It stays 0 until getdata finds the row, and grava, elimina and
    ''' recupera_eliminado treat 0 as an object that was not loaded.
    ''' </summary>
    Public Property Id As Integer = 0
    Public Property Codigo As String = String.Empty
    Public Property Descricao As String = String.Empty
    ''' <summary>
    ''' Subtypes of this material. getdata replaces this list from the database, and grava writes
    ''' the whole list back after deleting the stored rows.
    ''' </summary>
    Public Property Tipos As New List(Of Tipo)
    ''' <summary>
    ''' Not nullable. A NULL in the database leaves the previous value, which is Date.MinValue on a
    ''' fresh object, because the load catches the failed conversion.
    ''' </summary>
    Public Property DataRegisto As Date
    Public Property UserRegisto As String = String.Empty
    Public Property DataAlteracao As Date? = Nothing
    Public Property UserAlteracao As String = String.Empty
    Public Property Eliminado As Boolean = False
    Public Property DataEliminado As Date? = Nothing
    Public Property UserEliminado As String = String.Empty
    ''' <summary>
    ''' Last error or validation text from the public operations. Each operation clears it first,
    ''' and grava uses a non-empty value to stop early.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Row count from the last write. A value of 0 means the statement ran but changed nothing.
    ''' </summary>
    Public Property afected_rows As Integer = 0

    ''' <summary>
    ''' Returns non-deleted materials ordered by code, with only Codigo and Descricao filled; Id and
    ''' the audit fields keep their defaults. Any error is swallowed, so a failure gives an empty or
    ''' partial list instead of an exception.
    ''' </summary>
    Public Shared Function GetLista() As List(Of Class_SolretorMaterial)
        Dim _lista As New List(Of Class_SolretorMaterial)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SqlCom As New SqlCommand
        Dim Reader As SqlDataReader

        Try
            conn.Open()

            SqlCom.Connection = conn
            SqlCom.CommandText = "SELECT strCodigo AS [Código], strDescricao AS [Descrição] " &
                "FROM Tbl_Materiais " &
                "WHERE bitEliminado = 0 " &
                "ORDER BY strCodigo ASC"
            Reader = SqlCom.ExecuteReader

            Do While Reader.Read
                Dim _item As New Class_SolretorMaterial
                ' Columns are read by their aliases, so renaming an alias in the query also means
                ' changing these keys.
                _item.Codigo = Reader("Código")
                _item.Descricao = Reader("Descrição")


                _lista.Add(_item)
            Loop
            Reader.Close()

        Catch ex As Exception

        Finally
            conn.Close()
            Reader = Nothing
            SqlCom = Nothing
            conn = Nothing
        End Try

        Return _lista
    End Function

    ''' <summary>
    ''' Validates, chooses insert or update by whether the code already exists, rewrites the
    ''' subtypes, then reloads. It returns False with message set at the first step that fails. The
    ''' reload runs in every case that gets past the early returns, so the object reflects the
    ''' database afterwards.
    ''' </summary>
    Public Function grava() As Boolean
        Dim ret As Boolean = False
        afected_rows = 0
        message = String.Empty

        If Not validate_save() Then Return ret

        ' isNew reports a failure only through message while returning False. message must
        ' therefore be checked before the result is used, or a failed lookup would be read as an
        ' existing code.
        Dim novo As Boolean? = isNew()
        If Not String.IsNullOrEmpty(message) Then Return ret
        If novo Then
            ret = insert()
        ElseIf Not novo Then
            ' An existing code with Id 0 means the object was not loaded from that row, for
            ' example a new object given a code already in use. Soft-deleted codes count too,
            ' since isNew checks every row. Such a save is rejected rather than overwriting the
            ' stored material.
            If _Id = 0 Then
                message = Mensagens.msg_save_error & vbCrLf & "Código já existente."
                Return ret
            End If
            ret = update()
        End If

        If ret Then
            ' Subtypes are written only after the material row succeeds. A subtype failure makes
            ' the whole result False even though the material row is already saved.
            ret = GravarTipos()
            If afected_rows > 0 Then
            End If
        End If
        ' The reload also replaces Tipos from the database, so entries that failed to save drop
        ' out of the list.
        getdata()

        Return ret
    End Function

    ''' <summary>
    ''' Deletes every stored subtype row for this code and then saves the list again; an empty Tipos
    ''' leaves the material with no subtypes. Each Tipo is saved under its own Material value, which
    ''' this method does not set.
    ''' </summary>
    Private Function GravarTipos()
        Tipo.DesassociarTipos(_Codigo)
        Dim ok As Boolean = True
        For Each _tipo In Tipos
            ' A failing subtype does not stop the loop, but it makes the result False and its
            ' error is copied to message.
            If Not _tipo.grava Then
                ok = False
                ' Only the text of the last failing subtype survives, because each failure
                ' overwrites message.
                message = Mensagens.msg_save_error & vbCrLf & _tipo.message
            End If
        Next

        Return ok
    End Function

    ''' <summary>
    ''' Soft-deletes the material by setting its flag; the row and its subtypes stay. It needs a
    ''' loaded Id and fails with msg_deleted if the flag is already set.
    ''' </summary>
    Public Function elimina() As Boolean
        Dim ret As Boolean = False
        afected_rows = 0
        message = String.Empty

        Dim eliminar As Boolean = True

        If Not validate_delete(eliminar) Then Return ret

        ret = delete(eliminar)

        If ret Then
            If afected_rows > 0 Then
            End If
        End If
        getdata()

        Return ret
    End Function

    ''' <summary>
    ''' Reverses elimina by clearing the flag through the same path. The shared validation gives
    ''' msg_deleted when the material is not currently deleted.
    ''' </summary>
    Public Function recupera_eliminado() As Boolean
        Dim ret As Boolean = False
        afected_rows = 0
        message = String.Empty

        Dim eliminar As Boolean = False

        If Not validate_delete(eliminar) Then Return ret

        ret = delete(eliminar)

        If ret Then
            If afected_rows > 0 Then
            End If
        End If
        getdata()

        Return ret
    End Function

#Region "Privadas"

    ''' <summary>
    ''' Only code and description are required, and whitespace-only values count as missing. The
    ''' first failing check sets message.
    ''' </summary>
    Private Function validate_save() As Boolean
        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If
        If String.IsNullOrWhiteSpace(_Descricao) Then
            message = Mensagens.msg_invalid_desc
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' eliminar is the flag state being requested. The object is reloaded before the comparison, so
    ''' the check uses the stored flag, not whatever the caller set. For example, eliminar True with
    ''' a stored flag of 1 stops here with msg_deleted.
    ''' </summary>
    Private Function validate_delete(eliminar As Boolean) As Boolean
        If _Id = 0 Then
            message = Mensagens.msg_invalid_id
            Return False
        End If

        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If

        ' Reloading by code refreshes _Eliminado. If the code matches no row, the properties,
        ' including the flag, stay as they were.
        getdata()
        If _Eliminado = eliminar Then
            message = Mensagens.msg_deleted
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Asks the server for a bit that is 1 when no row has this code, whether deleted or not. On
    ''' error it sets message and returns False, and callers tell that apart from "exists" by
    ''' checking message.
    ''' </summary>
    Private Function isNew() As Boolean
        Dim ret As Boolean? = True

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SqlCom As New SqlCommand
        Try
            conn.Open()
            SqlCom.Connection = conn

            SqlCom.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Materiais WHERE strCodigo = @Codigo) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            SqlCom.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            ret = SqlCom.ExecuteScalar()
        Catch ex As Exception
            ret = Nothing
            message = ex.Message
        Finally
            conn.Close()
            SqlCom = Nothing
            conn = Nothing
        End Try

        ' GetValueOrDefault turns the Nothing set in the catch into False.
        Return ret.GetValueOrDefault()
    End Function

    ''' <summary>
    ''' Adds the row with the current user and the server time as registration audit. Id is not
    ''' captured here; the reload in grava picks it up.
    ''' </summary>
    Private Function insert() As Boolean
        Dim ret As Boolean = False

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SqlCom As New SqlCommand
        Try
            conn.Open()
            SqlCom.Connection = conn

            SqlCom.CommandText = "INSERT INTO Tbl_Materiais (strCodigo, strDescricao, dtmDataRegisto, strUserRegisto) " &
                "VALUES (@Codigo, @Descricao, GETDATE(), @User)"
            SqlCom.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            SqlCom.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            SqlCom.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = SqlCom.ExecuteNonQuery
            ret = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
            ' SQL Server error number 2627 is a primary-key or unique-constraint violation, and it
            ' is reported with the duplicate-code text instead of the generic save error.
            If TypeOf ex Is SqlException AndAlso (TryCast(ex, SqlException)).Number = 2627 Then
                message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
            End If
            ret = False
        Finally
            conn.Close()
            SqlCom = Nothing
            conn = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Changes the description and the alteration audit for the row with this code. The code is the
    ''' key, so it cannot be changed this way.
    ''' </summary>
    Private Function update() As Boolean
        Dim ret As Boolean = False

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SqlCom As New SqlCommand
        Try
            conn.Open()
            SqlCom.Connection = conn

            SqlCom.CommandText = "UPDATE Tbl_Materiais " &
                "SET strDescricao = @Descricao, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " &
                "WHERE strCodigo = @Codigo"
            SqlCom.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            SqlCom.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            SqlCom.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            ' afected_rows is 0 when no row has the code, and the method still returns True in
            ' that case.
            afected_rows = SqlCom.ExecuteNonQuery
            ret = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
            If TypeOf ex Is SqlException AndAlso (TryCast(ex, SqlException)).Number = 2627 Then
                message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
            End If
            ret = False
        Finally
            conn.Close()
            SqlCom = Nothing
            conn = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Sets or clears the soft-delete flag by Id. The deletion date and user are written in both
    ''' directions, so after a restore they record the restore.
    ''' </summary>
    Private Function delete(ByVal eliminar As Boolean) As Boolean
        Dim ret As Boolean = False

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SqlCom As New SqlCommand
        Try
            conn.Open()
            SqlCom.Connection = conn

            ' The NOT clause makes a request for the current state change no rows, so afected_rows
            ' is 0 and the audit columns are not rewritten.
            SqlCom.CommandText = "UPDATE Tbl_Materiais " &
                "SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User " &
                "WHERE (intId = @Id) AND NOT (bitEliminado = @Eliminado)"
            SqlCom.Parameters.Add("@Id", SqlDbType.Int).Value = _Id
            SqlCom.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
            SqlCom.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = SqlCom.ExecuteNonQuery
            ret = True
        Catch ex As Exception
            ret = False
            message = Mensagens.msg_delete_error & vbCrLf & "ERROR: " & ex.Message
        Finally
            conn.Close()
            SqlCom = Nothing
            conn = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Loads every column for the row whose code equals Codigo, then the material's non-deleted
    ''' subtypes. If no row matches, reading the first column throws and the outer catch swallows
    ''' it. The object then keeps its earlier values, Tipos included.
    ''' </summary>
    Private Sub getdata()

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SqlCom As New SqlCommand
        Dim Reader As SqlDataReader
        Try
            conn.Open()
            SqlCom.Connection = conn

            SqlCom.CommandText = "SELECT intId, strCodigo, strDescricao, dtmDataRegisto, strUserRegisto, " & _
                "dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " & _
                "FROM Tbl_Materiais " & _
                "WHERE strCodigo = @Codigo"
            SqlCom.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = _Codigo
            Reader = SqlCom.ExecuteReader

            Reader.Read()
            _Id = Reader("intId")
            _Codigo = Reader("strCodigo")
            _Descricao = Reader("strDescricao")

            ' Each audit group has its own Try because NULL columns cannot be cast to Date. A
            ' failure skips only the rest of that group.
            Try
                _DataRegisto = Reader("dtmDataRegisto")
                _UserRegisto = Reader("strUserRegisto")
            Catch ex As Exception

            End Try

            Try
                _DataAlteracao = Reader("dtmDataAlteracao")
                _UserAlteracao = Reader("strUserAlteracao")
            Catch ex As Exception

            End Try

            ' bitEliminado is assigned before the date. A live row with a NULL deletion date
            ' therefore still gets its flag, while DataEliminado and UserEliminado keep their
            ' previous values.
            Try
                _Eliminado = Reader("bitEliminado")
                _DataEliminado = Reader("dtmDataEliminado")
                _UserEliminado = Reader("strUserEliminado")
            Catch ex As Exception

            End Try

            ' GetLista opens its own connection, so it works while this reader is still open.
            _Tipos = Tipo.GetLista(_Codigo)

            Reader.Close()

        Catch ex As Exception

        Finally
            conn.Close()
            Reader = Nothing
            SqlCom = Nothing
            conn = Nothing
        End Try

    End Sub

#End Region

#Region "Statics"

    ''' <summary>
    ''' User-facing texts for the material. Inside Tipo, the name Mensagens resolves to Tipo's own
    ''' structure instead.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_id As String = "Id não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_desc As String = "Descrição não válida."

        Public Shared msg_save_success As String = "Material gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar material."
        Public Shared msg_save_duplicated As String = "Já existe um material com o mesmo código."

        Public Shared msg_delete_error As String = "Erro ao eliminar material."
        Public Shared msg_deleted As String = "Material já eliminado."
    End Structure

#End Region

    ''' <summary>
    ''' Builds an instance and loads it by code. An unknown code gives an object with default values
    ''' and Id 0.
    ''' </summary>
    Public Shared Function getDados(codigo As String) As Class_SolretorMaterial
        Dim _solretor As New Class_SolretorMaterial
        _solretor.Codigo = codigo
        _solretor.getdata()

        Return _solretor
    End Function

    ''' <summary>
    ''' Finds the code for the id, then loads by that code, so the result matches the string
    ''' overload for that row. Errors are swallowed, and a partly filled object may be returned.
    ''' </summary>
    Public Shared Function getDados(id As Integer) As Class_SolretorMaterial
        Dim _solretor As New Class_SolretorMaterial

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SqlCom As New SqlCommand
        Try
            conn.Open()
            SqlCom.Connection = conn
            SqlCom.CommandText = "SELECT strCodigo FROM Tbl_Materiais WHERE intId = @ID"
            SqlCom.Parameters.Add("@ID", SqlDbType.Int).Value = id
            _solretor.Codigo = SqlCom.ExecuteScalar

            _solretor.getdata()
        Catch ex As Exception

        Finally
            conn.Close()
            SqlCom = Nothing
            conn = Nothing
        End Try

        Return _solretor
    End Function

    ''' <summary>
    ''' Returns the deleted flag as text, "True" or "False", through Visual Basic's implicit
    ''' conversion. A missing code or any error gives "False".
    ''' </summary>
    Public Shared Function isEliminado(codigo As String) As String
        Dim rs As Boolean = False
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SqlCom As New SqlCommand
        Try
            conn.Open()
            SqlCom.Connection = conn
            SqlCom.CommandText = "SELECT bitEliminado FROM Tbl_Materiais WHERE strCodigo = @Codigo"
            SqlCom.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            rs = SqlCom.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            SqlCom = Nothing
            conn = Nothing
        End Try

        Return rs
    End Function

    ''' <summary>
    ''' Lists all materials, deleted ones included, ordered by Id with display-ready column
    ''' captions. Only SqlException is caught and shown in a message box; other exceptions reach the
    ''' caller.
    ''' </summary>
    Public Shared Function GetView() As DataTable
        Dim resultado As New DataTable
        Dim sql As String = "SELECT intId AS [ID], strCodigo AS [Código], strDescricao AS [Descrição], dtmDataRegisto AS [Data Registo], " & _
            "strUserRegisto AS [Utiliz. Registo], dtmDataAlteracao AS [Data Alteração], strUserAlteracao AS [Utiliz. Alteração], " & _
            "bitEliminado AS [Eliminado], dtmDataEliminado AS [Data Eliminação], strUserEliminado AS [Utiliz. Eliminação] " & _
            "FROM Tbl_Materiais " & _
            "ORDER BY intId ASC"

        Try
            Dim adaptador As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            ' The invariant locale keeps string comparison and sorting in the table independent of
            ' the machine's culture.
            resultado.Locale = Globalization.CultureInfo.InvariantCulture
            adaptador.Fill(resultado)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Code and description of non-deleted materials ordered by code: the same set GetLista
    ''' returns, but as a table.
    ''' </summary>
    Public Shared Function GetViewSimples() As DataTable
        Dim resultado As New DataTable
        Dim sql As String = "SELECT strCodigo AS [Código], strDescricao AS [Descrição] " &
            "FROM Tbl_Materiais " &
            "WHERE bitEliminado = 0 " &
            "ORDER BY strCodigo"

        Try
            Dim adaptador As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            resultado.Locale = Globalization.CultureInfo.InvariantCulture
            adaptador.Fill(resultado)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return resultado
    End Function


#Region "Tipos"
    ''' <summary>
    ''' A subtype of a material, identified by Material (the parent's code) and Codigo together,
    ''' with a density and a default flag. It mirrors the parent's load, validate and write pattern
    ''' but has no soft-delete operations.
    ''' </summary>
    Public Class Tipo

#Region "Props"
        Public Property Id As Integer = 0
        ''' <summary>
        ''' The parent material's code. This value, not a reference to the parent object, links the
        ''' subtype to its material.
        ''' </summary>
        Public Property Material As String = String.Empty
        Public Property Codigo As String = String.Empty
        Public Property Descricao As String = String.Empty
        Public Property Densidade As Decimal = 0
        ''' <summary>
        ''' Bracketed because Default is a keyword in Visual Basic.
        ''' </summary>
        Public Property [Default] As Boolean = False
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty
        Public Property DataAlteracao As Date? = Nothing
        Public Property UserAlteracao As String = String.Empty
        Public Property Eliminado As Boolean = False
        Public Property DataEliminado As Date? = Nothing
        Public Property UserEliminado As String = String.Empty
        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0

        ''' <summary>
        ''' Returns non-deleted subtypes, optionally only those of one material, ordered by code. A
        ''' blank filter leaves just the flag test, giving "WHERE bitEliminado = 0 ORDER BY
        ''' strCodigo ASC" and listing subtypes of every material.
        ''' </summary>
        Public Shared Function GetLista(Optional material As String = "") As List(Of Tipo)
            Dim _lista As New List(Of Tipo)
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand
            Dim Reader As SqlDataReader

            Try
                conn.Open()

                SqlCom.Connection = conn
                SqlCom.CommandText = "SELECT intId AS [ID], strMaterial AS [Material], strCodigo AS [Código], strDescricao AS [Descrição], " & _
                    "fltDensidade AS [Densidade], bitDefault AS [Default] " & _
                    "FROM Tbl_Materiais_Tipos " & _
                    "WHERE bitEliminado = 0" & _
                    If(Not String.IsNullOrWhiteSpace(material), " AND strMaterial  = @Material ", " ") & _
                    "ORDER BY strCodigo ASC"

                ' The parameter is added even when the query text does not reference it, which SQL
                ' Server accepts.
                SqlCom.Parameters.Add("@Material", SqlDbType.NVarChar).Value = material

                Reader = SqlCom.ExecuteReader

                Do While Reader.Read
                    Dim _item As New Tipo
                    _item.Id = Reader("ID")
                    _item.Material = Reader("Material")
                    _item.Codigo = Reader("Código")
                    _item.Descricao = Reader("Descrição")
                    _item.Densidade = Reader("Densidade")
                    _item.Default = Reader("Default")
                    _lista.Add(_item)
                Loop
                Reader.Close()

            Catch ex As Exception

            Finally
                conn.Close()
                Reader = Nothing
                SqlCom = Nothing
                conn = Nothing
            End Try

            Return _lista
        End Function

        ''' <summary>
        ''' New means no row, deleted or not, has this material and code pair. Failures set message
        ''' and return False, as in the parent's check.
        ''' </summary>
        Private Function isNew() As Boolean
            Dim ret As Boolean? = True

            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand
            Try
                conn.Open()
                SqlCom.Connection = conn

                SqlCom.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Materiais_Tipos WHERE strMaterial = @Material AND strCodigo = @Codigo) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                SqlCom.Parameters.Add("@Material", SqlDbType.VarChar).Value = _Material
                SqlCom.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
                ret = SqlCom.ExecuteScalar
            Catch ex As Exception
                ret = Nothing
                message = ex.Message
            Finally
                conn.Close()
                SqlCom = Nothing
                conn = Nothing
            End Try

            Return ret.GetValueOrDefault()
        End Function

        ''' <summary>
        ''' Unlike the parent's grava, there is no Id check before update. The reload afterwards
        ''' fills Id for a freshly inserted row, and all texts come from Tipo's own Mensagens.
        ''' </summary>
        Public Function grava() As Boolean
            Dim ret As Boolean = False
            afected_rows = 0
            message = String.Empty

            If Not validate_save() Then Return ret

            Dim novo As Boolean = isNew()
            If Not String.IsNullOrEmpty(message) Then Return ret
            If novo Then
                ret = insert()
            Else
                ret = update()
            End If

            If ret Then
                If afected_rows > 0 Then
                End If
            End If
            getdata()

            Return ret
        End Function

        ''' <summary>
        ''' Requires a material and a code, and whitespace-only values count as missing.
        ''' </summary>
        Private Function validate_save() As Boolean
            If String.IsNullOrWhiteSpace(_Material) Then
                message = Mensagens.msg_invalid_material
                Return False
            End If
            If String.IsNullOrWhiteSpace(_Codigo) Then
                message = Mensagens.msg_invalid_tipo
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Writes every field, including density and the default flag, with registration audit.
        ''' Error 2627 again maps to the duplicate text, which here means the pair already exists.
        ''' </summary>
        Private Function insert() As Boolean
            Dim ret As Boolean = False

            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand
            Try
                conn.Open()
                SqlCom.Connection = conn

                SqlCom.CommandText = "INSERT INTO Tbl_Materiais_Tipos (strMaterial, strCodigo, strDescricao, fltDensidade, bitDefault, dtmDataRegisto, strUserRegisto) " &
                    "VALUES (@Material, @Codigo, @Descricao, @Densidade, @Default, GETDATE(), @User)"
                SqlCom.Parameters.Add("@Material", SqlDbType.NVarChar).Value = _Material
                SqlCom.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = _Codigo
                SqlCom.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = _Descricao
                SqlCom.Parameters.Add("@Densidade", SqlDbType.Decimal).Value = _Densidade
                SqlCom.Parameters.Add("@Default", SqlDbType.Bit).Value = _Default
                SqlCom.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                afected_rows = SqlCom.ExecuteNonQuery
                ret = True
            Catch ex As Exception
                message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException AndAlso (TryCast(ex, SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
                ret = False
            Finally
                conn.Close()
                SqlCom = Nothing
                conn = Nothing
            End Try

            Return ret
        End Function

        ''' <summary>
        ''' Material and code are not in the SET list, so this method never changes the pair that
        ''' identifies a row.
        ''' </summary>
        Private Function update() As Boolean
            Dim ret As Boolean = False

            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand
            Try
                conn.Open()
                SqlCom.Connection = conn

                SqlCom.CommandText = "UPDATE Tbl_Materiais_Tipos " &
                    "SET strDescricao = @Descricao, fltDensidade = @Densidade, bitDefault = @Default, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " &
                    "WHERE intId = @Id"
                ' The update matches by Id, so the object must have been loaded, with Id set, for
                ' a row to change.
                SqlCom.Parameters.Add("@Id", SqlDbType.Int).Value = _Id
                SqlCom.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = _Descricao
                SqlCom.Parameters.Add("@Densidade", SqlDbType.Decimal).Value = _Densidade
                SqlCom.Parameters.Add("@Default", SqlDbType.Bit).Value = _Default
                SqlCom.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                afected_rows = SqlCom.ExecuteNonQuery
                ret = True
            Catch ex As Exception
                message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException AndAlso (TryCast(ex, SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
                ret = False
            Finally
                conn.Close()
                SqlCom = Nothing
                conn = Nothing
            End Try

            Return ret
        End Function

        ''' <summary>
        ''' Loads the row for the Material and Codigo pair, following the parent's pattern of
        ''' swallowing a missing row and NULL audit columns. The Default flag is not read here, so
        ''' it keeps the value the object already had.
        ''' </summary>
        Private Sub getdata()

            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand
            Dim Reader As SqlDataReader
            Try
                conn.Open()
                SqlCom.Connection = conn

                SqlCom.CommandText = "SELECT intId, strMaterial, strCodigo, strDescricao, fltDensidade, bitDefault, dtmDataRegisto, strUserRegisto, " &
                    "dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " &
                    "FROM Tbl_Materiais_Tipos " &
                    "WHERE strMaterial = @Material AND strCodigo = @Tipo"
                SqlCom.Parameters.Add("@Material", SqlDbType.NVarChar).Value = _Material
                SqlCom.Parameters.Add("@Tipo", SqlDbType.NVarChar).Value = _Codigo
                Reader = SqlCom.ExecuteReader

                Reader.Read()
                _Id = Reader("intId")
                _Material = Reader("strMaterial")
                _Codigo = Reader("strCodigo")
                _Descricao = Reader("strDescricao")
                _Densidade = Reader("fltDensidade")

                Try
                    _DataRegisto = Reader("dtmDataRegisto")
                    _UserRegisto = Reader("strUserRegisto")
                Catch ex As Exception

                End Try

                Try
                    _DataAlteracao = Reader("dtmDataAlteracao")
                    _UserAlteracao = Reader("strUserAlteracao")
                Catch ex As Exception

                End Try

                Try
                    _Eliminado = Reader("bitEliminado")
                    _DataEliminado = Reader("dtmDataEliminado")
                    _UserEliminado = Reader("strUserEliminado")
                Catch ex As Exception

                End Try

                Reader.Close()

            Catch ex As Exception

            Finally
                conn.Close()
                Reader = Nothing
                SqlCom = Nothing
                conn = Nothing
            End Try

        End Sub

        ''' <summary>
        ''' Physically deletes all subtype rows of a material, deleted ones too, instead of setting
        ''' the flag. Errors are swallowed, so the caller cannot tell whether rows were removed.
        ''' </summary>
        Public Shared Sub DesassociarTipos(material As String)
            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand
            Try
                conn.Open()
                SqlCom.Connection = conn

                SqlCom.CommandText = "DELETE FROM Tbl_Materiais_Tipos WHERE strMaterial = @Material"
                SqlCom.Parameters.Add("@Material", SqlDbType.NVarChar).Value = material
                SqlCom.ExecuteNonQuery()

            Catch ex As Exception

            Finally
                conn.Close()
                SqlCom = Nothing
                conn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Returns the code of the subtype flagged as default for a material, including
        ''' soft-deleted ones, since the deleted flag is not tested. If several are flagged, the
        ''' first row the server returns wins. An error before the assignment leaves the empty
        ''' string.
        ''' </summary>
        Public Shared Function GetDefault(material As String) As String
            Dim ret As String = String.Empty

            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand
            Try
                conn.Open()
                SqlCom.Connection = conn
                SqlCom.CommandText = "SELECT strCodigo FROM Tbl_Materiais_Tipos WHERE strMaterial = @Material AND bitDefault = 1"
                SqlCom.Parameters.Add("@Material", SqlDbType.NVarChar).Value = material
                ret = SqlCom.ExecuteScalar

            Catch ex As Exception
            Finally
                conn.Close()
                SqlCom = Nothing
                conn = Nothing
            End Try
            Return ret
        End Function

        ''' <summary>
        ''' Returns the density for an article, reached through its material and subtype columns in
        ''' Tbl_Artigos. A caller's connection and transaction are used when given, so the read sees
        ''' uncommitted work in that transaction. The method's own connection is opened regardless
        ''' and closed at the end, and the caller's connection is left open.
        ''' </summary>
        Public Shared Function GetDensidade(Artigo As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Decimal
            Dim ret As Decimal = 0

            Dim _conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand
            Dim cmd As String

            ' This Open is outside the Try, so a failure to connect reaches the caller instead of
            ' returning 0.
            _conn.Open()
            If conn IsNot Nothing Then
                SqlCom.Connection = conn
            Else
                SqlCom.Connection = _conn
            End If
            If trans IsNot Nothing Then
                SqlCom.Transaction = trans
            End If

            Try
                cmd = "SELECT fltDensidade FROM Tbl_Materiais_Tipos m JOIN Tbl_Artigos a ON a.strMaterial = m.strMaterial AND a.strTipoMaterial = m.strCodigo WHERE a.strCodArtigo = @Artigo"
                SqlCom.CommandText = cmd
                SqlCom.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = Artigo
                ' No matching article gives Nothing, which converts to 0.
                ret = SqlCom.ExecuteScalar
            Catch ex As Exception
            Finally
                _conn.Close()
                SqlCom = Nothing
                _conn = Nothing
            End Try

            Return ret
        End Function

        ''' <summary>
        ''' Looks up density directly by the material and subtype pair, deleted subtypes included.
        ''' The result is 0 when the pair is absent or on error.
        ''' </summary>
        Public Shared Function GetDensidade(Material As String, TipoMaterial As String) As Decimal
            Dim ret As Decimal = 0

            Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim SqlCom As New SqlCommand

            Try
                conn.Open()
                SqlCom.Connection = conn
                SqlCom.CommandText = "SELECT fltDensidade FROM Tbl_Materiais_Tipos WHERE strMaterial = @Material AND strCodigo = @Tipo"
                SqlCom.Parameters.Add("@Material", SqlDbType.NVarChar).Value = Material
                SqlCom.Parameters.Add("@Tipo", SqlDbType.NVarChar).Value = TipoMaterial
                ret = SqlCom.ExecuteScalar

            Catch ex As Exception
            Finally
                conn.Close()
                SqlCom = Nothing
                conn = Nothing
            End Try
            Return ret
        End Function

#End Region

#Region "Statics"

        ''' <summary>
        ''' Shadows the parent's Mensagens for code inside Tipo, so Tipo's methods report
        ''' subtype-specific wording.
        ''' </summary>
        Public Structure Mensagens
            Public Shared msg_invalid_material As String = "Material não válido"
            Public Shared msg_invalid_tipo As String = "Tipo de Material não válido."
            Public Shared msg_invalid_descricao As String = "Descrição não válida."

            Public Shared msg_save_success As String = "Tipo de Material gravado com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar tipo de material."
            Public Shared msg_save_duplicated As String = "Já existe uma tipo de material com o mesmo código, para este material."

            Public Shared msg_delete_error As String = "Erro ao eliminar tipo de material."
            Public Shared msg_deleted As String = "Tipo de material já eliminada."
        End Structure

#End Region

        ''' <summary>
        ''' Returns a table of non-deleted subtypes, filtered by material only when one is given.
        ''' The parameter is added only in that case, to match the conditional clause. Only
        ''' SqlException is caught and shown.
        ''' </summary>
        Public Shared Function GetView(Optional material As String = "") As DataTable
            Dim resultado As New DataTable
            Dim sql As String = "SELECT intId AS [ID], strCodigo AS [Código], strDescricao AS [Descrição], fltDensidade AS [Densidade], CAST(bitDefault AS BIT) AS [Default], strMaterial AS [Material] " & _
                "FROM Tbl_Materiais_Tipos " & _
                "WHERE bitEliminado = 0" & If(String.IsNullOrWhiteSpace(material), "", " AND strMaterial = @Material") & _
                " ORDER BY strCodigo ASC"

            Try
                Dim adaptador As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
                If Not String.IsNullOrWhiteSpace(material) Then
                    adaptador.SelectCommand.Parameters.Add("@Material", SqlDbType.NVarChar).Value = material
                End If
                resultado.Locale = Globalization.CultureInfo.InvariantCulture
                adaptador.Fill(resultado)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return resultado
        End Function

    End Class

#End Region

End Class
