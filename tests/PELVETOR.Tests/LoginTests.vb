''' <summary>FormLogin: o login de produção aceita o utilizador semeado e recusa um PIN errado.</summary>
Public Class LoginTests

    Public Sub New()
        Arranque.Iniciar()
    End Sub

    <Fact>
    Public Sub LoginProducao_AceitaUtilizadorSemeado_RecusaPinErrado()
        Assert.True(Class_SolretorPerfil.isLoginProducaoValido("ADMN", "1234"))
        Assert.False(Class_SolretorPerfil.isLoginProducaoValido("ADMN", "9999"))
    End Sub

End Class
