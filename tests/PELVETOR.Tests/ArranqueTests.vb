''' <summary>O arranque cria o ecrã pedido na linha de comandos com o construtor que o programa usa.</summary>
Public Class ArranqueTests

    ''' <summary>
    ''' Iniciar runs its setup once per test run and then returns at once, so every test instance
    ''' can call it; it fills the shared globals that the screens read.
    ''' </summary>
    Public Sub New()
        Arranque.Iniciar()
    End Sub

    <Theory>
    <InlineData("FormArmazens", "", True)>
    <InlineData("FormFormatos", "", True)>
    <InlineData("FormEstadosDocumento", "", True)>
    <InlineData("FormPedidosCotacao", "", False)>
    <InlineData("FormPlanearDatas", "100 40 2", False)>
    Public Sub CriarEcra_ConstrutorDoPrograma_TraduzirLigado(ByVal nome As String, ByVal argumentos As String, ByVal traduz As Boolean)
        ' The argument string is split on spaces with empty entries dropped, so "" gives an empty
        ' array and "100 40 2" gives three arguments.
        Using ecra = ModuleArranque.CriarEcra(nome, argumentos.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
            Assert.Equal(nome, ecra.GetType().Name)
            If traduz Then Assert.True(CBool(Campo(ecra, "Traduzir")))
        End Using
    End Sub

    <Fact>
    Public Sub Resposta_DialogoConfirmado_DaOsValoresQueQuemOAbreLe()
        Using ecra = ModuleArranque.CriarEcra("FormPlanearDatas", {"100", "40", "2"})
            ecra.Show()
            CType(Campo(ecra, "txtQtdPlaneada"), TextBox).Text = "25"
            CType(Campo(ecra, "btnConfirmar"), Button).PerformClick()
            ' The expected date line is built with Date.Today.ToString(), so it follows the
            ' current culture and the day the test runs.
            Dim linhas = ModuleArranque.Resposta(ecra).ToList()
            Assert.Contains("qtdPlaneada = 25", linhas)
            Assert.Contains("dataPlaneado = " & Date.Today.ToString(), linhas)
        End Using
    End Sub

    <Fact>
    Public Sub CriarEcra_NomeOuArgumentosErrados_Recusa()
        Assert.ThrowsAny(Of Exception)(Function() ModuleArranque.CriarEcra("FormInexistente", {}))
        ' Any exception satisfies the unknown screen name, but FormRequisicao with no arguments
        ' must throw exactly ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() ModuleArranque.CriarEcra("FormRequisicao", {}))
    End Sub

End Class
