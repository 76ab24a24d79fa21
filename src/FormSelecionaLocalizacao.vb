' Lets the user pick a storage location as four cascading codes (warehouse, estante, posição,
' nível), each level shown as a panel of buttons, and hands the chosen codes back through public
' fields once the form closes with DialogResult.OK. Clicking a level's button stores its code,
' clears every level below it through the limpa chain, loads the next level's buttons, and
' rewrites txtLocalizacao as the concatenated code. A location string, passed to the constructor
' or typed and confirmed with Enter, is cut at fixed character positions and replayed through the
' same load steps, which also validates it. When rececao is True only warehouses flagged for
' reception are offered. A planned-orders lookup can fill the codes from a machine's stored
' location.
Imports DevExpress.XtraEditors
Public Class FormSelecionaLocalizacao
    'variaveis globais
    Public codArmazem As String = String.Empty
    Public codEstante As String = String.Empty
    Public codPosicao As String = String.Empty
    Public codNivel As String = String.Empty
    ''' <summary>
    ''' These lists hold the data behind the buttons currently shown; carregaLocalizacao searches
    ''' them to validate typed codes.
    ''' </summary>
    Dim lstArmazens As New List(Of Class_SolretorArmazem)
    Dim lstEstantes As New List(Of String)
    Dim lstPosicao As New List(Of String)
    Dim lstNivel As New List(Of String)
    Private msg_selectArm As String = String.Empty
    Private msg_selectEst As String = String.Empty
    Private msg_selectPos As String = String.Empty
    Private msg_selectNv As String = String.Empty
    Private selected_color As Color = Color.LightSteelBlue
    Private rececao As Boolean = False
    Private localizacao As String = String.Empty
    ''' <summary>
    ''' An empty localizacao makes Load start from the warehouse list; a non-empty one is parsed as
    ''' a full location code.
    ''' </summary>
    Public Sub New(ByVal localizacao As String, Optional rececao As Boolean = False)

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização depois da chamada InitializeComponent().
        Me.rececao = rececao
        Me.localizacao = localizacao
    End Sub

    ''' <summary>
    ''' limpaFormulario runs first so codes and panels start empty. If parsing the initial
    ''' localizacao fails, carregaLocalizacao shows an error and falls back to the warehouse list.
    ''' </summary>
    Private Sub FormSelecionaLocalizacao_Load(sender As Object, e As EventArgs) Handles Me.Load
        limpaFormulario()
        AtualizaFormTexts()
        If localizacao = "" Then
            carregaArmazens()
        Else
            txtLocalizacao.Text = localizacao
            carregaLocalizacao()
        End If

        carregarGluevDocumentos()
    End Sub
    ''' <summary>
    ''' Captions and messages are looked up by the form's Name plus a control name or message key,
    ''' so renaming a control changes the key used.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim nomeFormulario As String = Me.Name


        Me.Text = Class_SolretorDicionario.UpdateText(nomeFormulario, "Form")
        Dim ID_Perfil As Integer = Class_SolretorGlobais.GlobalIdPerfil
        Dim Nome_Formulario As String = nomeFormulario
        Dim aRead As Boolean = False
        Dim aCreate As Boolean = False
        Dim aEdit As Boolean = False
        Class_SolretorDicionario.GetFormPermissions(ID_Perfil, Nome_Formulario, aRead, aCreate, aEdit)
        Dim nivelFormulario As Integer = 9

        nivelFormulario = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, nomeFormulario)
        Dim nivel As Integer = 9

        lblArmazem.Text = Class_SolretorDicionario.UpdateText(nomeFormulario, lblArmazem.Name)
        lblEstante.Text = Class_SolretorDicionario.UpdateText(nomeFormulario, lblEstante.Name)
        lblLocalizacao.Text = Class_SolretorDicionario.UpdateText(nomeFormulario, lblLocalizacao.Name)
        lblNivel.Text = Class_SolretorDicionario.UpdateText(nomeFormulario, lblNivel.Name)
        lblPosicao.Text = Class_SolretorDicionario.UpdateText(nomeFormulario, lblPosicao.Name)

        ' These texts are kept for the missing-selection checks in btnConfirmar_Click.
        msg_selectArm = Class_SolretorDicionario.UpdateText(nomeFormulario, "msg_selectArm")
        msg_selectEst = Class_SolretorDicionario.UpdateText(nomeFormulario, "msg_selectEst")
        msg_selectPos = Class_SolretorDicionario.UpdateText(nomeFormulario, "msg_selectPos")
        msg_selectNv = Class_SolretorDicionario.UpdateText(nomeFormulario, "msg_selectNv")

        Me.ToolTip1.SetToolTip(btnConfirmar, Class_SolretorDicionario.UpdateText(nomeFormulario, "tt_btnConfirmar"))
        Me.ToolTip1.SetToolTip(btnCancelar, Class_SolretorDicionario.UpdateText(nomeFormulario, "tt_btnCancelar"))


    End Sub
    ''' <summary>
    ''' The limpa cascade leaves all four codes empty, so the text box is set to an empty string.
    ''' </summary>
    Private Sub limpaFormulario()
        limpaArmazens()
        atualizaCodigoLocalizacao(codArmazem, codEstante, codPosicao, codNivel)
    End Sub

    ''' <summary>
    ''' Each plural limpa clears its panel and calls the singular one, which empties its code and
    ''' calls the next plural. Clearing any level therefore clears every level below it.
    ''' </summary>
    Private Sub limpaArmazens()
        flpArmazem.Controls.Clear()
        lstArmazens = New List(Of Class_SolretorArmazem)
        limpaArmazem()
    End Sub

    Private Sub limpaArmazem()
        codArmazem = ""
        limpaEstantes()
    End Sub


    ''' <summary>
    ''' Only planned orders are offered, fetched with an empty filter argument. Numero_Str is both
    ''' shown and returned, and every other generated column is hidden.
    ''' </summary>
    Private Sub carregarGluevDocumentos()
        'Planeadas APENAS
        glueOrdens.Properties.DataSource = Class_SolretorOrdem.GetPlaneadas("")


        glueOrdens.Properties.DisplayMember = "Numero_Str"
        glueOrdens.Properties.ValueMember = "Numero_Str"
        glueOrdens.Properties.PopulateViewColumns()
        For Each column As DevExpress.XtraGrid.Columns.GridColumn In gluevOrdens.Columns
            If column.FieldName <> "Numero_Str" Then column.Visible = False
        Next
    End Sub
    ''' <summary>
    ''' Warehouses are sorted by codigo. Ones skipped by the rececao filter still remain in
    ''' lstArmazens, so carregaLocalizacao repeats that test in its Find.
    ''' </summary>
    Private Sub carregaArmazens()
        limpaArmazens()
        lstArmazens = Class_SolretorArmazem.GetLista(False, False)
        lstArmazens.Sort(Function(x, y) x.codigo.CompareTo(y.codigo))
        For Each armazem As Class_SolretorArmazem In lstArmazens
            If rececao AndAlso Not armazem.rececao Then Continue For
            Dim btn As New Button
            ' Tag carries the bare code, which the click handlers compare and copy; Text adds the
            ' description on a second line.
            btn.Tag = armazem.codigo
            btn.Text = armazem.codigo & vbNewLine & armazem.descricao
            btn.BackColor = SystemColors.Control
            btn.Font = New Font("Calibri", 9)
            btn.Size = New Size(flpArmazem.Size.Width - 25, 50)
            flpArmazem.Controls.Add(btn)
            AddHandler btn.Click, AddressOf respondeBotoesArmazem
        Next
    End Sub
    ''' <summary>
    ''' carregaEstante clears codEstante and everything below before loading, so the text box ends
    ''' up showing only the warehouse code.
    ''' </summary>
    Private Sub respondeBotoesArmazem(ByVal sender As Button, ByVal e As EventArgs)
        With sender
            codArmazem = .Tag
            For Each btn As Button In flpArmazem.Controls
                If btn.Tag = .Tag Then
                    btn.BackColor = selected_color
                Else
                    btn.BackColor = SystemColors.Control
                End If
            Next
            carregaEstante(codArmazem)
            atualizaCodigoLocalizacao(codArmazem, codEstante, codPosicao, codNivel)
        End With
    End Sub

    Private Sub limpaEstantes()
        flpEstante.Controls.Clear()
        limpaEstante()
    End Sub
    Private Sub limpaEstante()
        codEstante = ""
        limpaPosicoes()
    End Sub

    ''' <summary>
    ''' Estantes are sorted as plain strings, so "10" sorts before "2".
    ''' </summary>
    Private Sub carregaEstante(ByVal codigoArmazem As String)
        limpaEstantes()
        lstEstantes = Class_SolretorArmazem.GetEstantes(codigoArmazem)
        lstEstantes.Sort(Function(x, y) x.CompareTo(y))
        For Each estante As String In lstEstantes
            Dim btn As New Button
            btn.Tag = estante
            btn.Text = estante
            btn.BackColor = SystemColors.Control
            btn.Font = New Font("Calibri", 10)
            ' The button width is a third of the panel width less 25, converted to Integer: a
            ' width of 325 gives 300/3 = 100 pixels, three buttons per row.
            btn.Size = New Size((flpEstante.Size.Width - 25) / 3, 50)
            flpEstante.Controls.Add(btn)
            AddHandler btn.Click, AddressOf respondeBotoesEstante
        Next
    End Sub
    Private Sub respondeBotoesEstante(ByVal sender As Button, ByVal e As EventArgs)
        With sender
            codEstante = .Tag
            For Each btn As Button In flpEstante.Controls
                If btn.Tag = .Tag Then
                    btn.BackColor = selected_color
                Else
                    btn.BackColor = SystemColors.Control
                End If
            Next
            carregaPosicao(codArmazem, codEstante)
            atualizaCodigoLocalizacao(codArmazem, codEstante, codPosicao, codNivel)
        End With
    End Sub
    Private Sub limpaPosicoes()
        flpPosicao.Controls.Clear()
        limpaPosicao()
    End Sub
    Private Sub limpaPosicao()
        codPosicao = ""
        limpaNiveis()
    End Sub
    Private Sub carregaPosicao(ByVal codigoArmazem As String, ByVal codigoEstante As String)
        limpaPosicoes()
        lstPosicao = Class_SolretorArmazem.GetPosicoes(codigoArmazem, codigoEstante)
        lstPosicao.Sort(Function(x, y) x.CompareTo(y))
        For Each posicao As String In lstPosicao
            Dim btn As New Button
            btn.Tag = posicao
            btn.Text = posicao
            btn.BackColor = SystemColors.Control
            btn.Font = New Font("Calibri", 10)
            btn.Size = New Size((flpPosicao.Size.Width - 25) / 3, 50)
            flpPosicao.Controls.Add(btn)
            AddHandler btn.Click, AddressOf respondeBotoesPosicao
        Next
    End Sub
    ''' <summary>
    ''' limpaPosicao empties codPosicao and the level panel before the new position is stored and
    ''' its levels loaded.
    ''' </summary>
    Private Sub respondeBotoesPosicao(ByVal sender As Button, ByVal e As EventArgs)
        limpaPosicao()
        With sender
            codPosicao = .Tag
            For Each btn As Button In flpPosicao.Controls
                If btn.Tag = .Tag Then
                    btn.BackColor = selected_color
                Else
                    btn.BackColor = SystemColors.Control
                End If
            Next
            carregaNivel(codArmazem, codEstante, codPosicao)
            atualizaCodigoLocalizacao(codArmazem, codEstante, codPosicao, codNivel)
        End With
    End Sub
    Private Sub limpaNiveis()
        flpNivel.Controls.Clear()
        limpaNivel()
    End Sub
    Private Sub limpaNivel()
        codNivel = ""
    End Sub
    ''' <summary>
    ''' Levels are not sorted; they keep the order GetNiveis returns. Each gets a full-width row.
    ''' </summary>
    Private Sub carregaNivel(ByVal codigoArmazem As String, ByVal codigoEstante As String, ByVal codigoPosicao As String)
        limpaNiveis()
        lstNivel = Class_SolretorArmazem.GetNiveis(codigoArmazem, codigoEstante, codigoPosicao)
        For Each nivel As String In lstNivel
            Dim btn As New Button
            btn.Tag = nivel
            btn.Text = nivel
            btn.BackColor = SystemColors.Control
            btn.Font = New Font("Calibri", 10)
            btn.Size = New Size(flpNivel.Size.Width - 10, 60)
            flpNivel.Controls.Add(btn)
            AddHandler btn.Click, AddressOf respondeBotoesNivel
        Next
    End Sub
    Private Sub respondeBotoesNivel(ByVal sender As Button, ByVal e As EventArgs)
        limpaNivel()
        With sender
            codNivel = .Tag
            For Each btn As Button In flpNivel.Controls
                If btn.Tag = .Tag Then
                    btn.BackColor = selected_color
                Else
                    btn.BackColor = SystemColors.Control
                End If
            Next
            atualizaCodigoLocalizacao(codArmazem, codEstante, codPosicao, codNivel)
        End With
    End Sub
    ''' <summary>
    ''' The text is a plain concatenation. With warehouse "01", estante "AB", posição "3" and nível
    ''' "2" it reads "01AB32", the layout that carregaLocalizacao parses back.
    ''' </summary>
    Private Sub atualizaCodigoLocalizacao(ByVal codigoArmazem As String, ByVal codigoEstante As String, ByVal codigoPosicao As String, ByVal codigoNivel As String)
        txtLocalizacao.Text = codigoArmazem & codigoEstante & codigoPosicao & codigoNivel
    End Sub


    ''' <summary>
    ''' The checks run from warehouse down, and the first missing code shows its message and keeps
    ''' the form open. DialogResult is OK only when all four are set.
    ''' </summary>
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click

        If codArmazem = "" Then MsgBox(msg_selectArm, MsgBoxStyle.OkOnly, "CYBEZO") : Exit Sub
        If codEstante = "" Then MsgBox(msg_selectEst, MsgBoxStyle.OkOnly, "CYBEZO") : Exit Sub
        If codPosicao = "" Then MsgBox(msg_selectPos, MsgBoxStyle.OkOnly, "CYBEZO") : Exit Sub
        If codNivel = "" Then MsgBox(msg_selectNv, MsgBoxStyle.OkOnly, "CYBEZO") : Exit Sub

        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    ''' <summary>
    ''' Emptying the codes gives the caller an empty result; DialogResult is left unset.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        codArmazem = ""
        codEstante = ""
        codPosicao = ""
        codNivel = ""

        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter confirms a typed code, closing with OK only when every part is found.
    ''' </summary>
    Private Sub txtLocalizacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLocalizacao.KeyDown
        If e.KeyCode = Keys.Enter Then
            If carregaLocalizacao() Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Splits txtLocalizacao at fixed positions: characters 1–2 warehouse, 3–4 estante, 5 posição,
    ''' last character nível. For "01AB32" that gives "01", "AB", "3", "2". With longer text the
    ''' nível still comes from the final character, not the sixth.
    ''' </summary>
    Private Function carregaLocalizacao() As Boolean
        Dim resultado As Boolean = False
        Try
            Dim codigoArmazem As String = Microsoft.VisualBasic.Left(txtLocalizacao.Text, 2)
            Dim codigoEstante As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(txtLocalizacao.Text, 4), 2)
            Dim codigoPosicao As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(txtLocalizacao.Text, 5), 1)
            Dim codigoNivel As String = Microsoft.VisualBasic.Right(txtLocalizacao.Text, 1)

            'Armazem
            carregaArmazens()
            Dim armazemEncontrado As Class_SolretorArmazem = lstArmazens.Find(Function(x) x.codigo = codigoArmazem AndAlso (Not rececao OrElse x.rececao))
            codArmazem = If(armazemEncontrado Is Nothing, "", armazemEncontrado.codigo)
            If codArmazem = "" Then Throw New Exception("Armazém inválido")
            For Each btn As Button In flpArmazem.Controls
                If btn.Tag = codArmazem Then
                    btn.BackColor = selected_color
                Else
                    btn.BackColor = SystemColors.Control
                End If
            Next
            'Estante
            carregaEstante(codArmazem)
            ' List.Find returns Nothing when no estante matches, and in VB Nothing = "" is True,
            ' so the next line throws.
            codEstante = lstEstantes.Find(Function(x) x = codigoEstante)
            If codEstante = "" Then Throw New Exception("Estante inválida")

            For Each btn As Button In flpEstante.Controls
                If btn.Tag = codEstante Then
                    btn.BackColor = selected_color
                Else
                    btn.BackColor = SystemColors.Control
                End If
            Next
            'Posicao
            carregaPosicao(codArmazem, codEstante)
            codPosicao = lstPosicao.Find(Function(x) x = codigoPosicao)
            If codPosicao = "" Then Throw New Exception("Posição inválida")

            For Each btn As Button In flpPosicao.Controls
                If btn.Tag = codPosicao Then
                    btn.BackColor = selected_color
                Else
                    btn.BackColor = SystemColors.Control
                End If
            Next
            'Nivel
            carregaNivel(codArmazem, codEstante, codPosicao)
            codNivel = lstNivel.Find(Function(x) x = codigoNivel)
            If codNivel = "" Then Throw New Exception("Nivel inválido")

            For Each btn As Button In flpNivel.Controls
                If btn.Tag = codNivel Then
                    btn.BackColor = selected_color
                Else
                    btn.BackColor = SystemColors.Control
                End If
            Next
            ' Reached only after all four levels were found and highlighted.
            resultado = True
        Catch ex As Exception
            MsgBox("Erro ao ler localização." & vbNewLine & "ERROR: " & ex.Message, MsgBoxStyle.Critical, "CYBEZO")
            txtLocalizacao.Text = ""
            carregaArmazens()
            resultado = False
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Maps order number to machine, then to that machine's warehouse and location. Estante,
    ''' posição and nível come from the location's last four characters: for a location ending
    ''' "AB32" that gives "AB", "3" and "2". Only the codes and text box are updated; the button
    ''' panels are not reloaded or highlighted.
    ''' </summary>
    Private Sub glueOrdens_EditValueChanged(sender As Object, e As EventArgs) Handles glueOrdens.EditValueChanged
        If glueOrdens.EditValue Is Nothing Then Exit Sub
        Dim numero_str As String = glueOrdens.EditValue
        Dim numero As String = Class_SolretorOrdem.getMaquina(numero_str, Nothing, Nothing)
        Dim armz As String = Class_SolretorMaquina.getArmazem(numero, Nothing, Nothing)
        Dim loc As String = Class_SolretorMaquina.GetLocalizacao(numero)
        codArmazem = armz
        codEstante = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(loc, 4), 2)
        codPosicao = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(loc, 2), 1)
        codNivel = Microsoft.VisualBasic.Right(loc, 1)

        atualizaCodigoLocalizacao(codArmazem, codEstante, codPosicao, codNivel)
    End Sub

    ''' <summary>
    ''' Closes without clearing the codes and without setting DialogResult.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
