' Loads, saves and soft-deletes one shift row of TbTurnos, with its start and end times held as
' TimeSpan. Find fills the fields from the row matching a code. grava inserts when Id is 0 and
' updates otherwise, while elimina only sets the deleted flag. The shared GetLista reads the
' codes, optionally filtered by that flag, and builds one loaded object per code through a
' separate Find each; getView returns the raw table.
Imports System.Data.SqlClient

Public Class Class_SolretorTurno
    Inherits Class_BaseDados

    ' Variavel com lista de options preterncia
    Dim _obj_option As Class_SolretorOption

    ' Variáveis da tabela base de dados
    Private _id As Integer
    Private _codigo As String
    Private _descricao As String
    Private _user_registo As String
    Private _inicio As TimeSpan
    Private _fim As TimeSpan
    Private _data_registo As Date
    Private _eliminado As Boolean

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
    ''' Upper-cased code for case-insensitive comparison; it throws while Codigo is Nothing.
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
    ''' Same as CodigoComparacao, for the description.
    ''' </summary>
    Public ReadOnly Property DescricaoComparacao() As String
        Get
            DescricaoComparacao = _descricao.ToUpper
        End Get
    End Property

    Public Property Inicio() As TimeSpan
        Get
            Inicio = _inicio
        End Get
        Set(ByVal value As TimeSpan)
            _inicio = value
        End Set
    End Property

    Public Property Fim() As TimeSpan
        Get
            Fim = _fim
        End Get
        Set(ByVal value As TimeSpan)
            _fim = value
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

        ' Quotes in the code are doubled to keep it inside the SQL literal.
        strSQL = "SELECT * FROM [TbTurnos] where col_turnos_codigo = '" & Replace(codigo, "'", "''") & "'"

        rs = ExecuteReader(strSQL, CommandType.Text)

        ' No match leaves every field at its previous value, so a fresh object keeps Id 0 and
        ' Codigo Nothing.
        If rs.Read Then
            _id = rs("col_turnos_id")
            _codigo = rs("col_turnos_codigo")
            _descricao = rs("col_turnos_descricao")
            ' The time columns are read straight into TimeSpan fields; a NULL there, or in any
            ' other column, throws on conversion from DBNull.
            _inicio = rs("col_turnos_inicio")
            _fim = rs("col_turnos_fim")
            _data_registo = rs("Col_turnos_Data_registo")
            _user_registo = rs("col_turnos_user_registo")
            _eliminado = rs("col_turnos_eliminado")
        End If

        rs.Close()

    End Sub

    Public Function grava() As Object

        ' Variáveis e tabela base de dados
        Dim Id As New SqlParameter("@col_turnos_id", SqlDbType.Int)
        Dim codigo As New SqlParameter("@col_turnos_codigo", SqlDbType.VarChar, 10)
        Dim descricao As New SqlParameter("@col_turnos_descricao", SqlDbType.VarChar, 50)
        Dim inicio As New SqlParameter("@col_turnos_inicio", SqlDbType.Time)
        Dim fim As New SqlParameter("@col_turnos_fim", SqlDbType.Time)
        Dim user_registo As New SqlParameter("@col_turnos_user_registo", SqlDbType.VarChar, 20)
        Dim data_registo As New SqlParameter("@col_turnos_data_registo", SqlDbType.DateTime)
        Dim eliminado As New SqlParameter("@col_turnos_eliminado", SqlDbType.Bit)

        Id.Value = _id
        codigo.Value = _codigo
        descricao.Value = _descricao
        inicio.Value = _inicio
        fim.Value = _fim
        ' Registration date and user are the current time and the global user, not the values held
        ' in the object.
        data_registo.Value = DateTime.Now
        user_registo.Value = Class_SolretorGlobais.GlobalUtilizador
        eliminado.Value = _eliminado


        ' Id 0 means not yet stored: insert and return whatever CreateAndReturn gives; otherwise
        ' update by _id.
        If _id = 0 Then
            Return CreateAndReturn("Tbturnos", Id, codigo, descricao, inicio, fim,
                                 data_registo, user_registo, eliminado)
        Else
            Return Update("TbTurnos", _id, Id, codigo, descricao, inicio, fim,
                                 data_registo, user_registo, eliminado)
        End If

    End Function

    ''' <summary>
    ''' Soft delete by _id; the row stays in TbTurnos and is still returned by getView.
    ''' </summary>
    Public Function elimina() As Boolean

        ' Variáveis e tabela base de dados
        Return ExecuteNonQuery("update TBTurnos set col_turnos_eliminado = 'True' where col_turnos_id = '" & _id & "'")

    End Function

    ''' <summary>
    ''' Every shift, deleted ones included.
    ''' </summary>
    Public Shared Function getView() As DataTable

        Dim DT As New DataTable
        DT.Load(Query("SELECT * FROM [TbTurnos]"))
        Return DT

    End Function

    ''' <summary>
    ''' Nothing reads all shifts; True or False keeps only the rows with that flag.
    ''' </summary>
    Public Shared Function GetLista(Optional ByVal eliminado As Boolean? = Nothing) As List(Of Class_SolretorTurno)

        Dim turno As Class_SolretorTurno
        Dim lista As New List(Of Class_SolretorTurno)
        Dim ds As SqlDataReader
        Dim strSQL As String

        strSQL = "SELECT col_turnos_codigo FROM TbTurnos"

        ' The Boolean is concatenated as its text and compared with the bit column, e.g. WHERE
        ' col_turnos_eliminado = 'True'.
        If eliminado IsNot Nothing Then strSQL += " WHERE col_turnos_eliminado = '" & eliminado & "'"

        ds = ExecuteReader(strSQL, CommandType.Text)

        ' Each object is loaded by its own Find, so the list costs 1 + N round trips for N rows.
        While ds.Read()
            turno = New Class_SolretorTurno
            turno.Find(ds("col_turnos_codigo"))
            lista.Add(turno)
        End While

        ds.Close()

        Return lista

    End Function

End Class
