Imports System.Data.SqlClient

''' <summary>
''' Class_SolretorPerfil
''' </summary>
''' <remarks></remarks>
Public Class Class_SolretorPerfil

#Region "Properties"
    ''' <summary>
    ''' Key of the row in USR_SOLRETOR2_T1003Perfis that Remove and Alterar act on, and the
    ''' intIdPerfil written to USR_SOLRETOR3_PerfisFormularios; Novo never reads or sets it, so
    ''' after an insert it keeps its previous value.
    ''' </summary>
    Public Property IdPerfil As Integer = 0
    Public Property NomePerfil As String = String.Empty
    ''' <summary>
    ''' Ativo is placed into the SQL text as a quoted 'True' or 'False' literal in Novo and Alterar,
    ''' and SQL Server converts those strings to bit 1 or 0.
    ''' </summary>
    Public Property Ativo As Boolean = False
    ''' <summary>
    ''' Alterar turns each entry into one update-or-insert statement; with an empty list Alterar
    ''' only updates the profile row itself.
    ''' </summary>
    Public Property Niveis As New List(Of Nivel)
#End Region

    ''' <summary>
    ''' Assigns all four properties at once; Niveis keeps the caller's list reference rather than a
    ''' copy, so later changes to that list are what Alterar sends.
    ''' </summary>
    Public Sub IniciarClasse(IntT1003IdPerfil As Integer, StrT1003NomePerfil As String, BitT1003Activo As Boolean, DicNiveis As List(Of Nivel))
        IdPerfil = IntT1003IdPerfil
        NomePerfil = StrT1003NomePerfil
        Ativo = BitT1003Activo
        Niveis = DicNiveis
    End Sub

    ''' <summary>
    ''' Cria um novo PERFIL
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Novo()

        ' The connection uses conexaolog, as do Remove, Alterar, IsMenuDisponivel and both GetView
        ' methods.
        Dim conn As New SqlConnection
        Try
            Dim StrQuery As String
            conn.ConnectionString = Class_SolretorGlobais.conexaolog
            conn.Open()
            Dim cmd As New SqlCommand
            cmd.Connection = conn

            ' The id column is left out of the insert and the new id is not read back, so IdPerfil
            ' must be set again before Remove or Alterar can target the new row.
            StrQuery = "insert into USR_SOLRETOR2_T1003Perfis (StrT1003NomePerfil,BitT1003Activo)"
            ' There is no space before VALUES, but the statement text reads ")VALUES", which SQL
            ' Server still accepts.
            StrQuery = StrQuery & "VALUES (@NomePerfil , '" & Ativo & "')"
            cmd.CommandText = StrQuery
            ' If() turns a Nothing name into an empty string, so the parameter always carries a
            ' string value.
            cmd.Parameters.Add("@NomePerfil", SqlDbType.NVarChar).Value = If(NomePerfil, String.Empty)
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            ' Errors are only shown in a message box and not rethrown, so the caller cannot tell
            ' whether the insert happened.
            MsgBox("Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace)
        Finally
            ' Finally closes the connection on the error path too; closing an already closed
            ' SqlConnection does nothing, so the earlier Close is repeated without harm.
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Remove um PERFIL
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Remove()

        Dim conn As New SqlConnection
        Try
            Dim StrQuery As String
            conn.ConnectionString = Class_SolretorGlobais.conexaolog
            conn.Open()
            Dim cmd As New SqlCommand
            cmd.Connection = conn

            ' Deletes only the profile row; rows for this profile in
            ' USR_SOLRETOR3_PerfisFormularios are not touched by this statement. With the default
            ' IdPerfil of 0 it targets id 0.
            StrQuery = "delete USR_SOLRETOR2_T1003Perfis where IntT1003Idperfil=" & IdPerfil

            cmd.CommandText = StrQuery
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            MsgBox("Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace)
        Finally
            conn.Close()
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Altera as Propriedades de 1 Perfil e respetivos acessos
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Alterar()

        Dim conn As New SqlConnection
        Dim cmd As New SqlCommand
        Dim StrQuery As String

        Try
            conn.ConnectionString = Class_SolretorGlobais.conexaolog
            conn.Open()
            cmd.Connection = conn

            ' StrQuery starts the batch with the profile update; the loop below appends one
            ' statement per form, and the whole batch is sent in one ExecuteNonQuery with no
            ' transaction opened here.
            StrQuery = "update USR_SOLRETOR2_T1003Perfis set strt1003NomePerfil=@NomePerfil, bitt1003activo='" & Ativo & "' where IntT1003Idperfil=" & IdPerfil
            cmd.Parameters.Add("@NomePerfil", SqlDbType.NVarChar).Value = If(NomePerfil, String.Empty)
            ' @User is declared once and shared by every appended statement, filling
            ' strUserAlteracao on updates and strUserRegisto on inserts.
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = If(Class_SolretorGlobais.GlobalUtilizador, String.Empty)

            ' IntForm numbers the form-name parameters because one command cannot reuse a
            ' parameter name for different values. With three entries the batch uses @Form0,
            ' @Form1 and @Form2 and holds four statements.
            Dim IntForm As Integer = 0
            For Each NivelPerfil As Nivel In Niveis
                cmd.Parameters.Add("@Form" & IntForm, SqlDbType.NVarChar).Value = If(NivelPerfil.NomeForm, String.Empty)
                ' For each entry, IF EXISTS checks for a row with this profile and form name, then
                ' updates its level, flags and alteration date and user; otherwise it inserts a
                ' new row with registration date and user. That keeps one row per profile and form
                ' as long as only this method writes. Booleans are written as 1 or 0, so Nivel 2,
                ' Criar True, Alterar False and Eliminar True give intNivel = 2, bitCriar = 1,
                ' bitAlterar = 0, bitEliminar = 1.
                StrQuery = StrQuery & vbCrLf &
                                "IF EXISTS(SELECT intId FROM USR_SOLRETOR3_PerfisFormularios WHERE " &
                                "intIdPerfil = " & IdPerfil & " " &
                                "AND strNomeFormulario = @Form" & IntForm & ") " & vbCrLf &
                                "UPDATE USR_SOLRETOR3_PerfisFormularios SET " &
                                "intNivel = " & NivelPerfil.Nivel & ", " &
                                "dtmDataAlteracao = GETDATE(), " &
                                "strUserAlteracao = @User, " &
                                "bitCriar = " & If(NivelPerfil.Criar, 1, 0) & ", " &
                                "bitAlterar = " & If(NivelPerfil.Alterar, 1, 0) & ", " &
                                "bitEliminar = " & If(NivelPerfil.Eliminar, 1, 0) & " " &
                                "WHERE " &
                                "intIdPerfil = " & IdPerfil & " " &
                                "AND strNomeFormulario = @Form" & IntForm & vbCrLf &
                                "ELSE INSERT INTO USR_SOLRETOR3_PerfisFormularios (intIdPerfil, strNomeFormulario, intNivel, dtmDataRegisto, strUserRegisto, bitCriar, bitAlterar, bitEliminar) " &
                                "VALUES (" & IdPerfil & ", @Form" & IntForm & ", " & NivelPerfil.Nivel & ", GETDATE(), @User, " & If(NivelPerfil.Criar, 1, 0) & ", " & If(NivelPerfil.Alterar, 1, 0) & ", " & If(NivelPerfil.Eliminar, 1, 0) & ")"
                IntForm += 1
            Next

            ' CommandText is set only after the loop because StrQuery keeps growing inside it.
            cmd.CommandText = StrQuery
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace)
        Finally
            conn.Close()
            ' Clearing the locals only drops these references; conn has already been closed above.
            cmd = Nothing
            conn = Nothing
        End Try

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Devolve TRUE se login válido
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function isLoginValido(user As String, pass As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        ' A private connection on conexao is always created and opened, even when the caller
        ' passes conn; in that case the command runs on conn and myconn is opened and closed
        ' unused. Open runs before Try, so a failure to open reaches the caller instead of the
        ' message box. A passed trans must belong to the connection actually used.
        Dim myResult As Boolean = False
        Dim myconn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCmd As New SqlCommand
        myconn.Open()
        myCmd.Connection = If(conn Is Nothing, myconn, conn)
        If trans IsNot Nothing Then myCmd.Transaction = trans
        Try
            ' CASE WHEN EXISTS always yields exactly one bit, so ExecuteScalar returns 1 only when
            ' a row matches the login, the password compared as given against StrT1001password,
            ' and Bln1001Ativo = 1, and returns 0 in every other case.
            myCmd.CommandText = "SELECT " & _
                                    "CASE WHEN EXISTS (" & _
                                        "SELECT TOP 1 * FROM USR_SOLRETOR3_VIEW_Utilizadores " & _
                                        "WHERE StrT1001Login = @User AND StrT1001password = @Pass AND Bln1001Ativo = 1" & _
                                        ") THEN CAST(1 AS BIT) " & _
                                        "ELSE CAST(0 AS BIT) " & _
                                    "END"
            myCmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = user
            myCmd.Parameters.Add("@Pass", SqlDbType.NVarChar).Value = pass
            ' The scalar comes back as an Object and is converted to Boolean by the assignment.
            myResult = myCmd.ExecuteScalar
        Catch ex As Exception
            ' On any execution error the message is shown and the function returns False, the same
            ' result as a failed login.
            MsgBox("Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace)
        Finally
            myconn.Close()
            myCmd = Nothing
            myconn = Nothing
        End Try
        Return myResult
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Devolve TRUE se login válido
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function isLoginSuperuserValido(user As String, pass As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        ' Same flow as isLoginValido, but the matching user must also have Bln1001SuperUtilizador
        ' = 1.
        Dim myResult As Boolean = False
        Dim myconn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCmd As New SqlCommand
        myconn.Open()
        myCmd.Connection = If(conn Is Nothing, myconn, conn)
        If trans IsNot Nothing Then myCmd.Transaction = trans
        Try
            myCmd.CommandText = "SELECT " & _
                                    "CASE WHEN EXISTS (" & _
                                        "SELECT TOP 1 * FROM USR_SOLRETOR3_VIEW_Utilizadores " & _
                                        "WHERE StrT1001Login = @User AND StrT1001password = @Pass AND Bln1001Ativo = 1 AND Bln1001SuperUtilizador = 1" & _
                                        ") THEN CAST(1 AS BIT) " & _
                                        "ELSE CAST(0 AS BIT) " & _
                                    "END"
            myCmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = user
            myCmd.Parameters.Add("@Pass", SqlDbType.NVarChar).Value = pass
            myResult = myCmd.ExecuteScalar
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace)
        Finally
            myconn.Close()
            myCmd = Nothing
            myconn = Nothing
        End Try
        Return myResult
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Devolve TRUE se login válido
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function isLoginProducaoValido(user As String, pass As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        ' Same flow as isLoginValido, but the user must have Bln1001Frontend = 1 or
        ' Bln1001SuperUtilizador = 1. For example, an active user with Frontend 0 and
        ' SuperUtilizador 1 returns True.
        Dim myResult As Boolean = False
        Dim myconn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCmd As New SqlCommand
        myconn.Open()
        myCmd.Connection = If(conn Is Nothing, myconn, conn)
        If trans IsNot Nothing Then myCmd.Transaction = trans
        Try
            myCmd.CommandText = "SELECT " & _
                                    "CASE WHEN EXISTS (" & _
                                        "SELECT TOP 1 * FROM USR_SOLRETOR3_VIEW_Utilizadores " & _
                                        "WHERE StrT1001Login = @User AND StrT1001password = @Pass AND (Bln1001Frontend = 1 OR Bln1001SuperUtilizador = 1) AND Bln1001Ativo = 1" & _
                                        ") THEN CAST(1 AS BIT) " & _
                                        "ELSE CAST(0 AS BIT) " & _
                                    "END"
            myCmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = user
            myCmd.Parameters.Add("@Pass", SqlDbType.NVarChar).Value = pass
            myResult = myCmd.ExecuteScalar
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace)
        Finally
            myconn.Close()
            myCmd = Nothing
            myconn = Nothing
        End Try
        Return myResult
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Devolve o nome do utilizador a partir do login
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function getNomeUser(user As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        ' Only the login is checked, with no active or password filter. If no row matches,
        ' ExecuteScalar returns Nothing, so the result is Nothing rather than an empty string.
        ' Errors are swallowed silently and leave the empty string.
        Dim myResult As String = String.Empty
        Dim myconn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCmd As New SqlCommand
        myconn.Open()
        myCmd.Connection = If(conn Is Nothing, myconn, conn)
        If trans IsNot Nothing Then myCmd.Transaction = trans
        Try
            myCmd.CommandText = "SELECT StrT1001Utilizador FROM USR_SOLRETOR3_VIEW_Utilizadores WHERE StrT1001Login = @User"
            myCmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = user
            myResult = myCmd.ExecuteScalar
        Catch ex As Exception
        Finally
            myconn.Close()
            myCmd = Nothing
            myconn = Nothing
        End Try
        Return myResult
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Devolve TRUE se menu está ativo   -  PARA PERFIS
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function IsMenuDisponivel(IdPerfil As String, menu As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        ' Unlike the login checks, this uses conexaolog. IdPerfil arrives as a String and is bound
        ' to an Int parameter, so non-numeric text fails at execution, the error is swallowed, and
        ' the function returns False.
        Dim myResult As Boolean = False
        Dim myconn As New SqlConnection(Class_SolretorGlobais.conexaolog)
        Dim myCmd As New SqlCommand
        myconn.Open()
        myCmd.Connection = If(conn Is Nothing, myconn, conn)
        If trans IsNot Nothing Then myCmd.Transaction = trans
        Try
            ' Returns True only when the profile has a row for this menu name with BitT1005Ativo =
            ' 1; a missing row denies access.
            myCmd.CommandText = "SELECT " &
                                    "CASE WHEN EXISTS (" &
                                        "SELECT * " &
                                        "   FROM USR_Solretor3_View_PerfisMenusAcessos " &
                                        "   WHERE IntT1003IdPerfil = @IdPerfil AND StrT1004Nome = @Menu AND BitT1005Ativo = 1" &
                                        ") THEN CAST(1 AS BIT) " &
                                        "ELSE CAST(0 AS BIT) " &
                                    "END"
            myCmd.Parameters.Add("@IdPerfil", SqlDbType.Int).Value = IdPerfil
            myCmd.Parameters.Add("@Menu", SqlDbType.VarChar).Value = menu
            myResult = myCmd.ExecuteScalar
        Catch ex As Exception
        Finally
            myconn.Close()
        End Try
        Return myResult
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Devolve DataTable com array de perfis
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetView() As DataTable
        ' Fill opens and closes the connection itself. The columns are renamed ID, Perfil and
        ' Ativo for display.
        Dim dt As New DataTable
        Dim StrQuery As String = "SELECT " &
                                 "IntT1003IdPerfil AS [ID], " &
                                 "StrT1003NomePerfil AS [Perfil], " &
                                 "BitT1003Activo AS [Ativo] " &
                                 "FROM USR_SOLRETOR2_T1003Perfis"
        Try
            Dim da As New SqlDataAdapter(StrQuery, Class_SolretorGlobais.conexaolog)
            dt.Locale = Globalization.CultureInfo.InvariantCulture
            ' Only SqlException is caught here; on one, a message is shown and the empty or partly
            ' filled table is still returned, while any other exception reaches the caller.
            da.Fill(dt)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Class_SolretorPerfil_Nivel
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Nivel
        ''' <summary>
        ''' One form's access settings for a profile; NomeForm is matched against strNomeFormulario
        ''' when Alterar saves.
        ''' </summary>
        Public Property NomeForm As String = String.Empty
        Public Property Nivel As Integer = 0
        Public Property Criar As Boolean = False
        Public Property Alterar As Boolean = False
        Public Property Eliminar As Boolean = False

        ''' <summary>
        ''' Returns one row for each distinct non-null strForm in USR_SOLRETOR3_DicionarioBase, with
        ''' this profile's stored settings. COALESCE gives forms that have no saved row a Nível of 1
        ''' and all three flags as 0, so a form never saved for the profile appears as level 1 with
        ''' Criar, Alterar and Eliminar False. Each subquery must find at most one row per form and
        ''' profile, or the query fails. strForm is returned twice, as Formulário and Janela.
        ''' </summary>
        Public Shared Function GetView(IdPerfil As Integer) As DataTable
            'Níveis
            Dim dt As New DataTable
            Dim StrQuery As String = "SELECT DISTINCT " &
                                         "strForm AS [Formulário], " &
                                         "strForm AS [Janela], " &
                                         "COALESCE((SELECT intNivel FROM USR_SOLRETOR3_PerfisFormularios WHERE strForm = strNomeFormulario AND intIdPerfil = " & IdPerfil & "), 1) AS [Nível], " &
                                         "CAST(COALESCE((SELECT bitCriar FROM USR_SOLRETOR3_PerfisFormularios WHERE strForm = strNomeFormulario AND intIdPerfil = " & IdPerfil & "), 0) AS BIT) AS [Criar], " &
                                         "CAST(COALESCE((SELECT bitAlterar FROM USR_SOLRETOR3_PerfisFormularios WHERE strForm = strNomeFormulario AND intIdPerfil = " & IdPerfil & "), 0) AS BIT) AS [Alterar], " &
                                         "CAST(COALESCE((SELECT bitEliminar FROM USR_SOLRETOR3_PerfisFormularios WHERE strForm = strNomeFormulario AND intIdPerfil = " & IdPerfil & "), 0) AS BIT) AS [Eliminar] " &
                                         "FROM USR_SOLRETOR3_DicionarioBase " &
                                         "WHERE strForm IS NOT NULL"
            Try
                Dim da As New SqlDataAdapter(StrQuery, Class_SolretorGlobais.conexaolog)
                dt.Locale = Globalization.CultureInfo.InvariantCulture
                da.Fill(dt)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try
            Return dt
        End Function

    End Class
End Class
