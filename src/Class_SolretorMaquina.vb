' Loads, validates and saves one machine or line row of Tbl_Maquinas, together with its dated
' schedule links in Tbl_Maquina_Horario and its exception links in Tbl_Maquina_Excecao. It also
' provides shared lookups and grid tables. An instance is filled by getData from its Codigo and
' edited through its properties. grava then validates it, inserts or updates the row, rewrites the
' schedule and exception links and reloads everything. Deletion is a soft delete through elimina
' that Reativar can undo, and each database step opens its own connection, reporting most failures
' as text in message rather than as exceptions.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Public Class Class_SolretorMaquina

	Public Property Id As Integer = 0
	Public Property Codigo As String = String.Empty
	Public Property Descricao As String = String.Empty
	Public Property Robot As Boolean = False
	Public Property Ordem As Integer = 0
	Public Property Armazem As String = String.Empty
	Public Property Localizacao As String = String.Empty
	Public Property Tipo As Integer = 0
	Public Property Tonelagem As Decimal = 0
    ''' <summary>
    ''' Each schedule entry pairs a schedule with the start date of its link. GravaHorarios deletes
    ''' the entries with Eliminado set and adds the others if they are absent. getData replaces the
    ''' whole list with what is stored.
    ''' </summary>
    Public Property Horarios As New List(Of Class_SolretorHorario)
    ''' <summary>
    ''' Exception entries work the same way as schedule entries, but they are matched by exception
    ''' code only, with no date.
    ''' </summary>
    Public Property Excecoes As New List(Of Class_SolretorExcecao)

    ''' <summary>
    ''' These audit fields are only filled by getData. insert, update and delete stamp the row with
    ''' GETDATE() and the global user instead of using these values.
    ''' </summary>
    Public Property DataRegisto As DateTime
	Public Property UserRegisto As String = String.Empty
	Public Property DataAlteracao As DateTime
	Public Property UserAlteracao As String = String.Empty
	Public Property Eliminado As Boolean = False
	Public Property DataEliminado As DateTime
	Public Property UserEliminado As String = String.Empty

    Public Property HorasMediaMensal As Integer = 0
    Public Property CustoHora As Decimal = 0
    Public Property CustoInicial As Decimal = 0
    Public Property Marca As String = String.Empty
    Public Property Modelo As String = String.Empty
    Public Property Curso As String = String.Empty
    Public Property Obs As String = String.Empty
    Public Property Empresa As String = String.Empty
    Public Property Sinoticos As Boolean = False

    ''' <summary>
    ''' Holds the text of the last validation or database failure. grava, GravaHorarios and
    ''' GravaExcecoes clear it when they start, so read it right after the call that returned False.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Rows reported by the last ExecuteNonQuery of insert, update, delete, Reativar or a link
    ''' batch; each of those overwrites it.
    ''' </summary>
    Private Property afected_rows As Integer = 0

    ''' <summary>
    ''' Constants for Tipo, which insert and update write to intTipo and getLista can filter on.
    ''' </summary>
    Public Structure Tipos
		Const MAQUINA As Integer = 1
		Const LINHA As Integer = 2
	End Structure

	'#######################################################
	#Region "MENSAGENS"
	''' <summary>
	''' User-facing Portuguese texts that the methods copy into message or show in a MsgBox.
	''' </summary>
	Public Structure Mensagens
		Shared msg_invalid_id As String = "ID não válido"
		Shared msg_invalid_cod As String = "Código não válido."
		Shared msg_invalid_descricao As String = "Descrição não válida."
		Shared msg_invalid_ordem As String = "Ordem não válida."
		Shared msg_invalid_armazem As String = "Armazém não válido."
		Shared msg_invalid_localizacao As String = "Localização não válida."
		Shared msg_invalid_tipo As String = "Tipo não válido."
		Shared msg_invalid_horario As String = "Horário não válido."
		Shared msg_invalid_data As String = "Data de início de horário não válida."
		Shared msg_ordens_decorrer As String = "O horário não pode ser aplicado/removido por existirem ordens a decorrer à data do seu início."
        Shared msg_ordens_decorrer2 As String = "A exceção não pode ser aplicada/removida por existirem ordens a decorrer à data do seu início."
        Shared msg_necessita_recalcular As String = "A alteração de horários implica um recálculo MANUAL das durações de algumas ordens planeadas. Pretende continuar?"
        Shared msg_necessita_recalcular2 As String = "A alteração de exceções implica um recálculo MANUAL das durações de algumas ordens planeadas. Pretende continuar?"
        Shared msg_maquina_sem_horario As String = "Máquina/linha sem horários atribuídos."
        Shared msg_maquina_sem_excecoes As String = "Máquina/linha sem exceções atribuídas."
        Shared msg_excecao_expirada As String = "Exceção expirada."

        Shared msg_save_success As String = "Máquina/linha gravada com sucesso."
		Shared msg_save_error As String = "Erro ao gravar máquina/linha."
		Shared msg_save_duplicated As String = "Já existe uma máquina/linha com o mesmo código."

		Shared msg_tem_planeamento As String = "Máquina com planeamento."

        Shared msg_deleted As String = "Máquina/Linha já eliminada."
		Shared msg_delete_error As String = "Erro ao eliminar máquina/linha."
		Shared msg_associada As String = "Não é possível eliminar máquina/linha associada a Ordens de Fabrico/Montagem."

    End Structure
	#End Region

	' Construtor
	Public Sub New()

	End Sub

	' Métodos Públicos
	Public Shared Function getLista(Optional tipo As Integer = 0) As List(Of Class_SolretorMaquina)
		Dim output As New List(Of Class_SolretorMaquina)
		Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
		Dim cmd As New SqlCommand
		Dim dr As SqlDataReader
		Try
			conn.Open()
			cmd.Connection = conn
			' Lists non-deleted machines ordered by intOrdem. A tipo of 0 drops the intTipo
			' condition, while tipo 2 gives "... bitEliminado = 0 AND intTipo = 2 ORDER BY
			' intOrdem ASC".
			cmd.CommandText = "SELECT strCodigo FROM Tbl_Maquinas WHERE bitEliminado = 0" + If(tipo <> 0, " AND intTipo = " + CStr(tipo), "") + " ORDER BY intOrdem ASC"
			dr = cmd.ExecuteReader
			While dr.Read
				Dim obj As New Class_SolretorMaquina
				Try
					obj.Codigo = dr("strCodigo")
					' Each code found is loaded in full by getData, which means one more query per
					' row plus its schedule and exception lookups. A row that throws while being
					' read is skipped, and a failing outer query returns whatever was collected so
					' far.
					obj.getData()
					output.Add(obj)
				Catch ex As Exception

				End Try
			End While
			dr.Close()
		Catch ex As Exception

		Finally
			conn.Close()
			dr = Nothing : cmd = Nothing : conn = Nothing
		End Try
		Return output
	End Function
    ''' <summary>
    ''' Builds an instance from a code through getData. When no row has that code, the object keeps
    ''' its defaults (Id 0, empty lists), because getData swallows the failed read.
    ''' </summary>
    Public Shared Function GetDados(codigo As String) As Class_SolretorMaquina
        Dim output As New Class_SolretorMaquina
        output.Codigo = codigo
        output.getData()
        Return output
    End Function
    Public Shared Function getHorarios(maquina As String) As List(Of Class_SolretorHorario)
        Dim output As New List(Of Class_SolretorHorario)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Try
            conn.Open()
            cmd.Connection = conn
            ' One row here is one dated link, so the same schedule code can occur several times in
            ' the result with different start dates.
            cmd.CommandText = "SELECT strCod_Hor, dtmDataInicio FROM Tbl_Maquina_Horario WHERE strCod_Maq = @Maquina"
            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
            dr = cmd.ExecuteReader
            While dr.Read
                Dim obj As New Class_SolretorHorario
                Try
                    obj.Codigo = dr("strCod_Hor")
                    obj = Class_SolretorHorario.GetDados(obj.Codigo)
                    ' GetDados replaces the object, so the start date has to be set after that
                    ' call, and it is taken from the link row rather than from the schedule
                    ' itself.
                    obj.DataInicio = dr("dtmDataInicio")

                    output.Add(obj)
                Catch ex As Exception

                End Try
            End While
            dr.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            dr = Nothing : cmd = Nothing : conn = Nothing
        End Try
        Return output
    End Function
    Public Shared Function getExcecoes(maquina As String) As List(Of Class_SolretorExcecao)
        Dim output As New List(Of Class_SolretorExcecao)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strCod_Excecao FROM Tbl_Maquina_Excecao WHERE strCod_Maq = @Maquina"
            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
            dr = cmd.ExecuteReader
            While dr.Read
                Dim obj As New Class_SolretorExcecao
                Try
                    obj.Codigo = dr("strCod_Excecao")
                    ' Only the code comes from the link row; the exception's own data, including
                    ' the dates used by validate_excecoes, comes from
                    ' Class_SolretorExcecao.GetDados.
                    obj = Class_SolretorExcecao.GetDados(obj.Codigo)
                    output.Add(obj)
                Catch ex As Exception

                End Try
            End While
            dr.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            dr = Nothing : cmd = Nothing : conn = Nothing
        End Try
        Return output
    End Function

    ''' <summary>
    ''' Returns True when no row has this Id and False when one does, since the query casts 0 for an
    ''' existing row. It returns Nothing if the query fails, with the error in message. In grava,
    ''' Nothing fails both the If and the ElseIf, so neither insert nor update runs and grava
    ''' returns False.
    ''' </summary>
    Private Function isNew() As Boolean?
        Dim output As Boolean? = True
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Maquinas WHERE intId = @ID) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            output = cmd.ExecuteScalar()
        Catch ex As Exception
            output = Nothing
            message = ex.Message
        Finally
            conn.Close()
            cmd = Nothing : conn = Nothing
        End Try
        Return output
    End Function
    ''' <summary>
    ''' Compares the code with every row, deleted ones included, so a code held by a soft-deleted
    ''' machine still counts as taken. Returns False when the query fails.
    ''' </summary>
    Public Shared Function Existe(codigo As String) As Boolean
        Dim output As Boolean = False
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Maquinas WHERE strCodigo = @Codigo) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo
            output = cmd.ExecuteScalar()
        Catch ex As Exception
            output = False
        Finally
            conn.Close()
            cmd = Nothing : conn = Nothing
        End Try
        Return output
    End Function
    ''' <summary>
    ''' Checks run in order and stop at the first failure, leaving its text in message. Ordem may be
    ''' 0 but not negative, and Localizacao and Tipo are not checked. The duplicate-code test only
    ''' runs for Id 0; for other rows a clash only surfaces as SQL error 2627 in insert or update.
    ''' </summary>
    Private Function validate_save() As Boolean
        If String.IsNullOrWhiteSpace(_Id) Then
            message = Mensagens.msg_invalid_id
            Return False
        End If
        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If
        If String.IsNullOrWhiteSpace(_Descricao) Then
            message = Mensagens.msg_invalid_descricao
            Return False
        End If
        If _Ordem < 0 Then
            message = Mensagens.msg_invalid_ordem
            Return False
        End If
        If String.IsNullOrWhiteSpace(_Armazem) Then
            message = Mensagens.msg_invalid_armazem
            Return False
        End If

        ' A machine with planned or running orders may keep being edited, but its code and type
        ' may not change and it may not be deleted through grava. The orders are looked up under
        ' the code as stored, since _Codigo may already hold a new one.
        Dim codigoGuardado As String = GetCodigo(_Id)
        ' getListaComOrdensPlaneadas loads every machine with open orders through getData, so this
        ' check costs one query per such machine plus their schedule and exception lookups.
        Dim existePlaneamento As Boolean = getListaComOrdensPlaneadas().Exists(Function(x As Class_SolretorMaquina) x.Codigo = codigoGuardado)
        If existePlaneamento Then
            If codigoGuardado <> _Codigo Then
                message = Mensagens.msg_tem_planeamento
                Return False
            ElseIf GetTipo(_Id) <> _Tipo Then
                message = Mensagens.msg_tem_planeamento
                Return False
            ElseIf _Eliminado Then
                message = Mensagens.msg_tem_planeamento
                Return False
            End If
        End If

        ' New objects arrive with Id 0, and only then is the code compared with the stored codes.
        If _Id = 0 Then
            If Existe(_Codigo) Then
                message = Mensagens.msg_save_duplicated
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Order matters here: validate_save runs first, then isNew chooses insert or update, then the
    ''' schedule links and the exception links are written, each in its own transaction. Because of
    ''' AndAlso, the exceptions are not written when the schedules fail. A failure after insert or
    ''' update leaves the machine row already saved. getData then reloads the object whatever the
    ''' outcome, dropping unsaved entries and Eliminado marks.
    ''' </summary>
    Public Function grava() As Boolean
        Dim output As Boolean = False
        afected_rows = 0
        message = String.Empty
        If Not validate_save() Then Return False

        Dim newObj As Boolean? = isNew()
        If newObj Then
            output = insert()
        ElseIf Not newObj Then
            ' isNew found a stored row whose intId is 0; that case is reported as a duplicate
            ' rather than updated.
            If _Id = 0 Then
                message = Mensagens.msg_save_duplicated
                Return output
            End If
            output = update()
        End If
        If output Then
            ' Both link writers key on _Codigo, not _Id, so they work right after an insert even
            ' though _Id stays 0 until getData reloads it.
            output = GravaHorarios() AndAlso GravaExcecoes()
            If afected_rows > 0 Then

            End If
        End If
        getData()
        Return output
    End Function

    Private Function insert() As Boolean
        afected_rows = 0
        message = String.Empty
        Dim result As Boolean
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            ' When the machine is saved already marked as deleted, the deletion columns and values
            ' are appended as a pair. Eliminado True adds ", dtmDataEliminado, strUserEliminado"
            ' to the column list and ", GETDATE(), @User" to the values, keeping both lists the
            ' same length.
            cmd.CommandText = "INSERT INTO Tbl_Maquinas (strCodigo, strDescricao, bitRobot, intOrdem, intTipo, fltTonelagem, strArmazem, strLocalizacao, dtmDataRegisto, strUserRegisto, bitEliminado, bitSinoticos, intHorasMediaMensal, fltCustoHora, fltCustoInicial, strMarca, strModelo, strCurso, strObs, strEmpresa " + If(Eliminado, ", dtmDataEliminado, strUserEliminado ", "") + ") VALUES(@Codigo, @Descricao, @Robot, @Ordem, @Tipo, @Tonelagem, @Armazem, @Localizacao, GETDATE(), @User, @Eliminado, @Sinoticos, @HorasMediaMensal, @CustoHora, @CustoInicial, @Marca, @Modelo, @Curso, @Obs, @Empresa " + If(Eliminado, ", GETDATE(), @User", "") + ")"
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            cmd.Parameters.Add("@Robot", SqlDbType.Bit).Value = _Robot
            cmd.Parameters.Add("@Ordem", SqlDbType.Int).Value = _Ordem
            cmd.Parameters.Add("@Tipo", SqlDbType.Int).Value = _Tipo
            cmd.Parameters.Add("@Tonelagem", SqlDbType.Decimal).Value = _Tonelagem
            cmd.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = _Armazem
            cmd.Parameters.Add("@Localizacao", SqlDbType.NVarChar).Value = _Localizacao
            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
            cmd.Parameters.Add("@Sinoticos", SqlDbType.Bit).Value = _Sinoticos
            cmd.Parameters.Add("@HorasMediaMensal", SqlDbType.Int).Value = _HorasMediaMensal
            cmd.Parameters.Add("@CustoHora", SqlDbType.Decimal).Value = _CustoHora
            cmd.Parameters.Add("@CustoInicial", SqlDbType.Decimal).Value = _CustoInicial
            cmd.Parameters.Add("@Marca", SqlDbType.NVarChar).Value = _Marca
            cmd.Parameters.Add("@Modelo", SqlDbType.NVarChar).Value = _Modelo
            cmd.Parameters.Add("@Curso", SqlDbType.NVarChar).Value = _Curso
            cmd.Parameters.Add("@Obs", SqlDbType.NVarChar).Value = _Obs
            cmd.Parameters.Add("@Empresa", SqlDbType.NVarChar).Value = _Empresa

            afected_rows = cmd.ExecuteNonQuery
            result = True
        Catch ex As Exception
            message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
            ' SQL Server error 2627 is a primary key or unique constraint violation, so the
            ' generic save text is replaced by the duplicate-code message.
            If TypeOf ex Is SqlException AndAlso (TryCast(ex, SqlException)).Number = 2627 Then
                message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
            End If
            result = False
        Finally
            conn.Close()
            cmd = Nothing : conn = Nothing
        End Try
        Return result
    End Function
    Private Function update() As Boolean
        Dim result As Boolean = False
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            ' Matches on intId, so the stored code itself can change. With _Eliminado False only
            ' bitEliminado = 0 is written, and the old deletion date and user stay. With True, the
            ' three If parts add ", dtmDataEliminado = GETDATE(), strUserEliminado = @User "
            ' before WHERE.
            cmd.CommandText = "UPDATE Tbl_Maquinas SET strCodigo = @Codigo, strDescricao = @Descricao, bitRobot = @Robot, intOrdem = @Ordem, intTipo = @Tipo, fltTonelagem = @Tonelagem, strArmazem = @Armazem, strLocalizacao = @Localizacao, bitSinoticos = @Sinoticos, intHorasMediaMensal = @HorasMediaMensal, fltCustoHora = @CustoHora, fltCustoInicial = @CustoInicial, strMarca = @Marca, strModelo = @Modelo, strCurso = @Curso, strObs = @Obs, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User, strEmpresa = @Empresa, bitEliminado = @Eliminado " + If(_Eliminado, ", ", " ") + If(_Eliminado, "dtmDataEliminado = GETDATE(), ", "") + If(_Eliminado, "strUserEliminado = @User ", "") + "WHERE intId = @ID"
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            cmd.Parameters.Add("@Robot", SqlDbType.Bit).Value = _Robot
            cmd.Parameters.Add("@Ordem", SqlDbType.Int).Value = _Ordem
            cmd.Parameters.Add("@Tipo", SqlDbType.Int).Value = _Tipo
            cmd.Parameters.Add("@Tonelagem", SqlDbType.Decimal).Value = _Tonelagem
            cmd.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = _Armazem
            cmd.Parameters.Add("@Localizacao", SqlDbType.NVarChar).Value = _Localizacao
            cmd.Parameters.Add("@Sinoticos", SqlDbType.Bit).Value = _Sinoticos
            cmd.Parameters.Add("@HorasMediaMensal", SqlDbType.Int).Value = _HorasMediaMensal
            cmd.Parameters.Add("@CustoHora", SqlDbType.Decimal).Value = _CustoHora
            cmd.Parameters.Add("@CustoInicial", SqlDbType.Decimal).Value = _CustoInicial
            cmd.Parameters.Add("@Marca", SqlDbType.NVarChar).Value = _Marca
            cmd.Parameters.Add("@Modelo", SqlDbType.NVarChar).Value = _Modelo
            cmd.Parameters.Add("@Curso", SqlDbType.NVarChar).Value = _Curso
            cmd.Parameters.Add("@Obs", SqlDbType.NVarChar).Value = _Obs
            cmd.Parameters.Add("@Empresa", SqlDbType.NVarChar).Value = _Empresa
            cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = cmd.ExecuteNonQuery
            result = True
        Catch ex As Exception
            message = Mensagens.msg_save_error + vbNewLine + "Error: " + ex.Message
            If TypeOf ex Is SqlException AndAlso (TryCast(ex, SqlException)).Number = 2627 Then
                message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
            End If
            result = False
        Finally
            conn.Close()
            cmd = Nothing : conn = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The Id must be positive, the loaded Eliminado flag False, and no non-cancelled manufacturing
    ''' or assembly order header may name this code. These checks read the object's fields, so the
    ''' object must have been loaded by getData or GetDados first.
    ''' </summary>
    Private Function validate_delete() As Boolean
        If _Id <= 0 Then
            message = Mensagens.msg_invalid_id
            Return False
        End If
        If Eliminado Then
            message = Mensagens.msg_deleted
            Return False
        End If
        If IsAssociadaDocumento() Then
            message = Mensagens.msg_associada
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Soft delete only, so the schedule and exception links remain. The object's own Eliminado
    ''' field is not changed by this call.
    ''' </summary>
    Public Function elimina() As Boolean
        If Not validate_delete() Then Return False
        Return delete()
    End Function
    Private Function delete() As Boolean
        Dim result As Boolean = False
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            ' The NOT (bitEliminado = 1) condition makes a repeated deletion touch no row. The
            ' method still returns True, and only afected_rows shows 0.
            cmd.CommandText = "UPDATE Tbl_Maquinas SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @Eliminado_User WHERE intId = @Id AND NOT (bitEliminado = @Eliminado)"
            cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
            cmd.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            afected_rows = cmd.ExecuteNonQuery
            result = True
        Catch ex As Exception
            result = False
            message = Mensagens.msg_delete_error + vbNewLine + "ERROR: " + ex.Message
        Finally
            conn.Close()
            cmd = Nothing : conn = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Clears the soft-delete flag of the row with this code, without any validation, and stamps it
    ''' as an alteration; dtmDataEliminado and strUserEliminado keep their old values. As with
    ''' delete, an already active machine gives True with 0 affected rows.
    ''' </summary>
    Public Function Reativar() As Boolean
        Dim result As Boolean = False
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "UPDATE Tbl_Maquinas SET bitEliminado = @Eliminado, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strCodigo = @Codigo AND NOT (bitEliminado = @Eliminado)"
            cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = False
            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            afected_rows = cmd.ExecuteNonQuery
            result = True
        Catch ex As Exception
            result = False
            message = ex.Message
        Finally
            conn.Close()
            cmd = Nothing : conn = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Loads the row whose strCodigo equals Codigo into the fields. If no row matches, the first
    ''' read of intId throws, the inner Catch swallows it and every field keeps its previous value.
    ''' Fields are assigned in order, so a failure partway leaves the earlier fields updated and the
    ''' later ones stale.
    ''' </summary>
    Private Sub getData()
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT intId, intTipo, fltTonelagem, strCodigo, strDescricao, bitRobot, intOrdem, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, bitSinoticos, intHorasMediaMensal, fltCustoHora, fltCustoInicial, strMarca, strModelo, strCurso, strObs, strEmpresa, dtmDataEliminado, strUserEliminado, strArmazem, strLocalizacao FROM Tbl_Maquinas WHERE strCodigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Codigo
            dr = cmd.ExecuteReader
            dr.Read()
            Try
                _Id = dr("intId")
                _Tipo = dr("intTipo")
                _Tonelagem = dr("fltTonelagem")
                _Codigo = dr("strCodigo")
                _Descricao = If(IsDBNull(dr("strDescricao")), "", dr("strDescricao"))
                _Robot = dr("bitRobot")
                _Armazem = dr("strArmazem")
                _Localizacao = dr("strLocalizacao")
                _Ordem = dr("intOrdem")
                ' Horarios and Excecoes are replaced from the link tables over separate
                ' connections while this reader is still open.
                _Horarios = getHorarios(_Codigo)
                _Excecoes = getExcecoes(_Codigo)
                _HorasMediaMensal = dr("intHorasMediaMensal")
                _CustoHora = dr("fltCustoHora")
                _CustoInicial = dr("fltCustoInicial")
                _Marca = If(IsDBNull(dr("strMarca")), "", dr("strMarca"))
                _Modelo = If(IsDBNull(dr("strModelo")), "", dr("strModelo"))
                _Curso = If(IsDBNull(dr("strCurso")), "", dr("strCurso"))
                _Obs = If(IsDBNull(dr("strObs")), "", dr("strObs"))
                _Empresa = If(IsDBNull(dr("strEmpresa")), "", dr("strEmpresa"))
                _Sinoticos = dr("bitSinoticos")
                ' A NULL date cannot be cast to DateTime, so each audit pair has its own Try. If
                ' dtmDataAlteracao is NULL, the cast throws, _DataAlteracao keeps its value and
                ' _UserAlteracao is skipped too. The other pairs and _Eliminado still load.
                Try
                    _DataRegisto = dr("dtmDataRegisto")
                    _UserRegisto = If(IsDBNull(dr("strUserRegisto")), "", dr("strUserRegisto"))
                Catch ex As Exception

                End Try
                Try
                    _DataAlteracao = dr("dtmDataAlteracao")
                    _UserAlteracao = If(IsDBNull(dr("strUserAlteracao")), "", dr("strUserAlteracao"))
                Catch ex As Exception

                End Try
                _Eliminado = dr("bitEliminado")
                Try
                    _DataEliminado = dr("dtmDataEliminado")
                    _UserEliminado = If(IsDBNull(dr("strUserEliminado")), "", dr("strUserEliminado"))
                Catch ex As Exception

                End Try
            Catch ex As Exception

            End Try
            dr.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            dr = Nothing : cmd = Nothing : conn = Nothing
        End Try
    End Sub

    ' Verifica se a máquina está associada a algum documento
    Private Function IsAssociadaDocumento() As Boolean
        ' True when a non-cancelled manufacturing or assembly order header names this code. The
        ' initial True is replaced by the query result, and a failing query returns False with the
        ' error in message.
        Dim output As Boolean = True
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strMaquina FROM Mov_OrdensFabrico_Cab WHERE strMaquina = @Codigo AND bitAnulado = 0 UNION SELECT TOP 1 strMaquina FROM Mov_OrdensMontagem_Cab WHERE strMaquina = @Codigo AND bitAnulado = 0) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            output = CBool(cmd.ExecuteScalar)
        Catch ex As Exception

            output = False
            message = ex.Message
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try
        Return output
    End Function
    ''' <summary>
    ''' Reads the stored code for an Id, which can differ from _Codigo while the object is being
    ''' edited. There is no Catch, so errors reach validate_save's caller.
    ''' </summary>
    Private Function GetCodigo(id As Integer) As String
        Dim output As String = String.Empty
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strCodigo FROM Tbl_Maquinas WHERE intId = @ID"
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = id
            output = CStr(cmd.ExecuteScalar)
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try
        Return output
    End Function
    ''' <summary>
    ''' Stored type for an Id; CInt of an empty result gives 0 when no row has that Id. There is no
    ''' Catch, as in GetCodigo.
    ''' </summary>
    Private Function GetTipo(id As Integer) As Integer
        Dim output As Integer = 0
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT intTipo FROM Tbl_Maquinas WHERE intId = @ID"
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = id
            output = CInt(cmd.ExecuteScalar)
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try
        Return output
    End Function

    ''' <summary>
    ''' Entries marked Eliminado that were never stored are dropped first, since there is nothing to
    ''' delete. Each new or removed entry is checked against running orders at its start date. If
    ''' later orders exist from that date, the user is asked through a MsgBox whether to continue,
    ''' and any answer but Yes rejects the save.
    ''' </summary>
    Private Function validate_horarios() As Boolean
        Dim guardados As List(Of Class_SolretorHorario) = getHorarios(_Codigo)
        _Horarios.RemoveAll(Function(x As Class_SolretorHorario) x.Eliminado AndAlso Not guardados.Exists(Function(y As Class_SolretorHorario) y.Codigo = x.Codigo))
        Dim recalcular As Boolean = False
        For Each h As Class_SolretorHorario In _Horarios
            ' A link already stored with this start date is saved unchanged (as getData loads it),
            ' so none of the checks below apply to it.
            If Not h.Eliminado AndAlso guardados.Exists(Function(y As Class_SolretorHorario) y.Codigo = h.Codigo AndAlso y.DataInicio = h.DataInicio) Then Continue For
            ' Every schedule added in the list must start after today. A start date of today or
            ' earlier rejects the whole save.
            If h.DataInicio <= Date.Today AndAlso Not h.Eliminado Then
                message = Mensagens.msg_invalid_data
                Return False
            End If
            ' This test also applies to entries marked for removal, so a link whose start date
            ' falls inside a running order cannot be removed either, matching msg_ordens_decorrer.
            If Class_SolretorOrdem.IntersetaOrdem(_Codigo, h.DataInicio) Then
                message = Mensagens.msg_ordens_decorrer
                Return False
            End If
            If Not recalcular AndAlso Class_SolretorOrdem.ExistemOrdensAPartirDe(_Codigo, h.DataInicio) Then
                recalcular = True
            End If
        Next
        ' recalcular only needs to become True once, so however many entries affect later orders,
        ' the question is shown a single time.
        If recalcular AndAlso MsgBox(Mensagens.msg_necessita_recalcular, vbQuestion + vbYesNo, "CYBEZO") <> vbYes Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validation happens here, after the machine row has already been written. An empty list
    ''' returns True without touching the table, so the stored links stay as they are.
    ''' </summary>
    Private Function GravaHorarios() As Boolean
        Dim output As Boolean = True
        message = String.Empty
        If Not validate_horarios() Then Return False

        If _Horarios.Count() < 1 Then Return True

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        ' conn.Open and BeginTransaction sit outside the Try, so a connection failure raises out
        ' of grava instead of setting message.
        conn.Open()
        Dim trans As SqlTransaction = conn.BeginTransaction()
        Try
            cmd.Connection = conn
            cmd.Transaction = trans

            ' n runs across both loops so every entry gets its own parameter. With one removed and
            ' two kept entries, the batch uses @Hor0 in a DELETE, then @Hor1 and @Hor2 in the
            ' conditional INSERTs. Deletes come first, so removing and re-adding the same schedule
            ' and date in one save ends with the link present.
            Dim n As Integer = 0
            For Each h As Class_SolretorHorario In _Horarios.FindAll(Function(x As Class_SolretorHorario) x.Eliminado)
                ' Only the link with this schedule and this start date is removed, while other
                ' dated links of the same schedule stay. The date goes into the SQL text through
                ' Class_SolretorGlobais.DateToQuery, not as a parameter.
                cmd.CommandText += "DELETE FROM Tbl_Maquina_Horario WHERE strCod_Maq = @Maquina AND strCod_Hor = @Hor" & n & " AND dtmDataInicio = " + Class_SolretorGlobais.DateToQuery(h.DataInicio, True) + vbNewLine
                cmd.Parameters.Add("@Hor" & n, SqlDbType.NVarChar).Value = h.Codigo
                n += 1
            Next
            For Each h As Class_SolretorHorario In _Horarios.FindAll(Function(x As Class_SolretorHorario) Not x.Eliminado)
                ' IF NOT EXISTS turns entries already stored with the same schedule and date into
                ' no-ops, so the whole list can be resent on every save.
                cmd.CommandText += "IF NOT EXISTS (SELECT TOP 1 * FROM Tbl_Maquina_Horario WHERE strCod_Maq = @Maquina AND strCod_Hor = @Hor" & n & " AND dtmDataInicio = " + Class_SolretorGlobais.DateToQuery(h.DataInicio, True) + ") INSERT INTO Tbl_Maquina_Horario (strCod_Maq, strCod_Hor, dtmDataInicio, dtmDataRegisto, strUserRegisto) VALUES (@Maquina, @Hor" & n & ", " + Class_SolretorGlobais.DateToQuery(h.DataInicio, True) + ", GETDATE(), @User)" + vbNewLine
                cmd.Parameters.Add("@Hor" & n, SqlDbType.NVarChar).Value = h.Codigo
                n += 1
            Next

            ' @Maquina and @User are shared by every statement in the batch and are added once,
            ' after both loops.
            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = _Codigo
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            ' The whole batch runs as one command inside the transaction. Any exception rolls back
            ' all the deletes and inserts of this save, and afected_rows then keeps the earlier
            ' value.
            afected_rows = cmd.ExecuteNonQuery

            output = True
            trans.Commit()
        Catch ex As Exception
            message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
            If TypeOf ex Is SqlException AndAlso (TryCast(ex, SqlException)).Number = 2627 Then
                message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
            End If
            trans.Rollback()
            output = False
        Finally
            conn.Close()
            cmd = Nothing : trans = Nothing : conn = Nothing
        End Try
        Return output
    End Function

    ''' <summary>
    ''' Unlike validate_horarios, there is no date check on new entries and no recalculation
    ''' question. An entry is rejected only when an order is running at its start date.
    ''' </summary>
    Private Function validate_excecoes() As Boolean
        ' Because of AndAlso, getExcecoes only runs for entries marked Eliminado, but it runs
        ' again as a fresh query for each of them.
        _Excecoes.RemoveAll(Function(x As Class_SolretorExcecao) x.Eliminado AndAlso Not getExcecoes(_Codigo).Exists(Function(y As Class_SolretorExcecao) y.Codigo = x.Codigo))
        For Each h As Class_SolretorExcecao In _Excecoes
            ' Reassigning the loop variable loads a fresh copy of the exception. The tests below
            ' therefore see its stored dates and its own Eliminado flag, not the mark set on the
            ' list entry. An exception ending today or earlier is skipped unless that copy is
            ' marked Eliminado.
            h = Class_SolretorExcecao.GetDados(h.Codigo)
            If h.DataFim <= Date.Today AndAlso Not h.Eliminado Then
                Continue For
            End If
            If Class_SolretorOrdem.IntersetaOrdem(_Codigo, h.DataInicio) Then
                message = Mensagens.msg_ordens_decorrer2
                Return False
            End If
        Next
        Return True
    End Function
    Private Function GravaExcecoes() As Boolean
        Dim output As Boolean = True
        message = String.Empty
        If Not validate_excecoes() Then Return False

        If _Excecoes.Count() < 1 Then Return True

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        conn.Open()
        Dim trans As SqlTransaction = conn.BeginTransaction()
        Try
            cmd.Connection = conn
            cmd.Transaction = trans

            Dim n As Integer = 0
            For Each h As Class_SolretorExcecao In _Excecoes.FindAll(Function(x As Class_SolretorExcecao) x.Eliminado)
                cmd.CommandText += "DELETE FROM Tbl_Maquina_Excecao WHERE strCod_Maq = @Maquina AND strCod_Excecao = @Exc" & n & vbNewLine
                cmd.Parameters.Add("@Exc" & n, SqlDbType.NVarChar).Value = h.Codigo
                n += 1
            Next
            For Each h As Class_SolretorExcecao In _Excecoes.FindAll(Function(x As Class_SolretorExcecao) Not x.Eliminado)
                cmd.CommandText += "IF NOT EXISTS (SELECT TOP 1 * FROM Tbl_Maquina_Excecao WHERE strCod_Maq = @Maquina AND strCod_Excecao = @Exc" & n & ") INSERT INTO Tbl_Maquina_Excecao (strCod_Maq, strCod_Excecao, dtmDataRegisto, strUserRegisto) VALUES (@Maquina, @Exc" & n & ", GETDATE(), @User)" & vbNewLine
                cmd.Parameters.Add("@Exc" & n, SqlDbType.NVarChar).Value = h.Codigo
                n += 1
            Next

            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = _Codigo
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            afected_rows = cmd.ExecuteNonQuery

            output = True
            trans.Commit()
        Catch ex As Exception
            message = Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message
            If TypeOf ex Is SqlException AndAlso (TryCast(ex, SqlException)).Number = 2627 Then
                message = Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
            End If
            trans.Rollback()
            output = False
        Finally
            conn.Close()
            cmd = Nothing : trans = Nothing : conn = Nothing
        End Try
        Return output
    End Function
    ' VIEW
    Public Shared Function GetListaHorario(horario As String) As List(Of Class_SolretorMaquina)
        Dim output As New List(Of Class_SolretorMaquina)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Try
            conn.Open()
            cmd.Connection = conn
            ' Machines linked to this schedule under any start date, each listed once thanks to
            ' DISTINCT. Every code is loaded with getData, which here sits outside the per-row
            ' Try, though getData catches its own errors.
            cmd.CommandText = "SELECT DISTINCT strCod_Maq FROM Tbl_Maquina_Horario WHERE strCod_Hor = @Horario"
            cmd.Parameters.Add("@Horario", SqlDbType.NVarChar).Value = horario
            dr = cmd.ExecuteReader
            While dr.Read
                Dim obj As New Class_SolretorMaquina
                Try
                    obj.Codigo = dr("strCod_Maq")
                Catch ex As Exception

                End Try
                obj.getData()
                output.Add(obj)
            End While
            dr.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            dr = Nothing : cmd = Nothing : conn = Nothing
        End Try
        Return output
    End Function
    Public Shared Function getListaRecentes(user As String) As List(Of Class_SolretorMaquina)
        Dim output As New List(Of Class_SolretorMaquina)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Try
            conn.Open()
            cmd.Connection = conn
            ' The two halves can return the same code with different dates, and UNION only removes
            ' identical rows, so the loop below skips codes already in the output. TOP 10 belongs
            ' to the first SELECT only.
            cmd.CommandText = "SELECT TOP 10 strMaquina, MAX(DataProducao) FROM USR_SOLRETOR3_VIEW_Producao_MaquinasRecentes WHERE SubUserProducao = @User OR SubUserProducaoQuebra = @User GROUP BY strMaquina" + vbNewLine +
                              "UNION " + vbNewLine +
                              "SELECT strMaquina, MAX(DataProducao) FROM USR_SOLRETOR3_VIEW_Producao_LinhasRecentes WHERE SubUserProducao = @User OR SubUserProducaoQuebra = @User GROUP BY strMaquina"
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = user
            dr = cmd.ExecuteReader
            While dr.Read
                Dim obj As New Class_SolretorMaquina
                Try
                    obj.Codigo = dr("strMaquina")
                    If output.Exists(Function(x As Class_SolretorMaquina) x.Codigo = obj.Codigo) Then Continue While
                    obj.getData()
                    output.Add(obj)
                Catch ex As Exception
                End Try
            End While
            dr.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            dr = Nothing : cmd = Nothing : conn = Nothing
        End Try
        Return output
    End Function
    Public Shared Function getListaComOrdensPlaneadas(Optional tipo As Integer = 0) As List(Of Class_SolretorMaquina)
        Dim output As New List(Of Class_SolretorMaquina)
        ' A machine counts when its order header or interruption links to a hash with no finished
        ' Mov_Ordens_Producao row. Rows qualify either through the header conditions joined by
        ' AND, or through the interruption condition after OR. The assembly query mirrors this
        ' one.
        Dim maquinas_fab As String = "SELECT DISTINCT strMaquina FROM Mov_OrdensFabrico_Cab FULL OUTER JOIN Mov_OrdensFabrico_Interrupcoes ON Mov_OrdensFabrico_Cab.strHash = Mov_OrdensFabrico_Interrupcoes.strHashOF WHERE strMaquina IS NOT NULL AND Mov_OrdensFabrico_Cab.bitAnulado = 0 AND Mov_OrdensFabrico_Cab.strHash NOT IN (SELECT strHashOrdem FROM Mov_Ordens_Producao WHERE dtmFimProducao IS NOT NULL) OR Mov_OrdensFabrico_Interrupcoes.strHash NOT IN (SELECT strHashOrdem FROM Mov_Ordens_Producao WHERE dtmFimProducao IS NOT NULL)"
        Dim maquinas_mont As String = "SELECT DISTINCT strMaquina FROM Mov_OrdensMontagem_Cab FULL OUTER JOIN Mov_OrdensMontagem_Interrupcoes ON Mov_OrdensMontagem_Cab.strHash = Mov_OrdensMontagem_Interrupcoes.strHashOM WHERE strMaquina IS NOT NULL AND Mov_OrdensMontagem_Cab.bitAnulado = 0 AND Mov_OrdensMontagem_Cab.strHash NOT IN (Select strHashOrdem FROM Mov_Ordens_Producao WHERE dtmFimProducao IS NOT NULL) OR Mov_OrdensMontagem_Interrupcoes.strHash NOT IN (SELECT strHashOrdem FROM Mov_Ordens_Producao WHERE dtmFimProducao IS NOT NULL)"
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Try
            conn.Open()
            cmd.Connection = conn
            ' tipo 1 queries only the manufacturing tables, tipo 2 only the assembly tables, and
            ' any other value unites both, sorted by code.
            If tipo = 1 Then
                cmd.CommandText = maquinas_fab + " ORDER BY strMaquina ASC"
            ElseIf tipo = 2 Then
                cmd.CommandText = maquinas_mont + " ORDER BY strMaquina ASC"
            Else
                cmd.CommandText = "(" + maquinas_fab + ") UNION (" + maquinas_mont + ") ORDER BY strMaquina ASC"
            End If

            dr = cmd.ExecuteReader
            While dr.Read
                Dim obj As New Class_SolretorMaquina
                Try
                    obj.Codigo = dr("strMaquina")
                    obj.getData()
                    output.Add(obj)
                Catch ex As Exception

                End Try

            End While
            dr.Close()
        Catch ex As Exception
        Finally
            conn.Close()
            dr = Nothing : cmd = Nothing : conn = Nothing
        End Try
        Return output
    End Function
	''' <summary>
	''' The caller may pass an open connection and transaction, so the lookup runs inside that
	''' transaction. A connection of its own is still opened every time, outside the Try, and only
	''' that one is closed, leaving the caller's connection open. A NULL or failing read returns an
	''' empty string.
	''' </summary>
	Public Shared Function getArmazem(maquina As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
		Dim output As String = String.Empty
		Dim connIn = New SqlConnection(Class_SolretorGlobais.conexao)
		Dim cmd As New SqlCommand
		connIn.Open()
		cmd.Connection = If(conn Is Nothing, connIn, conn)
		If trans IsNot Nothing Then
			cmd.Transaction = trans
		End If
		Try
			cmd.CommandText = "SELECT strArmazem FROM Tbl_Maquinas WHERE strCodigo = @Maquina"
			cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
			output = CStr(cmd.ExecuteScalar)
		Catch ex As Exception
		Finally
			connIn.Close()
			cmd = Nothing : connIn = Nothing
		End Try
		Return output
	End Function
	''' <summary>
	''' Same lookup as getArmazem, for strLocalizacao. Here conn and trans are required arguments
	''' but may be Nothing, in which case the method's own connection is used.
	''' </summary>
	Public Shared Function GetLocalizacao(maquina As String, conn As SqlConnection, trans As SqlTransaction) As String
		Dim output As String = String.Empty
		Dim connIn = New SqlConnection(Class_SolretorGlobais.conexao)
		Dim cmd As New SqlCommand
		connIn.Open()
		cmd.Connection = If(conn Is Nothing, connIn, conn)
		If trans IsNot Nothing Then
			cmd.Transaction = trans
		End If
		Try
			cmd.CommandText = "SELECT strLocalizacao FROM Tbl_Maquinas WHERE strCodigo = @Maquina"
			cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
			output = CStr(cmd.ExecuteScalar)
		Catch ex As Exception
		Finally
			connIn.Close()
			cmd = Nothing : connIn = Nothing
		End Try
		Return output
	End Function
	''' <summary>
	''' Same pattern as getArmazem, for strDescricao; a NULL description fails the CStr cast and
	''' returns an empty string.
	''' </summary>
	Public Shared Function getDescricao(maquina As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
		Dim output As String = String.Empty
		Dim connIn = New SqlConnection(Class_SolretorGlobais.conexao)
		Dim cmd As New SqlCommand
		connIn.Open()
		cmd.Connection = If(conn Is Nothing, connIn, conn)
		If trans IsNot Nothing Then
			cmd.Transaction = trans
		End If
		Try
			cmd.CommandText = "SELECT strDescricao FROM Tbl_Maquinas WHERE strCodigo = @Maquina"
			cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
			output = CStr(cmd.ExecuteScalar)
		Catch ex As Exception
		Finally
			connIn.Close()
			cmd = Nothing : connIn = Nothing
		End Try
		Return output
    End Function
    ''' <summary>
    ''' Overload for use outside a transaction: it opens only its own connection, and every failure,
    ''' a failed Open included, returns an empty string.
    ''' </summary>
    Public Shared Function GetLocalizacao(maquina As String) As String
        Dim output As String = String.Empty
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strLocalizacao FROM Tbl_Maquinas WHERE strCodigo = @Maquina"
            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
            output = CStr(cmd.ExecuteScalar)
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing : conn = Nothing
        End Try
        Return output
    End Function
    ' Retorna uma tabela com uma lista de máquinas. 
    Public Shared Function getListaView() As DataTable
		' Only non-deleted machines, with display column names. Only a SqlException is caught and
		' shown in a MsgBox, and the table is then returned empty or partly filled.
		Dim output As New DataTable
		Dim sql As String = "SELECT strCodigo AS [Código], strDescricao AS [Descrição] FROM Tbl_Maquinas WHERE bitEliminado = 0"
		Try
			Dim da As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
			output.Locale = CultureInfo.InvariantCulture
			da.Fill(output)
		Catch ex As SqlException
			MsgBox(ex.Message)
		End Try
		Return output
    End Function
    Public Shared Function getView() As DataTable
        Dim output As New DataTable
        ' All machines, deleted ones included, with col_ column names and the same error handling
        ' as getListaView.
        Dim sql As String = "SELECT intId AS [col_id], strCodigo AS [col_codigo], intTipo AS [col_tipo], fltTonelagem AS [col_tonelagem], strDescricao AS [col_descricao], bitRobot AS [col_robot], strArmazem AS [col_armazem], strLocalizacao AS [col_localizacao], intOrdem AS [col_ordem], bitSinoticos AS [col_sinoticos], dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], dtmDataAlteracao AS [col_data_alteracao], strUserAlteracao AS [col_user_alteracao], bitEliminado AS [col_eliminado], dtmDataEliminado AS [col_data_eliminado], strUserEliminado AS [col_user_eliminado], intHorasMediaMensal AS [col_horas_media_mensal], fltCustoHora AS [col_custo_hora], fltCustoInicial AS [col_custo_inicial], strMarca AS [col_marca], strModelo AS [col_modelo], strCurso AS [col_curso], strObs AS [col_obs], strEmpresa AS [col_empresa] FROM Tbl_Maquinas"
        Try
            Dim da As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            output.Locale = CultureInfo.InvariantCulture
            da.Fill(output)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try
        Return output
    End Function
    Public Shared Function getViewExcecoes(codigo_maquina As String) As DataTable
        Dim output As New DataTable
        ' Each exception's description and dates come from Tbl_Excecoes through correlated
        ' subqueries. col_excecoes_eliminado and col_excecoes_alterado are a constant 0 on every
        ' row. The ORDER BY uses the alias col_excecoes_inicio, newest start first.
        Dim sql As String = "SELECT strCod_Excecao AS [col_excecoes_codigo], (Select strDescricao FROM Tbl_Excecoes WHERE strCodigo = strCod_Excecao) AS [col_excecoes_descricao], (Select dtmDataInicio FROM Tbl_Excecoes WHERE strCodigo = strCod_Excecao) AS [col_excecoes_inicio], (Select dtmDataFim FROM Tbl_Excecoes WHERE strCodigo = strCod_Excecao) AS [col_excecoes_fim], dtmDataRegisto AS [col_excecoes_data_registo], strUserRegisto AS [col_excecoes_user_registo], CAST(0 As BIT) AS [col_excecoes_eliminado], CAST(0 As BIT) AS [col_excecoes_alterado] FROM Tbl_Maquina_Excecao WHERE strCod_Maq = @Maquina ORDER BY col_excecoes_inicio DESC"
        Try
            Dim da As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            ' A Nothing machine code is sent as an empty string.
            da.SelectCommand.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = If(codigo_maquina, String.Empty)
            output.Locale = CultureInfo.InvariantCulture
            da.Fill(output)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try
        Return output
    End Function
End Class
