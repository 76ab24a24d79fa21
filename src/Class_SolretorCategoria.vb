Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Classe de Definição das Tbl_Artigos_Categorias
''' </summary>
Public Class Class_SolretorCategoria
    Public Property id As Integer = 0
    Public Property codigo As String = String.Empty
    Public Property descricao As String = String.Empty
    Public Property data_registo As DateTime
    Public Property user_registo As String = String.Empty
    Public Property data_alteracao As DateTime? = Nothing
    Public Property user_alteracao As String = String.Empty
    Public Property eliminado As Boolean = False
    Public Property data_eliminado As DateTime? = Nothing
    Public Property user_eliminado As String = String.Empty

    ''' <summary>
    ''' Returns all categories, or only those with bitEliminado = 0 when mostrarEliminados is False.
    ''' Only id, codigo, descricao and eliminado are filled; the audit fields keep their defaults.
    ''' Any error is passed on to the caller.
    ''' </summary>
    Public Shared Function GetLista(Optional mostrarEliminados As Boolean = False, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Class_SolretorCategoria)

        Dim categorias As New List(Of Class_SolretorCategoria)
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
            ' The command runs on conn when one is given, so trans must belong to conn. The
            ' default connection c is still opened and closed either way.
            cmd.Transaction = trans
        End If
        '
        '  iniciar try
        Try
            '
            '  definir texto comando sql
            cmd.CommandText = "SELECT IntId, StrCodigo, StrDescricao, bitEliminado FROM Tbl_Artigos_Categorias " & If(mostrarEliminados, "", " WHERE bitEliminado = 0 ")
            '
            '  executar comando sql
            Using dr As SqlDataReader = cmd.ExecuteReader
                While dr.Read()
                    Dim c1 As New Class_SolretorCategoria
                    '
                    '  atribuir resultados à classe
                    With c1
                        ' Reader lookup by name falls back to a case-insensitive match, so intId
                        ' finds the IntId column.
                        .id = dr("intId")
                        .codigo = dr("StrCodigo")
                        .descricao = dr("StrDescricao")
                        .eliminado = dr("bitEliminado")
                    End With
                    '
                    '  adicionar classe à lista de categorias
                    categorias.Add(c1)
                End While
                dr.Close()
            End Using
            '
            '  caso ocorra um erro
        Catch ex As Exception
            Throw
        Finally
            ' Only the default connection is closed here; a passed conn stays open and belongs to
            ' the caller.
            c.Close()
        End Try
        '
        '  retornar lista de categorias
        Return categorias
    End Function

    ''' <summary>
    ''' Looks up one category by code and fills the same four fields as GetLista.
    ''' </summary>
    Public Shared Function GetDados(codigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Class_SolretorCategoria

        Dim categoria As New Class_SolretorCategoria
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
            cmd.CommandText = "SELECT IntId, StrCodigo, StrDescricao, BitEliminado FROM Tbl_Artigos_Categorias WHERE strCodigo = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            '
            '  executar comando sql
            Using dr As SqlDataReader = cmd.ExecuteReader
                ' With no matching code nothing is read and the defaults are kept, so id = 0
                ' means not found.
                If dr.Read() Then
                    With categoria
                        .id = dr("intId")
                        .codigo = dr("StrCodigo")
                        .descricao = dr("StrDescricao")
                        .eliminado = dr("BitEliminado")
                    End With
                End If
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
        '  retornar categoria
        Return categoria
    End Function

    ''' <summary>
    ''' Returns every category, deleted ones included, with columns renamed to col_*. The connection
    ''' is not opened here because Fill opens a closed connection and closes it again.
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
        cmd.CommandText = "SELECT intId AS [col_id], strCodigo AS [col_codigo], strDescricao AS [col_descricao], dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], dtmDataAlteracao AS [col_data_alteracao], strUserAlteracao AS [col_user_alteracao], bitEliminado AS [col_eliminado], dtmDataEliminado AS [col_data_eliminado], strUserEliminado AS [col_user_eliminado] FROM Tbl_Artigos_Categorias"
        '
        '  iniciar try
        Try
            '
            '  executar comando sql
            Dim sda As New SqlDataAdapter(cmd)
            ' An invariant locale makes string comparison and formatting in later filters on this
            ' table independent of the machine culture.
            tabela.Locale = System.Globalization.CultureInfo.InvariantCulture
            sda.Fill(tabela)
            '
            '  caso ocorra um erro ao executar o comando sql
        Catch ex As SqlException
            ' Only SqlException is caught and shown to the user, and an empty or partial table is
            ' returned. Other exceptions reach the caller.
            MsgBox(ex.Message)
        End Try
        '
        Return tabela
    End Function

End Class
