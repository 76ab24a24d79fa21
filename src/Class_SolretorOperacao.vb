' Maps rows of Tbl_Operacoes onto mutable instances, and a nested Equipamento class does the same
' for the rows of Tbl_Operacoes_Equipamentos that link an article, an operation and an equipment
' code. Shared functions open their own connection from conexao for lookups, lists and DataTable
' views. The instance methods share one flow: grava validates the properties, asks isNew whether
' the row exists, calls insert or update, then reloads through getData. elimina reloads first, and
' if the row is not already flagged it calls delete, which only sets the deleted flag, date and
' user. Every write records GlobalUtilizador as the user, and each call reports its outcome
' through the instance's message and afected_rows.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Globalization

Imports PELVETOR.Class_SolretorGlobais


''' <summary>
''' Two keys are in play. Codigo selects the row in getData, isNew, Find and GetDados, while the
''' numeric Id selects it in update and delete. An instance must therefore be loaded by code before
''' update or elimina can reach that row.
''' </summary>
Public Class Class_SolretorOperacao
    ''' <summary>
    ''' Código da Operação.
    ''' </summary>
    Public Property Id As Integer = 0

    ''' <summary>
    ''' Código da Operação.
    ''' </summary>
    Public Property Codigo As String = String.Empty

    ''' <summary>
    ''' Descrição da Operação.
    ''' </summary>
    Public Property Descricao As String = String.Empty

    ''' <summary>
    ''' Numero de pessoas necessárias para a Operação.
    ''' </summary>
    Public Property Pessoas As Decimal = 0D

    ''' <summary>
    ''' Tempo de produção de cada peça.
    ''' </summary>
    Public Property TempoPeca As Decimal = 0D

    ''' <summary>
    ''' Propriedade que indica se a Operação é toma interna ou externa.
    ''' </summary>
    Public Property Externo As Boolean = False

    ''' <summary>
    ''' Tempo de "Setup" necessário antes de iniciar a Operação.
    ''' </summary>
    Public Property TempoSetup As Integer = 0

    ''' <summary>
    ''' Indica qual a quantidade mínima de uma peça que deve ser 
    ''' produzida, de forma a ser lucrativa a sua produção.
    ''' </summary>
    Public Property QtdMinRentavel As Decimal = 0D

    ''' <summary>
    ''' Secção do Operação.
    ''' </summary>
    Public Property Seccao As Integer = 0

    ''' <summary>
    ''' Cor de fundo da Operação.
    ''' </summary>
    Public Property CorFundo As Nullable(Of Color) = Nothing

    ''' <summary>
    ''' Cor de Texto da Operação.
    ''' </summary>
    Public Property CorTexto As Nullable(Of Color) = Nothing

    ''' <summary>
    ''' Set only by getData from dtmDataRegisto. insert stamps the column with the server's
    ''' GETDATE(), and no write sends this property, so assigning it has no effect on the database.
    ''' </summary>
    Public Property DataRegisto As Date

    Public Property UserRegisto As String = String.Empty

    ''' <summary>
    ''' Stays Nothing until getData reads a non-null dtmDataAlteracao, which only update stamps.
    ''' </summary>
    Public Property DataAlteracao As Nullable(Of Date) = Nothing

    Public Property UserAlteracao As String = String.Empty

    ''' <summary>
    ''' Soft-delete flag: delete sets bitEliminado to 1 instead of removing the row. GetLista,
    ''' GetView and GetViewSimples hide such rows only when called with False.
    ''' </summary>
    Public Property Eliminado As Boolean = False

    Public Property DataEliminado As Nullable(Of Date) = Nothing

    Public Property UserEliminado As String = String.Empty


    ''' <summary>
    ''' Outcome text of the last grava or elimina, cleared when either starts. isNew also writes
    ''' here on failure, and grava treats any text left by it as a reason to stop.
    ''' </summary>
    Public Property message() As String

    ''' <summary>
    ''' Row count returned by the last insert, update or delete. After delete, a count of 0 means
    ''' the row was already flagged or the Id matched nothing.
    ''' </summary>
    Private Property afected_rows() As Integer

    ''' <summary>
    ''' Texts that grava, elimina and the write methods put into message. The fields are Shared and
    ''' not ReadOnly, so changing one changes it for every instance.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_id As String = "Id não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_descricao As String = "Descrição não válida."
        Public Shared msg_invalid_pessoas As String = "Número de pessoas não válido."
        Public Shared msg_invalid_tempoPeca As String = "Tempo/Peça não válido."
        Public Shared msg_invalid_tempoSetup As String = "Tempo de setup não válido."
        Public Shared msg_invalid_qtdMinRent As String = "Quantidade minima rentavel não válida."
        Public Shared msg_save_success As String = "Operação gravada com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar operação."
        Public Shared msg_save_duplicated As String = "Já existe uma operação com o mesmo código."
        Public Shared msg_deleted As String = "Operação já eliminada."
        Public Shared msg_delete_error As String = "Erro ao eliminar operação."
    End Structure

    ''' <summary>
    ''' Construtor por omissão
    ''' </summary>
    Public Sub New()
        message = String.Empty
        afected_rows = 0
    End Sub

