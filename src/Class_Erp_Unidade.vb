' Reads measurement units from the ERP view, and maintains unit-to-unit conversion factors in
' Tbl_Unidades_Conversao through the nested Conversao class. Every data method takes an optional
' caller connection and transaction, and otherwise runs on a private connection built from
' Class_SolretorGlobais.conexao. Conversao.grava validates, decides between insert and update by
' probing intId, then reloads the row through GetData. Conversao.elimina refreshes from the
' database, marks the row as eliminated rather than removing it, and reloads. Conversao.Converter
' applies a factor from the ERP conversion view in either direction, and returns the input
' unchanged when no factor exists.
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' A measurement unit read from the ERP view USR_SOLRETOR3_VIEW_ERP_Unidades. casasDecimais comes from
''' its arredondamento column.
''' </summary>
Public Class Class_Erp_Unidade

#Region "Propriedades"

    Public Property codigo As String = String.Empty
    Public Property nome As String = String.Empty
    ''' <summary>
    ''' Default used when arredondamento is NULL in GetDados; GetLista leaves this default on every
    ''' item.
    ''' </summary>
    Public Property casasDecimais As Integer = 8

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Returns every unit in the view ordered by code, with an empty list when the view has no
    ''' rows.
    ''' </summary>
    Public Shared Function GetLista(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Class_Erp_Unidade)
        Dim result As New List(Of Class_Erp_Unidade)
        Dim e1 As Class_Erp_Unidade
        Dim cmd As SqlCommand = New SqlCommand

        ' The private connection is opened even when the caller supplies one; the command then
        ' uses the caller's connection, and only the private one is closed in Finally.
        Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
        connPrivate.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
        ' A transaction is only valid on the connection it belongs to, so a trans argument is
        ' expected to come with its own conn.
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT unidade, descricao, arredondamento " _
                & "FROM USR_SOLRETOR3_VIEW_ERP_Unidades " _
                & "ORDER BY unidade ASC"

            Using dr As SqlDataReader = cmd.ExecuteReader()
                While dr.Read
                    ' The per-row Try skips any row that cannot be converted, for example a NULL
                    ' unidade, which makes the String cast throw, so one bad row does not abort
                    ' the whole list.
                    Try
                        e1 = New Class_Erp_Unidade

                        e1.codigo = CType(dr("unidade"), String)
                        ' A NULL descricao becomes an empty string, so nome is never DBNull.
                        e1.nome = If(IsDBNull(dr("descricao")), "", dr("descricao"))
                        result.Add(e1)
                    Catch ex As Exception
                    End Try
                End While
                dr.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            connPrivate.Close()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Instance method that builds and returns a new object and leaves Me untouched; it looks up
    ''' one unit by exact code.
    ''' </summary>
    Public Function GetDados(ByVal codigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Class_Erp_Unidade
        Dim e1 As New Class_Erp_Unidade
        Dim cmd As SqlCommand = New SqlCommand

        Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
        connPrivate.Open()

        cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT unidade, descricao, arredondamento " _
                & "FROM USR_SOLRETOR3_VIEW_ERP_Unidades " _
                & "WHERE unidade = @Codigo"

            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo

            Using dr As SqlDataReader = cmd.ExecuteReader()
                ' The return of Read is not checked; when no row matches, the first field access
                ' throws inside the inner Try, and the returned object keeps its defaults of empty
                ' codigo and nome and casasDecimais 8.
                dr.Read()
                Try
                    e1.codigo = CType(dr("unidade"), String)
                    e1.nome = If(IsDBNull(dr("descricao")), "", dr("descricao"))
                    ' A NULL arredondamento falls back to 8 decimal places, matching the property
                    ' default.
                    e1.casasDecimais = If(IsDBNull(dr("arredondamento")), 8, dr("arredondamento"))
                Catch ex As Exception
                End Try
                dr.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            connPrivate.Close()
        End Try

        Return e1
    End Function

    ''' <summary>
    ''' Returns a display table with the columns renamed to Código and Descrição, unordered.
    ''' </summary>
    Public Shared Function GetView(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As DataTable
        Dim dt As New DataTable
        Dim cmd As New SqlCommand

        ' This connection is never opened here; SqlDataAdapter.Fill opens a closed connection
        ' itself and closes it again when done.
        Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)

        cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
        If trans IsNot Nothing Then cmd.Transaction = trans

        cmd.CommandText = "SELECT Unidade AS [Código], Descricao AS [Descrição] " _
                        & "FROM USR_SOLRETOR3_VIEW_ERP_Unidades"

        Try
            Dim da As New SqlDataAdapter(cmd)
            dt.Locale = CultureInfo.InvariantCulture
            da.Fill(dt)
        Catch ex As SqlException
            ' SQL errors are shown to the user in a message box, and the possibly empty table is
            ' still returned.
            MsgBox(ex.Message)
        End Try

        Return dt
    End Function

#End Region

#Region "Conversões"

    ''' <summary>
    ''' One conversion factor between two unit codes, with audit columns for creation, alteration
    ''' and soft deletion; message carries the outcome text of the last grava or elimina.
    ''' </summary>
    Public Class Conversao

#Region "Propriedades"

        Public Property Id As Integer = 0
        Public Property Unidade1 As String = String.Empty
        Public Property Unidade2 As String = String.Empty
        ''' <summary>
        ''' Multiplier from Unidade1 to Unidade2; defaults to 1.
        ''' </summary>
        Public Property Fator As Decimal = 1
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty
        Public Property DataAlteracao As Nullable(Of Date) = Nothing
        Public Property UserAlteracao As String = String.Empty
        Public Property Eliminado As Boolean = False
        Public Property DataEliminado As Nullable(Of Date) = Nothing
        Public Property UserEliminado As String = String.Empty

        Public Property message As String = String.Empty
        ''' <summary>
        ''' Row count set by insert, update and delete; reset at the start of grava and elimina.
        ''' </summary>
        Private Property afected_rows As Integer = 0

#End Region

#Region "Métodos"

        ''' <summary>
        ''' True when a conversion exists between the two codes in either order, whether eliminated
        ''' or not, so ("KG","G") matches a stored row ("G","KG").
        ''' </summary>
        Public Shared Function Existe(ByVal unidade1 As String, ByVal unidade2 As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim result As Boolean = False

            Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            connPrivate.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
            If trans IsNot Nothing Then cmd.Transaction = trans
            Try
                cmd.CommandText = "SELECT CASE WHEN EXISTS (" _
                                & "    SELECT TOP 1 * " _
                                & "    FROM Tbl_Unidades_Conversao " _
                                & "    WHERE (strCodUnidade1 = @Unidade1 AND strCodUnidade2 = @Unidade2) OR " _
                                & "    (strCodUnidade1 = @Unidade2 AND strCodUnidade2 = @Unidade1)) " _
                                & "THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
                cmd.Parameters.Add("@Unidade1", SqlDbType.NVarChar).Value = unidade1
                cmd.Parameters.Add("@Unidade2", SqlDbType.NVarChar).Value = unidade2
                ' ExecuteScalar returns the BIT as a Boolean object, assigned through late-bound
                ' conversion; if the query throws, result stays False.
                result = cmd.ExecuteScalar()
            Catch ex As Exception
            Finally
                connPrivate.Close()
                cmd = Nothing
                connPrivate = Nothing
            End Try

            Return result
        End Function

#Region "Grava"


        ''' <summary>
        ''' The checks run in order, and the first failure sets message and stops.
        ''' </summary>
        Private Function validate_save(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            If String.IsNullOrWhiteSpace(Me.Unidade1) Then
                message = Mensagens.msg_invalid_unidade1
                Return False
            End If

            If String.IsNullOrWhiteSpace(Me.Unidade2) Then
                message = Mensagens.msg_invalid_unidade2
                Return False
            End If

            ' The duplicate check applies only to unsaved objects with Id 0, so an existing row
            ' can be updated without matching itself.
            If Id = 0 AndAlso Existe(Unidade1, Unidade2, conn, trans) Then
                message = Mensagens.msg_save_duplicated
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Validates, then inserts or updates, then reloads all properties from the database.
        ''' Returns False with message set on any failure.
        ''' </summary>
        Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim result As Boolean = False
            afected_rows = 0
            message = String.Empty

            If Not validate_save(conn, trans) Then Return False

            ' isNew sets message when its probe fails, and the check on the next line turns that
            ' into an early False.
            Dim novo As Boolean = isNew(conn, trans)
            If Not String.IsNullOrEmpty(message) Then Return result

            ' No row with this Id means insert; an existing row means update.
            Select Case novo
                Case True
                    result = insert(conn, trans)
                Case False
                    ' Reached only when a row with intId 0 exists, which is treated as a duplicate
                    ' rather than updated.
                    If Id = 0 Then
                        message = Mensagens.msg_save_duplicated
                        Return result
                    End If
                    result = update(conn, trans)
            End Select

            If result Then
                If afected_rows > 0 Then
                End If
            End If
            ' After an insert, Id already holds the new identity, so this reload picks up
            ' server-side values such as dtmDataRegisto.
            GetData(conn, trans)

            Return result
        End Function

#End Region

#Region "Eliminar"

        ''' <summary>
        ''' Checks only the in-memory state; elimina reloads from the database afterwards, before it
        ''' deletes.
        ''' </summary>
        Private Function validate_delete() As Boolean
            If Id < 1 Then
                message = Mensagens.msg_invalid_id
                Return False
            End If

            If String.IsNullOrWhiteSpace(Unidade1) Then
                message = Mensagens.msg_invalid_unidade1
                Return False
            End If

            If String.IsNullOrWhiteSpace(Unidade2) Then
                message = Mensagens.msg_invalid_unidade2
                Return False
            End If

            If _Eliminado Then 'JÁ ELIMINADO
                message = Mensagens.msg_deleted
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Soft-deletes the row, reloading it first so that a deletion made elsewhere since the
        ''' object was loaded is caught, and reloading it again after the update.
        ''' </summary>
        Public Function elimina(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim result As Boolean = False
            afected_rows = 0
            message = String.Empty

            If Not validate_delete() Then Return False
            GetData(conn, trans)

            ' _Eliminado now reflects the database after the reload, not the state the caller
            ' loaded.
            If _Eliminado Then 'JÁ ELIMINADO
                message = Mensagens.msg_deleted
                Return result
            End If

            ' delete still returns True when no row changed, so afected_rows is the only sign that
            ' the row was updated.
            result = delete(conn, trans)

            If result Then
                If afected_rows > 0 Then
                End If
            End If
            GetData(conn, trans)

            Return result
        End Function

#End Region

#Region "Privado"

        ''' <summary>
        ''' Returns True when no row has this Id; a fresh object with Id 0 normally yields True. On
        ''' a query error it returns False and fills message.
        ''' </summary>
        Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim result As Boolean? = True

            Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            connPrivate.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
            If trans IsNot Nothing Then cmd.Transaction = trans
            Try
                cmd.CommandText = "SELECT CASE WHEN EXISTS (" _
                                & "    SELECT TOP 1 * " _
                                & "    FROM Tbl_Unidades_Conversao " _
                                & "    WHERE intId = @ID) " _
                                & "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                cmd.Parameters.Add("@ID", SqlDbType.Int).Value = Id

                ' The BIT is assigned into the Nullable Boolean and converted back to Boolean on
                ' return.
                result = cmd.ExecuteScalar()
            Catch ex As Exception
                result = False
                message = ex.Message
            Finally
                connPrivate.Close()
                cmd = Nothing
                connPrivate = Nothing
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Inserts a new row, stamps the creation date on the server with GETDATE and the current
        ''' user, and writes the new identity back into Id.
        ''' </summary>
        Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim result As Boolean = True
            afected_rows = 0
            message = String.Empty

            Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            connPrivate.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
            If trans IsNot Nothing Then cmd.Transaction = trans
            Try
                cmd.CommandText = "INSERT INTO Tbl_Unidades_Conversao (strCodUnidade1, strCodUnidade2, fltFator, " _
                                & "dtmDataRegisto, strUserRegisto) " _
                                & "VALUES(@Unidade1, @Unidade2, @Fator, GETDATE(), @User); " _
                                & "SELECT CAST(SCOPE_IDENTITY() AS INT)"

                cmd.Parameters.Add("@Unidade1", SqlDbType.NVarChar).Value = Unidade1
                cmd.Parameters.Add("@Unidade2", SqlDbType.NVarChar).Value = Unidade2
                cmd.Parameters.Add("@Fator", SqlDbType.Decimal).Value = Fator
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                Dim novoId As Object = cmd.ExecuteScalar()
                ' Only a non-null identity counts as one affected row; otherwise the call still
                ' returns True with afected_rows 0.
                If novoId IsNot Nothing AndAlso Not IsDBNull(novoId) Then
                    Id = CType(novoId, Integer)
                    afected_rows = 1
                End If
            Catch ex As Exception
                message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message
                ' SQL error number 2627 gets the duplicate message instead of the generic save
                ' error, with the server text appended either way.
                If TypeOf ex Is SqlException AndAlso TryCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message

                result = False
            Finally
                connPrivate.Close()
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Rewrites codes, factor and deletion state for Id. The alteration columns change only
        ''' when the row is not being eliminated.
        ''' </summary>
        Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim result As Boolean = False

            Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            connPrivate.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
            If trans IsNot Nothing Then cmd.Transaction = trans
            Try
                ' With Eliminado False, the SET clause updates dtmDataAlteracao and
                ' strUserAlteracao and clears dtmDataEliminado to NULL; with Eliminado True, it
                ' sets dtmDataEliminado to GETDATE and leaves the alteration columns as they were.
                cmd.CommandText = "UPDATE Tbl_Unidades_Conversao " _
                                & "SET strCodUnidade1 = @Unidade1, strCodUnidade2 = @Unidade2, fltFator = @Fator, " _
                                & If(Not Eliminado, "dtmDataAlteracao = GETDATE(), ", "") _
                                & If(Not Eliminado, "strUserAlteracao = @User, ", "") _
                                & "bitEliminado = @Eliminado, dtmDataEliminado = " & If(Eliminado, "GETDATE()", "NULL") & ", " _
                                & "strUserEliminado = @UserEliminado " _
                                & "WHERE intId = @ID"

                cmd.Parameters.Add("@Unidade1", SqlDbType.NVarChar).Value = Unidade1
                cmd.Parameters.Add("@Unidade2", SqlDbType.NVarChar).Value = Unidade2
                cmd.Parameters.Add("@Fator", SqlDbType.Decimal).Value = Fator
                cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = Eliminado
                ' strUserEliminado is set to NULL for a live row and to the current user for an
                ' eliminated one, mirroring the dtmDataEliminado choice above.
                cmd.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(Not Eliminado, DBNull.Value, Class_SolretorGlobais.GlobalUtilizador)
                cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                cmd.Parameters.Add("@ID", SqlDbType.Int).Value = Id

                ' Zero when no row has this Id, and the method still reports success.
                afected_rows = cmd.ExecuteNonQuery

                result = True
            Catch ex As Exception
                message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException AndAlso TryCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message

                result = False
            Finally
                connPrivate.Close()
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Marks the row as eliminated, with the date and the current user, instead of removing it.
        ''' </summary>
        Private Function delete(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim result As Boolean = False

            Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            connPrivate.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
            If trans IsNot Nothing Then cmd.Transaction = trans
            Try
                cmd.CommandText = "UPDATE Tbl_Unidades_Conversao " _
                                & "SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User " _
                                & "WHERE intId = @Id AND NOT (bitEliminado = @Eliminado)"

                cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                cmd.Parameters.Add("@ID", SqlDbType.Int).Value = Id

                afected_rows = cmd.ExecuteNonQuery

                result = True
            Catch ex As Exception
                result = False
                message = Mensagens.msg_delete_error & vbNewLine & "ERROR: " & ex.Message
            Finally
                connPrivate.Close()
            End Try

            Return result
        End Function

#End Region

#End Region

#Region "Funções de Dados"

        ''' <summary>
        ''' Overwrites every property from the row with this Id. When no row matches, the failed
        ''' read is caught, and the properties keep their current values.
        ''' </summary>
        Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
            Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            connPrivate.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
            If trans IsNot Nothing Then cmd.Transaction = trans
            Try
                cmd.CommandText = "SELECT intId, strCodUnidade1, strCodUnidade2, fltFator, dtmDataRegisto, strUserRegisto, " _
                                & "dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " _
                                & "FROM Tbl_Unidades_Conversao " _
                                & "WHERE intId = @ID"
                cmd.Parameters.Add("@ID", SqlDbType.Int).Value = Id

                Using dr As SqlDataReader = cmd.ExecuteReader()
                    dr.Read()
                    Id = CType(dr("intId"), Integer)
                    Unidade1 = CType(dr("strCodUnidade1"), String)
                    Unidade2 = CType(dr("strCodUnidade2"), String)
                    Fator = CType(dr("fltFator"), Decimal)
                    DataRegisto = CType(dr("dtmDataRegisto"), Date)
                    UserRegisto = CType(dr("strUserRegisto"), String)
                    ' The alteration pair is copied only when the date is present, so a row never
                    ' altered leaves DataAlteracao and UserAlteracao unchanged.
                    If Not IsDBNull(dr("dtmDataAlteracao")) Then
                        DataAlteracao = dr("dtmDataAlteracao")
                        UserAlteracao = dr("strUserAlteracao")
                    End If
                    Eliminado = CType(dr("bitEliminado"), Boolean)
                    ' The deletion date and user are read only for eliminated rows; for a live row
                    ' they keep their previous in-memory values.
                    If Eliminado Then
                        DataEliminado = dr("dtmDataEliminado")
                        UserEliminado = dr("strUserEliminado")
                    End If
                    dr.Close()
                End Using
            Catch ex As Exception
            Finally
                connPrivate.Close()
            End Try
        End Sub

#End Region

#Region "Funções Partilhadas"

        ''' <summary>
        ''' Converts valor between two units using the ERP conversion view. For example, with a row
        ''' KG→G and Fator 1000, 2.5 KG gives 2500, and the reverse call with 2500 G gives 2500 ×
        ''' (1/1000) = 2.5.
        ''' </summary>
        Public Shared Function Converter(ByVal unidadeOrigem As String, unidadeDestino As String, valor As Decimal, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Decimal
            Dim result As Decimal = valor

            Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            connPrivate.Open()

            cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
            If trans IsNot Nothing Then cmd.Transaction = trans
            Try
                ' A direct origin→destination row wins; only when none exists is a reverse row
                ' used with the factor inverted. When neither exists, no result set is returned.
                cmd.CommandText = "IF EXISTS (SELECT * FROM USR_SOLRETOR3_VIEW_ERP_UnidadesConversao WHERE UnidadeOrigem = @UnidadeOrigem AND UnidadeDestino = @UnidadeDestino) " _
                                & "(   SELECT Fator * @Valor " _
                                & "   FROM USR_SOLRETOR3_VIEW_ERP_UnidadesConversao " _
                                & "   WHERE UnidadeOrigem = @UnidadeOrigem AND UnidadeDestino = @UnidadeDestino) " _
                                & "ELSE IF EXISTS (SELECT * FROM USR_SOLRETOR3_VIEW_ERP_UnidadesConversao WHERE UnidadeDestino = @UnidadeOrigem AND UnidadeOrigem = @UnidadeDestino) " _
                                & "(   SELECT (1/Fator) * @Valor " _
                                & "   FROM USR_SOLRETOR3_VIEW_ERP_UnidadesConversao " _
                                & "   WHERE UnidadeDestino = @UnidadeOrigem AND UnidadeOrigem = @UnidadeDestino)"

                cmd.Parameters.Add("@UnidadeOrigem", SqlDbType.NVarChar).Value = unidadeOrigem
                cmd.Parameters.Add("@UnidadeDestino", SqlDbType.NVarChar).Value = unidadeDestino
                cmd.Parameters.Add("@Valor", SqlDbType.Decimal).Value = valor

                Dim valorConvertido As Object = cmd.ExecuteScalar()
                ' A missing result or a NULL leaves result at the original valor, as does any
                ' error caught below.
                If valorConvertido IsNot Nothing AndAlso Not IsDBNull(valorConvertido) Then result = valorConvertido
            Catch ex As Exception
            Finally
                connPrivate.Close()
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Display table of all ERP conversions, including eliminated ones, with the factor rounded
        ''' to three decimals, for example 2.54321 shown as 2.543.
        ''' </summary>
        Public Shared Function GetView(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As DataTable
            Dim dt As New DataTable
            Dim cmd As New SqlCommand

            Dim connPrivate As New SqlConnection(Class_SolretorGlobais.conexao)

            cmd.Connection = If(conn IsNot Nothing, conn, connPrivate)
            If trans IsNot Nothing Then cmd.Transaction = trans

            cmd.CommandText = "SELECT ID, UnidadeOrigem AS [Unidade 1], CONVERT(DECIMAL(16, 3), Fator) AS [Fator], " _
                            & "UnidadeDestino AS [Unidade 2], Eliminado " _
                            & "FROM USR_SOLRETOR3_VIEW_ERP_UnidadesConversao"

            Try
                Dim da As New SqlDataAdapter(cmd)
                dt.Locale = CultureInfo.InvariantCulture
                da.Fill(dt)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return dt
        End Function

#End Region

        ''' <summary>
        ''' Message texts assigned to message by validation and by the save and delete paths.
        ''' </summary>
        Public Structure Mensagens
            Public Shared msg_invalid_id As String = "ID não válido"
            Public Shared msg_invalid_unidade1 As String = "Unidade 1 não válida."
            Public Shared msg_invalid_unidade2 As String = "Unidade 2 não válida."
            Public Shared msg_invalid_fator As String = "Fator não válido."
            Public Shared msg_save_success As String = "Conversão gravada com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar conversão."
            Public Shared msg_save_duplicated As String = "Já existe uma conversão da mesma Unidade 1 para a mesma Unidade 2."
            Public Shared msg_deleted As String = "Conversão já eliminada."
            Public Shared msg_delete_error As String = "Erro ao eliminar conversão."
        End Structure

    End Class

#End Region

End Class
