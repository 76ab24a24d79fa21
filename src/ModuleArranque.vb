Imports System.Configuration
Imports System.Data.SqlClient

''' <summary>
''' Arranque: lê as definições, carrega o dicionário, pede o login e abre o ecrã pedido na linha de comandos
''' (PELVETOR.exe NomeDoEcra [argumentos do construtor]).
''' </summary>
Module ModuleArranque

    Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        conexao = ConfigurationManager.ConnectionStrings("conexao").ConnectionString
        conexaolog = ConfigurationManager.ConnectionStrings("conexaolog").ConnectionString
        With ConfigurationManager.AppSettings
            ScrCharEmp = .Item("Empresa")
            NomeEmpresa = .Item("NomeEmpresa")
            PathAnexosRoot = .Item("PathAnexos")
            Impressora = .Item("Impressora")
            GlobalUtilizadorLingua = .Item("Lingua")
            Teclado = CBool(.Item("Teclado"))
            CodPaisEAN = .Item("CodPaisEAN")
            CodRegCodipor = .Item("CodRegCodipor")
        End With

        Dim di As New Class_SolretorDicionario
        dic = di.GetDicionario(GlobalUtilizadorLingua)
        dic_base = di.GetDicionarioBase

        Using login As New FormLogin(String.Empty)
            If login.ShowDialog() <> DialogResult.OK Then Return
            GlobalUtilizador = login.USERNAME
        End Using
        Using cn As New SqlConnection(conexaolog), cmd As New SqlCommand("SELECT IntT1003IdPerfil FROM USR_SOLRETOR3_VIEW_Utilizadores WHERE StrT1001Login = @User", cn)
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            cn.Open()
            GlobalIdPerfil = CInt(cmd.ExecuteScalar())
        End Using

        Using ecra As Form = CriarEcra(If(args.Length > 0, args(0), "FormArmazens"), args.Skip(1).ToArray())
            If Dialogos.Contains(ecra.GetType().Name) Then
                Console.WriteLine(ecra.ShowDialog().ToString())
                For Each linha In Resposta(ecra)
                    Console.WriteLine(linha)
                Next
            Else
                Application.Run(ecra)
            End If
        End Using
    End Sub

    ''' <summary>Os diálogos, que o programa abre com ShowDialog e que devolvem o resultado; os outros ecrãs abrem como do menu.</summary>
    Private ReadOnly Dialogos As String() = {"DialogNovoComponente", "FormEscolhaTurno", "FormEstadosDocumentosDuplicar", "FormIntervalo", "FormLogin",
                                             "FormPlanearDatas", "FormRequisicao", "FormSearch", "FormSelecionaLocalizacao", "FormSolretor3TecladoInput"}

    ''' <summary>A resposta de um diálogo: os campos e propriedades públicos da sua classe, que quem o abre lê (nome = valor).</summary>
    Public Function Resposta(ByVal dialogo As Form) As IEnumerable(Of String)
        Const Membros = Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly
        Return dialogo.GetType().GetFields(Membros).Select(Function(f) f.Name & " = " & Convert.ToString(f.GetValue(dialogo))).Concat(
               dialogo.GetType().GetProperties(Membros).Where(Function(p) p.GetIndexParameters().Length = 0).Select(Function(p) p.Name & " = " & Convert.ToString(p.GetValue(dialogo))))
    End Function

    ''' <summary>
    ''' Cria o ecrã com o construtor que recebe os argumentos dados; os parâmetros Traduzir em falta ficam a True
    ''' (textos e permissões aplicados, como quando aberto do menu).
    ''' </summary>
    Public Function CriarEcra(ByVal nome As String, ByVal valores As String()) As Form
        If nome = "FormPedidosCotacao" AndAlso valores.Length = 0 Then valores = {ScrCharEmp}
        If nome = "FormConversaoUnidades" AndAlso valores.Length = 0 Then valores = {"True"}
        If nome = "FormLogin" AndAlso valores.Length = 0 Then valores = {String.Empty}
        Dim tipo As Type = GetType(ModuleArranque).Assembly.GetType("PELVETOR." & nome, True, True)
        For Each construtor In tipo.GetConstructors().OrderBy(Function(c) c.GetParameters().Length)
            Dim parametros = construtor.GetParameters()
            If parametros.Length < valores.Length OrElse parametros.Count(Function(p) Not p.IsOptional) > valores.Length Then Continue For
            Return CType(construtor.Invoke(parametros.Select(Function(p, i) If(i < valores.Length, CTypeDynamic(valores(i), p.ParameterType),
                                                            If(p.Name.ToLower().StartsWith("traduzir"), True, p.DefaultValue))).ToArray()), Form)
        Next
        Throw New ArgumentException(nome & ": " & String.Join(" ", valores))
    End Function

End Module