#Region "Static Methods"

    ''' <summary>
    ''' Loads into this instance. With no row for the code, Id is reset to 0 and the other values stay.
    ''' </summary>
    Public Sub Find(codigo)
        ' Codigo must be assigned before getData, because getData selects the row by it and
        ' ignores the current Id.
        Me.Codigo = codigo
        getData()
    End Sub

    ''' <summary>
    ''' Devolve uma lista de todas as operações existentes.
    ''' </summary>
    Public Overloads Shared Function GetLista(Optional mostrarEliminados As Boolean = True) As List(Of Class_SolretorOperacao)

        ' Opens and closes its own connection. Any failure while opening or reading is swallowed,
        ' so the caller gets the rows read until then, possibly an empty list.
        Dim lista As New List(Of Class_SolretorOperacao)

        Dim conn As New SqlConnection(conexao)
        Dim command As New SqlCommand()
        Dim oReader As SqlDataReader

        Try

            conn.Open()

            command.Connection = conn

            ' Only code, description and the deleted flag are selected, so the other properties of
            ' the listed instances keep their defaults. With mostrarEliminados False, only rows
            ' with bitEliminado = 0 are returned.
            command.CommandText = "SELECT strCodigo, strDescricao, bitEliminado FROM Tbl_Operacoes" & If(Not mostrarEliminados, " WHERE bitEliminado = 0 ", " ") & "ORDER BY strCodigo ASC"

            oReader = command.ExecuteReader

            While oReader.Read

                Dim oOperacao As New Class_SolretorOperacao

                ' A row whose values cannot be converted, such as a NULL description, is left out
                ' of the list, and the loop goes on with the next row.
                Try

                    oOperacao.Codigo = oReader("strCodigo")
                    oOperacao.Descricao = oReader("strDescricao")
                    oOperacao.Eliminado = oReader("bitEliminado")

                    lista.Add(oOperacao)

                Catch ex As Exception

                End Try

            End While

            oReader.Close()

        Catch ex As Exception

        Finally

            conn.Close()
            oReader = Nothing
            command = Nothing
            conn = Nothing

        End Try

        Return lista

    End Function

    ''' <summary>
    ''' Returns a new instance even when the code has no row. In that case Id is 0 while Codigo
    ''' still holds the requested code, which is how a caller can tell the two cases apart.
    ''' </summary>
    Public Overloads Shared Function GetDados(codigo As String) As Class_SolretorOperacao
        Dim oOperacao As New Class_SolretorOperacao
        oOperacao.Codigo = codigo
        oOperacao.getData()
        Return oOperacao
    End Function

    ''' <summary>
    ''' When conn is passed, the query runs on it, joined to trans if one is given, so the check
    ''' sees the caller's uncommitted rows. A local connection is opened and closed in every case.
    ''' Any error inside the Try returns False.
    ''' </summary>
    Public Overloads Shared Function IsOperacao(codigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim result As Boolean = False

        Dim oConn As New SqlConnection(conexao)
        Dim oCommand As New SqlCommand

        oConn.Open()

        oCommand.Connection = If(conn, oConn)

        If Not trans Is Nothing Then
            oCommand.Transaction = trans
        End If

        Try

            ' The CASE yields a BIT that converts directly to Boolean. It is 1 when at least one
            ' row has the code, and rows flagged as deleted count too.
            oCommand.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Operacoes WHERE strCodigo = @Operacao) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            oCommand.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = codigo

            result = oCommand.ExecuteScalar()

        Catch ex As Exception

        Finally
            oConn.Close()
            oCommand = Nothing
            oConn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns the bitEliminado of the row with this code. A code with no row gives a Nothing
    ''' scalar, which converts to False. The True default remains only when the query or the
    ''' conversion throws.
    ''' </summary>
    Public Overloads Shared Function IsInativa(codOperacao As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        Dim result As Boolean = True

        Dim oConn As New SqlConnection(conexao)
        Dim oCommand As New SqlCommand

        oConn.Open()

        oCommand.Connection = If(conn, oConn)

        If Not trans Is Nothing Then
            oCommand.Transaction = trans
        End If

        Try

            oCommand.CommandText = "SELECT bitEliminado FROM Tbl_Operacoes WHERE strCodigo = @Operacao"
            oCommand.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = codOperacao

            result = oCommand.ExecuteScalar()

        Catch ex As Exception

        Finally
            oConn.Close()
            oCommand = Nothing
            oConn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Devolve a descrição de uma operação.
    ''' </summary>
    Public Overloads Shared Function GetDescricao(codigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String

        Dim descricao As String = String.Empty

        Dim oConn As New SqlConnection(conexao)
        Dim oCommand As New SqlCommand

        oConn.Open()

        oCommand.Connection = If(conn, oConn)

        If Not trans Is Nothing Then
            oCommand.Transaction = trans
        End If

        Try

            oCommand.CommandText = "SELECT strDescricao FROM Tbl_Operacoes WHERE strCodigo = @CodOperacao"
            oCommand.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = codigo

            ' With no matching row the scalar is Nothing, and that is returned instead of
            ' String.Empty. String.Empty comes back only when the query throws.
            descricao = oCommand.ExecuteScalar()

        Catch ex As Exception

        Finally
            oConn.Close()
            oCommand = Nothing
            oConn = Nothing
        End Try

        Return descricao

    End Function

#End Region


#Region "Public Methods"

    ''' <summary>
    ''' Validation failures return False with message set and no database access. Example: a new
    ''' instance with Codigo "OP1", when OP1 already exists, gets isNew False and Id 0, so it stops
    ''' with the existing-code message. After Find("OP1") the Id is loaded, and the same call
    ''' updates that row instead.
    ''' </summary>
    Public Function grava() As Boolean

        Dim result As Boolean = False

        afected_rows = 0
        message = String.Empty

        'Validações.

        If String.IsNullOrWhiteSpace(Me.Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return result
        End If

        If String.IsNullOrWhiteSpace(Me.Descricao) Then
            message = Mensagens.msg_invalid_descricao
            Return result
        End If

        ' External operations skip the people and time-per-piece checks, so they may be saved with
        ' Pessoas 0. TempoPeca 0 is accepted for any operation.
        If Not Me.Externo Then

            If Me.Pessoas <= 0 Then
                message = Mensagens.msg_invalid_pessoas
                Return result
            End If

            If Me.TempoPeca < 0 Then
                message = Mensagens.msg_invalid_tempoPeca
                Return result
            End If

        End If

        If Me.TempoSetup < 0 Then
            message = Mensagens.msg_invalid_tempoSetup
            Return result
        End If

        ' Checked for every operation, external or not: zero and negative values are refused.
        If Me.QtdMinRentavel <= 0 Then
            message = Mensagens.msg_invalid_qtdMinRent
            Return result
        End If

        'Tipo de gravação.

        Dim novo As Boolean = isNew()

        ' If isNew failed, it returned False and left the exception text here. This check stops
        ' before that False is mistaken for an existing row and sent to update.
        If Not String.IsNullOrEmpty(message) Then
            Return result
        End If

        ' The path depends on the code and not on Id. If a loaded instance with Id 5 and code OP1
        ' is changed to the unused code OP9, isNew gives True and a new OP9 row is inserted, while
        ' row 5 stays. If it is changed to an existing code OP2, row 5 is updated to OP2 and may
        ' hit error 2627.
        Select Case novo

            Case True

                result = insert()

            Case False

                ' The code already has a row, but this instance was not loaded from it, so the
                ' save is refused.
                If Me.Id = 0 Then
                    message = Mensagens.msg_save_error & vbNewLine & "Código já existente."
                    Return result
                Else

                    result = update()

                End If

        End Select

        'Resultados.

        If result Then
            If afected_rows > 0 Then
            End If
        End If

        'Reload.        
        getData()

        ' The reload before this return runs whether or not the write succeeded. The properties
        ' therefore reflect whatever is stored for Codigo, and Id is 0 when no row has that code.
        Return result

    End Function

    ''' <summary>
    ''' Requires a non-zero Id and a code. The getData call below reloads by code, so the Id that
    ''' delete uses is the one of the row that currently holds Codigo.
    ''' </summary>
    Public Function elimina() As Boolean

        Dim result As Boolean = False

        afected_rows = 0
        message = String.Empty

        If Me.Id = 0 Then
            message = Mensagens.msg_invalid_id
            Return result
        End If

        If String.IsNullOrWhiteSpace(Me.Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return result
        End If

        'Verificar Eliminado
        getData()

        ' Eliminado was just refreshed from the database, so a row flagged elsewhere is reported
        ' as already deleted without another write.
        If Me.Eliminado Then
            message = Mensagens.msg_deleted
            Return result
        End If

        ' delete returns True whenever the statement runs, even if it changed no row. afected_rows
        ' tells those cases apart.
        result = delete()

        'Resultados.

        If result Then
            If afected_rows > 0 Then
            End If
        End If

        getData()


        Return result
    End Function

#End Region


#Region "Private Methods"
    ''' <summary>
    ''' The inverse of IsOperacao for this instance's code: it returns True when no row has the
    ''' code. On an exception it returns False and puts the exception text into message, which grava
    ''' checks before it trusts the result.
    ''' </summary>
    Private Function isNew() As Boolean

        Dim result As Boolean? = True

        Dim oConn As New SqlConnection(conexao)
        Dim oCommand As New SqlCommand

        Try
            oConn.Open()

            oCommand.Connection = oConn

            oCommand.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Operacoes WHERE strCodigo = @Operacao) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            oCommand.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = Me.Codigo

            result = oCommand.ExecuteScalar

        Catch ex As Exception
            result = False
            message = ex.Message

        Finally
            oConn.Close()
            oCommand = Nothing
            oConn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Writes every editable column. The registration date comes from the server clock and the user
    ''' from GlobalUtilizador. The new intId is not read back here; the reload in grava fills it in
    ''' by code.
    ''' </summary>
    Private Function insert() As Boolean

        Dim result As Boolean = False

        Dim oConn As New SqlConnection(conexao)
        Dim oCommand As New SqlCommand

        Try

            oConn.Open()

            oCommand.Connection = oConn

            oCommand.CommandText = "INSERT INTO Tbl_Operacoes (strCodigo, strDescricao, fltPessoas, fltTempoPeca, bitExterno, intTempoSetup, fltQtdMinRentavel, intSeccao, strCorFundo, strCorTexto, dtmDataRegisto, strUserRegisto) " &
                "VALUES (@Codigo, @Descricao, @Pessoas, @TempoPeca, @Externo, @TempoSetup, @QtdMinRent, @Seccao, @CorFundo, @CorTexto, GETDATE(), @User)"

            oCommand.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Me._Codigo
            oCommand.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = Me._Descricao
            oCommand.Parameters.Add("@Pessoas", SqlDbType.Decimal).Value = Me._Pessoas
            oCommand.Parameters.Add("@TempoPeca", SqlDbType.Decimal).Value = Me._TempoPeca
            oCommand.Parameters.Add("@Externo", SqlDbType.Bit).Value = Me._Externo
            oCommand.Parameters.Add("@TempoSetup", SqlDbType.Int).Value = Me._TempoSetup
            oCommand.Parameters.Add("@QtdMinRent", SqlDbType.Decimal).Value = Me._QtdMinRentavel
            oCommand.Parameters.Add("@Seccao", SqlDbType.Int).Value = Me._Seccao
            ' A colour is stored as HTML colour text from ColorTranslator.ToHtml, which getData
            ' turns back with FromHtml. A colour that is Nothing is written as NULL.
            oCommand.Parameters.Add("@CorFundo", SqlDbType.NVarChar).Value = If(Me._CorFundo.HasValue, CObj(ColorTranslator.ToHtml(Me._CorFundo.Value)), DBNull.Value)
            oCommand.Parameters.Add("@CorTexto", SqlDbType.NVarChar).Value = If(Me._CorTexto.HasValue, CObj(ColorTranslator.ToHtml(Me._CorTexto.Value)), DBNull.Value)
            oCommand.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            afected_rows = oCommand.ExecuteNonQuery()

            result = True

        Catch ex As Exception

            result = False
            message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message

        Finally
            oConn.Close()
            oCommand = Nothing
            oConn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns True only when ExecuteNonQuery completes, including when the Id matches no row and 0
    ''' rows change.
    ''' </summary>
    Private Function update() As Boolean

        Dim result As Boolean = False

        Dim oConn As New SqlConnection(conexao)
        Dim oCommand As New SqlCommand

        Try

            oConn.Open()

            oCommand.Connection = oConn

            ' The row is selected by intId, and strCodigo is overwritten along with the other
            ' fields. The registration columns and the deleted flag are left untouched.
            oCommand.CommandText = "UPDATE Tbl_Operacoes SET strCodigo = @Codigo, strDescricao = @Descricao, fltPessoas = @Pessoas, fltTempoPeca = @TempoPeca, bitExterno = @Externo, intTempoSetup = @TempoSetup, fltQtdMinRentavel = @QtdMinRent, intSeccao = @Seccao, strCorFundo = @CorFundo, strCorTexto = @CorTexto, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " &
                "WHERE intId = @Id "

            oCommand.Parameters.Add("@Id", SqlDbType.Int).Value = Me._Id
            oCommand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = Me._Codigo
            oCommand.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = Me._Descricao
            oCommand.Parameters.Add("@Pessoas", SqlDbType.Decimal).Value = Me._Pessoas
            oCommand.Parameters.Add("@TempoPeca", SqlDbType.Decimal).Value = Me._TempoPeca
            oCommand.Parameters.Add("@Externo", SqlDbType.Bit).Value = Me._Externo
            oCommand.Parameters.Add("@TempoSetup", SqlDbType.Int).Value = Me._TempoSetup
            oCommand.Parameters.Add("@QtdMinRent", SqlDbType.Decimal).Value = Me._QtdMinRentavel
            oCommand.Parameters.Add("@Seccao", SqlDbType.Int).Value = Me._Seccao
            oCommand.Parameters.Add("@CorFundo", SqlDbType.NVarChar).Value = If(Me._CorFundo.HasValue, CObj(ColorTranslator.ToHtml(Me._CorFundo.Value)), DBNull.Value)
            oCommand.Parameters.Add("@CorTexto", SqlDbType.NVarChar).Value = If(Me._CorTexto.HasValue, CObj(ColorTranslator.ToHtml(Me._CorTexto.Value)), DBNull.Value)
            oCommand.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            afected_rows = oCommand.ExecuteNonQuery()

            result = True

        Catch ex As Exception
            message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message

            ' SQL Server error 2627 is a primary key or unique constraint violation. It replaces
            ' the generic text with the duplicate-code message.
            If TypeOf ex Is SqlException Then
                If (TryCast(ex, SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If

            result = False

        Finally
            oConn.Close()
            oCommand = Nothing
            oConn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Soft delete by Id: the row stays in the table and is only flagged, with the date and user of
    ''' the deletion.
    ''' </summary>
    Private Function delete() As Boolean

        Dim result As Boolean = False

        Dim oConn As New SqlConnection(conexao)
        Dim oCommand As New SqlCommand

        Try

            oConn.Open()

            oCommand.Connection = oConn

            ' The NOT (bitEliminado = @Eliminado) condition makes a repeat call change nothing.
            ' The first deletion's date and user are kept, and afected_rows is 0.
            oCommand.CommandText = "UPDATE Tbl_Operacoes SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User " &
                "WHERE (intId = @Id) AND NOT (bitEliminado = @Eliminado)"

            oCommand.Parameters.Add("@Id", SqlDbType.Int).Value = Me._Id
            oCommand.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
            oCommand.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            afected_rows = oCommand.ExecuteNonQuery()

            result = True

        Catch ex As Exception
            result = False
            message = Mensagens.msg_delete_error & vbNewLine & "ERROR: " & ex.Message

        Finally
            oConn.Close()
            oCommand = Nothing
            oConn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Fills this instance from the row whose strCodigo equals Codigo; the Id held on entry plays
    ''' no part. Every error is swallowed, so the caller only sees its effect through the
    ''' properties.
    ''' </summary>
    Private Sub getData()

        Dim oConn As New SqlConnection(conexao)
        Dim oCommand As New SqlCommand
        Dim oReader As SqlDataReader

        Try

            oConn.Open()

            oCommand.Connection = oConn

            oCommand.CommandText = "SELECT intId, strCodigo, strDescricao, fltPessoas, fltTempoPeca, bitExterno, intTempoSetup, fltQtdMinRentavel, intSeccao, strCorFundo, strCorTexto, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " &
                "FROM Tbl_Operacoes WHERE strCodigo = @Operacao"

            oCommand.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = Me._Codigo

            oReader = oCommand.ExecuteReader

            If Not oReader.Read() Then Me._Id = 0

            ' With no row for this code, Id is reset to 0, the first access throws, the Try
            ' swallows it, and every other property keeps its previous value. Each group has its
            ' own Try, so a NULL in one group, such as the alteration date of a never-edited row,
            ' only stops that group.
            Try
                Me._Id = oReader("intId")
                Me._Codigo = oReader("strCodigo")
                Me._Descricao = oReader("strDescricao")
                Me._Pessoas = oReader("fltPessoas")
                Me._TempoPeca = oReader("fltTempoPeca")
                Me._Externo = oReader("bitExterno")
                Me._TempoSetup = oReader("intTempoSetup")
                Me._QtdMinRentavel = oReader("fltQtdMinRentavel")
                Me._Seccao = oReader("intSeccao")

            Catch ex As Exception

            End Try


            Try

                Dim value As String

                value = oReader("strcorFundo")

                Me._CorFundo = ColorTranslator.FromHtml(value)

            Catch ex As Exception

            End Try


            Try

                Dim value As String

                value = oReader("strCorTexto")

                Me._CorTexto = ColorTranslator.FromHtml(value)

            Catch ex As Exception

            End Try

            Try
                Me._DataRegisto = oReader("dtmDataRegisto")
                Me._UserRegisto = oReader("strUserRegisto")

            Catch ex As Exception

            End Try

            Try
                Me._DataAlteracao = oReader("dtmDataAlteracao")
                Me._UserAlteracao = oReader("strUserAlteracao")

            Catch ex As Exception

            End Try

            ' bitEliminado is read first. For a row that was never deleted, the flag is still
            ' loaded, even though the NULL deletion date then throws and leaves DataEliminado and
            ' UserEliminado unchanged.
            Try
                Me._Eliminado = oReader("bitEliminado")
                Me._DataEliminado = oReader("dtmDataEliminado")
                Me._UserEliminado = oReader("strUserEliminado")

            Catch ex As Exception

            End Try

            oReader.Close()

        Catch ex As Exception

        Finally
            oConn.Close()
            oReader = Nothing
            oCommand = Nothing
            oConn = Nothing
        End Try

    End Sub

