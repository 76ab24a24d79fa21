' Maps rows of the Tbl_Folgas table to objects and writes them back, with strHash as the key every
' query matches on. Each method opens its own connection from Class_SolretorGlobais.conexao and
' closes it in a Finally block, so no connection is shared between calls. getFolgas reads the
' matching hashes first and then calls getDados once per row to fill each object. grava chooses
' between insert and update by calling existe first. Hash must be set before existe, grava,
' elimina or getDados is called.
Imports System.Data.SqlClient
Public Class Class_SolretorFolga

  ''' <summary>
  ''' Only getDados fills this from intId; insert and update never send it, so a newly saved object
  ''' keeps 0 until it is reloaded.
  ''' </summary>
  Private _Id As Integer = 0
  Private _Hash As String = String.Empty
  Private _Tipo As Integer = 0
  Private _DataInicio As Date
  Private _DataFim As Date
  Private _Assunto As String = String.Empty
  Private _Localizacao As String = String.Empty
  Private _Descricao As String = String.Empty
  Private _Status As Integer = 0
  Private _Label As Integer = 0
  Private _RecurrenceInfo As String = String.Empty
  ''' <summary>
  ''' DataRegisto and UserRegisto are only read back by getDados. insert takes GETDATE() and
  ''' Class_SolretorGlobais.GlobalUtilizador instead of these fields, and update leaves both columns
  ''' as they are.
  ''' </summary>
  Private _DataRegisto As Date
  Private _UserRegisto As String = String.Empty

  Public Enum Tipos
    FERIADO = 0
    PONTE = 1
    FERIAS = 2
  End Enum

  Public Structure CustomFields
    ''' <summary>
    ''' A Shared field rather than a constant, so assigning it anywhere changes the value for every
    ''' caller.
    ''' </summary>
    Public Shared HASH As String = "strHash"
  End Structure

  Public Property Id() As Integer
    Get
      Return _Id
    End Get
    Set(ByVal value As Integer)
      _Id = value
    End Set
  End Property

  Public Property Hash() As String
    Get
      Return _Hash
    End Get
    Set(ByVal value As String)
      _Hash = value
    End Set
  End Property

  Public Property Tipo() As Integer
    Get
      Return _Tipo
    End Get
    Set(ByVal value As Integer)
      _Tipo = value
    End Set
  End Property

  Public Property DataInicio() As Date
    Get
      Return _DataInicio
    End Get
    Set(ByVal value As Date)
      _DataInicio = value
    End Set
  End Property

  Public Property DataFim() As Date
    Get
      Return _DataFim
    End Get
    Set(ByVal value As Date)
      _DataFim = value
    End Set
  End Property

  Public Property Assunto() As String
    Get
      Return _Assunto
    End Get
    Set(ByVal value As String)
      _Assunto = value
    End Set
  End Property

  Public Property Localizacao() As String
    Get
      Return _Localizacao
    End Get
    Set(ByVal value As String)
      _Localizacao = value
    End Set
  End Property

  Public Property Descricao() As String
    Get
      Return _Descricao
    End Get
    Set(ByVal value As String)
      _Descricao = value
    End Set
  End Property

  Public Property Status() As Integer
    Get
      Return _Status
    End Get
    Set(ByVal value As Integer)
      _Status = value
    End Set
  End Property

  Public Property Label() As Integer
    Get
      Return _Label
    End Get
    Set(ByVal value As Integer)
      _Label = value
    End Set
  End Property

  Public Property RecurrenceInfo() As String
    Get
      Return _RecurrenceInfo
    End Get
    Set(ByVal value As String)
      _RecurrenceInfo = value
    End Set
  End Property

  Public Property DataRegisto() As Date
    Get
      Return _DataRegisto
    End Get
    Set(ByVal value As Date)
      _DataRegisto = value
    End Set
  End Property

  Public Property UserRegisto() As String
    Get
      Return _UserRegisto
    End Get
    Set(ByVal value As String)
      _UserRegisto = value
    End Set
  End Property

  ''' <summary>
  ''' The default of -1 means no filter; any other value keeps only rows whose intLabel equals it,
  ''' so getFolgas(2) returns the rows with intLabel 2.
  ''' </summary>
  Public Shared Function getFolgas(Optional tipo As Integer = -1) As List(Of Class_SolretorFolga)
    Dim aList As New List(Of Class_SolretorFolga)
    Dim cmd As New SqlClient.SqlCommand
    Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
    Dim dr As SqlDataReader
    Dim folga As Class_SolretorFolga

    Try

      cn.Open()

      cmd.Connection = cn
      ' The WHERE clause is appended only when tipo isn't -1. @Tipo is added in both cases, and an
      ' unreferenced parameter doesn't stop the query from running.
      cmd.CommandText = "SELECT strHash" &
                        " FROM Tbl_Folgas" &
                        If(tipo <> -1, " WHERE intLabel = @Tipo", "")
      cmd.Parameters.Add("@Tipo", SqlDbType.Int).Value = tipo
      dr = cmd.ExecuteReader

      ' Each row costs a second connection and query through getDados. If that load throws, the
      ' empty Catch drops the row, so the list holds only objects that loaded without error.
      While dr.Read

        folga = New Class_SolretorFolga()

        Try
          folga.Hash = dr("strHash")
          folga.getDados()

          aList.Add(folga)
        Catch ex As Exception

        End Try

      End While
      dr.Close()

    Catch ex As Exception

    Finally

      cn.Close()
      cmd = Nothing
      cn = Nothing
      dr = Nothing

    End Try

    ' Errors in opening or reading are swallowed, so an empty or short list can mean either no
    ' matching rows or a failed query.
    Return aList

  End Function

  ''' <summary>
  ''' existe and the write run as two separate round trips with no transaction around them. Because
  ''' existe returns False when its own query fails, such a failure leads to an insert attempt.
  ''' </summary>
  Public Function grava() As Boolean
    Dim result As Boolean = True

    If existe() = False Then
      result = insert()
    Else
      result = update()
    End If

    Return result
  End Function

  ''' <summary>
  ''' Returns False on any exception and True otherwise. The object isn't refreshed afterwards, so
  ''' Id and DataRegisto keep their old values.
  ''' </summary>
  Private Function insert() As Boolean
    Dim cmd As New SqlClient.SqlCommand
    Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
    Dim result As Boolean = True

    Try

      cn.Open()
      cmd.Connection = cn
      cmd.CommandText = "INSERT INTO Tbl_Folgas " &
                        "(intTipo, strHash, dtmDataInicio, dtmDataFim, strAssunto, strLocalizacao, strDescricao, intStatus, intLabel, strRecurrenceInfo, dtmDataRegisto, strUserRegisto)" &
                        " VALUES(@Tipo, @Hash, @DataInicio, @DataFim, @Assunto, @Localizcao, @Descricao, @Status, @Label, @RecurrenceInfo, GETDATE(), @User)"

      ' Parameters are matched to placeholders by name, not by the order of the Add calls. The
      ' @Localizcao name has to stay identical to the one in CommandText.
      cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _Hash
      cmd.Parameters.Add("@Tipo", SqlDbType.NVarChar).Value = _Tipo
      cmd.Parameters.Add("@DataInicio", SqlDbType.SmallDateTime).Value = _DataInicio
      cmd.Parameters.Add("@DataFim", SqlDbType.SmallDateTime).Value = _DataFim
      cmd.Parameters.Add("@Assunto", SqlDbType.NVarChar).Value = _Assunto
      cmd.Parameters.Add("@Localizcao", SqlDbType.NVarChar).Value = _Localizacao
      cmd.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = _Descricao
      cmd.Parameters.Add("@Status", SqlDbType.Int).Value = _Status
      cmd.Parameters.Add("@Label", SqlDbType.Int).Value = _Label
      cmd.Parameters.Add("@RecurrenceInfo", SqlDbType.NVarChar).Value = _RecurrenceInfo
      cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
      cmd.ExecuteNonQuery()

      result = True

    Catch ex As Exception
      result = False
    Finally
      cn.Close()
      cmd = Nothing
      cn = Nothing
    End Try

    Return result
  End Function

  ''' <summary>
  ''' Rows are matched on strHash only. When no row matches, ExecuteNonQuery affects zero rows and
  ''' the method still returns True.
  ''' </summary>
  Private Function update() As Boolean
    Dim cmd As New SqlClient.SqlCommand
    Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
    Dim result As Boolean = True

    Try

      cn.Open()
      cmd.Connection = cn
      cmd.CommandText = "UPDATE Tbl_Folgas SET" &
                        " intTipo = @Tipo, dtmDataInicio = @DataInicio, dtmDataFim = @DataFim, strAssunto = @Assunto, strLocalizacao = @Localizcao, strDescricao = @Descricao, intStatus = @Status, intLabel = @Label, strRecurrenceInfo = @RecurrenceInfo" &
                        " WHERE strHash = @Hash"

      cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _Hash
      cmd.Parameters.Add("@Tipo", SqlDbType.NVarChar).Value = _Tipo
      cmd.Parameters.Add("@DataInicio", SqlDbType.SmallDateTime).Value = _DataInicio
      cmd.Parameters.Add("@DataFim", SqlDbType.SmallDateTime).Value = _DataFim
      cmd.Parameters.Add("@Assunto", SqlDbType.NVarChar).Value = _Assunto
      cmd.Parameters.Add("@Localizcao", SqlDbType.NVarChar).Value = _Localizacao
      cmd.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = _Descricao
      cmd.Parameters.Add("@Status", SqlDbType.Int).Value = _Status
      cmd.Parameters.Add("@Label", SqlDbType.Int).Value = _Label
      cmd.Parameters.Add("@RecurrenceInfo", SqlDbType.NVarChar).Value = _RecurrenceInfo
      cmd.ExecuteNonQuery()

      result = True

    Catch ex As Exception
      result = False
    Finally
      cn.Close()
      cmd = Nothing
      cn = Nothing
    End Try

    Return result

  End Function

  ''' <summary>
  ''' Removes every row carrying this hash and returns True even when none existed. The object's
  ''' fields are left unchanged.
  ''' </summary>
  Public Function elimina() As Boolean
    Dim cmd As New SqlClient.SqlCommand
    Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
    Dim result As Boolean = True

    Try

      cn.Open()
      cmd.Connection = cn
      cmd.CommandText = "DELETE FROM Tbl_Folgas WHERE strHash = @Hash"
      cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _Hash
      cmd.ExecuteNonQuery()

      result = True

    Catch ex As Exception
      result = False
    Finally
      cn.Close()
      cmd = Nothing
      cn = Nothing
    End Try

    Return result
  End Function

  ''' <summary>
  ''' Returns True when at least one row has the hash. If opening or querying fails, the empty Catch
  ''' leaves result at False.
  ''' </summary>
  Public Function existe() As Boolean
    Dim cmd As New SqlClient.SqlCommand
    Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
    Dim result As Boolean = False

    Try

      cn.Open()
      cmd.Connection = cn
      cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Folgas WHERE strHash = @Hash) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
      cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _Hash
      ' The CASE yields a BIT, which SqlClient returns as a Boolean, so the implicit conversion
      ' into result succeeds.
      result = cmd.ExecuteScalar()

    Catch ex As Exception

    Finally
      cn.Close()
      cmd = Nothing
      cn = Nothing
    End Try

    Return result
  End Function

  ''' <summary>
  ''' Overwrites the fields from the first row matching Hash; any other rows with the same hash are
  ''' ignored. Every error is rethrown, and getFolgas relies on that to skip rows that fail.
  ''' </summary>
  Public Sub getDados()
    Dim cmd As New SqlClient.SqlCommand
    Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
    Dim dr As SqlDataReader

    Try

      cn.Open()
      cmd.Connection = cn
      cmd.CommandText = "SELECT intId, strHash, intTipo, dtmDataInicio, dtmDataFim, strAssunto, strLocalizacao, strDescricao, intStatus, intLabel, strRecurrenceInfo, dtmDataRegisto, strUserRegisto" &
                        " FROM Tbl_Folgas" &
                        " WHERE strHash = @Hash"

      cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _Hash
      dr = cmd.ExecuteReader

      ' When no row matches, Read returns False and the first field access throws. That exception
      ' is passed on to the caller, and the fields keep their earlier values.
      dr.Read()

      Try
        ' The fields are assigned in order, so a DBNull in a string or date column throws part way
        ' through. Fields above that column are then already updated, while those below keep their
        ' earlier values.
        _Id = dr("intId")
        _Hash = dr("strHash")
        _Tipo = dr("intTipo")
        _DataInicio = dr("dtmDataInicio")
        _DataFim = dr("dtmDataFim")
        _Assunto = dr("strAssunto")
        _Localizacao = dr("strLocalizacao")
        _Descricao = dr("strDescricao")
        _Status = dr("intStatus")
        _Label = dr("intLabel")
        _RecurrenceInfo = dr("strRecurrenceInfo")
        _DataRegisto = dr("dtmDataRegisto")
        _UserRegisto = dr("strUserRegisto")
      Catch ex As Exception
        Throw
      End Try

      dr.Close()

    Catch ex As Exception
      Throw
    Finally

      ' This runs on success and after a rethrow alike, so the connection is closed before the
      ' exception reaches the caller.
      cn.Close()
      dr = Nothing
      cmd = Nothing
      cn = Nothing

    End Try

  End Sub

End Class
