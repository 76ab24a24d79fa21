Imports System.Globalization
Imports System.IO
Imports System.Net.NetworkInformation

''' <summary>
''' Valores e rotinas globais da aplicação. Os valores são lidos das definições no arranque (ModuleArranque).
''' </summary>
Public Module Class_SolretorGlobais

#Region "Declarações"

    ''' <summary>Ligação aos dados da empresa</summary>
    Public conexao As String = String.Empty
    ''' <summary>Ligação aos utilizadores, perfis e dicionário</summary>
    Public conexaolog As String = String.Empty

    Public GlobalUtilizador As String = String.Empty
    Public GlobalUtilizadorLingua As String = String.Empty
    Public GlobalIdPerfil As Integer = 0

    Public ScrCharEmp As String = String.Empty
    Public NomeEmpresa As String = String.Empty
    Public Impressora As String = String.Empty
    Public PathAnexosRoot As String = String.Empty
    Public Teclado As Boolean = False

    Public CodPaisEAN As String = String.Empty
    Public CodRegCodipor As String = String.Empty
    Public CPU_ID As String = Environment.MachineName
    Public MacAddress As String = (From n In NetworkInterface.GetAllNetworkInterfaces()
                                   Where n.NetworkInterfaceType <> NetworkInterfaceType.Loopback
                                   Select mac = n.GetPhysicalAddress().ToString()).FirstOrDefault()

    Public dic As New Dictionary(Of String, Class_SolretorDicionario)
    Public dic_base As New Dictionary(Of String, Class_SolretorDicionario)

    ''' <summary>Separador decimal da cultura atual</summary>
    Public ReadOnly Property SeparadorDecimal As String
        Get
            Return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End Get
    End Property

#End Region

#Region "Queries"

    ''' <summary>Duplica as plicas de um texto a colocar entre plicas numa query</summary>
    Public Function StringToQuery(ByVal texto As String) As String
        If texto Is Nothing Then Return String.Empty
        Return texto.Replace("'", "''")
    End Function

    ''' <summary>Data entre plicas no formato ISO 8601, independente da língua do servidor</summary>
    Public Function DateToQuery(ByVal data As Date, ByVal comHora As Boolean) As String
        Return "'" & If(comHora, data, data.Date).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture) & "'"
    End Function

    ''' <summary>Número em texto com ponto como separador decimal</summary>
    Public Function DoubleToQuery(ByVal numero As String) As String
        Return numero.Replace(" ", "").Replace(CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "").Replace(",", ".")
    End Function

    ''' <summary>Compara dois updateStamp; dois Nothing são iguais</summary>
    Public Function ArraysEqual(ByVal a As Byte(), ByVal b As Byte()) As Boolean
        If a Is Nothing OrElse b Is Nothing Then Return a Is b
        Return a.SequenceEqual(b)
    End Function

    ''' <summary>Regista uma operação no ficheiro de log ao lado do programa</summary>
    Public Function InsereNoLog(ByVal sucesso As Boolean, ByVal texto As String, ByVal mostrarMensagem As Boolean) As Integer
        Try
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PELVETOR.log"),
                               Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & GlobalUtilizador & vbTab & If(sucesso, "OK", "ERRO") & vbTab & texto & vbNewLine)
            If mostrarMensagem Then MsgBox(texto)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

#Region "Formulários"

    ''' <summary>Esconde as colunas da grelha cujo nível é superior ao nível do perfil no formulário</summary>
    Public Sub atualizaPermissoesGrelhaGridView(ByVal form As String, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim nivelForm As Integer = Class_SolretorDicionario.GetNivelFormulario(GlobalIdPerfil, form)
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            If nivelForm < Class_SolretorDicionario.GetNivel(form, col.Name) Then col.Visible = False
        Next
    End Sub

    ''' <summary>Define os membros da GridLookUpEdit e mostra só as colunas dadas, com as legendas dadas</summary>
    Public Sub TratarGlue(ByVal glue As DevExpress.XtraEditors.GridLookUpEdit, ByVal display As String, ByVal value As String, ByVal colunas As Dictionary(Of String, String))
        With glue.Properties
            .DisplayMember = display
            .ValueMember = value
            .View.Columns.Clear()
            .PopulateViewColumns()
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In .View.Columns
                col.Visible = colunas.ContainsKey(col.FieldName)
                If col.Visible Then col.Caption = colunas(col.FieldName)
            Next
        End With
    End Sub

    ''' <summary>Seleciona a primeira página visível; esconde o TabPane se nenhuma ficar</summary>
    Public Sub SelecionarTabDisponivel(ByVal tp As DevExpress.XtraBars.Navigation.TabPane)
        For Each page As DevExpress.XtraBars.Navigation.TabNavigationPage In tp.Pages
            If page.PageVisible Then
                tp.SelectedPage = page
                Return
            End If
        Next
        tp.Visible = False
    End Sub

    ''' <summary>Aceita só dígitos e teclas de controlo. Devolve True quando a tecla é rejeitada.</summary>
    Public Function validaTextBoxsNumeric(ByVal sender As Object, ByVal e As KeyPressEventArgs) As Boolean
        e.Handled = Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar))
        Return e.Handled
    End Function

    ''' <summary>Aceita dígitos, teclas de controlo e um só separador decimal. Devolve True quando a tecla é rejeitada.</summary>
    Public Function validaTextBoxsDecimais(ByVal sender As Object, ByVal e As KeyPressEventArgs) As Boolean
        Dim texto As String = If(TryCast(sender, Control)?.Text, String.Empty)
        If e.KeyChar = "."c OrElse e.KeyChar = ","c Then
            e.Handled = texto.Contains(".") OrElse texto.Contains(",")
        Else
            e.Handled = Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar))
        End If
        Return e.Handled
    End Function

    ''' <summary>Em modo tátil abre o teclado do ecrã para a caixa de texto</summary>
    Public Sub callTeclado(ByVal sender As Object, ByVal flag As Boolean)
        If Not Teclado Then Return
        TryCast(sender, Control)?.Focus()
        Try
            Process.Start(If(Environment.OSVersion.Platform = PlatformID.Win32NT, "osk.exe", "onboard"))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Carrega uma imagem e reduz para um máximo de 800 pixels de lado</summary>
    Public Function resizeImg(ByVal caminho As String) As Image
        Using original As Image = Image.FromFile(caminho)
            Dim fator As Double = Math.Min(1, 800 / Math.Max(original.Width, original.Height))
            Return New Bitmap(original, Math.Max(1, CInt(original.Width * fator)), Math.Max(1, CInt(original.Height * fator)))
        End Using
    End Function

#End Region

End Module