#End Region

#Region "Views"

    ''' <summary>
    ''' Returns every column under a col_ alias, and skips flagged rows when MostrarEliminados is
    ''' False. Only SqlException is caught, in which case the table comes back empty or partly
    ''' filled.
    ''' </summary>
    Public Shared Function GetView(Optional ByVal MostrarEliminados As Boolean = True) As DataTable

        Dim query As String = String.Empty

        'Comando SQL.
        query = "SELECT intId As col_id, strCodigo As col_codigo, strDescricao As col_descricao, fltPessoas AS col_pessoas, fltTempoPeca AS col_tempo_peca, bitExterno AS col_externo, intTempoSetup AS col_tempo_setup, fltQtdMinRentavel AS col_qtd_min_rentavel, intSeccao AS col_seccao, strCorFundo AS col_cor_fundo, strCorTexto AS col_cor_texto, dtmDataRegisto As col_data_registo, strUserRegisto As col_user_registo, " &
            "dtmDataAlteracao As col_data_alteracao, strUserAlteracao As col_user_alteracao, bitEliminado As col_eliminado, dtmDataEliminado As col_data_eliminado, strUserEliminado As col_user_eliminado " &
            "FROM Tbl_Operacoes" & If(Not MostrarEliminados, " WHERE bitEliminado = 0", "")

        Dim result As New DataTable

        Try

            ' The invariant locale keeps the table's string comparisons, such as sorting and
            ' filtering, independent of the machine's regional settings.
            result.Locale = CultureInfo.InvariantCulture

            Dim adapter As New SqlDataAdapter(query, conexao)

            adapter.Fill(result)

        Catch ex As SqlException

        End Try

        Return result

    End Function


    ''' <summary>
    ''' Same filter as GetView, but only code and description are returned, with the Portuguese
    ''' headers as column names. There is no ORDER BY, so the row order is not fixed.
    ''' </summary>
    Public Shared Function GetViewSimples(Optional ByVal MostrarEliminados As Boolean = True) As DataTable

        Dim query As String = String.Empty

        'Comando SQL.
        query = "SELECT strCodigo AS [Código], strDescricao AS [Descrição]" &
            " FROM Tbl_Operacoes" & If(Not MostrarEliminados, " WHERE bitEliminado = 0", "")


        Dim result As New DataTable

        Try

            result.Locale = CultureInfo.InvariantCulture

            Dim adapter As New SqlDataAdapter(query, conexao)

            adapter.Fill(result)

        Catch ex As SqlException

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Lists every operation once, with Existente set to 1 when it is linked to the given article
    ''' in Tbl_Artigos_Compostos with intTipo = 1. Example: operations A, B and C with only B linked
    ''' to article X give A 0, B 1 and C 0, sorted by code. Operations flagged as deleted are not
    ''' filtered out.
    ''' </summary>
    Public Shared Function GetViewSimplesComIndicacaoArvore(ByVal ArtigoComposto As String) As DataTable

        Dim query As String = String.Empty

        'Comando SQL.
        query = "SELECT * FROM (" & _
            "     SELECT strCodigo AS [Código], strDescricao AS [Descrição], CAST(0 AS BIT) AS [Existente] " & _
            "     FROM Tbl_Operacoes " & _
            "     WHERE strCodigo NOT IN (SELECT strCodComposto FROM Tbl_Artigos_Compostos WHERE intTipo = 1 AND strCodArtigo = @ArtigoComposto) " & _
            "UNION " & _
            "     SELECT strCodComposto AS [Código], strDescricao AS [Descrição], CAST(1 AS BIT) AS [Existente] " & _
            "     FROM Tbl_Artigos_Compostos " & _
            "     JOIN Tbl_Operacoes ON strCodComposto = strCodigo " & _
            "     WHERE intTipo = 1 AND strCodArtigo = @ArtigoComposto) AS Tbl " & _
            "ORDER BY Código"


        Dim result As New DataTable

        Try

            result.Locale = CultureInfo.InvariantCulture

            Dim adapter As New SqlDataAdapter(query, conexao)

            ' Both halves of the UNION refer to @ArtigoComposto, so this single parameter feeds
            ' both.
            adapter.SelectCommand.Parameters.Add("@ArtigoComposto", SqlDbType.NVarChar).Value = ArtigoComposto

            adapter.Fill(result)

        Catch ex As SqlException

        End Try

        Return result

    End Function

#End Region

#Region "Classes Relacionadas"


    ''' <summary>
    ''' One link row in Tbl_Operacoes_Equipamentos, keyed by intId. It follows the same save,
    ''' soft-delete and reload pattern as the outer class, but it finds its row by Id instead of by
    ''' a code.
    ''' </summary>
    Public Class Equipamento
        Private _Equipamento As String

        Public Property Id As Integer
        Public Property Artigo As String
        Public Property Operacao As String
        Public Property kg As String
            Get
                Return _Equipamento
            End Get
            Set(value As String)
                _Equipamento = value
            End Set
        End Property
        Public Property Qtd As Decimal
        Public Property Exclusivo As Boolean
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty
        Public Property DataAlteracao As Nullable(Of Date) = Nothing
        Public Property UserAlteracao As String = String.Empty
        Public Property Eliminado As Boolean = False
        Public Property DataEliminado As Nullable(Of Date) = Nothing
        Public Property UserEliminado As String = String.Empty
        Public Property message() As String
        Private Property afected_rows() As Integer

        Public Sub New()
            message = String.Empty
            afected_rows = 0
        End Sub

        Public Structure Mensagens
            Public Shared msg_invalid_id As String = "Id não válido."
            Public Shared msg_invalid_operacao As String = "Operação não válida."
            Public Shared msg_invalid_qtd As String = "Quantidade não válida."
            Public Shared msg_invalid_equipamento As String = "Equipamento não válido."
            Public Shared msg_invalid_artigo As String = "Artigo não válido."
            Public Shared msg_save_error As String = "Erro ao gravar ferramenta/equipamento."
            Public Shared msg_save_duplicated As String = "Já existe uma ferramenta/equipamento com o mesmo código."
            Public Shared msg_save_success As String = "Ferramenta/equipamento adicionado com sucesso."
            Public Shared msg_delete_error As String = "Erro ao eliminar Ferramenta/equipamento"
            Public Shared msg_deleted As String = "Ferramenta/equipamento já eliminado."
        End Structure

