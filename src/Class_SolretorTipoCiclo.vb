' Loads cycle types from Tbl_Moldes_TiposCiclo into objects holding id, code, description and an
' inactive flag. GetLista builds a list of them, GetDados fills one object from the row matching a
' code, and getView returns the table with its audit columns as a DataTable whose columns are
' aliased col_* for display. Each method opens its own connection from
' Class_SolretorGlobais.conexao and closes it before returning. No state is shared between calls
' apart from that connection string.
Imports System.Data.SqlClient

Public Class Class_SolretorTipoCiclo
    Private intId As Integer
    Private strCodigo As String
    Private strDescricao As String
    Private bitInativo As Boolean
    Public Property id As Integer
        Get
            Return intId
        End Get
        Set(value As Integer)
            intId = value
        End Set
    End Property
    Public Property codigo As String
        Get
            Return strCodigo
        End Get
        Set(value As String)
            strCodigo = value
        End Set
    End Property
    Public Property descricao As String
        Get
            Return strDescricao
        End Get
        Set(value As String)
            strDescricao = value
        End Set
    End Property
    Public Property inativo As Boolean
        Get
            Return bitInativo
        End Get
        Set(value As Boolean)
            bitInativo = value
        End Set
    End Property

    ''' <summary>
    ''' With incluirInativo False, only rows with bitInativo = 0 are read. True widens the filter to
    ''' 0 or 1, which still leaves out rows where bitInativo is NULL. Any failure while opening or
    ''' reading is caught, and the list returned holds the rows added before it, or is empty if the
    ''' connection never opened.
    ''' </summary>
    Public Shared Function GetLista(Optional incluirInativo As Boolean = False) As List(Of Class_SolretorTipoCiclo)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim rs As SqlDataReader
        Dim listaTipos As New List(Of Class_SolretorTipoCiclo)
        Dim bitSqlExecuted As Boolean = False
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT intId, strCodigo, strDescricao, bitInativo FROM Tbl_Moldes_TiposCiclo WHERE " & If(Not incluirInativo, "bitInativo = 0", "(bitInativo = 0 OR bitInativo = 1)")
            rs = cmd.ExecuteReader
            While rs.Read
                Dim tc As New Class_SolretorTipoCiclo
                ' Each field has its own guard, so a value that fails to convert leaves that
                ' property at its default and the row is still added.
                Try : tc.id = rs("intId") : Catch ex As Exception : End Try
                Try : tc.codigo = rs("strCodigo") : Catch ex As Exception : End Try
                Try : tc.descricao = rs("strDescricao") : Catch ex As Exception : End Try
                Try : tc.inativo = If(IsDBNull(rs("bitInativo")), False, rs("bitInativo")) : Catch ex As Exception : End Try
                'insere
                listaTipos.Add(tc)
            End While
            rs.Close()
        Catch ex As Exception
        Finally
            conn.Close()
            rs = Nothing
            cmd = Nothing
            conn = Nothing
        End Try
        Return listaTipos
    End Function
    ''' <summary>
    ''' Only the first row with the given code is used. If none matches, Read returns False and the
    ''' first column access throws. The catch then returns a new blank instance whose id is 0 and
    ''' whose codigo is Nothing.
    ''' </summary>
    Public Shared Function GetDados(codigo As String) As Class_SolretorTipoCiclo
        Dim tc As New Class_SolretorTipoCiclo
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim rs As SqlDataReader
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT intId, strCodigo, strDescricao, bitInativo FROM Tbl_Moldes_TiposCiclo WHERE strCodigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            rs = cmd.ExecuteReader
            rs.Read()
            tc.id = rs("intId")
            tc.codigo = rs("strCodigo")
            tc.descricao = rs("strDescricao")
            tc.inativo = If(IsDBNull(rs("bitInativo")), False, rs("bitInativo"))
            rs.Close()
        Catch ex As Exception
            tc = New Class_SolretorTipoCiclo
        Finally
            conn.Close()
            rs = Nothing
            cmd = Nothing
            conn = Nothing
        End Try
        Return tc
    End Function

    'VIEW
    Public Shared Function getView() As DataTable
        ' Unlike GetLista, every row is returned, inactive ones included, with bitInativo shown as
        ' col_eliminado. Fill opens and closes the connection itself. Only SqlException is caught;
        ' it is shown in a message box and the table is returned empty or partly filled.
        Dim dt As New DataTable
        Dim sql As String = "SELECT intId As [col_id], strCodigo As [col_codigo], strDescricao As [col_descricao], dtmDataRegisto As [col_data_registo], strUserRegisto As [col_user_registo], dtmDataAlteracao As [col_data_alteracao], strUserAlteracao As [col_user_alteracao], bitInativo As [col_eliminado], dtmDataInativo As [col_data_eliminado], strUserInativo As [col_user_eliminado] FROM Tbl_Moldes_TiposCiclo"
        Try
            Dim quary As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            dt.Locale = System.Globalization.CultureInfo.InvariantCulture
            quary.Fill(dt)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try
        Return dt
    End Function
End Class
