''' <summary>
''' Maps one row of Tbl_TiposDocumentos, a document type found by its code strAbreviatura, to an
''' object, and offers shared queries over that table. Instance use goes through grava or elimina.
''' Each one validates, writes through insert, update or a soft delete, and then reloads the row by
''' code with getData, leaving any failure text in message. Every shared function opens its own
''' connection from Class_SolretorGlobais.conexao and runs one statement. Most of them swallow
''' errors and return a default such as False, 0, an empty string or Nothing. Document kinds are
''' passed as the integers 1 to 7, numbered as in TIPOS.
''' </summary>
Public Class Class_SolretorTiposDocumento
    ''' <summary>
    ''' Holds intId. It stays 0 until getData reads it back, and validate_save and isNew both treat
    ''' 0 as an object not yet stored.
    ''' </summary>
    Private _Id As Integer = 0
    ''' <summary>
    ''' The code (strAbreviatura) is the key that getData, delete and the shared lookups use to find
    ''' the row. update matches it together with the Id, so both must be set on a loaded object.
    ''' </summary>
    Private _Codigo As String = String.Empty
    Private _Descricao As String = String.Empty
    ''' <summary>
    ''' These are the availability flags, one per document kind, each mapped to a bitDisp* column. A
    ''' type may carry several of them at once, and HasDefault and GetLista filter on them.
    ''' </summary>
    Private _Encomendas As Boolean = False
    Private _Compras As Boolean = False
    Private _Vendas As Boolean = False
    Private _Fabrico As Boolean = False
    Private _Montagem As Boolean = False
    Private _Requisicoes As Boolean = False
    Private _PedidosCotacao As Boolean = False
    ''' <summary>
    ''' These mirror bitDefaultDepOFOM and bitDefaultIndepOFOM. GetTipoDocFabricoMontagemDependente
    ''' and GetTipoDocFabricoMontagemIndependente prefer a fabrico type that carries them, and the
    ''' HasDefaultOFOM* checks look for another type already holding them.
    ''' </summary>
    Private _DefaultOFOMDep As Boolean = False
    Private _DefaultOFOMIndep As Boolean = False
    ''' <summary>
    ''' Maps to bitPermiteGravarERPSemConferir. The shared function PermiteGravarERPSemConferir
    ''' reads the same column straight from the database by code, with no object involved.
    ''' </summary>
    Public Property PermiteGravacaoERPSemConferir As Boolean
    ''' <summary>
    ''' Each nullable state id maps to an intIdEstado* column. insert and update write Nothing as
    ''' NULL, and reading a NULL column back leaves Nothing.
    ''' </summary>
    Private _IdEstadoInicial As Integer? = Nothing
    Private _IdEstadoCancelado As Integer? = Nothing
    Private _IdEstadoFechado As Integer? = Nothing
    Private _IdEstadoRececionadoParcialmente As Integer? = Nothing
    Private _IdEstadoRececionadoTotalmente As Integer? = Nothing
    Private _IdEstadoExpedidoParcialmente As Integer? = Nothing
    Private _IdEstadoExpedidoTotalmente As Integer? = Nothing
    Private _IdEstadoPlaneado As Integer? = Nothing
    Private _IdEstadoEmProducao As Integer? = Nothing
    Private _IdEstadoProducaoInterrompida As Integer? = Nothing
    ''' <summary>
    ''' Maps to bitDefault. HasDefault and GetDefault look for it per entity and document kind.
    ''' </summary>
    Private _Default As Boolean = False
    ''' <summary>
    ''' Holds intEntidade, an integer entity code. GetLista compares it with
    ''' Class_SolretorTiposEntidade.Entidades.FORNECEDOR for kind 2, and GetView resolves its name
    ''' through Tbl_TiposEntidades.intCodigo.
    ''' </summary>
    Private _Entidade As Integer = 0
    Private _PermiteCriacaoOF As Boolean = False
    Private _DispPlanFabrico As Boolean = False
    ''' <summary>
    ''' These are the decimal places for line value, total value, quantity and percentage. A new
    ''' object starts at 2 for each, and insert writes these values as they stand, so a type saved
    ''' without setting them gets 2 in all four columns.
    ''' </summary>
    Private _CDValorLinha As Integer = 2
    Private _CDValorTotal As Integer = 2
    Private _CDQtd As Integer = 2
    Private _CDPercentagem As Integer = 2
    ''' <summary>
    ''' These audit values are filled only by getData. insert, update and delete stamp the server
    ''' time and Class_SolretorGlobais.GlobalUtilizador instead of reading these fields.
    ''' </summary>
    Private _DataRegisto As Date
    Private _UserRegisto As String = String.Empty
    Private _DataAlteracao As Date? = Nothing
    Private _UserAlteracao As String = String.Empty
    ''' <summary>
    ''' This is the soft-delete marker, mirrored from bitEliminado. GetDefault, IsInativo and the
    ''' default checks test the column, and GetLista skips deleted rows unless mostrarEliminados is
    ''' True.
    ''' </summary>
    Private _Eliminado As Boolean
    Private _DataEliminado As Date? = Nothing
    Private _UserEliminado As String = String.Empty

    ''' <summary>
    ''' These are the integer codes for the document kinds. The literal cases 1 to 7 in GetLista,
    ''' HasDefault, HasDocumentos and GetDefault use the same numbering, so renumbering here
    ''' requires those switches to change with it.
    ''' </summary>
    Structure TIPOS
        Const ENCOMENDA As Integer = 1
        Const COMPRA As Integer = 2
        Const VENDA As Integer = 3
        Const FABRICO As Integer = 4
        Const MONTAGEM As Integer = 5
        Const REQUISICAO As Integer = 6
        Const PEDIDO_COTACAO As Integer = 7
    End Structure

    ''' <summary>
    ''' grava and elimina do not trust a value set here on its own. isNew looks it up in the
    ''' database, and getData overwrites it with the intId of the row found by code.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    ''' <summary>
    ''' getData, delete and the code-based shared lookups all search by this value, so changing it
    ''' on a loaded object points every later call at a different row.
    ''' </summary>
    Public Property Codigo() As String
        Get
            Return _Codigo
        End Get
        Set(ByVal value As String)
            _Codigo = value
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

    Public Property Encomendas() As Boolean
        Get
            Return _Encomendas
        End Get
        Set(ByVal value As Boolean)
            _Encomendas = value
        End Set
    End Property

    Public Property Compras() As Boolean
        Get
            Return _Compras
        End Get
        Set(ByVal value As Boolean)
            _Compras = value
        End Set
    End Property

    Public Property Vendas() As Boolean
        Get
            Return _Vendas
        End Get
        Set(ByVal value As Boolean)
            _Vendas = value
        End Set
    End Property

    Public Property Fabrico() As Boolean
        Get
            Return _Fabrico
        End Get
        Set(ByVal value As Boolean)
            _Fabrico = value
        End Set
    End Property

    Public Property Montagem() As Boolean
        Get
            Return _Montagem
        End Get
        Set(ByVal value As Boolean)
            _Montagem = value
        End Set
    End Property

    Public Property Requisicoes() As Boolean
        Get
            Return _Requisicoes
        End Get
        Set(ByVal value As Boolean)
            _Requisicoes = value
        End Set
    End Property

    Public Property PedidosCotacao() As Boolean
        Get
            Return _PedidosCotacao
        End Get
        Set(ByVal value As Boolean)
            _PedidosCotacao = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded by getData and GetLista. GetEstadoInicial reads the same column for a code without
    ''' building an object.
    ''' </summary>
    Public Property IdEstadoInicial() As Integer?
        Get
            Return _IdEstadoInicial
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoInicial = value
        End Set
    End Property

    Public Property IdEstadoCancelado() As Integer?
        Get
            Return _IdEstadoCancelado
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoCancelado = value
        End Set
    End Property

    Public Property IdEstadoFechado() As Integer?
        Get
            Return _IdEstadoFechado
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoFechado = value
        End Set
    End Property

    Public Property IdEstadoRececionadoParcialmente() As Integer?
        Get
            Return _IdEstadoRececionadoParcialmente
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoRececionadoParcialmente = value
        End Set
    End Property

    Public Property IdEstadoRececionadoTotalmente() As Integer?
        Get
            Return _IdEstadoRececionadoTotalmente
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoRececionadoTotalmente = value
        End Set
    End Property

    Public Property IdEstadoExpedidoParcialmente() As Integer?
        Get
            Return _IdEstadoExpedidoParcialmente
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoExpedidoParcialmente = value
        End Set
    End Property

    Public Property IdEstadoExpedidoTotalmente() As Integer?
        Get
            Return _IdEstadoExpedidoTotalmente
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoExpedidoTotalmente = value
        End Set
    End Property

    Public Property IdEstadoPlaneado() As Integer?
        Get
            Return _IdEstadoPlaneado
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoPlaneado = value
        End Set
    End Property

    Public Property IdEstadoEmProducao() As Integer?
        Get
            Return _IdEstadoEmProducao
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoEmProducao = value
        End Set
    End Property

    Public Property IdEstadoProducaoInterrompida() As Integer?
        Get
            Return _IdEstadoProducaoInterrompida
        End Get
        Set(ByVal value As Integer?)
            _IdEstadoProducaoInterrompida = value
        End Set
    End Property

    ''' <summary>
    ''' The name is bracketed because Default is a reserved word in Visual Basic. Callers still
    ''' reach it as obj.Default, as GetLista does.
    ''' </summary>
    Public Property [Default]() As Boolean
        Get
            Return _Default
        End Get
        Set(ByVal value As Boolean)
            _Default = value
        End Set
    End Property

    Public Property PermiteCriacaoOF() As Boolean
        Get
            Return _PermiteCriacaoOF
        End Get
        Set(ByVal value As Boolean)
            _PermiteCriacaoOF = value
        End Set
    End Property

    Public Property DispPlanFabrico() As Boolean
        Get
            Return _DispPlanFabrico
        End Get
        Set(ByVal value As Boolean)
            _DispPlanFabrico = value
        End Set
    End Property

    Public Property DefaultOFOMDep() As Boolean
        Get
            Return _DefaultOFOMDep
        End Get
        Set(ByVal value As Boolean)
            _DefaultOFOMDep = value
        End Set
    End Property

    Public Property DefaultOFOMIndep() As Boolean
        Get
            Return _DefaultOFOMIndep
        End Get
        Set(ByVal value As Boolean)
            _DefaultOFOMIndep = value
        End Set
    End Property

    ''' <summary>
    ''' Saved as intEntidade. GetDefault and HasDefault select types by this value, and GetEntidade
    ''' returns it for a code.
    ''' </summary>
    Public Property Entidade() As Integer
        Get
            Return _Entidade
        End Get
        Set(ByVal value As Integer)
            _Entidade = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to intCasasDecimaisValorLinha. GetCasasDecimaisValorLinha reads the same column by
    ''' code, returning 0 rather than 2 when the row or value is missing.
    ''' </summary>
    Public Property CDValorLinha() As Integer
        Get
            Return _CDValorLinha
        End Get
        Set(ByVal value As Integer)
            _CDValorLinha = value
        End Set
    End Property

    Public Property CDValorTotal() As Integer
        Get
            Return _CDValorTotal
        End Get
        Set(ByVal value As Integer)
            _CDValorTotal = value
        End Set
    End Property

    Public Property CDQtd() As Integer
        Get
            Return _CDQtd
        End Get
        Set(ByVal value As Integer)
            _CDQtd = value
        End Set
    End Property

    Public Property CDPercentagem() As Integer
        Get
            Return _CDPercentagem
        End Get
        Set(ByVal value As Integer)
            _CDPercentagem = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by getData from dtmDataRegisto. insert takes the date from the server clock
    ''' instead of this property.
    ''' </summary>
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

    Public Property DataAlteracao() As Date?
        Get
            Return _DataAlteracao
        End Get
        Set(ByVal value As Date?)
            _DataAlteracao = value
        End Set
    End Property

    Public Property UserAlteracao() As String
        Get
            Return _UserAlteracao
        End Get
        Set(ByVal value As String)
            _UserAlteracao = value
        End Set
    End Property

    ''' <summary>
    ''' Only elimina writes bitEliminado. A value set here is replaced by the reload at the end of
    ''' grava.
    ''' </summary>
    Public Property Eliminado() As Boolean
        Get
            Return _Eliminado
        End Get
        Set(ByVal value As Boolean)
            _Eliminado = value
        End Set
    End Property

    Public Property DataEliminado() As Date?
        Get
            Return _DataEliminado
        End Get
        Set(ByVal value As Date?)
            _DataEliminado = value
        End Set
    End Property

    Public Property UserEliminado() As String
        Get
            Return _UserEliminado
        End Get
        Set(ByVal value As String)
            _UserEliminado = value
        End Set
    End Property


    ''' <summary>
    ''' These are the user-facing texts placed in message. Because they are Shared fields rather
    ''' than constants, a change at run time affects every instance.
    ''' </summary>
    Structure Mensagens
        Public Shared msg_invalid_id As String = "ID não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_descricao As String = "Descrição não válida."
        Public Shared msg_save_success As String = "Documento gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar documento."
        Public Shared msg_save_duplicated As String = "Já existe um documento com o mesmo código."
        Public Shared msg_deleted As String = "Documento já eliminado."
        Public Shared msg_delete_error As String = "Erro ao eliminar documento."
    End Structure

    ''' <summary>
    ''' Cleared at the start of grava and elimina, then set by whichever step fails. isNew also
    ''' writes its exception text here, and grava reads that to skip the update.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Holds the rows reported by the last insert, update or delete. grava and elimina reset it to
    ''' 0 before each write.
    ''' </summary>
    Private Property afected_rows As Integer = 0

    ''' <summary>
    ''' Lists types for one document kind, ordered by code. A database error is raised to the caller.
    ''' </summary>
    Public Shared Function GetLista(ByVal mostrarEliminados As Boolean, ByVal disponibilidade As Integer, Optional planeamento As Boolean = False) As List(Of Class_SolretorTiposDocumento)

        ' Builds the extra filter for the requested kind, and -1 means no kind filter at all. For
        ' example, disponibilidade 4 with planeamento True gives (bitDispFabrico = 1 OR
        ' bitDispPlanFabrico = 1). Kind 5 with planeamento True gives (bitDispMontagem = 1 AND NOT
        ' bitDispPlanFabrico = 1), which drops assembly types also marked for fabrication
        ' planning.
        Dim SQL As String = String.Empty
        Select Case disponibilidade
            Case 2
                ' Kind 2 also requires the entity to be FORNECEDOR, so purchase types bound to
                ' another entity are left out.
                SQL = "bitDispCompras = 1 AND intEntidade = " & Class_SolretorTiposEntidade.Entidades.FORNECEDOR
            Case 3
                SQL = "bitDispVendas = 1"
            Case 1
                SQL = "bitDispEncomendas = 1"
            Case 4
                SQL = "(bitDispFabrico = 1" & If(planeamento, " OR bitDispPlanFabrico = 1)", ")")
            Case 5
                SQL = "(bitDispMontagem = 1" & If(planeamento, " AND NOT bitDispPlanFabrico = 1)", ")")
            Case 6
                SQL = "bitDispRequisicoes = 1"
            Case 7
                SQL = "bitDispPedidosCotacao = 1"
        End Select

        ' The list starts empty, so a query that matches nothing returns an empty list, not
        ' Nothing.
        Dim lista As New List(Of Class_SolretorTiposDocumento)
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim exceptionThrown As Boolean = False

        Try
            cnn.Open()
            cmd.Connection = cnn
            ' With mostrarEliminados True the condition accepts bitEliminado 0 or 1, so deleted
            ' types are listed alongside live ones. intId, the casas decimais columns and the
            ' registo and alteracao audit columns are not selected. Each returned object therefore
            ' keeps Id 0, the default of 2 decimal places and empty audit values, and only getData
            ' fills them.
            cmd.CommandText = "SELECT strAbreviatura, strDescricao, bitDispEncomendas, bitDispCompras, bitDefault, bitDispPlanFabrico, intEntidade, intIdEstadoInicial, intIdEstadoCancelado, intIdEstadoFechado, intIdEstadoRececionadoParcialmente, intIdEstadoRececionadoTotalmente, intIdEstadoExpedidoParc, intIdEstadoExpedidoTot, intIdEstadoPlaneado, intIdEstadoEmProducao, intIdEstadoProducaoInterrompida, bitDispVendas, bitDispFabrico, bitDispMontagem, bitDispRequisicoes, bitDispPedidosCotacao, bitDefaultDepOFOM, bitEliminado, dtmDataEliminado, strUserEliminado, bitDefaultIndepOFOM, bitPermiteCriacaoOF, bitPermiteGravarERPSemConferir FROM Tbl_TiposDocumentos WHERE " & If(mostrarEliminados = False, "bitEliminado = 0", "(bitEliminado = 0 OR bitEliminado = 1)") & If(disponibilidade <> -1, " AND " & SQL, "") & "ORDER BY strAbreviatura ASC"
            dr = cmd.ExecuteReader
            Try
                While dr.Read
                    Dim obj As New Class_SolretorTiposDocumento
                    ' Bit and string columns are assigned directly, so a NULL in any of them
                    ' throws. The outer catch rethrows that, and the caller then gets no list at
                    ' all.
                    obj.Codigo = dr.Item("strAbreviatura")
                    obj.Descricao = dr.Item("strDescricao")
                    obj.Encomendas = dr.Item("bitDispEncomendas")
                    obj.Compras = dr.Item("bitDispCompras")
                    obj.Vendas = dr.Item("bitDispVendas")
                    obj.Entidade = dr.Item("intEntidade")
                    obj.Default = dr.Item("bitDefault")
                    obj.Fabrico = dr.Item("bitDispFabrico")
                    obj.Montagem = dr.Item("bitDispMontagem")
                    obj.Requisicoes = dr.Item("bitDispRequisicoes")
                    obj.PedidosCotacao = dr.Item("bitDispPedidosCotacao")
                    obj.PermiteCriacaoOF = dr.Item("bitPermiteCriacaoOF")
                    obj.DefaultOFOMDep = dr.Item("bitDefaultDepOFOM")
                    obj.DefaultOFOMIndep = dr.Item("bitDefaultIndepOFOM")
                    obj.DispPlanFabrico = dr.Item("bitDispPlanFabrico")
                    obj.PermiteGravacaoERPSemConferir = dr.Item("bitPermiteGravarERPSemConferir")
                    ' Each nullable state is read in its own Try. A NULL column yields DBNull,
                    ' whose conversion to Integer? throws, so the catch leaves that one field
                    ' Nothing and the rest of the row still loads.
                    Try
                        obj.IdEstadoInicial = dr.Item("intIdEstadoInicial")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoCancelado = dr.Item("intIdEstadoCancelado")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoFechado = dr.Item("intIdEstadoFechado")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoRececionadoParcialmente = dr.Item("intIdEstadoRececionadoParcialmente")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoRececionadoTotalmente = dr.Item("intIdEstadoRececionadoTotalmente")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoExpedidoParcialmente = dr.Item("intIdEstadoExpedidoParc")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoExpedidoTotalmente = dr.Item("intIdEstadoExpedidoTot")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoPlaneado = dr.Item("intIdEstadoPlaneado")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoEmProducao = dr.Item("intIdEstadoEmProducao")
                    Catch ex As Exception
                    End Try
                    Try
                        obj.IdEstadoProducaoInterrompida = dr.Item("intIdEstadoProducaoInterrompida")
                    Catch ex As Exception
                    End Try
                    obj.Eliminado = dr.Item("bitEliminado")
                    ' The date and the user share one Try, so when dtmDataEliminado is NULL the
                    ' user is not read either and stays an empty string.
                    Try
                        obj.DataEliminado = dr.Item("dtmDataEliminado")
                        obj.UserEliminado = dr.Item("strUserEliminado")
                    Catch ex As Exception
                    End Try
                    lista.Add(obj)
                End While
            Finally
                ' The reader is closed before the outer Finally closes the connection, including
                ' when a row conversion throws.
                dr.Close()
            End Try
        Catch ex As Exception
            Throw
        Finally
            ' The outer catch passes every error on to the caller.
            cnn.Close()
            dr = Nothing
            cmd = Nothing
            cnn = Nothing
        End Try

        Return lista
    End Function

    ''' <summary>
    ''' Returns the description for a code. When no row matches or the query fails the result is an
    ''' empty string, because Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Public Shared Function GetDescricao(ByVal abreviatura As String) As String

        Dim val As String = String.Empty
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim exceptionThrown As Boolean = False

        Try
            cnn.Open()
            cmd.Connection = cnn
            ' The code is embedded as a quoted literal after passing through
            ' Class_SolretorGlobais.StringToQuery.
            cmd.CommandText = "SELECT strDescricao FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "'"
            val = Convert.ToString(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return val
    End Function

    ''' <summary>
    ''' Answers whether some live type for the entity is already the default for kind tipo. Any
    ''' database failure returns False, the same answer as finding no default.
    ''' </summary>
    Public Shared Function HasDefault(ByVal codEntidade As String, ByVal IDexcecao As Integer?, tipo As Integer) As Boolean
        Dim dispEnc As Boolean = False, dispComp As Boolean = False, dispVend As Boolean = False, dispFab As Boolean = False, dispMont As Boolean = False
        Dim dispReq As Boolean = False, dispPedCot As Boolean = False

        ' Exactly one availability flag ends up 1 and the other six 0. The query below
        ' requires that kind's flag and accepts any value for the others, so a type flagged
        ' for two kinds is counted too. A tipo outside 1 to 7 leaves all seven at 0.
        Select Case tipo
            Case 1
                dispEnc = True
            Case 2
                dispComp = True
            Case 3
                dispVend = True
            Case 4
                dispFab = True
            Case 5
                dispMont = True
            Case 6
                dispReq = True
            Case 7
                dispPedCot = True
        End Select

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Boolean = False
        Try
            cnn.Open()
            cmd.Connection = cnn
            ' For example, tipo 2 with IDexcecao 5 yields intEntidade equal to the quoted code,
            ' bitDefault = 1 and NOT intId = 5. It then requires bitDispCompras >= 1 and the other
            ' six flags >= 0, and finally bitEliminado = 0. Row 5 is left out so that a type being
            ' edited does not find itself as the existing default.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_TiposDocumentos WHERE intEntidade = '" & Class_SolretorGlobais.StringToQuery(codEntidade) & "' AND bitDefault = 1 " _
                & If(IDexcecao.HasValue, "AND NOT intId = " & (If(IDexcecao.HasValue, IDexcecao.GetValueOrDefault, Nothing)) & " ", "") _
                & "AND bitDispEncomendas >= " & (If(dispEnc = True, "1", "0")) & " AND bitDispCompras >= " & (If(dispComp = True, "1", "0")) & " AND bitDispVendas >= " & (If(dispVend = True, "1", "0")) _
                & " AND bitDispFabrico >= " & (If(dispFab = True, "1", "0")) & " AND bitDispMontagem >= " & (If(dispMont = True, "1", "0")) & " AND bitDispRequisicoes >= " & (If(dispReq = True, "1", "0")) _
                & " AND bitDispPedidosCotacao >= " & (If(dispPedCot = True, "1", "0")) & " AND bitEliminado = 0) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            ' The CAST produces a bit, which ExecuteScalar returns as a Boolean that is assigned
            ' directly to Result.
            Result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return Result
    End Function

    Public Shared Function HasDefaultOFOMDependente(Optional IDexcecao As Integer? = Nothing) As Boolean
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Boolean = False
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_TiposDocumentos WHERE bitDefaultDepOFOM = 1 AND bitEliminado = 0 " & If(IDexcecao.HasValue, " AND NOT intId = @ID", "") & ") THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            If IDexcecao.HasValue Then
                cmd.Parameters.Add("@ID", SqlDbType.Int).Value = IDexcecao
            End If
            Result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Works like HasDefaultOFOMDependente but tests bitDefaultIndepOFOM. It too returns False on
    ''' any error.
    ''' </summary>
    Public Shared Function HasDefaultOFOMIndependente(Optional IDexcecao As Integer? = Nothing) As Boolean
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Boolean = False
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_TiposDocumentos WHERE bitDefaultIndepOFOM = 1 AND bitEliminado = 0 " & If(IDexcecao.HasValue, " AND NOT intId = @ID", "") & ") THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            If IDexcecao.HasValue Then
                cmd.Parameters.Add("@ID", SqlDbType.Int).Value = IDexcecao
            End If
            Result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Tells whether any document header already uses the code. A tipo outside 1 to 7 returns False
    ''' without touching the database.
    ''' </summary>
    Public Shared Function HasDocumentos(ByVal abreviatura As String, ByVal tipo As Integer) As Boolean
        Dim nomeTabela As String = String.Empty
        Select Case tipo
            Case 2
                ' Kind 2 looks only at supplier entry headers.
                nomeTabela = "Mov_EntradasFornecedor_Cab"
            Case 3
                nomeTabela = "Mov_EncomendasCliente_Cab"
                Return False
            Case 1
                ' The join condition 1 = 0 never matches. The full outer join therefore yields
                ' every supplier order row with NULL customer columns and every customer order row
                ' with NULL supplier columns. The f/c test in the WHERE then finds the code in
                ' either table with a single EXISTS.
                nomeTabela = "Mov_EncomendasFornecedor_Cab f FULL OUTER JOIN Mov_EncomendasCliente_Cab c ON 1 = 0"
            Case 4
                nomeTabela = "Mov_OrdensFabrico_Cab"
                Return False
            Case 5
                nomeTabela = "Mov_OrdensMontagem_Cab"
                Return False
            Case 6
                nomeTabela = "Mov_RequisicoesPedidoCotacao_Cab"
                Return False
            Case 7
                nomeTabela = "Mov_PedidosCotacao_Cab"
                Return False
            Case Else
                Return False
        End Select

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Boolean = False
        Try
            cnn.Open()
            cmd.Connection = cnn
            ' Kind 1 tests both aliased strTipoDoc columns, and the single-table kinds use the
            ' unqualified column. A failed query leaves Result False.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM " & nomeTabela & " WHERE " & If(tipo = 1, "f.strTipoDoc = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "' OR c.strTipoDoc = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "'", "strTipoDoc = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "'") & ") THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            Result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Returns True only when a row with the code exists and is soft-deleted. An unknown code, a
    ''' live type or a failed query all give False.
    ''' </summary>
    Public Shared Function IsInativo(ByVal abreviatura As String) As Boolean
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Boolean = False
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_TiposDocumentos WHERE bitEliminado = 1 AND strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "') THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            Result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns the initial state id for a code. For a missing row ExecuteScalar returns Nothing,
    ''' which CInt turns into 0. A NULL column returns DBNull, whose cast throws and is swallowed,
    ''' so the result stays Nothing.
    ''' </summary>
    Public Shared Function GetEstadoInicial(ByVal abreviatura As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Integer?
        Dim Result As Integer? = Nothing
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        cnn.Open()
        ' When the caller passes a connection the command runs on it, and on trans if given, so
        ' the read sees that transaction's own uncommitted changes. The local connection is still
        ' opened before the Try, so a failure to open it reaches the caller. Finally closes only
        ' the local connection and leaves the caller's open.
        cmd.Connection = If(conn, cnn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT intIdEstadoInicial FROM Tbl_TiposDocumentos WHERE strAbreviatura = @Abreviatura"
            cmd.Parameters.Add("@Abreviatura", SqlDbType.VarChar).Value = abreviatura
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns the closed state id for a code, on its own connection. An unknown code gives 0,
    ''' while a NULL column or a failed query gives Nothing.
    ''' </summary>
    Public Shared Function GetEstadoFechado(ByVal abreviatura As String) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Integer? = Nothing
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intIdEstadoFechado FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "'"
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns the cancelled state id, with the same results as GetEstadoFechado: 0 for an unknown
    ''' code and Nothing for a NULL column or an error.
    ''' </summary>
    Public Shared Function GetEstadoCancelado(ByVal abreviatura As String) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Integer? = Nothing
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intIdEstadoCancelado FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "'"
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns intIdEstadoRececionadoParcialmente for a code, with the same 0 and Nothing results
    ''' as GetEstadoFechado.
    ''' </summary>
    Public Shared Function GetEstadoRececionadoParcialmente(ByVal abreviatura As String) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Integer? = Nothing
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intIdEstadoRececionadoParcialmente FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "'"
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns intIdEstadoRececionadoTotalmente for a code, with the same 0 and Nothing results as
    ''' GetEstadoFechado.
    ''' </summary>
    Public Shared Function GetEstadoRececionadoTotalmente(ByVal abreviatura As String) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim Result As Integer? = Nothing
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intIdEstadoRececionadoTotalmente FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura) & "'"
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Reads intIdEstadoExpedidoParc with the same connection and result rules as GetEstadoInicial.
    ''' The code is bound as an NVarChar parameter rather than embedded in the text.
    ''' </summary>
    Public Shared Function GetEstadoExpedidoParcialmente(ByVal abreviatura As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        cnn.Open()
        cmd.Connection = If(conn, cnn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Dim Result As Integer? = Nothing
        Try
            cmd.CommandText = "SELECT intIdEstadoExpedidoParc FROM Tbl_TiposDocumentos WHERE strAbreviatura = @Abreviatura"
            cmd.Parameters.Add("@Abreviatura", SqlDbType.NVarChar).Value = abreviatura
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Reads intIdEstadoExpedidoTot, optionally inside the caller's connection and transaction,
    ''' with the same 0 and Nothing results as GetEstadoInicial.
    ''' </summary>
    Public Shared Function GetEstadoExpedidoTotalmente(ByVal abreviatura As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        cnn.Open()
        cmd.Connection = If(conn, cnn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Dim Result As Integer? = Nothing
        Try
            cmd.CommandText = "SELECT intIdEstadoExpedidoTot FROM Tbl_TiposDocumentos WHERE strAbreviatura = @Abreviatura"
            cmd.Parameters.Add("@Abreviatura", SqlDbType.NVarChar).Value = abreviatura
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Reads intIdEstadoPlaneado with the same connection and result rules as GetEstadoInicial.
    ''' </summary>
    Public Shared Function GetEstadoPlaneado(ByVal abreviatura As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        cnn.Open()
        cmd.Connection = If(conn, cnn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Dim Result As Integer? = Nothing
        Try
            cmd.CommandText = "SELECT intIdEstadoPlaneado FROM Tbl_TiposDocumentos WHERE strAbreviatura = @Abreviatura"
            cmd.Parameters.Add("@Abreviatura", SqlDbType.NVarChar).Value = abreviatura
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Reads intIdEstadoEmProducao with the same connection and result rules as GetEstadoInicial.
    ''' </summary>
    Public Shared Function GetEstadoEmProducao(ByVal abreviatura As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        cnn.Open()
        cmd.Connection = If(conn, cnn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Dim Result As Integer? = Nothing
        Try
            cmd.CommandText = "SELECT intIdEstadoEmProducao FROM Tbl_TiposDocumentos WHERE strAbreviatura = @Abreviatura"
            cmd.Parameters.Add("@Abreviatura", SqlDbType.NVarChar).Value = abreviatura
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Reads intIdEstadoProducaoInterrompida with the same connection and result rules as
    ''' GetEstadoInicial.
    ''' </summary>
    Public Shared Function GetEstadoProducaoInterrompida(ByVal abreviatura As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Integer?
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        cnn.Open()
        cmd.Connection = If(conn, cnn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Dim Result As Integer? = Nothing
        Try
            cmd.CommandText = "SELECT intIdEstadoProducaoInterrompida FROM Tbl_TiposDocumentos WHERE strAbreviatura = @Abreviatura"
            cmd.Parameters.Add("@Abreviatura", SqlDbType.NVarChar).Value = abreviatura
            Result = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns the line-value decimal places for a code. val starts at 0 and stays 0 on any
    ''' failure. An unknown code also gives 0, because Nothing converts to 0, and a NULL column
    ''' throws on conversion and is swallowed. Callers therefore see 0, not the 2 a new object
    ''' starts with.
    ''' </summary>
    Public Shared Function GetCasasDecimaisValorLinha(ByVal abreviatura_doc As String) As Integer
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim val As Integer
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intCasasDecimaisValorLinha FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura_doc) & "'"
            val = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Returns intCasasDecimaisValorTotal for a code, with the same 0 fallbacks as
    ''' GetCasasDecimaisValorLinha.
    ''' </summary>
    Public Shared Function GetCasasDecimaisValorTotal(ByVal abreviatura_doc As String) As Integer
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim val As Integer
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intCasasDecimaisValorTotal FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura_doc) & "'"
            val = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Returns intCasasDecimaisQtd for a code, giving 0 for an unknown code, a NULL value or an
    ''' error.
    ''' </summary>
    Public Shared Function GetCasasDecimaisQtd(ByVal abreviatura_doc As String) As Integer
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim val As Integer
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intCasasDecimaisQtd FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura_doc) & "'"
            val = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Returns intCasasDecimaisPerc for a code, with the same 0 fallbacks as the other
    ''' decimal-place lookups.
    ''' </summary>
    Public Shared Function GetCasasDecimaisPerc(ByVal abreviatura_doc As String) As Integer
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim val As Integer
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intCasasDecimaisPerc FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(abreviatura_doc) & "'"
            val = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Returns the code of the default live type for an entity and kind. Failing that, it returns
    ''' any live type of that kind for the entity, and an empty string when there is none or the
    ''' query fails.
    ''' </summary>
    Public Shared Function GetDefault(ByVal tipoDoc As Integer, ByVal entidade As Integer, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As String

        Dim val As String = ""
        Dim sqlDisp As String = ""
        Select Case tipoDoc
            Case 2
                sqlDisp = "bitDispCompras = 1"
            Case 3
                sqlDisp = "bitDispVendas = 1"
            Case 1
                sqlDisp = "bitDispEncomendas = 1"
            Case 4
                sqlDisp = "bitDispFabrico = 1"
            Case 5
                sqlDisp = "bitDispMontagem = 1"
            Case 6
                sqlDisp = "bitDispRequisicoes = 1"
            Case 7
                sqlDisp = "bitDispPedidosCotacao = 1"
            Case Else
                Return False
        End Select

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        cnn.Open()
        ' Passing conn and trans lets the lookup run inside the caller's transaction. Only the
        ' local connection is closed at the end.
        cmd.Connection = If(conn, cnn)
        If trans IsNot Nothing Then cmd.Transaction = trans
        Try
            ' IF EXISTS chooses between the two SELECTs on the server. With several defaults,
            ' ExecuteScalar keeps the first row returned. The fallback TOP 1 has no ORDER BY, so
            ' which non-default type comes back depends on the server. Example: tipoDoc 3 and
            ' entidade 2 filter on intEntidade = 2 AND bitDispVendas = 1.
            cmd.CommandText = "IF EXISTS(SELECT strAbreviatura FROM Tbl_TiposDocumentos WHERE bitDefault = 1 AND bitEliminado = 0 AND intEntidade = " & entidade & If(Not String.IsNullOrWhiteSpace(sqlDisp), " AND " & sqlDisp, "") _
                & ") SELECT strAbreviatura FROM Tbl_TiposDocumentos WHERE bitDefault = 1 AND bitEliminado = 0 AND intEntidade = " & entidade & If(Not String.IsNullOrWhiteSpace(sqlDisp), " AND " & sqlDisp, "") _
                & " ELSE SELECT TOP 1 strAbreviatura FROM Tbl_TiposDocumentos WHERE bitEliminado = 0 AND intEntidade = " & entidade & If(Not String.IsNullOrWhiteSpace(sqlDisp), " AND " & sqlDisp, "")
            val = Convert.ToString(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Returns intEntidade for a code, or 0 when the code is unknown or the query fails. Nothing
    ''' converts to 0, so a stored 0 looks the same as a missing row.
    ''' </summary>
    Public Shared Function GetEntidade(ByVal tipoDoc As String) As Integer
        Dim Result As Integer
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intEntidade FROM Tbl_TiposDocumentos WHERE strAbreviatura = '" & Class_SolretorGlobais.StringToQuery(tipoDoc) & "'"
            ' A NULL intEntidade returns DBNull, which fails to convert to Integer and lands in
            ' the catch, so it also gives 0.
            Result = cmd.ExecuteScalar
        Catch ex As Exception
            Result = 0
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Finds a supplier entry header by strHash and returns its strTipoDoc, or an empty string when
    ''' none matches or the query fails. If several headers share a hash, the first row returned
    ''' wins.
    ''' </summary>
    Public Shared Function GetTipoDocByHashEntrada(hashEntrada As String) As String
        Dim TipoDoc As String = String.Empty

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT strTipoDoc FROM Mov_EntradasFornecedor_Cab WHERE strHash = @Hash"
            cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hashEntrada
            TipoDoc = Convert.ToString(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return TipoDoc
    End Function


    ''' <summary>
    ''' Prefers a live fabrico type flagged bitDefaultDepOFOM. If there is none, it takes the first
    ''' live fabrico type, with bitDefault = 1 types sorted ahead. It returns an empty string when
    ''' no live fabrico type exists or on error.
    ''' </summary>
    Public Shared Function GetTipoDocFabricoMontagemDependente() As String
        Dim TipoDoc As String = String.Empty

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        Try
            cnn.Open()
            cmd.Connection = cnn

            ' When several types carry the flag, ExecuteScalar returns the first row of the
            ' unordered SELECT.
            cmd.CommandText = "IF EXISTS (SELECT * FROM Tbl_TiposDocumentos WHERE bitDispFabrico = 1 AND bitDefaultDepOFOM = 1 AND bitEliminado = 0) BEGIN    (SELECT strAbreviatura    FROM Tbl_TiposDocumentos    WHERE bitDispFabrico = 1 AND bitDefaultDepOFOM = 1 AND bitEliminado = 0) END ELSE BEGIN    SELECT TOP 1 strAbreviatura    FROM Tbl_TiposDocumentos    WHERE bitDispFabrico = 1 AND bitEliminado = 0 ORDER BY bitDefault DESC END"

            TipoDoc = Convert.ToString(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return TipoDoc
    End Function

    ''' <summary>
    ''' Same choice as GetTipoDocFabricoMontagemDependente, but the preferred flag is
    ''' bitDefaultIndepOFOM.
    ''' </summary>
    Public Shared Function GetTipoDocFabricoMontagemIndependente() As String
        Dim TipoDoc As String = String.Empty

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        Try
            cnn.Open()
            cmd.Connection = cnn

            cmd.CommandText = "IF EXISTS (SELECT * FROM Tbl_TiposDocumentos WHERE bitDispFabrico = 1 AND bitDefaultIndepOFOM = 1 AND bitEliminado = 0) BEGIN    (SELECT strAbreviatura    FROM Tbl_TiposDocumentos    WHERE bitDispFabrico = 1 AND bitDefaultIndepOFOM = 1 AND bitEliminado = 0) END ELSE BEGIN    SELECT TOP 1 strAbreviatura    FROM Tbl_TiposDocumentos    WHERE bitDispFabrico = 1 AND bitEliminado = 0 ORDER BY bitDefault DESC END"

            TipoDoc = Convert.ToString(cmd.ExecuteScalar)
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return TipoDoc
    End Function

    ''' <summary>
    ''' Reads bitPermiteCriacaoOF for a code. It returns False for an unknown code (Nothing converts
    ''' to False), for a NULL column whose conversion throws, and for any other error.
    ''' </summary>
    Public Shared Function HasPermissaoCriacaoOF(TipoDoc As String) As Boolean
        Dim result As Boolean = False

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT bitPermiteCriacaoOF FROM Tbl_TiposDocumentos WHERE strAbreviatura = @TipoDoc"
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Reads bitDispPlanFabrico, with the same False fallbacks as HasPermissaoCriacaoOF. GetLista
    ''' uses the same column to widen kind 4 and narrow kind 5 when planeamento is True.
    ''' </summary>
    Public Shared Function IsDisponivelPlaneamentoFabrico(TipoDoc As String) As Boolean
        Dim result As Boolean = False

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT bitDispPlanFabrico FROM Tbl_TiposDocumentos WHERE strAbreviatura = @TipoDoc"
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns True when any row, deleted or not, has the code, so a soft-deleted code still blocks
    ''' a new type with the same code in validate_save. A failed query returns False.
    ''' </summary>
    Public Shared Function Existe(ByVal codigo As String) As Boolean
        Dim vExiste As Boolean = False
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_TiposDocumentos WHERE strAbreviatura = @Codigo) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo
            vExiste = cmd.ExecuteScalar
        Catch ex As Exception
            vExiste = False
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return vExiste
    End Function

    ''' <summary>
    ''' The checks run in order, and the first failure sets message and stops. Blank or
    ''' whitespace-only codes and descriptions are rejected. The duplicate check applies only while
    ''' Id is 0, because an existing type is located by update itself.
    ''' </summary>
    Private Function validate_save() As Boolean
        If String.IsNullOrWhiteSpace(Me._Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If
        If String.IsNullOrWhiteSpace(Me._Descricao) Then
            message = Mensagens.msg_invalid_descricao
            Return False
        End If
        If Me.Id = 0 AndAlso Class_SolretorTiposDocumento.Existe(Me._Codigo) Then
            message = Mensagens.msg_save_duplicated
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Saves the object. It returns False with message set on failure. A validation failure returns
    ''' before the reload, while a failed write still reloads.
    ''' </summary>
    Public Function grava() As Boolean
        Dim vReturn As Boolean = False
        afected_rows = 0
        message = String.Empty
        If Not validate_save() Then
            Return False
        Else
            ' isNew decides by Id against intId, while update writes by Id and code. A loaded object
            ' must carry both its Id and its code, or the update path will not touch the
            ' intended row.
            Select Case isNew()
                Case True
                    vReturn = insert()
                Case False
                    ' If isNew failed, it returned False and put the exception text in message.
                    ' The non-empty message then stops update from running, and vReturn stays
                    ' False.
                    vReturn = String.IsNullOrEmpty(message) AndAlso update()
            End Select
            If vReturn Then
                If afected_rows > 0 Then
                End If
            End If
        End If
        ' This reload by code is what gives a newly inserted object its intId and server audit
        ' values, since insert does not read them back. It also runs after a failed write: when a
        ' row with the code exists, the object then holds the stored values rather than the
        ' caller's edits. When no row matches, the fields stay as they were.
        getData()
        Return vReturn
    End Function

    ''' <summary>
    ''' Requires a stored Id of 1 or more, a code, and an object not already marked deleted. Only
    ''' the in-memory flag is checked here, and elimina rechecks the database.
    ''' </summary>
    Private Function validate_delete() As Boolean
        If Me._Id < 1 Then
            message = Mensagens.msg_invalid_id
            Return False
        End If
        If String.IsNullOrWhiteSpace(Me._Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If
        If Me._Eliminado Then
            message = Mensagens.msg_deleted
            Return False
        End If
        Return True
    End Function

    Public Function elimina() As Boolean
        Dim vReturn As Boolean = False
        afected_rows = 0
        message = String.Empty
        If Not validate_delete() Then
            Return False
        Else
            ' Refreshing before the delete means a deletion made elsewhere since the object was
            ' loaded is reported as msg_deleted instead of being written again.
            getData()
            If Me._Eliminado Then
                message = Mensagens.msg_deleted
                Return vReturn
            Else
                ' delete returns True even when it changes no rows, for example when another
                ' session deleted the type in between. afected_rows then stays 0.
                vReturn = delete()
                If vReturn Then
                    If afected_rows > 0 Then
                    End If
                End If
            End If
        End If
        ' The final reload brings in bitEliminado, dtmDataEliminado and strUserEliminado as the
        ' server stored them.
        getData()
        Return vReturn
    End Function

    ''' <summary>
    ''' Asks whether any row has intId equal to Id. True means none does, so an Id of 0 normally
    ''' counts as new. On error it returns False and fills message, which grava relies on.
    ''' </summary>
    Private Function isNew() As Boolean
        Dim vReturn As Boolean? = True
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_TiposDocumentos WHERE intId = @ID) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = Me.Id
            vReturn = cmd.ExecuteScalar
        Catch ex As Exception
            vReturn = False
            message = ex.Message
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return vReturn
    End Function

    ''' <summary>
    ''' Reads the stored flag by code, separately from the similarly named instance property. It
    ''' returns False for an unknown code, a NULL column or an error.
    ''' </summary>
    Public Shared Function PermiteGravarERPSemConferir(TipoDoc As String) As Boolean
        Dim result As Boolean = False

        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT bitPermiteGravarERPSemConferir FROM Tbl_TiposDocumentos WHERE strAbreviatura = @TipoDoc"
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Writes a new row from the fields. The parameters are bound by name, so their Add order does
    ''' not have to follow the column list.
    ''' </summary>
    Private Function insert() As Boolean
        afected_rows = 0
        message = String.Empty
        Dim vReturn As Boolean
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "INSERT INTO Tbl_TiposDocumentos " _
                & "(strAbreviatura, " _
                & "strDescricao, " _
                & "bitDispEncomendas, " _
                & "bitDispCompras, " _
                & "bitDispVendas, " _
                & "bitDispFabrico, " _
                        & "bitDispMontagem, " _
                & "intIdEstadoInicial, " _
                & "intIdEstadoCancelado, " _
                & "intIdEstadoFechado, " _
                & "intIdEstadoRececionadoParcialmente, " _
                & "intIdEstadoRececionadoTotalmente, " _
                & "intIdEstadoExpedidoParc, " _
                & "intIdEstadoExpedidoTot, " _
                & "intIdEstadoPlaneado, " _
                & "intIdEstadoEmProducao, " _
                & "intIdEstadoProducaoInterrompida, " _
                & "intCasasDecimaisValorLinha, " _
                & "intCasasDecimaisValorTotal, " _
                & "intCasasDecimaisQtd, " _
                & "intCasasDecimaisPerc, " _
                & "bitDefault, " _
                & "intEntidade, " _
                & "bitPermiteCriacaoOF, " _
                & "bitDefaultDepOFOM, " _
                & "bitDefaultIndepOFOM, " _
                & "bitDispRequisicoes, " _
                & "bitDispPedidosCotacao, " _
                & "bitDispPlanFabrico, " _
                & "bitPermiteGravarERPSemConferir, " _
                & "dtmDataRegisto, " _
                & "strUserRegisto) " _
                & "VALUES" _
                & "(@Codigo, " _
                & "@Descricao, " _
                & "@DispEncomendas, " _
                & "@DispCompras, " _
                & "@DispVendas, " _
                & "@DispFabrico, " _
                & "@DispMontagem, " _
                & "@IdInicial, " _
                & "@IdCancelado, " _
                & "@IdFechado, " _
                & "@IdRecParc, " _
                & "@IdRecTot, " _
                & "@IdExpParc, " _
                & "@IdExpTot, " _
                & "@IdPlaneado, " _
                & "@IdProducao, " _
                & "@IdProdInt, " _
                & "@CDecValLinha, " _
                & "@CDecValTotal, " _
                & "@CDecQtd, " _
                & "@CDecPerc, " _
                & "@Default, " _
                & "@Entidade, " _
                & "@PermiteCriacaoOF, " _
                & "@DefaultOFOMDep, " _
                & "@DefaultOFOMIndep, " _
                & "@DispRequisicoes, " _
                & "@DispPedidosCotacao, " _
                & "@DispPlanFabrico, " _
                & "@PermiteGravarERPSemConferir, " _
                & "GETDATE(), " _
                & "@User)"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Me._Codigo
            cmd.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = Me._Descricao
            cmd.Parameters.Add("@DispEncomendas", SqlDbType.Bit).Value = Me._Encomendas
            cmd.Parameters.Add("@DispCompras", SqlDbType.Bit).Value = Me._Compras
            cmd.Parameters.Add("@DispVendas", SqlDbType.Bit).Value = Me._Vendas
            cmd.Parameters.Add("@DispFabrico", SqlDbType.Bit).Value = Me._Fabrico
            cmd.Parameters.Add("@DispMontagem", SqlDbType.Bit).Value = Me._Montagem
            cmd.Parameters.Add("@DispRequisicoes", SqlDbType.Bit).Value = Me._Requisicoes
            cmd.Parameters.Add("@DispPedidosCotacao", SqlDbType.Bit).Value = Me._PedidosCotacao
            ' A state with no value becomes DBNull, so the column receives NULL. The If expression
            ' with these two branch types yields Object, which the parameter accepts.
            cmd.Parameters.Add("@IdInicial", SqlDbType.Int).Value = If(Me._IdEstadoInicial.HasValue, Me._IdEstadoInicial, DBNull.Value)
            cmd.Parameters.Add("@IdCancelado", SqlDbType.Int).Value = If(Me._IdEstadoCancelado.HasValue, Me._IdEstadoCancelado, DBNull.Value)
            cmd.Parameters.Add("@IdFechado", SqlDbType.Int).Value = If(Me._IdEstadoFechado.HasValue, Me._IdEstadoFechado, DBNull.Value)
            cmd.Parameters.Add("@IdRecParc", SqlDbType.Int).Value = If(Me._IdEstadoRececionadoParcialmente.HasValue, Me._IdEstadoRececionadoParcialmente, DBNull.Value)
            cmd.Parameters.Add("@IdRecTot", SqlDbType.Int).Value = If(Me._IdEstadoRececionadoTotalmente.HasValue, Me._IdEstadoRececionadoTotalmente, DBNull.Value)
            cmd.Parameters.Add("@IdExpParc", SqlDbType.Int).Value = If(Me._IdEstadoExpedidoParcialmente.HasValue, Me._IdEstadoExpedidoParcialmente, DBNull.Value)
            cmd.Parameters.Add("@IdExpTot", SqlDbType.Int).Value = If(Me._IdEstadoExpedidoTotalmente.HasValue, Me._IdEstadoExpedidoTotalmente, DBNull.Value)
            cmd.Parameters.Add("@IdPlaneado", SqlDbType.Int).Value = If(Me._IdEstadoPlaneado.HasValue, Me._IdEstadoPlaneado, DBNull.Value)
            cmd.Parameters.Add("@IdProducao", SqlDbType.Int).Value = If(Me._IdEstadoEmProducao.HasValue, Me._IdEstadoEmProducao, DBNull.Value)
            cmd.Parameters.Add("@IdProdInt", SqlDbType.Int).Value = If(Me._IdEstadoProducaoInterrompida.HasValue, Me._IdEstadoProducaoInterrompida, DBNull.Value)
            cmd.Parameters.Add("@CDecValLinha", SqlDbType.Int).Value = Me._CDValorLinha
            cmd.Parameters.Add("@CDecValTotal", SqlDbType.Int).Value = Me._CDValorTotal
            cmd.Parameters.Add("@CDecQtd", SqlDbType.Int).Value = Me._CDQtd
            cmd.Parameters.Add("@CDecPerc", SqlDbType.Int).Value = Me._CDPercentagem
            cmd.Parameters.Add("@Default", SqlDbType.Bit).Value = Me._Default
            cmd.Parameters.Add("@Entidade", SqlDbType.Int).Value = Me._Entidade
            cmd.Parameters.Add("@PermiteCriacaoOF", SqlDbType.Bit).Value = Me._PermiteCriacaoOF
            cmd.Parameters.Add("@DefaultOFOMDep", SqlDbType.Bit).Value = Me._DefaultOFOMDep
            cmd.Parameters.Add("@DefaultOFOMIndep", SqlDbType.Bit).Value = Me._DefaultOFOMIndep
            cmd.Parameters.Add("@DispPlanFabrico", SqlDbType.Bit).Value = Me._DispPlanFabrico
            cmd.Parameters.Add("@PermiteGravarERPSemConferir", SqlDbType.Bit).Value = PermiteGravacaoERPSemConferir
            ' The registering user comes from Class_SolretorGlobais.GlobalUtilizador, not from
            ' UserRegisto. dtmDataRegisto takes the server clock through GETDATE().
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            ' Success means only that no exception was raised. afected_rows is recorded here, and
            ' the new intId is picked up later by grava's reload.
            afected_rows = cmd.ExecuteNonQuery
            vReturn = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message
            If TypeOf ex Is SqlClient.SqlException Then
                ' SQL Server error 2627 is a PRIMARY KEY or UNIQUE constraint violation, and it
                ' replaces the general text with the duplicated-code message.
                If DirectCast(ex, SqlClient.SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
            End If
            vReturn = False
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return vReturn
    End Function

    ''' <summary>
    ''' Rewrites every editable column of the row matched by Id and code. It returns True only when
    ''' a row changed, and no match sets msg_save_error without raising an exception.
    ''' </summary>
    Private Function update() As Boolean
        Dim vReturn As Boolean = False
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            ' The row is matched by intId and strAbreviatura together, so a save can never change a
            ' type's code. The SET list leaves out strAbreviatura, bitEliminado and the
            ' registration audit columns, so saving a soft-deleted type leaves it deleted.
            cmd.CommandText = "UPDATE [Tbl_TiposDocumentos] SET " _
                & "strDescricao = @Descricao, " _
                & "bitDispEncomendas = @DispEncomendas, " _
                & "bitDispCompras = @DispCompras, " _
                & "bitDispVendas = @DispVendas, " _
                & "bitDispFabrico = @DispFabrico, " _
                        & "bitDispMontagem = @DispMontagem, " _
                & "bitDispRequisicoes = @DispRequisicoes, " _
                & "bitDispPedidosCotacao = @DispPedidosCotacao, " _
                & "intIdEstadoInicial = @IdInicial, " _
                & "intIdEstadoCancelado = @IdCancelado, " _
                & "intIdEstadoFechado = @IdFechado, " _
                & "intIdEstadoRececionadoParcialmente = @IdRecParc, " _
                & "intIdEstadoRececionadoTotalmente = @IdRecTot, " _
                & "intIdEstadoExpedidoParc = @IdExpParc, " _
                & "intIdEstadoExpedidoTot = @IdExpTot, " _
                & "intIdEstadoPlaneado = @IdPlaneado, " _
                & "intIdEstadoEmProducao = @IdProducao, " _
                & "intIdEstadoProducaoInterrompida = @IdProdInt, " _
                & "intCasasDecimaisValorLinha = @CDecValLinha, " _
                & "intCasasDecimaisValorTotal = @CDecValTotal, " _
                & "intCasasDecimaisQtd = @CDecQtd, " _
                & "intCasasDecimaisPerc = @CDecPerc, " _
                & "bitDefault = @Default, " _
                & "intEntidade = @Entidade, " _
                & "bitPermiteCriacaoOF = @PermiteCriacaoOF, " _
                & "bitDefaultDepOFOM = @DefaultOFOMDep, " _
                & "bitDefaultIndepOFOM = @DefaultOFOMIndep, " _
                & "bitDispPlanFabrico = @DispPlanFabrico, " _
                & "bitPermiteGravarERPSemConferir = @PermiteGravarERPSemConferir, " _
                & "dtmDataAlteracao = GETDATE(), " _
                & "strUserAlteracao = @User " _
                & "WHERE intId = @ID AND strAbreviatura = @Codigo"
            ' @ID and @Codigo feed only the WHERE clause.
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = Me._Id
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Me._Codigo
            cmd.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = Me._Descricao
            cmd.Parameters.Add("@DispEncomendas", SqlDbType.Bit).Value = Me._Encomendas
            cmd.Parameters.Add("@DispCompras", SqlDbType.Bit).Value = Me._Compras
            cmd.Parameters.Add("@DispVendas", SqlDbType.Bit).Value = Me._Vendas
            cmd.Parameters.Add("@DispFabrico", SqlDbType.Bit).Value = Me._Fabrico
            cmd.Parameters.Add("@DispMontagem", SqlDbType.Bit).Value = Me._Montagem
            cmd.Parameters.Add("@DispRequisicoes", SqlDbType.Bit).Value = Me._Requisicoes
            cmd.Parameters.Add("@DispPedidosCotacao", SqlDbType.Bit).Value = Me._PedidosCotacao
            cmd.Parameters.Add("@IdInicial", SqlDbType.Int).Value = If(Me._IdEstadoInicial.HasValue, Me._IdEstadoInicial, DBNull.Value)
            cmd.Parameters.Add("@IdCancelado", SqlDbType.Int).Value = If(Me._IdEstadoCancelado.HasValue, Me._IdEstadoCancelado, DBNull.Value)
            cmd.Parameters.Add("@IdFechado", SqlDbType.Int).Value = If(Me._IdEstadoFechado.HasValue, Me._IdEstadoFechado, DBNull.Value)
            cmd.Parameters.Add("@IdRecParc", SqlDbType.Int).Value = If(Me._IdEstadoRececionadoParcialmente.HasValue, Me._IdEstadoRececionadoParcialmente, DBNull.Value)
            cmd.Parameters.Add("@IdRecTot", SqlDbType.Int).Value = If(Me._IdEstadoRececionadoTotalmente.HasValue, Me._IdEstadoRececionadoTotalmente, DBNull.Value)
            cmd.Parameters.Add("@IdExpParc", SqlDbType.Int).Value = If(Me._IdEstadoExpedidoParcialmente.HasValue, Me._IdEstadoExpedidoParcialmente, DBNull.Value)
            cmd.Parameters.Add("@IdExpTot", SqlDbType.Int).Value = If(Me._IdEstadoExpedidoTotalmente.HasValue, Me._IdEstadoExpedidoTotalmente, DBNull.Value)
            cmd.Parameters.Add("@IdPlaneado", SqlDbType.Int).Value = If(Me._IdEstadoPlaneado.HasValue, Me._IdEstadoPlaneado, DBNull.Value)
            cmd.Parameters.Add("@IdProducao", SqlDbType.Int).Value = If(Me._IdEstadoEmProducao.HasValue, Me._IdEstadoEmProducao, DBNull.Value)
            cmd.Parameters.Add("@IdProdInt", SqlDbType.Int).Value = If(Me._IdEstadoProducaoInterrompida.HasValue, Me._IdEstadoProducaoInterrompida, DBNull.Value)
            cmd.Parameters.Add("@CDecValLinha", SqlDbType.Int).Value = Me._CDValorLinha
            cmd.Parameters.Add("@CDecValTotal", SqlDbType.Int).Value = Me._CDValorTotal
            cmd.Parameters.Add("@CDecQtd", SqlDbType.Int).Value = Me._CDQtd
            cmd.Parameters.Add("@CDecPerc", SqlDbType.Int).Value = Me._CDPercentagem
            cmd.Parameters.Add("@Default", SqlDbType.Bit).Value = Me._Default
            cmd.Parameters.Add("@Entidade", SqlDbType.Int).Value = Me._Entidade
            cmd.Parameters.Add("@PermiteCriacaoOF", SqlDbType.Bit).Value = Me._PermiteCriacaoOF
            cmd.Parameters.Add("@DefaultOFOMDep", SqlDbType.Bit).Value = Me._DefaultOFOMDep
            cmd.Parameters.Add("@DefaultOFOMIndep", SqlDbType.Bit).Value = Me._DefaultOFOMIndep
            cmd.Parameters.Add("@DispPlanFabrico", SqlDbType.Bit).Value = Me._DispPlanFabrico
            cmd.Parameters.Add("@PermiteGravarERPSemConferir", SqlDbType.Bit).Value = PermiteGravacaoERPSemConferir
            cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = Me._Eliminado
            ' The altering user comes from Class_SolretorGlobais.GlobalUtilizador, not from
            ' UserAlteracao, and dtmDataAlteracao uses the server clock.
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = cmd.ExecuteNonQuery
            vReturn = afected_rows > 0
            If Not vReturn Then message = Mensagens.msg_save_error
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message
            ' A constraint violation (2627) is reported with the duplicated-code text, as in
            ' insert.
            If TypeOf ex Is SqlClient.SqlException Then
                If DirectCast(ex, SqlClient.SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
            End If
            vReturn = False
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return vReturn
    End Function

    Private Function delete() As Boolean
        Dim vReturn As Boolean = False
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "UPDATE Tbl_TiposDocumentos SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @Eliminado_User WHERE strAbreviatura = @Codigo AND NOT (bitEliminado = @Eliminado)"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Me._Codigo
            cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
            cmd.Parameters.Add("@Eliminado_User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = cmd.ExecuteNonQuery
            vReturn = True
        Catch ex As Exception
            vReturn = False
            message = Mensagens.msg_delete_error & vbNewLine & "ERROR: " & ex.Message
        Finally
            cnn.Close()
            cmd = Nothing
            cnn = Nothing
        End Try
        Return vReturn
    End Function

    ''' <summary>
    ''' Reloads every field, including Id, from the row whose code equals _Codigo. dr.Read is not
    ''' checked. When no row matches, the first dr.Item throws, the outer catch swallows it, and the
    ''' object keeps its previous values.
    ''' </summary>
    Private Sub getData()
        Dim cnn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Try
            cnn.Open()
            cmd.Connection = cnn
            cmd.CommandText = "SELECT intId, strAbreviatura, strDescricao, bitDispEncomendas, bitDispCompras, bitDispVendas, bitDispRequisicoes, bitDispPedidosCotacao, intEntidade, bitDefault, bitPermiteCriacaoOF" _
                & ", intIdEstadoInicial, intIdEstadoCancelado, intIdEstadoFechado, intIdEstadoRececionadoParcialmente, intIdEstadoRececionadoTotalmente, intIdEstadoExpedidoParc, intIdEstadoExpedidoTot" _
                & ", intIdEstadoPlaneado, intIdEstadoEmProducao, intIdEstadoProducaoInterrompida, bitDispFabrico, bitDispMontagem, bitDefaultDepOFOM, bitDefaultIndepOFOM, intCasasDecimaisValorLinha" _
                & ", intCasasDecimaisValorTotal, intCasasDecimaisQtd, intCasasDecimaisPerc, bitEliminado, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, dtmDataEliminado, strUserEliminado, bitDispPlanFabrico, bitPermiteGravarERPSemConferir" _
                & " FROM Tbl_TiposDocumentos WHERE strAbreviatura = @Codigo"
            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Me._Codigo
            dr = cmd.ExecuteReader
            dr.Read()
            _Id = dr.Item("intId")
            _Codigo = dr.Item("strAbreviatura")
            _Descricao = dr.Item("strDescricao")
            _Encomendas = dr.Item("bitDispEncomendas")
            _Compras = dr.Item("bitDispCompras")
            _Vendas = dr.Item("bitDispVendas")
            _Requisicoes = dr.Item("bitDispRequisicoes")
            _PedidosCotacao = dr.Item("bitDispPedidosCotacao")
            _Entidade = dr.Item("intEntidade")
            _Default = dr.Item("bitDefault")
            ' IsDBNull maps a NULL state to Nothing. Without that test, the DBNull would fail to
            ' convert and stop the whole load at this field.
            _IdEstadoInicial = If(IsDBNull(dr.Item("intIdEstadoInicial")), Nothing, dr.Item("intIdEstadoInicial"))
            _IdEstadoCancelado = If(IsDBNull(dr.Item("intIdEstadoCancelado")), Nothing, dr.Item("intIdEstadoCancelado"))
            _IdEstadoFechado = If(IsDBNull(dr.Item("intIdEstadoFechado")), Nothing, dr.Item("intIdEstadoFechado"))
            _IdEstadoRececionadoParcialmente = If(IsDBNull(dr.Item("intIdEstadoRececionadoParcialmente")), Nothing, dr.Item("intIdEstadoRececionadoParcialmente"))
            _IdEstadoRececionadoTotalmente = If(IsDBNull(dr.Item("intIdEstadoRececionadoTotalmente")), Nothing, dr.Item("intIdEstadoRececionadoTotalmente"))
            _IdEstadoExpedidoParcialmente = If(IsDBNull(dr.Item("intIdEstadoExpedidoParc")), Nothing, dr.Item("intIdEstadoExpedidoParc"))
            _IdEstadoExpedidoTotalmente = If(IsDBNull(dr.Item("intIdEstadoExpedidoTot")), Nothing, dr.Item("intIdEstadoExpedidoTot"))
            _IdEstadoPlaneado = If(IsDBNull(dr.Item("intIdEstadoPlaneado")), Nothing, dr.Item("intIdEstadoPlaneado"))
            _IdEstadoEmProducao = If(IsDBNull(dr.Item("intIdEstadoEmProducao")), Nothing, dr.Item("intIdEstadoEmProducao"))
            _IdEstadoProducaoInterrompida = If(IsDBNull(dr.Item("intIdEstadoProducaoInterrompida")), Nothing, dr.Item("intIdEstadoProducaoInterrompida"))
            _Fabrico = dr.Item("bitDispFabrico")
            _Montagem = dr.Item("bitDispMontagem")
            _PermiteCriacaoOF = dr.Item("bitPermiteCriacaoOF")
            PermiteGravacaoERPSemConferir = dr.Item("bitPermiteGravarERPSemConferir")
            _DefaultOFOMDep = dr.Item("bitDefaultDepOFOM")
            _DefaultOFOMIndep = dr.Item("bitDefaultIndepOFOM")
            _DispPlanFabrico = dr.Item("bitDispPlanFabrico")
            _CDValorLinha = dr.Item("intCasasDecimaisValorLinha")
            _CDValorTotal = dr.Item("intCasasDecimaisValorTotal")
            _CDQtd = dr.Item("intCasasDecimaisQtd")
            _CDPercentagem = dr.Item("intCasasDecimaisPerc")
            ' Each audit pair has its own Try, so a NULL date, such as on a type never altered,
            ' skips only that pair. The user of that pair then keeps its previous value.
            Try
                DataRegisto = dr.Item("dtmDataRegisto")
                UserRegisto = dr.Item("strUserRegisto")
            Catch ex As Exception
            End Try
            Try
                DataAlteracao = dr.Item("dtmDataAlteracao")
                UserAlteracao = dr.Item("strUserAlteracao")
            Catch ex As Exception
            End Try
            _Eliminado = dr.Item("bitEliminado")
            Try
                _DataEliminado = dr.Item("dtmDataEliminado")
                _UserEliminado = dr.Item("strUserEliminado")
            Catch ex As Exception
            End Try
            ' The reader is closed here only when every field loaded. The Finally block closes the
            ' connection in either case.
            dr.Close()
        Catch ex As Exception
        Finally
            cnn.Close()
            dr = Nothing
            cmd = Nothing
            cnn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns every type, deleted ones included, with columns renamed to col_* aliases. Each state
    ''' id is paired with its strEstado name from Tbl_TiposDocumentos_Estados, and the entity code
    ''' with strNome from Tbl_TiposEntidades. When there is no match, the name column is NULL.
    ''' </summary>
    Public Shared Function GetView() As DataTable
        Dim dt As New DataTable
        Dim sqlQuery As String = "SELECT intId AS [col_id], [strAbreviatura] AS [col_abreviatura], [strDescricao] AS [col_descricao], [bitDispEncomendas] AS [col_encomendas], [bitDispCompras] AS [col_compras], [bitDispVendas] AS [col_vendas], [bitDispFabrico] AS [col_fabrico], [bitDispMontagem] AS [col_montagem], [bitDispRequisicoes] AS [col_requisicoes], [bitDispPedidosCotacao] AS [col_pedidos_cotacao], [bitPermiteCriacaoOF] AS [col_permite_criacao_of], [bitDefault] AS [col_default], [bitDefaultDepOFOM] AS [col_default_ofom_dep], [bitDefaultIndepOFOM] AS [col_default_ofom_indep], [bitDispPlanFabrico] AS [col_disp_plan_fabrico], [bitPermiteGravarERPSemConferir] AS [col_permite_gravar_erp_sem_conferir], [intIdEstadoInicial] AS [col_id_estado_inicial], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoInicial) AS [col_estado_inicial], [intIdEstadoCancelado] AS [col_id_estado_cancelado], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoCancelado) AS [col_estado_cancelado], [intIdEstadoFechado] AS [col_id_estado_fechado], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoFechado) AS [col_estado_fechado], [intIdEstadoRececionadoParcialmente] AS [col_id_estado_rec_parc], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoRececionadoParcialmente) AS [col_estado_rec_parc], [intIdEstadoRececionadoTotalmente] AS [col_id_estado_rec_tot], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoRececionadoTotalmente) AS [col_estado_rec_tot], [intIdEstadoExpedidoParc] AS [col_id_estado_exp_parc], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoExpedidoParc) AS [col_estado_exp_parc], [intIdEstadoExpedidoTot] AS [col_id_estado_exp_tot], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoExpedidoTot) AS [col_estado_exp_tot], [intIdEstadoPlaneado] AS [col_id_estado_planeado], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoPlaneado) AS [col_estado_planeado], [intIdEstadoEmProducao] AS [col_id_estado_producao], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoEmProducao) AS [col_estado_producao], [intIdEstadoProducaoInterrompida] AS [col_id_estado_prod_int], (SELECT strEstado FROM Tbl_TiposDocumentos_Estados WHERE intId = intIdEstadoProducaoInterrompida) AS [col_estado_prod_int], [intCasasDecimaisValorLinha] AS [col_cd_valor_linha], [intCasasDecimaisValorTotal] AS [col_cd_valor_total], [intCasasDecimaisQtd] AS [col_cd_qtd], [intCasasDecimaisPerc] AS [col_cd_perc], [intEntidade] AS [col_id_entidade], (SELECT strNome FROM Tbl_TiposEntidades WHERE intCodigo = intEntidade) AS [col_entidade], dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], dtmDataAlteracao AS [col_data_alteracao], strUserAlteracao AS [col_user_alteracao], bitEliminado AS [col_eliminado], dtmDataEliminado AS [col_data_eliminado], strUserEliminado AS [col_user_eliminado] FROM [Tbl_TiposDocumentos]"
        Try
            Dim da As New SqlClient.SqlDataAdapter(sqlQuery, Class_SolretorGlobais.conexao)
            ' InvariantCulture fixes the table's locale for sorting and filtering, whatever the
            ' culture of the machine.
            dt.Locale = Globalization.CultureInfo.InvariantCulture
            da.Fill(dt)
        Catch ex As SqlClient.SqlException
            ' A SqlException is shown in a message box, and the table, possibly empty, is still
            ' returned. Exceptions of other types pass to the caller.
            MsgBox(ex.Message)
        End Try
        Return dt
    End Function

End Class
