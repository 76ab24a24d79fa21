' Loads, saves and soft-deletes one schedule row of TbHorarios, together with the shift codes
' linked to it through Tbhorarios_turnos, each held as a Class_SolretorTurno. Find fills the
' fields by code and then rebuilds the shift list from the link table by the row's id. The Turnos
' getter repeats that rebuild whenever the list is empty. grava inserts when Id is 0; otherwise it
' updates the row and then adds link rows for listed shifts that are not yet linked. The shared
' getView and getViewTurnos return DataTables for grids.
Imports System.Data.SqlClient

Public Class Class_SolretorHorario
    Inherits Class_BaseDados

    ' Variavel com lista de options preterncia
    Dim _obj_option As Class_SolretorOption

    ' Variáveis da tabela base de dados
    Private _id As Integer
    Private _codigo, _descricao, _user_registo As String
    Private _data_registo As Date
    Private _eliminado As Boolean
    Public col_horarios_turnos As String

    Private _turnos As List(Of Class_SolretorTurno)

    Public Property Id() As Integer
        Get
            Id = _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property Codigo() As String
        Get
            Codigo = _codigo
        End Get
        Set(ByVal value As String)
            _codigo = value
        End Set
    End Property

    ''' <summary>
    ''' Upper-cased copy of the code for case-insensitive comparison; it throws while Codigo is
    ''' still Nothing, as it is on a new instance.
    ''' </summary>
    Public ReadOnly Property CodigoComparacao() As String
        Get
            CodigoComparacao = _codigo.ToUpper
        End Get
    End Property

    Public Property Descricao() As String
        Get
            Descricao = _descricao
        End Get
        Set(ByVal value As String)
            _descricao = value
        End Set
    End Property

    ''' <summary>
    ''' Same as CodigoComparacao, for the description, and it throws on Nothing in the same way.
    ''' </summary>
    Public ReadOnly Property DescricaoComparacao() As String
        Get
            DescricaoComparacao = _descricao.ToUpper
        End Get
    End Property

    Public Property Turnos() As List(Of Class_SolretorTurno)
        Get
            ' Lazy reload: an empty list sends a query for the current _id on every read, so a
            ' schedule with no links queries again each time. A list that already has items is
            ' returned as is, including one assigned through the setter.
            If IsNothing(_turnos) OrElse _turnos.Count = 0 Then Préenche_Lista_Turnos()
            Turnos = _turnos
        End Get
        Set(ByVal value As List(Of Class_SolretorTurno))
            _turnos = value
        End Set
    End Property

    Public Property DataRegisto() As Date
        Get
            DataRegisto = _data_registo
        End Get
        Set(ByVal value As Date)
            _data_registo = value
        End Set
    End Property

    Public Property UserRegisto() As String
        Get
            UserRegisto = _user_registo
        End Get
        Set(ByVal value As String)
            _user_registo = value
        End Set
    End Property

    Public Property Eliminado() As Boolean
        Get
            Eliminado = _eliminado
        End Get
        Set(ByVal value As Boolean)
            _eliminado = value
        End Set
    End Property

    Public Sub Find(ByVal codigo As String)

        Dim strSQL As String
        Dim rs As SqlDataReader

        ' Single quotes are doubled so the code stays inside the quoted SQL literal, e.g. O'Neil
        ' becomes O''Neil.
        strSQL = "SELECT * FROM [TbHorarios] where col_horarios_codigo = '" & Replace(codigo, "'", "''") & "'"

        rs = ExecuteReader(strSQL, CommandType.Text)

        ' With no match the fields keep their previous values, and the shift reload below still
        ' runs for whatever _id the instance already held.
        If rs.Read Then
            ' A NULL in any of these columns fails the implicit conversion from DBNull and throws.
            _id = rs("col_horarios_id")
            _codigo = rs("col_horarios_codigo")
            _descricao = rs("col_horarios_descricao")
            _data_registo = rs("col_horarios_data_registo")
            _user_registo = rs("col_horarios_user_registo")
            _eliminado = rs("col_horarios_eliminado")
        End If

        rs.Close()

        Préenche_Lista_Turnos()

    End Sub

    ''' <summary>
    ''' Adds a Class_SolretorTurno for each link row, filled in by a separate Find per shift code. Rows
    ''' with an empty code are skipped.
    ''' </summary>
    Private Sub Préenche_Lista_Turnos()

        Dim strSQL As String
        Dim rs As SqlDataReader

        ' Clears the existing list in place, so this relies on _turnos having been created by the
        ' constructor.
        _turnos.Clear()

        strSQL = "SELECT * FROM Tbhorarios_turnos WHERE col_horario_id = " & _id

        rs = ExecuteReader(strSQL, CommandType.Text)

        While rs.Read()
            Dim t As New Class_SolretorTurno
            t.Codigo = rs("col_turno_codigo")
            If Len(t.Codigo) <> 0 Then
                t.Find(t.Codigo)
                _turnos.Add(t)
            End If

        End While

        rs.Close()

    End Sub

    Public Function grava() As Object

        ' Variáveis e tabela base de dados
        Dim Id As New SqlParameter("@col_horarios_id", SqlDbType.Int)
        Dim codigo As New SqlParameter("@col_horarios_codigo", SqlDbType.VarChar, 10)
        Dim descricao As New SqlParameter("@col_horarios_descricao", SqlDbType.VarChar, 50)
        Dim user_registo As New SqlParameter("@col_horarios_user_registo", SqlDbType.VarChar, 20)
        Dim data_registo As New SqlParameter("@col_horarios_data_registo", SqlDbType.DateTime)
        Dim eliminado As New SqlParameter("@col_horarios_eliminado", SqlDbType.Bit)

        Id.Value = _id
        codigo.Value = _codigo
        descricao.Value = _descricao
        ' The audit columns are stamped with the current time and the global user, so the
        ' DataRegisto and UserRegisto values held on the object are not written.
        data_registo.Value = DateTime.Now
        user_registo.Value = Class_SolretorGlobais.GlobalUtilizador
        eliminado.Value = _eliminado


        ' Id 0 marks a record not yet in the table; only the update branch below writes the shift
        ' links.
        If _id = 0 Then
            Return CreateAndReturn("TbHorarios", Id, codigo, descricao,
                                 data_registo, user_registo, eliminado)
        Else
            Dim k As Boolean = Update("TbHorarios", _id, Id, codigo, descricao,
                                 data_registo, user_registo, eliminado)
            ' Each shift is checked against the link table and inserted only when missing; links
            ' for shifts absent from the list are left in place.
            For Each turno In _turnos
                GravaTurno(_id, turno)
            Next
            ' Reflects the Update call only; the outcomes of the link inserts are not part of it.
            Return k
        End If

    End Function

    Private Sub GravaTurno(ByVal idHorario As Integer, ByVal turno As Class_SolretorTurno)

        Dim _idHorario As New SqlParameter("@col_horario_id", SqlDbType.Int)
        Dim _codigo As New SqlParameter("@col_turno_codigo", SqlDbType.VarChar, 10)
        Dim _eliminado As New SqlParameter("@col_turno_eliminado", SqlDbType.Bit)

        _idHorario.Value = idHorario
        _codigo.Value = turno.Codigo

        ' A schedule id of -1 skips the link entirely.
        If idHorario = -1 Then Exit Sub

        ' Existence check by schedule id and shift code, so saving the same list twice adds no
        ' duplicate links.
        Dim rsTurno As SqlDataReader = ExecuteReader("select * from TbHorarios_Turnos where col_horario_id =  " & idHorario & "  And col_turno_codigo = '" & Replace(turno.Codigo, "'", "''") & "'", CommandType.Text)
        Dim rs As Boolean = rsTurno.Read()
        rsTurno.Close()

        If Not rs Then
            str_erro = "Ocorreu um erro ao adicionar o turno"
            rs = CreateAndReturn("Tbhorarios_turnos", _idHorario, _codigo, _eliminado)
        End If

    End Sub

    ''' <summary>
    ''' Soft delete: sets the deleted flag on the row with this _id instead of removing it, so
    ''' getView still returns the row.
    ''' </summary>
    Public Function elimina() As Boolean

        ' Variáveis e tabela base de dados
        Return ExecuteNonQuery("update TBHorarios set col_horarios_eliminado = 'True' where col_horarios_id = '" & _id & "'")

    End Function

    ''' <summary>
    ''' Returns every schedule, soft-deleted ones included; callers filter on
    ''' col_horarios_eliminado.
    ''' </summary>
    Public Shared Function getView() As DataTable

        Dim DT As New DataTable
        DT.Load(Query("SELECT * FROM [TbHorarios]"))
        Return DT

    End Function

    ''' <summary>
    ''' Joins the schedule, link and shift tables for one schedule code. An empty code matches no
    ''' schedule and yields an empty table with the query's columns, which the form uses as a blank
    ''' shape.
    ''' </summary>
    Public Shared Function getViewTurnos(ByVal codigo_horario As String) As DataTable

        Dim dt As New DataTable
        dt.Load(Query($"select h.col_horarios_codigo, [col_turnos_codigo], [col_turnos_descricao], [col_turnos_inicio], [col_turnos_fim] from [TbHorarios] h
                        inner join [Tbhorarios_Turnos] ht
                        on ht.col_horario_id = h.col_horarios_id
                        inner join [TbTurnos]  t
                        on ht.col_turno_codigo = t.col_turnos_codigo
                        WHERE [col_horarios_codigo] = '{Replace(codigo_horario, "'", "''")}'"))
        Return dt

    End Function

    Public Sub New()

        ' Created here so Préenche_Lista_Turnos can clear and fill the list without a null check.
        _turnos = New List(Of Class_SolretorTurno)

    End Sub

End Class
