' Reads component types from Tbl_TiposComponente and answers per-code questions about them:
' whether a code is unused, its category in Tbl_TiposComponente_Categoria, its description, its
' raw-material and percentage-calculation flags, and whether any composite article of that type
' has a mold. Lists and single values are built the same way, with a fresh connection per call
' that is closed in Finally. IsMateriaPrima and CalculoByPercentagem can instead run on a caller's
' connection and transaction. Most failures are caught and turn into default results such as
' False, an empty list or an empty string.
Imports System.Data.SqlClient

Public Class Class_SolretorTipoComponente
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
    ''' Returns active types sorted by code, unless mostrarEliminados is True. Each field is read
    ''' under its own guard, so a NULL in a column leaves that field at its default value.
    ''' </summary>
    Public Shared Function GetLista(Optional mostrarEliminados As Boolean = False) As List(Of Class_SolretorTipoComponente)
        Dim result As New List(Of Class_SolretorTipoComponente)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim rs As SqlDataReader
        Dim bitSqlExecuted As Boolean = False
        Try
            conn.Open()
            cmd.Connection = conn
            ' The trailing spaces in both filter branches keep ORDER BY from running into the
            ' condition. As in the other filters, rows whose bitInativo is NULL match neither
            ' branch.
            cmd.CommandText = "SELECT intId, strCodigo, strDescricao, bitInativo FROM Tbl_TiposComponente WHERE " & If(Not mostrarEliminados, "bitInativo = 0 ", "(bitInativo = 0 OR bitInativo = 1) ") & "ORDER BY strCodigo ASC"
            rs = cmd.ExecuteReader
            Do While rs.Read
                Dim obj As New Class_SolretorTipoComponente
                Try : obj.id = rs.Item("intId") : Catch ex As Exception : End Try
                Try : obj.codigo = rs.Item("strCodigo") : Catch ex As Exception : End Try
                Try : obj.descricao = rs.Item("strDescricao") : Catch ex As Exception : End Try
                Try : obj.inativo = If(IsDBNull(rs.Item("bitInativo")), False, rs.Item("bitInativo")) : Catch ex As Exception : End Try
                result.Add(obj)
            Loop
            rs.Close()

        Catch ex As Exception

        Finally
            conn.Close()
            rs = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return result
    End Function
    ''' <summary>
    ''' The query yields bit 0 when a row with Me.codigo exists and bit 1 otherwise, so True means
    ''' the code is unused. If the query fails, result keeps its initial False, and a failure reads
    ''' the same as an existing code.
    ''' </summary>
    Private Function isNew() As Boolean
        Dim result As Boolean = False
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_TiposComponente WHERE strCodigo = @Codigo) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Me.codigo
            result = cmd.ExecuteScalar()

        Catch ex As Exception
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Builds a throwaway instance only to carry the code into the private isNew. For example,
    ''' isNovo with a code already present in Tbl_TiposComponente returns False.
    ''' </summary>
    Public Shared Function isNovo(codigo As String) As Boolean
        Dim tc As New Class_SolretorTipoComponente
        tc.codigo = codigo
        Return tc.isNew()
    End Function

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row. If several category rows exist for
    ''' the code, only one is returned, and no order is set. When no row matches, ExecuteScalar
    ''' gives Nothing, so the result is Nothing rather than String.Empty. A caught error leaves
    ''' String.Empty.
    ''' </summary>
    Public Shared Function GetCategoria(Codigo As String) As String
        Dim result As String = String.Empty
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT strCategoria FROM Tbl_TiposComponente_Categoria WHERE strTipoComponente = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Codigo
            result = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same row mapping as GetLista, restricted to types with bitCalculoPercentagem = 1. There is
    ''' no ORDER BY here, so the rows come in whatever order the server returns.
    ''' </summary>
    Public Shared Function GetListaCalculadosByPerc(Optional mostrarEliminados As Boolean = False) As List(Of Class_SolretorTipoComponente)
        Dim result As New List(Of Class_SolretorTipoComponente)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim rs As SqlDataReader
        Dim bitSqlExecuted As Boolean = False
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT intId, strCodigo, strDescricao, bitInativo FROM Tbl_TiposComponente WHERE bitCalculoPercentagem = 1 AND " & If(Not mostrarEliminados, "bitInativo = 0", "(bitInativo = 0 OR bitInativo = 1)")
            rs = cmd.ExecuteReader
            While rs.Read
                Dim obj As New Class_SolretorTipoComponente
                Try : obj.id = rs("intId") : Catch ex As Exception : End Try
                Try : obj.codigo = rs("strCodigo") : Catch ex As Exception : End Try
                Try : obj.descricao = rs("strDescricao") : Catch ex As Exception : End Try
                Try : obj.inativo = If(IsDBNull(rs("bitInativo")), False, rs("bitInativo")) : Catch ex As Exception : End Try
                result.Add(obj)
            End While
            rs.Close()
        Catch ex As Exception 'erro get

        Finally
            conn.Close()
            rs = Nothing
            cmd = Nothing
            conn = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' conne is opened before the Try, even when the caller supplies conn, so a failure to open it
    ''' reaches the caller instead of returning False. Only conne is closed in Finally; a supplied
    ''' conn stays open. A supplied trans must belong to the connection the command ends up using.
    ''' No matching row gives Nothing, which converts to False. A NULL bitMatPrima fails the Boolean
    ''' conversion, and the catch also leaves False.
    ''' </summary>
    Public Shared Function IsMateriaPrima(codTipoComponente As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim result As Boolean = False
        Dim conne As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        conne.Open()
        cmd.Connection = If(conn IsNot Nothing, conn, conne)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT bitMatPrima FROM Tbl_TiposComponente WHERE strCodigo = @TipoComponente"
            cmd.Parameters.Add("@TipoComponente", SqlDbType.NVarChar).Value = codTipoComponente
            result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            conne.Close()
            cmd = Nothing
            conne = Nothing
        End Try
        Return result
    End Function
    Public Shared Function GetDescricao(codigo As String) As String
        Dim result As String = String.Empty
        Dim conne As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            conne.Open()
            cmd.Connection = conne
            cmd.CommandText = "SELECT strDescricao FROM Tbl_TiposComponente WHERE strCodigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            result = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            conne.Close()
            cmd = Nothing
            conne = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Follows the same connection, transaction and default-to-False rules as IsMateriaPrima,
    ''' reading bitCalculoPercentagem instead.
    ''' </summary>
    Public Shared Function CalculoByPercentagem(codTipoComponente As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim result As Boolean = False
        Dim conne As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        conne.Open()
        cmd.Connection = If(conn IsNot Nothing, conn, conne)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT bitCalculoPercentagem FROM Tbl_TiposComponente WHERE strCodigo = @TipoComponente"
            cmd.Parameters.Add("@TipoComponente", SqlDbType.NVarChar).Value = codTipoComponente
            result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            conne.Close()
            cmd = Nothing
            conne = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Counts composite rows whose composed article is of this component type and whose strMolde is
    ''' neither NULL nor empty. The count is converted to Boolean, so 3 gives True and 0 gives
    ''' False. A failed query also leaves False.
    ''' </summary>
    Public Shared Function HasComponentesComMolde(codTipoComponente As String) As Boolean
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim result As Boolean = False
        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT COUNT(*) FROM Tbl_Artigos_Compostos JOIN Tbl_Artigos ON Tbl_Artigos.strCodArtigo = Tbl_Artigos_Compostos.strCodComposto WHERE Tbl_Artigos_Compostos.strMolde IS NOT NULL AND Tbl_Artigos_Compostos.strMolde <> '' AND Tbl_Artigos.strTipoComponente = @TipoComponente"
            cmd.Parameters.Add("@TipoComponente", SqlDbType.NVarChar).Value = codTipoComponente
            result = cmd.ExecuteScalar

        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns every row, inactive ones included, adding the raw-material, percentage-calculation
    ''' and packaging flags to the audit columns. Error handling matches the cycle-type view: only
    ''' SqlException is caught and shown in a message box.
    ''' </summary>
    Public Shared Function getView() As DataTable
        Dim dt As New DataTable
        Dim sql As String = "SELECT intId AS [col_id], strCodigo AS [col_codigo], strDescricao AS [col_descricao], bitMatPrima AS [col_mat_prima], bitCalculoPercentagem AS [col_calculo_percentagem], bitEmbalamento AS [col_embalamento], dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], dtmDataAlteracao AS [col_data_alteracao], strUserAlteracao AS [col_user_alteracao], bitInativo AS [col_eliminado], dtmDataInativo AS [col_data_eliminado], strUserInativo AS [col_user_eliminado] FROM Tbl_TiposComponente"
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