#Region "Static Methods"

        ''' <summary>
        ''' Finds the Id of the row with this article, operation and equipment, then loads the row
        ''' by that Id. Errors are swallowed, and a blank instance is returned.
        ''' </summary>
        Public Overloads Shared Function GetDados(CodArtigoPai As String, CodOperacao As String, CodEquipamento As String) As Equipamento

            Dim oEquipamento As New Equipamento

            Dim oConn As New SqlConnection(conexao)
            Dim oCommand As New SqlCommand

            Try

                oConn.Open()

                oCommand.Connection = oConn

                oCommand.CommandText = "SELECT intId FROM Tbl_Operacoes_Equipamentos WHERE strArtigo = @Artigo AND strOperacao = @Operacao AND strEquipamento = @Equipamento"

                oCommand.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = CodArtigoPai

                oCommand.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = CodOperacao

                oCommand.Parameters.Add("@Equipamento", SqlDbType.NVarChar).Value = CodEquipamento

                ' With no matching row, the scalar is Nothing and Id becomes 0. getData then finds
                ' no row, and the new instance keeps its defaults.
                oEquipamento.Id = oCommand.ExecuteScalar

                oEquipamento.getData()

            Catch ex As Exception

            Finally
                oConn.Close()
                oCommand = Nothing
                oConn = Nothing
            End Try

            Return oEquipamento

        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Validates the three codes and the quantity, resolves the Id from them, then inserts or
        ''' updates and reloads by Id. The reload runs even when the write failed.
        ''' </summary>
        Public Function grava() As Boolean

            Dim result As Boolean = False

            afected_rows = 0
            message = String.Empty

            'Validações.

            If String.IsNullOrWhiteSpace(Me.Artigo) Then
                message = Mensagens.msg_invalid_artigo
                Return result
            End If

            If String.IsNullOrWhiteSpace(Me.Operacao) Then
                message = Mensagens.msg_invalid_operacao
                Return result
            End If

            If String.IsNullOrWhiteSpace(Me.kg) Then
                message = Mensagens.msg_invalid_equipamento
                Return result
            End If

            ' A quantity of zero is accepted; only negative values are refused.
            If Me.Qtd < 0 Then
                message = Mensagens.msg_invalid_qtd
                Return result
            End If


            'Tipo de gravação.

            Me.Id = GetDados(Me.Artigo, Me.Operacao, Me.kg).Id

            ' Id was just replaced by the Id of the row matching article, operation and equipment,
            ' so the Id set by the caller is ignored. An existing combination is updated instead
            ' of being inserted again.
            Dim novo As Boolean = isNew()

            If Not String.IsNullOrEmpty(message) Then
                Return result
            End If

            Select Case novo

                Case True

                    result = insert()

                Case False
                    If Me.Id = 0 Then
                        message = Mensagens.msg_save_error & vbNewLine & "Código já existente."
                        Return result
                    Else
                        ' The Eliminado value comes from this instance, not from the stored row.
                        ' Saving a soft-deleted combination with Eliminado False therefore clears
                        ' its deletion.
                        result = update()
                    End If

            End Select

            'Resultados.

            If result Then
                If afected_rows > 0 Then
                End If
            End If


            'Reload.        
            getData()

            Return result

        End Function

        ''' <summary>
        ''' Needs a loaded Id as well as the three codes. Unlike the outer class, the reload below
        ''' selects by Id, so the codes are checked but not used to find the row.
        ''' </summary>
        Public Function elimina() As Boolean
            Dim result As Boolean = False
            afected_rows = 0
            message = String.Empty

            If Me.Id = 0 Then

                message = Mensagens.msg_invalid_id
                Return result
            End If


            If String.IsNullOrWhiteSpace(Me.Artigo) Then
                message = Mensagens.msg_invalid_artigo
                Return result
            End If

            If String.IsNullOrWhiteSpace(Me.Operacao) Then
                message = Mensagens.msg_invalid_operacao
                Return result
            End If

            If String.IsNullOrWhiteSpace(Me.kg) Then
                message = Mensagens.msg_invalid_equipamento
                Return result
            End If

            'Verificar Eliminado
            getData()

            If Me.Eliminado Then
                message = Mensagens.msg_deleted
                Return result
            End If

            result = delete()

            'Resultados.

            If result Then
                If afected_rows > 0 Then
                End If
            End If

            getData()

            Return result
        End Function

