Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Liga os testes ao servidor de teste como o arranque (ModuleArranque) liga o programa: definições, dicionário,
''' utilizador semeado e o seu perfil.
''' </summary>
Public Module Arranque

    Public ReadOnly Property Ligacao As String =
        "Data Source=127.0.0.1," & Environment.GetEnvironmentVariable("PELVETOR_PORT") & ";Initial Catalog=PELVETOR;User ID=sa;Password=pelvetor"

    Private iniciado As Boolean

    Public Sub Iniciar()
        If iniciado Then Return
        iniciado = True
        ' um erro num ecrã falha o teste em vez de abrir a janela de exceção do WinForms
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
        Class_SolretorGlobais.conexao = Ligacao
        Class_SolretorGlobais.conexaolog = Ligacao
        Class_SolretorGlobais.ScrCharEmp = "PELV"
        Class_SolretorGlobais.NomeEmpresa = "PELVETOR"
        Class_SolretorGlobais.PathAnexosRoot = IO.Path.Combine(IO.Path.GetTempPath(), "pelvetor-anexos")
        Class_SolretorGlobais.GlobalUtilizadorLingua = "PT"
        Dim di As New Class_SolretorDicionario
        Class_SolretorGlobais.dic = di.GetDicionario("PT")
        Class_SolretorGlobais.dic_base = di.GetDicionarioBase
        Class_SolretorGlobais.GlobalUtilizador = "ADMN"
        Class_SolretorGlobais.GlobalIdPerfil = CInt(Escalar("SELECT IntT1003IdPerfil FROM USR_SOLRETOR3_VIEW_Utilizadores WHERE StrT1001Login = 'ADMN'"))
    End Sub

    ''' <summary>Lê um valor da base de dados de teste</summary>
    Public Function Escalar(ByVal sql As String) As Object
        Using cn As New SqlConnection(Ligacao), cmd As New SqlCommand(sql, cn)
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Um campo privado ou Friend de um ecrã (controlos do designer, estado)</summary>
    Public Function Campo(ByVal alvo As Object, ByVal nome As String) As Object
        Dim t As Type = alvo.GetType()
        Do While t IsNot Nothing
            Dim f = t.GetField(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
            If f IsNot Nothing Then Return f.GetValue(alvo)
            Dim p = t.GetProperty(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
            If p IsNot Nothing Then Return p.GetValue(alvo)
            t = t.BaseType
        Loop
        Throw New MissingMemberException(alvo.GetType().Name, nome)
    End Function

    ''' <summary>Chama um método privado de um ecrã (um handler, uma rotina)</summary>
    Public Function Chamar(ByVal alvo As Object, ByVal nome As String, ParamArray args As Object()) As Object
        Return alvo.GetType().GetMethod(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase).Invoke(alvo, args)
    End Function

    ''' <summary>Textos das caixas de mensagem respondidas por ResponderMensagens</summary>
    Public ReadOnly Mensagens As New List(Of String)
    Private respostaMensagens As DialogResult = DialogResult.None

    ''' <summary>
    ''' Responde com o botão dado às caixas de mensagem que o ecrã mostrar (no Mono são formulários MessageBoxForm)
    ''' e guarda os seus textos em Mensagens; DialogResult.None deixa de responder.
    ''' </summary>
    Public Sub ResponderMensagens(ByVal resposta As DialogResult)
        If respostaMensagens = DialogResult.None AndAlso resposta <> DialogResult.None Then
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                       Mensagens.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)))
                                       f.DialogResult = respostaMensagens
                                   Next
                                   If respostaMensagens = DialogResult.None Then t.Dispose()
                               End Sub
            t.Start()
        End If
        respostaMensagens = resposta
        Mensagens.Clear()
    End Sub

    ''' <summary>Corre a ação respondendo a cada caixa de mensagem que ela abra; devolve os textos mostrados.</summary>
    Public Function Responder(ByVal resposta As MsgBoxResult, ByVal acao As Action) As List(Of String)
        ResponderMensagens(CType(resposta, DialogResult))
        Try
            acao()
            Return Mensagens.ToList()
        Finally
            ResponderMensagens(DialogResult.None)
        End Try
    End Function

    ''' <summary>Clica numa linha da grelha como o utilizador (só um clique numa célula deixa mudar de linha).</summary>
    Public Sub Focar(ByVal ecra As Form, ByVal coluna As String, ByVal valor As String)
        ecra.GetType().GetField("podeMudarSelecao", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(ecra, True)
        Dim gv = CType(Campo(ecra, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
        gv.FocusInvalidRow()
        gv.FocusedRowHandle = gv.LocateByValue(coluna, valor)
    End Sub

    ''' <summary>Mostra o ecrã e espera que o seu dicionário (bwDicionario) acabe de carregar.</summary>
    Public Sub Abrir(ByVal ecra As Form)
        ecra.Show()
        Dim bw = TryCast(Campo(ecra, "bwDicionario"), ComponentModel.BackgroundWorker), fim = Now.AddSeconds(20)
        Do While bw IsNot Nothing AndAlso bw.IsBusy AndAlso Now < fim
            Application.DoEvents()
        Loop
    End Sub

End Module
