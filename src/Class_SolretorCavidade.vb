Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Classe de Definição das Tbl_Cavidades
''' </summary>
Public Class Class_SolretorCavidade
    ''' <summary>
    ''' Methods below write the backing fields that VB generates for these auto-properties (_id,
    ''' _codigo, ...), which skips any property logic.
    ''' </summary>
    Public Property id As Integer = 0
    Public Property codigo As String = String.Empty
    Public Property total As Integer = 0
    Public Property utilizado As Integer = 0
    Public Property registo_data As Date
    Public Property registo_user As String = String.Empty
    Public Property inativo As Boolean = False
    Public Property inativo_data As DateTime? = Nothing
    Public Property inativo_user As String = String.Empty
    '
    ' results
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Rows changed by the last insert or inativar call. It is reset to 0 at the start of grava.
    ''' </summary>
    Public Property afected_rows As Integer = 0

    ''' <summary>
    ''' Loads this instance by code. If no row matches, the read fails silently and every field
    ''' except _codigo keeps its earlier value.
    ''' </summary>
    Sub Find(codigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
        '
        '  Chamar metodo de leitura de dados
        _codigo = codigo
        GetData(conn, trans)
    End Sub

    ''' <summary>
    ''' Lists every cavity, inactive ones included, filling only codigo and inativo.
    ''' </summary>
    Public Shared Function GetLista(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Class_SolretorCavidade)

        Dim lista As New List(Of Class_SolretorCavidade)
        '
        '  default connection - classe connection 
        Dim c As New SqlConnection(Class_SolretorGlobais.conexao)
        '
        '  instanciar command
        Dim cmd As New SqlCommand
        '
        '  Abrir ligação
        c.Open()
        '
        '  associar command à ligação
        cmd.Connection = If(conn, c)
        '
        '  associar transação à sql para poder ser commitavel ou rollbacavel
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        '
        '  iniciar try
        Try
            '
            '  definir texto comando sql
            cmd.CommandText = "SELECT strCodigo, bitInativo FROM Tbl_Cavidades "
            '
            '  executar comando sql
            Using dr As SqlDataReader = cmd.ExecuteReader
                While dr.Read()
                    Dim _cavidade As New Class_SolretorCavidade
                    ' A row whose values fail to convert is skipped, and the remaining rows are
                    ' still read.
                    Try
                        '
                        '  atribuir resultados à classe
                        With _cavidade
                            .codigo = dr("strCodigo")
                            .inativo = dr("bitInativo")
                        End With
                        '
                        '  adicionar classe à lista 
                        lista.Add(_cavidade)
                    Catch ex As Exception
                    End Try
                End While
                dr.Close()
            End Using
            '
            '  caso ocorra um erro
        Catch ex As Exception
            Throw
        Finally
            c.Close()
        End Try
        '
        '  retornar lista 
        Return lista
    End Function
    ''' <summary>
    ''' Lists the cavities whose intTotal equals totalCavidades, sorted by code, filling codigo,
    ''' utilizado and inativo.
    ''' </summary>
    Public Shared Function GetLista(totalCavidades As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Class_SolretorCavidade)

        Dim lista As New List(Of Class_SolretorCavidade)
        '
        '  default connection - classe connection 
        Dim c As New SqlConnection(Class_SolretorGlobais.conexao)
        '
        '  instanciar command
        Dim cmd As New SqlCommand
        '
        '  Abrir ligação
        c.Open()
        '
        '  associar command à ligação
        cmd.Connection = If(conn, c)
        '
        '  associar transação à sql para poder ser commitavel ou rollbacavel
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        '
        '  iniciar try
        Try
            '
            '  definir texto comando sql
            cmd.CommandText = "SELECT strCodigo, intUtilizado, bitInativo FROM Tbl_Cavidades WHERE intTotal = @Cavidades ORDER by strCodigo ASC"
            cmd.Parameters.Add("@Cavidades", SqlDbType.Int).Value = totalCavidades
            '
            '  executar comando sql
            Using dr As SqlDataReader = cmd.ExecuteReader
                While dr.Read()
                    Try
                        Dim _cavidade As New Class_SolretorCavidade
                        '
                        '  atribuir resultados à classe
                        With _cavidade
                            .codigo = dr("strCodigo")
                            .utilizado = dr("intUtilizado")
                            .inativo = dr("bitInativo")
                        End With
                        '
                        '  adicionar classe à lista 
                        lista.Add(_cavidade)
                    Catch ex As Exception
                    End Try
                End While
                dr.Close()
            End Using
            '
            '  caso ocorra um erro
        Catch ex As Exception
            Throw
        Finally
            c.Close()
        End Try
        '
        '  retornar lista 
        Return lista
    End Function
    ''' <summary>
    ''' Returns a fully loaded instance, or a fresh one with id = 0 when the code is not found or
    ''' any error occurs.
    ''' </summary>
    Public Shared Function GetDados(codigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Class_SolretorCavidade

        Dim _clss As New Class_SolretorCavidade
        '
        '  default connection - classe connection 
        Dim c As New SqlConnection(Class_SolretorGlobais.conexao)
        '
        '  instanciar command
        Dim cmd As New SqlCommand
        '
        '  Abrir ligação
        c.Open()
        '
        '  associar command à ligação
        cmd.Connection = If(conn, c)
        '
        '  associar transação à sql para poder ser commitavel ou rollbacavel
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        '
        '  iniciar try
        Try
            '
            '  definir texto comando sql
            cmd.CommandText = "SELECT intId, strCodigo, intTotal, intUtilizado, dtmDataRegisto, strUserRegisto, bitInativo, dtmDataInativo, strUserInativo FROM Tbl_Cavidades WHERE strCodigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            '
            '  executar comando sql
            Using dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                With _clss
                    .id = dr("intId")
                    .codigo = dr("strCodigo")
                    .total = dr("intTotal")
                    .utilizado = dr("intUtilizado")
                    .registo_data = dr("dtmDataRegisto")
                    .registo_user = dr("strUserRegisto")
                    .inativo = dr("bitInativo")
                    ' The inactivation date and user are read only for inactive rows. Assigning a
                    ' DBNull to these properties would fail, so an active row's columns are never
                    ' read.
                    If .inativo Then
                        .inativo_data = dr("dtmDataInativo")
                        .inativo_user = dr("strUserInativo")
                    End If
                End With
                dr.Close()
            End Using
            '
            '  caso ocorra um erro
        Catch ex As Exception
            ' Replaces a half-filled object with clean defaults.
            _clss = New Class_SolretorCavidade
        Finally
            c.Close()
        End Try
        '
        '  retornar cavidade
        Return _clss
    End Function

    ''' <summary>
    ''' Saves this cavity and returns False with message set on failure. Rules: code not blank,
    ''' total &gt; 0, and 0 &lt; utilizado &lt;= total. For example, total 4 with utilizado 4
    ''' passes, while utilizado 0 or 5 is rejected. A new code is inserted. For an existing code
    ''' only the inactive state is written, never total or utilizado.
    ''' </summary>
    Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        grava = False
        '
        '   valida variaveis
        afected_rows = 0
        message = String.Empty
        '
        '  validar código
        If String.IsNullOrWhiteSpace(_codigo) Then
            message = "Código não válido"
            Exit Function
        End If
        '
        '  validar code
        If _total <= 0 Then
            message = "Nº de total de cavidades não válido"
            Exit Function
        End If
        '
        '  validar code
        If _utilizado <= 0 OrElse total < utilizado Then
            message = "Nº de cavidades utilizadas não válido"
            Exit Function
        End If
        '
        '  validar se é novo
        Dim novo As Boolean = isNew(conn, trans)
        If message <> String.Empty Then Exit Function
        Select Case novo
            Case True
                '
                '   insert
                grava = insert(conn, trans)
                '
                '  se inseriu 
                '  e é inativo entao 
                '  ler dados e continuar
                If grava Then
                    If _inativo Then
                        ' The insert does not return the new id, and the UPDATE in inativar
                        ' filters on _id, so the row is reloaded first. The reload also overwrites
                        ' _inativo with the stored value, which is why True is passed explicitly.
                        GetData(conn, trans)
                        grava = inativar(True, conn, trans)
                    End If
                End If
            Case Not True
                '
                '   checr  id or ler id atraves da chave primaria
                If _id = 0 Then
                    message = "Já existe um item com a mesma chave primária"
                    Exit Function
                End If
                '
                ' update 
                grava = inativar(_inativo, conn, trans)
        End Select
        If grava Then
            If afected_rows > 0 Then
            End If
        End If
        ' Reloads from the database so the instance shows stored values, including the server-side
        ' GETDATE timestamps, whether or not the save succeeded. Validation failures exit before
        ' this reload.
        GetData(conn, trans)
    End Function

    ''' <summary>
    ''' Returns True when no cavity has _codigo. On error it sets message and returns False.
    ''' </summary>
    Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim resultado As Boolean? = True
        '
        '  default connection - classe connection 
        Dim c As New SqlConnection(Class_SolretorGlobais.conexao)
        '
        '  instanciar command
        Dim cmd As New SqlCommand
        '
        '  Abrir ligação
        c.Open()
        '
        '  associar command à ligação
        cmd.Connection = If(conn, c)
        '
        '  associar transação à sql para poder ser commitavel ou rollbacavel
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        '
        '  iniciar try
        Try
            '
            '  definir texto comando sql
            cmd.CommandText = "SELECT " & _
                                      "CASE WHEN EXISTS ( " & _
                                           "    SELECT TOP 1 * FROM Tbl_Cavidades  " & _
                                           "    WHERE strCodigo = @Codigo" & _
                                           ") " & _
                                      "THEN CAST(0 AS BIT) " & _
                                      "ELSE CAST(1 AS BIT) " & _
                                      "END"
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            '
            '  executar comando sql
            resultado = cmd.ExecuteScalar()
            '
            '  caso ocorra um erro
        Catch ex As Exception
            resultado = Nothing
            message = ex.Message
        Finally
            c.Close()
        End Try
        '   
        Return resultado.GetValueOrDefault()
    End Function

    ''' <summary>
    ''' Inserts code, totals and the current user with the server time. bitInativo and the id are
    ''' left to the table.
    ''' </summary>
    Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        insert = False
        '
        '  default connection - classe connection 
        Dim c As New SqlConnection(Class_SolretorGlobais.conexao)
        '
        '  instanciar command
        Dim cmd As New SqlCommand
        '
        '  Abrir ligação
        c.Open()
        '
        '  associar command à ligação
        cmd.Connection = If(conn, c)
        '
        '  associar transação à sql para poder ser commitavel ou rollbacavel
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        '
        '  iniciar try
        Try
            '
            '  definir texto comando sql
            cmd.CommandText = "INSERT INTO Tbl_Cavidades (strCodigo, intTotal, intUtilizado, dtmDataRegisto, strUserRegisto) VALUES (@Codigo, @Total, @Utilizado, GETDATE(), @Registo_User)"
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            cmd.Parameters.Add("@Total", SqlDbType.Int).Value = _total
            cmd.Parameters.Add("@Utilizado", SqlDbType.Int).Value = _utilizado
            cmd.Parameters.Add("@Registo_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            '
            '  executar comando sql
            afected_rows = cmd.ExecuteNonQuery()
            insert = True
            '
            '  caso ocorra um erro
        Catch ex As Exception
            insert = False
            message = ex.Message
        Finally
            c.Close()
        End Try
        '   
    End Function

    Private Function inativar(inativo As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        inativar = False
        '
        '  default connection - classe connection 
        Dim c As New SqlConnection(Class_SolretorGlobais.conexao)
        '
        '  instanciar command
        Dim cmd As New SqlCommand
        '
        '  Abrir ligação
        c.Open()
        '
        '  associar command à ligação
        cmd.Connection = If(conn, c)
        '
        '  associar transação à sql para poder ser commitavel ou rollbacavel
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        '
        '  iniciar try
        Try
            '
            '  definir texto comando sql
            '
            cmd.CommandText = "UPDATE Tbl_Cavidades SET bitInativo = @Inativo, dtmDataInativo = GETDATE(), strUserInativo = @Inativo_User WHERE intId = @Id AND NOT bitInativo = @Inativo"
            cmd.Parameters.Add("@Id", SqlDbType.Int).Value = _id
            cmd.Parameters.Add("@Inativo", SqlDbType.Bit).Value = inativo
            cmd.Parameters.Add("@Inativo_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            '
            '  executar comando sql
            afected_rows = cmd.ExecuteNonQuery()
            inativar = True
            '
            '  caso ocorra um erro
        Catch ex As Exception
            inativar = False
            message = ex.Message
        Finally
            c.Close()
            cmd = Nothing
            c = Nothing
        End Try
        '   
    End Function

    ''' <summary>
    ''' Reloads this instance by its current code. On no match the first field read throws and is
    ''' swallowed, so all fields keep their previous values.
    ''' </summary>
    Private Sub GetData(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
        '
        '  default connection - classe connection 
        Dim c As New SqlConnection(Class_SolretorGlobais.conexao)
        '
        '  instanciar command
        Dim cmd As New SqlCommand
        '
        '  Abrir ligação
        c.Open()
        '
        '  associar command à ligação
        cmd.Connection = If(conn, c)
        '
        '  associar transação à sql para poder ser commitavel ou rollbacavel
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        '
        '  iniciar try
        Try
            '
            '  definir texto comando sql
            cmd.CommandText = "SELECT intId, strCodigo, intTotal, intUtilizado, dtmDataRegisto, strUserRegisto, bitInativo, dtmDataInativo, strUserInativo FROM Tbl_Cavidades WHERE strCodigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            '
            '  executar comando sql
            Using dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                With Me
                    ._id = dr("intId")
                    ._codigo = dr("strCodigo")
                    ._total = dr("intTotal")
                    ._utilizado = dr("intUtilizado")
                    ._registo_data = dr("dtmDataRegisto")
                    ._registo_user = dr("strUserRegisto")
                    ._inativo = dr("bitInativo")
                    ' For an active row, _inativo_data and _inativo_user are not cleared and keep
                    ' any earlier values.
                    If .inativo Then
                        ._inativo_data = dr("dtmDataInativo")
                        ._inativo_user = dr("strUserInativo")
                    End If
                End With
                dr.Close()
            End Using
            '
            '  caso ocorra um erro
        Catch ex As Exception
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns every cavity, inactive ones included, with columns renamed to col_*. Fill opens and
    ''' closes the default connection itself.
    ''' </summary>
    Public Shared Function GetView(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As DataTable

        Dim tabela As New DataTable

        Dim c As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        cmd.Connection = If(conn, c)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        '
        '  definir texto comando sql
        cmd.CommandText = "SELECT intId AS [col_id], strCodigo AS [col_codigo], intUtilizado AS [col_utilizado], intTotal AS [col_total], dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], bitInativo AS [col_inativo], dtmDataInativo AS [col_data_inativo], strUserInativo AS [col_user_inativo] FROM Tbl_Cavidades"
        '
        '  iniciar try
        Try
            '
            '  executar comando sql
            Dim sda As New SqlDataAdapter(cmd)
            ' An invariant locale keeps later string comparisons and formatting on this table
            ' independent of the machine culture.
            tabela.Locale = System.Globalization.CultureInfo.InvariantCulture
            sda.Fill(tabela)
            '
            '  caso ocorra um erro ao executar o comando sql
        Catch ex As SqlException
            ' Only SqlException is caught and shown. Other exceptions propagate to the caller.
            MsgBox(ex.Message)
        End Try
        '
        Return tabela
    End Function

End Class