#End Region


#Region "Private Methods"
        ''' <summary>
        ''' Decides by Id alone: True when no row has this intId. On an exception it returns False
        ''' and puts the exception text into message, which grava checks before it branches.
        ''' </summary>
        Private Function isNew() As Boolean

            Dim result As Boolean? = True

            Dim oConn As New SqlConnection(conexao)
            Dim oCommand As New SqlCommand

            Try
                oConn.Open()

                oCommand.Connection = oConn

                oCommand.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Operacoes_Equipamentos WHERE intId = @Id) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                oCommand.Parameters.Add("@Id", SqlDbType.Int).Value = Me.Id

                result = oCommand.ExecuteScalar

            Catch ex As Exception
                result = False
                message = ex.Message

            Finally
                oConn.Close()
                oCommand = Nothing
                oConn = Nothing
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Clears message and afected_rows itself, and writes only the three codes, the quantity,
        ''' the exclusive flag and the registration stamp. The new intId is not read back into Id.
        ''' </summary>
        Private Function insert() As Boolean

            afected_rows = 0
            message = String.Empty
            Dim result As Boolean

            Dim oConn As New SqlConnection(conexao)
            Dim oCommand As New SqlCommand

            Try

                oConn.Open()

                oCommand.Connection = oConn

                oCommand.CommandText = "INSERT INTO Tbl_Operacoes_Equipamentos " & _
                                       "(strArtigo, strOperacao, strEquipamento, fltQtd, bitExclusivo, dtmDataRegisto, strUserRegisto) " & _
                                       "VALUES(@ArtigoPai, @Operacao, @Equipamento, @Quantidade, @Exclusivo, GETDATE(), @User)"

                oCommand.Parameters.Add("@ArtigoPai", SqlDbType.VarChar).Value = Me.Artigo
                oCommand.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = Me.Operacao
                oCommand.Parameters.Add("@Equipamento", SqlDbType.VarChar).Value = Me.kg
                oCommand.Parameters.Add("@Quantidade", SqlDbType.Decimal).Value = Me.Qtd
                oCommand.Parameters.Add("@Exclusivo", SqlDbType.Bit).Value = Me.Exclusivo
                oCommand.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

                afected_rows = oCommand.ExecuteNonQuery()

                result = True

            Catch ex As Exception

                message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message

                If TypeOf ex Is System.Data.SqlClient.SqlException Then
                    ' A key or unique violation is reported with the duplicate message instead of
                    ' the generic save error.
                    If (TryCast(ex, System.Data.SqlClient.SqlException)).Number = 2627 Then
                        message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                End If

                result = False

            Finally
                oConn.Close()
                oCommand = Nothing
                oConn = Nothing
            End Try

            Return result

        End Function

        Private Function update() As Boolean

            Dim result As Boolean = False

            Dim oConn As New SqlConnection(conexao)
            Dim oCommand As New SqlCommand

            Try

                oConn.Open()

                oCommand.Connection = oConn

                ' With Eliminado False the statement stamps dtmDataAlteracao and strUserAlteracao,
                ' sets bitEliminado to 0, and clears dtmDataEliminado and strUserEliminado. With
                ' True it skips the alteration stamp and sets the deletion date and user instead.
                ' The codes themselves are never changed.
                oCommand.CommandText = "UPDATE Tbl_Operacoes_Equipamentos SET fltQtd = @Quantidade, bitExclusivo = @Exclusivo, " & _
                                    If(Not Eliminado, "dtmDataAlteracao = GETDATE(), ", "") & _
                                       If(Not Eliminado, "strUserAlteracao = @User, ", "") & _
                                       "bitEliminado = @Eliminado, dtmDataEliminado = " & If(Eliminado, "GETDATE()", "NULL") & ", strUserEliminado = @UserEliminado " & _
                                       "WHERE intId = @Id"

                oCommand.Parameters.Add("@Quantidade", SqlDbType.Decimal).Value = Me.Qtd
                oCommand.Parameters.Add("@Exclusivo", SqlDbType.Bit).Value = Me.Exclusivo
                oCommand.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                oCommand.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = Me.Eliminado
                ' DBNull clears the deleting user whenever the row is saved as not deleted.
                oCommand.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(Eliminado, CObj(GlobalUtilizador), DBNull.Value)
                oCommand.Parameters.Add("@Id", SqlDbType.Int).Value = Me.Id

                afected_rows = oCommand.ExecuteNonQuery()

                result = True

            Catch ex As Exception

                message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message

                If TypeOf ex Is System.Data.SqlClient.SqlException Then
                    If (TryCast(ex, System.Data.SqlClient.SqlException)).Number = 2627 Then
                        message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                End If

                result = False

            Finally
                oConn.Close()
                oCommand = Nothing
                oConn = Nothing
            End Try

            Return result

        End Function

        Private Function delete() As Boolean

            Dim result As Boolean = False

            Dim oConn As New SqlConnection(conexao)
            Dim oCommand As New SqlCommand

            Try

                oConn.Open()

                oCommand.Connection = oConn

                ' The NOT (bitEliminado = @Eliminado) condition leaves an already flagged row
                ' alone. Its first deletion date and user are kept, and afected_rows is 0.
                oCommand.CommandText = "UPDATE Tbl_Operacoes_Equipamentos SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @Eliminado_User " & _
                                       "WHERE intId = @Id AND NOT (bitEliminado = @Eliminado)"

                oCommand.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
                oCommand.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = GlobalUtilizador
                oCommand.Parameters.Add("@Id", SqlDbType.Int).Value = Me.Id

                afected_rows = oCommand.ExecuteNonQuery()

                result = True

            Catch ex As Exception
                result = False
                message = Mensagens.msg_delete_error & vbNewLine & "ERROR: " & ex.Message

            Finally
                oConn.Close()
                oCommand = Nothing
                oConn = Nothing
            End Try

            Return result

        End Function


        Private Sub getData()

            Dim oConn As New SqlConnection(conexao)
            Dim oCommand As New SqlCommand
            Dim oReader As SqlDataReader

            Try

                oConn.Open()

                oCommand.Connection = oConn

                ' CONVERT to DECIMAL(10,4) rounds the stored quantity to four decimal places
                ' before it reaches the Decimal property, so 1.23456 loads as 1.2346.
                oCommand.CommandText = "SELECT intId, strArtigo, strOperacao, strEquipamento, CONVERT(DECIMAL(10,4), fltQtd) AS [fltQtd], bitExclusivo, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " & _
                                      "FROM Tbl_Operacoes_Equipamentos " & _
                                      "WHERE intId = @Id"
                oCommand.Parameters.Add("@Id", SqlDbType.Int).Value = Me.Id

                oReader = oCommand.ExecuteReader
                ' The Read result is not tested. With no row for the Id, the first field access
                ' throws, and every property, including Id, keeps its value from before the call.
                oReader.Read()

                Try
                    Me._Id = oReader("intId")
                    Me._Artigo = oReader("strArtigo")
                    Me._Operacao = oReader("strOperacao")
                    Me._Equipamento = oReader("strEquipamento")
                    Me._Qtd = oReader("fltQtd")
                    Me._Exclusivo = oReader("bitExclusivo")

                Catch ex As Exception

                End Try

                Try
                    Me._DataRegisto = oReader("dtmDataRegisto")
                    Me._UserRegisto = oReader("strUserRegisto")

                Catch ex As Exception

                End Try

                Try
                    Me._DataAlteracao = oReader("dtmDataAlteracao")
                    Me._UserAlteracao = oReader("strUserAlteracao")

                Catch ex As Exception

                End Try

                ' bitEliminado is read before the deletion date, so the flag still loads for a row
                ' never deleted, where the NULL date throws and ends this group.
                Try
                    Me._Eliminado = oReader("bitEliminado")
                    Me._DataEliminado = oReader("dtmDataEliminado")
                    Me._UserEliminado = oReader("strUserEliminado")

                Catch ex As Exception

                End Try

                oReader.Close()

            Catch ex As Exception

            Finally
                oConn.Close()
                oReader = Nothing
                oCommand = Nothing
                oConn = Nothing
            End Try

        End Sub

#End Region

    End Class

#End Region

End Class
