Imports DevExpress.XtraEditors

''' <summary>Login, permissões e traduções, teclado de pergunta, preferências e etiqueta de entrada.</summary>
Public Class LoginPermissoesTests

    ''' <summary>
    ''' Iniciar fills the shared globals only on the first call, including GlobalIdPerfil read for
    ''' ADMN.
    ''' </summary>
    Public Sub New()
        Arranque.Iniciar()
    End Sub

    Private Shared Sub Teclar(ByVal login As FormLogin, ByVal digitos As String)
        ' Each digit clicks the button field "btn" plus that digit, except 9, whose field is named
        ' bnt9.
        For Each d In digitos
            CType(Campo(login, If(d = "9"c, "bnt9", "btn" & d)), SimpleButton).PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub Login_UtilizadorEPinNoTeclado_QuartoDigitoEntra()
        Using login As New FormLogin(String.Empty)
            login.Show()
            CType(Campo(login, "txtUser"), TextEdit).Text = "ADMN"
            CType(Campo(login, "btnNext"), SimpleButton).PerformClick()
            ' After btnNext, the fourth PIN digit is expected to close the form with OK without
            ' any confirm click.
            Teclar(login, "1234")
            Assert.Equal(DialogResult.OK, login.DialogResult)
            Assert.Equal("ADMN", login.USERNAME)
        End Using
    End Sub

    <Fact>
    Public Sub Login_PinErradoOuCampoVazio_RecusaComMensagemELimpa()
        Using login As New FormLogin(String.Empty)
            login.Show()
            ' Armed before the first click, so both the empty-field message and the wrong-PIN
            ' message are answered OK and recorded.
            ResponderMensagens(DialogResult.OK)
            CType(Campo(login, "btnConfirmar"), SimpleButton).PerformClick()
            CType(Campo(login, "txtUser"), TextEdit).Text = "ADMN"
            CType(Campo(login, "btnNext"), SimpleButton).PerformClick()
            Teclar(login, "9999")
            ' Copied before disarming, because ResponderMensagens(None) clears Mensagens.
            Dim mensagens = Arranque.Mensagens.ToList()
            ResponderMensagens(DialogResult.None)
            ' Two texts are expected: one from confirming with empty fields and one from PIN 9999.
            Assert.Equal(2, mensagens.Count)
            Assert.NotEqual(DialogResult.OK, login.DialogResult)
            Assert.Equal("", CType(Campo(login, "txtUser"), TextEdit).Text)
            Assert.Equal("", CType(Campo(login, "txtPin"), TextEdit).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Login_Supervisor_SoPin_ConfirmaSemAvancoAutomatico()
        Using login As New FormLogin("ADMN")
            login.Show()
            ' DoEvents lets work queued by showing the form run before txtUser is read.
            Application.DoEvents()
            Assert.Equal("ADMN", CType(Campo(login, "txtUser"), TextEdit).Text)
            Teclar(login, "1234")
            ' With the user given in the constructor, four digits alone must not close the form;
            ' only btnConfirmar does.
            Assert.NotEqual(DialogResult.OK, login.DialogResult)
            CType(Campo(login, "btnConfirmar"), SimpleButton).PerformClick()
            Assert.Equal(DialogResult.OK, login.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub Permissoes_PerfilMenor_VeMenosNoEcra()
        ' One batch adds a profile, keeps its identity in @p and grants FormArmazens at level 1
        ' with create and change off and delete on. It marks lblId and col_id as level 5, adds
        ' warehouse PN1, and returns @p as the scalar that CInt converts.
        Dim perfil = CInt(Escalar("INSERT INTO USR_SOLRETOR2_T1003Perfis (StrT1003NomePerfil, BitT1003Activo) VALUES ('Operador', 1); " &
                                  "DECLARE @p int = SCOPE_IDENTITY(); " &
                                  "INSERT INTO USR_SOLRETOR3_PerfisFormularios (intIdPerfil, strNomeFormulario, intNivel, bitCriar, bitAlterar, bitEliminar) " &
                                  "VALUES (@p, 'FormArmazens', 1, 0, 0, 1); " &
                                  "INSERT INTO USR_SOLRETOR3_DicionarioNiveis (strHash, intNivel) VALUES ('FormArmazens.lblId', 5), ('FormArmazens.col_id', 5); " &
                                  "INSERT INTO Tbl_Armazens (StrCodigo, StrDescricao) VALUES ('PN1', 'Perfil'); SELECT @p"))
        ' dic_base is reloaded so that the new level rows are read. Finally reloads it again after
        ' deleting them.
        Class_SolretorGlobais.dic_base = New Class_SolretorDicionario().GetDicionarioBase
        Try
            ' The first screen runs under the profile Iniciar read for ADMN and must show
            ' everything.
            Using ecra As New FormArmazens(True)
                ecra.Show()
                Assert.True(CType(Campo(ecra, "sbNovaLinha"), Control).Enabled)
                Assert.True(CType(Campo(ecra, "txtId"), Control).Visible)
            End Using
            ' The next screen reads this global, so from here it runs under the new profile.
            Class_SolretorGlobais.GlobalIdPerfil = perfil
            Using ecra As New FormArmazens(True)
                ecra.Show()
                Assert.False(CType(Campo(ecra, "sbNovaLinha"), Control).Enabled)
                ' bitEliminar is 1 in the grant, so the delete button must stay visible.
                Assert.True(CType(Campo(ecra, "sbEliminar"), Control).Visible)
                ' Under the level 1 profile, the Id field and the col_id column marked at level 5
                ' are expected to be hidden.
                Assert.False(CType(Campo(ecra, "txtId"), Control).Visible)
                ' a grelha mostra as suas colunas e linhas; só esconde a coluna que o nível pede
                Dim grelha = CType(Campo(Campo(ecra, "GridView1"), "Grelha"), DataGridView)
                ' Grelha is a DataGridView held inside the GridView object and is reached by
                ' nesting Campo.
                Assert.True(grelha.Columns.Contains("col_codigo") AndAlso grelha.Columns.Contains("col_descricao"))
                Assert.False(grelha.Columns.Contains("col_id"))
                Assert.True(grelha.Rows.Count > 0)
                ' focar uma linha não liga o Gravar que o perfil não dá
                Focar(ecra, "col_codigo", "PN1")
                Assert.Equal("PN1", CType(Campo(ecra, "txtCodigo"), Control).Text)
                ' Focusing a row fills the editors, but Gravar must stay disabled because the
                ' profile has no create or change rights.
                Assert.False(CType(Campo(ecra, "sbGravar"), Control).Enabled)
            End Using
        Finally
            ' The globals and the level and warehouse rows are reset for later tests; the profile
            ' and its form grant stay in the database.
            Class_SolretorGlobais.GlobalIdPerfil = 1
            Escalar("DELETE FROM USR_SOLRETOR3_DicionarioNiveis WHERE strHash IN ('FormArmazens.lblId', 'FormArmazens.col_id'); DELETE FROM Tbl_Armazens WHERE StrCodigo = 'PN1'")
            Class_SolretorGlobais.dic_base = New Class_SolretorDicionario().GetDicionarioBase
        End Try
    End Sub

    <Fact>
    Public Sub Traducoes_GravarTextoDeUmCampo_EcraMostraONovoTexto()
        ' o campo já tem tradução noutra língua, que a gravação em PT não pode tocar
        Escalar("INSERT INTO USR_SOLRETOR3_Dicionario (strHash, strForm, strCampo, strLingua, strTexto) VALUES ('FormCategorias.lblCodigo', 'FormCategorias', 'lblCodigo', 'EN', 'Code EN')")
        Using ecra As New FormSolretor3PermissoesForms()
            ecra.Show()
            Dim formularios = CType(Campo(ecra, "gc_gvFormularios"), DevExpress.XtraGrid.Views.Grid.GridView)
            formularios.FocusedRowHandle = formularios.LocateByValue("Form", "FormCategorias")
            ' The language at index 0 is the one the save writes, and the assertions after the
            ' screen closes read the PT row.
            CType(Campo(ecra, "cbLinguas"), ComboBox).SelectedIndex = 0
            Dim traducoes = CType(Campo(ecra, "gc_gvTraducoes"), DevExpress.XtraGrid.Views.Grid.GridView)
            Dim linha = traducoes.LocateByValue("col_campo", "lblCodigo")
            Assert.True(linha >= 0)

            ' o tamanho do campo limita a tradução
            traducoes.FocusedRowHandle = linha
            traducoes.FocusedColumn = traducoes.Columns("col_traducao")
            ' The validating handler is called directly with the grid and event arguments. The
            ' 51-character text must be marked not valid, and "Code" valid.
            Dim longa As New DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs(New String("x"c, 51))
            Chamar(ecra, "gc_gvTraducoes_ValidatingEditor", traducoes, longa)
            Assert.False(longa.Valid)
            Dim curta As New DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs("Code")
            Chamar(ecra, "gc_gvTraducoes_ValidatingEditor", traducoes, curta)
            Assert.True(curta.Valid)

            traducoes.SetRowCellValue(linha, "col_traducao", "Code")
            CType(Campo(ecra, "btnGravar"), SimpleButton).PerformClick()
        End Using
        ' After the screen is disposed, the PT row holds the saved text and UpdateText returns it,
        ' while the EN row inserted first must be unchanged.
        Assert.Equal("Code", Escalar("SELECT strTexto FROM USR_SOLRETOR3_Dicionario WHERE strHash = 'FormCategorias.lblCodigo' AND strLingua = 'PT'"))
        Assert.Equal("Code", Class_SolretorDicionario.UpdateText("FormCategorias", "lblCodigo"))
        Assert.Equal("Code EN", Escalar("SELECT strTexto FROM USR_SOLRETOR3_Dicionario WHERE strHash = 'FormCategorias.lblCodigo' AND strLingua = 'EN'"))
    End Sub

    <Fact>
    Public Sub Traducoes_TextoEscritoNaCelula_MaiorQueOCampoNaoFica()
        Using ecra As New FormSolretor3PermissoesForms()
            ecra.Show()
            Dim formularios = CType(Campo(ecra, "gc_gvFormularios"), DevExpress.XtraGrid.Views.Grid.GridView)
            formularios.FocusedRowHandle = formularios.LocateByValue("Form", "FormArmazens")
            CType(Campo(ecra, "cbLinguas"), ComboBox).SelectedIndex = 0
            Dim traducoes = CType(Campo(ecra, "gc_gvTraducoes"), DevExpress.XtraGrid.Views.Grid.GridView)
            ' clica na célula da tradução, escreve e sai dela
            Dim grelha = CType(Campo(traducoes, "Grelha"), DataGridView)
            ' The lambda focuses the lblCodigoERP row and moves the DataGridView cell to the
            ' column whose Tag is the col_traducao grid column. It then edits that cell and
            ' returns EndEdit, which is False when the text is refused.
            Dim escrever = Function(texto As String)
                               traducoes.FocusedRowHandle = traducoes.LocateByValue("col_campo", "lblCodigoERP")
                               grelha.CurrentCell = grelha.CurrentRow.Cells(grelha.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.Tag Is traducoes.Columns("col_traducao")).Index)
                               grelha.BeginEdit(True)
                               grelha.EditingControl.Text = texto
                               Return grelha.EndEdit()
                           End Function
            ' The expected message is msg_tam with its [TAM] placeholder set to 50.
            Dim tamanho = Class_SolretorDicionario.UpdateText("FormSolretor3PermissoesForms", "msg_tam").Replace("[TAM]", "50")
            ' 68 characters must raise that single message, and EndEdit must refuse the edit.
            Assert.Equal({tamanho}, Responder(MsgBoxResult.Ok, Sub() Assert.False(escrever(New String("x"c, 68)))))
            Responder(MsgBoxResult.Ok, Sub() CType(Campo(ecra, "btnGravar"), SimpleButton).PerformClick())
            ' The refused text must not reach the database, so no PT row exists after the save.
            Assert.Null(Escalar("SELECT strTexto FROM USR_SOLRETOR3_Dicionario WHERE strHash = 'FormArmazens.lblCodigoERP' AND strLingua = 'PT'"))
            Dim mudancas = 0
            AddHandler traducoes.CellValueChanged, Sub() mudancas += 1
            Assert.True(escrever("Código ERP do artigo"))
            ' An accepted edit must raise CellValueChanged exactly once.
            Assert.Equal(1, mudancas)
            CType(Campo(ecra, "btnGravar"), SimpleButton).PerformClick()
        End Using
        Assert.Equal("Código ERP do artigo", Escalar("SELECT strTexto FROM USR_SOLRETOR3_Dicionario WHERE strHash = 'FormArmazens.lblCodigoERP' AND strLingua = 'PT'"))
    End Sub

    <Fact>
    Public Sub TecladoInput_ConfirmarDevolveResposta_CancelarLimpa()
        Using ecra As New FormSolretor3TecladoInput()
            ecra.Show()
            Dim resposta = CType(Campo(ecra, "TextBoxResposta"), Control)
            resposta.Text = "42"
            CType(Campo(ecra, "btnConfirmar"), Button).PerformClick()
            ' Confirm keeps the typed answer in the box, while Cancel below empties it.
            Assert.Equal("42", resposta.Text)
        End Using
        Using ecra As New FormSolretor3TecladoInput()
            ecra.Show()
            Dim resposta = CType(Campo(ecra, "TextBoxResposta"), Control)
            resposta.Text = "42"
            CType(Campo(ecra, "btnCancelar"), Button).PerformClick()
            Assert.Equal("", resposta.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Preferencias_MudaSeparadorEFecha()
        Using ecra As New FormPreferencias()
            ecra.Show()
            CType(Campo(ecra, "btnAparencia"), Button).PerformClick()
            Dim tabs = CType(Campo(ecra, "tabPreferencias"), DevExpress.XtraTab.XtraTabControl)
            ' Assert.Same checks that the selected page is the very tabAparencia instance.
            Assert.Same(Campo(ecra, "tabAparencia"), tabs.SelectedTabPage)
            CType(Campo(ecra, "btnClose2"), Button).PerformClick()
            ' The close button must hide the form; it is not disposed until the Using block ends.
            Assert.False(ecra.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EtiquetaEntrada_ImprimeComNomeDaEmpresaEFecha()
        ' The image file in the base directory is deleted first, so its existence at the end
        ' proves this run printed it; File.Delete does not throw when the file is absent.
        Dim ficheiro = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "document.png")
        IO.File.Delete(ficheiro)
        Using ecra As New FormEtiquetaEntrada()
            ecra.Show()
            Application.DoEvents()
            ' The label must show the company name that Iniciar placed in NomeEmpresa, and the
            ' form is expected to have closed itself after printing.
            Assert.Equal("PELVETOR", CType(Campo(ecra, "LabelSolretorNomeLicença"), Control).Text)
            Assert.False(ecra.Visible)
        End Using
        Assert.True(IO.File.Exists(ficheiro))
    End Sub

End Class
