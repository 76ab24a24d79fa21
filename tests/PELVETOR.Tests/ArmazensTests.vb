''' <summary>Armazéns e localizações: FormArmazens, FormArmazensEstantes, FormArmazensPosicoes, FormArmazensLocalizacoes e
''' FormSelecionaLocalizacao, abertos como o arranque os abre (Traduzir = True).</summary>
Public Class ArmazensTests

    ''' <summary>
    ''' xUnit creates a new instance of the class for every test, so Arranque.Iniciar runs before
    ''' each test method rather than once for the class.
    ''' </summary>
    Public Sub New()
        Arranque.Iniciar()
    End Sub

    ''' <summary>
    ''' Novo only knows the screen as Form, so buttons are fetched by name through Campo; the CType
    ''' throws if the named field is not a SimpleButton.
    ''' </summary>
    Private Shared Function Botao(ecra As Form, nome As String) As DevExpress.XtraEditors.SimpleButton
        Return CType(Campo(ecra, nome), DevExpress.XtraEditors.SimpleButton)
    End Function

    ''' <summary>Novo, código, descrição, Gravar (ecrãs de estantes e posições); devolve as mensagens.</summary>
    Private Shared Function Novo(ecra As Form, codigo As String, descricao As String) As List(Of String)
        Botao(ecra, "sbNovaLinha").PerformClick()
        CType(Campo(ecra, "txtCodigo"), Control).Text = codigo
        CType(Campo(ecra, "txtDescricao"), Control).Text = descricao
        ' Only the Gravar click runs inside Responder, so each box it raises is answered with Ok.
        ' Callers check the returned list: empty for a clean save, one entry for a refusal.
        Return Responder(MsgBoxResult.Ok, Sub() Botao(ecra, "sbGravar").PerformClick())
    End Function

    <Fact>
    Public Sub Armazens_CriarEditarEliminar()
        Using ecra As New FormArmazens(True)
            Abrir(ecra)
            ' Two warehouses are created: W1 is marked as reception with ERP code A1, and W2 is
            ' not reception, with A2. Each save must raise no message at all.
            For Each a In {({"W1", "A1"}), ({"W2", "A2"})}
                Botao(ecra, "sbNovaLinha").PerformClick()
                ecra.txtCodigo.Text = a(0)
                ecra.txtDescricao.Text = "Armazém " & a(0)
                ecra.glueCodigoERP.EditValue = a(1)
                ecra.chkRececao.Checked = a(0) = "W1"
                Assert.Empty(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Next
            Assert.Equal("A2", Escalar("SELECT strCodigoERP FROM Tbl_Armazens WHERE strCodigo = 'W2'"))
            Assert.True(CBool(Escalar("SELECT bitRececao FROM Tbl_Armazens WHERE strCodigo = 'W1'")))

            ' Changing an existing row asks for confirmation, and only the Yes answer lets the new
            ' description reach Tbl_Armazens.
            Focar(ecra, "col_codigo", "W1")
            ecra.txtDescricao.Text = "Principal"
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            Assert.Equal("Principal", Escalar("SELECT strDescricao FROM Tbl_Armazens WHERE strCodigo = 'W1'"))
            ' Depois de responder Não, gravar outra vez volta a pedir a confirmação da alteração
            Focar(ecra, "col_codigo", "W1")
            Responder(MsgBoxResult.No, Sub() ecra.sbGravar.PerformClick())
            ' Single means the confirmation is the only box on this save, and the Yes answer lets
            ' it through.
            Assert.Single(Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick()))

            Focar(ecra, "col_codigo", "W2")
            ' Deletion is logical: the row stays in Tbl_Armazens with bitEliminado set, yet the
            ' grid stops listing it while W1 remains visible.
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Armazens WHERE strCodigo = 'W2'")))
            Assert.True(ecra.GridView1.LocateByValue("col_codigo", "W2") < 0)
            Assert.True(ecra.GridView1.LocateByValue("col_codigo", "W1") >= 0)
        End Using
    End Sub

    <Fact>
    Public Sub Armazens_CodigoVazioOuRepetido_Recusado()
        Using ecra As New FormArmazens(True)
            Abrir(ecra)
            Botao(ecra, "sbNovaLinha").PerformClick()
            ecra.txtDescricao.Text = "Sem código"
            ecra.glueCodigoERP.EditValue = "A1"
            ' The expected text is read from the form's own msg_cod_n_valido field, so the check
            ' holds in whatever language the screen was translated into.
            Assert.Equal({CStr(Campo(ecra, "msg_cod_n_valido"))}, Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))

            ' Filling the code and saving again stores the pending record as W3 with description
            ' "Sem código", which the last assertion relies on.
            ecra.txtCodigo.Text = "W3"
            Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick())
            Botao(ecra, "sbNovaLinha").PerformClick()
            ecra.txtCodigo.Text = "W3"
            ecra.txtDescricao.Text = "Repetido"
            ecra.glueCodigoERP.EditValue = "A3"
            ' Gravar duas vezes: a segunda não pode alterar o armazém que já existe
            Assert.Single(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Assert.Single(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            ' One row and the first description prove that neither of the two saves inserted a
            ' second W3 or overwrote the first.
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Armazens WHERE strCodigo = 'W3'")))
            Assert.Equal("Sem código", Escalar("SELECT strDescricao FROM Tbl_Armazens WHERE strCodigo = 'W3'"))
        End Using
    End Sub

    <Fact>
    Public Sub EstantesPosicoes_CriarEditarEliminar_RepetidoRecusado()
        Using ecra As New FormArmazensEstantes(True)
            Abrir(ecra)
            Assert.Empty(Novo(ecra, "E1", "Estante 1"))
            Assert.Empty(Novo(ecra, "E2", "Estante 2"))
            ' A repeated code yields exactly one message, and Contains lets that message hold more
            ' than the msg_exist_item_c_mesmo_codigo text.
            Assert.Contains(CStr(Campo(ecra, "msg_exist_item_c_mesmo_codigo")), Novo(ecra, "E1", "Outra").Single())
            ' A code of only spaces is refused with the same text as an empty one, and with no
            ' other box.
            Assert.Equal({CStr(Campo(ecra, "msg_cod_n_valido"))}, Novo(ecra, "   ", "Só espaços"))
            Focar(ecra, "col_codigo", "E2")
            ecra.txtDescricao.Text = "Estante dois"
            Responder(MsgBoxResult.No, Sub() ecra.sbGravar.PerformClick())
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            Assert.Equal("Estante dois", Escalar("SELECT strDescricao FROM Tbl_Armazens_Estantes WHERE strCodEstante = 'E2'"))
            Focar(ecra, "col_codigo", "E1")
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Armazens_Estantes WHERE strCodEstante = 'E1'")))
            Assert.True(ecra.GridView1.LocateByValue("col_codigo", "E1") < 0)
        End Using

        Using ecra As New FormArmazensPosicoes(True)
            Abrir(ecra)
            Assert.Empty(Novo(ecra, "X", "Posição X"))
            Assert.Empty(Novo(ecra, "Y", "Posição Y"))
            ' The positions screen uses its own message names, msg_exist_posicao_c_mesmo_codigo
            ' and msg_cod_posicao_n_valido, for the same two refusals.
            Assert.Contains(CStr(Campo(ecra, "msg_exist_posicao_c_mesmo_codigo")), Novo(ecra, "X", "Outra").Single())
            Assert.Equal({CStr(Campo(ecra, "msg_cod_posicao_n_valido"))}, Novo(ecra, "   ", "Só espaços"))
            Focar(ecra, "col_codigo", "X")
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Armazens_Posicoes WHERE strCodPosicao = 'X'")))
            ' Depois de eliminar uma, a seguinte também se elimina com o botão
            Focar(ecra, "col_codigo", "Y")
            ' After X is deleted, focusing Y must leave the delete button enabled and still allow
            ' its description to be edited and saved.
            Assert.True(ecra.sbEliminar.Enabled)
            ecra.txtDescricao.Text = "Posição Y2"
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            Assert.Equal("Posição Y2", Escalar("SELECT strDescricao FROM Tbl_Armazens_Posicoes WHERE strCodPosicao = 'Y'"))
        End Using
    End Sub

    <Fact>
    Public Sub Localizacoes_CriarComCodigoComposto_EditarEliminar()
        ' Rows are inserted directly so the warehouse, shelf and position lookups of the locations
        ' screen have values to pick; Escalar serves here for statements with no result.
        Escalar("INSERT INTO Tbl_Armazens (strCodigo, strDescricao, bitRececao, strCodigoERP) VALUES ('L1', 'Loc', 0, 'A1')")
        Escalar("INSERT INTO Tbl_Armazens_Estantes (strCodEstante, strDescricao) VALUES ('07', 'Estante 07')")
        Escalar("INSERT INTO Tbl_Armazens_Posicoes (strCodPosicao, strDescricao) VALUES ('K', 'Posição K')")
        Using ecra As New FormArmazensLocalizacoes(True)
            Abrir(ecra)
            For Each nivel In {"1", "2"}
                Botao(ecra, "sbNovaLinha").PerformClick()
                ecra.glueArmazens.EditValue = "L1"
                ecra.glueEstantes.EditValue = "07"
                ecra.gluePosicoes.EditValue = "K"
                ecra.txtNivel.Text = nivel
                ecra.txtDimensoes.Text = "2"
                ecra.chkPushBack.Checked = nivel = "2"
                ' The code is composed from warehouse, shelf, position and level before saving:
                ' "L1" & "07" & "K" & "1" gives "L107K1".
                Assert.Equal("L107K" & nivel, ecra.txtCodigo.Text)
                Assert.Empty(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Next
            ' Besides the composed code, the stored row keeps the warehouse and level in their own
            ' columns, and the dimensions typed as text come back as 2.
            Assert.Equal(2, CInt(Escalar("SELECT intQtdDimensoes FROM Tbl_ArmazensLocalizacoes WHERE strCodigo = 'L107K1' AND StrCodArmazem = 'L1' AND IntNivel = 1")))
            Assert.True(CBool(Escalar("SELECT bitPushBack FROM Tbl_ArmazensLocalizacoes WHERE strCodigo = 'L107K2'")))

            ' The same four parts compose L107K1 again, so the save is refused as a duplicate code
            ' with a single message.
            Botao(ecra, "sbNovaLinha").PerformClick()
            ecra.glueArmazens.EditValue = "L1" : ecra.glueEstantes.EditValue = "07" : ecra.gluePosicoes.EditValue = "K"
            ecra.txtNivel.Text = "1"
            Assert.Contains(CStr(Campo(ecra, "msg_exist_item_c_mesmo_codigo")), Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()).Single())

            Focar(ecra, "col_codigo", "L107K1")
            ecra.txtDimensoes.Text = "3"
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            Assert.Equal(3, CInt(Escalar("SELECT intQtdDimensoes FROM Tbl_ArmazensLocalizacoes WHERE strCodigo = 'L107K1'")))
            Focar(ecra, "col_codigo", "L107K2")
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_ArmazensLocalizacoes WHERE strCodigo = 'L107K2'")))
            Assert.True(ecra.GridView1.LocateByValue("col_codigo", "L107K2") < 0)
        End Using
    End Sub

    Private Shared Function Pedir(localizacao As String, escolha As Action(Of FormSelecionaLocalizacao), Optional rececao As Boolean = False) As FormSelecionaLocalizacao
        ' IF NOT EXISTS keeps the seed to one insert however often Pedir runs. S1 is a reception
        ' warehouse and S2 is not; S1 has levels 4 and 5 at 03/B, and S2 only level 4.
        Escalar("IF NOT EXISTS (SELECT 1 FROM Tbl_Armazens WHERE strCodigo = 'S1') BEGIN " &
                "INSERT INTO Tbl_Armazens (strCodigo, strDescricao, bitRececao, strCodigoERP) VALUES ('S1', 'Sel', 1, 'A1'), ('S2', 'Sem receção', 0, 'A1') " &
                "INSERT INTO Tbl_ArmazensLocalizacoes (strCodigo, StrCodArmazem, StrEstante, StrPosicao, IntNivel, intQtdDimensoes) VALUES ('S103B4', 'S1', '03', 'B', 4, 1), ('S103B5', 'S1', '03', 'B', 5, 1), ('S203B4', 'S2', '03', 'B', 4, 1) END")
        ' Show is not modal, so control returns at once and escolha can drive the dialog. The
        ' dialog is returned still open for the caller's Using to dispose.
        Dim dlg As New FormSelecionaLocalizacao(localizacao, rececao)
        dlg.Show()
        escolha(dlg)
        Return dlg
    End Function

    <Fact>
    Public Sub SelecionaLocalizacao_PorBotoesOuCodigo_DevolveOsQuatroCodigosComOK()
        ' Each button in a panel carries its code in Tag; Single fails the test when no button, or
        ' more than one, has that code.
        Dim clicar = Sub(flp As FlowLayoutPanel, tag As String) flp.Controls.Cast(Of Button).Single(Function(b) CStr(b.Tag) = tag).PerformClick()
        Using dlg = Pedir("", Sub(d)
                                  clicar(d.flpArmazem, "S1") : clicar(d.flpEstante, "03") : clicar(d.flpPosicao, "B") : clicar(d.flpNivel, "5")
                                  d.btnConfirmar.PerformClick()
                              End Sub)
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
            Assert.Equal({"S1", "03", "B", "5"}, {dlg.codArmazem, dlg.codEstante, dlg.codPosicao, dlg.codNivel})
        End Using

        ' The key handler is invoked by name through Chamar with an Enter KeyEventArgs, as if
        ' Enter were pressed in txtLocalizacao.
        Dim enter = Sub(d As FormSelecionaLocalizacao, codigo As String)
                        d.txtLocalizacao.Text = codigo
                        Chamar(d, "txtLocalizacao_KeyDown", d.txtLocalizacao, New KeyEventArgs(Keys.Enter))
                    End Sub
        ' Typed whole, S103B4 is split into warehouse S1, shelf 03, position B and level 4,
        ' matching the seeded row.
        Using dlg = Pedir("", Sub(d) enter(d, "S103B4"))
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
            Assert.Equal({"S1", "03", "B", "4"}, {dlg.codArmazem, dlg.codEstante, dlg.codPosicao, dlg.codNivel})
        End Using

        ' Um código que não existe fica recusado com a mensagem e o diálogo continua aberto
        Dim msgs As List(Of String) = Nothing
        ' S103B9 names a level that is not seeded, so the box says "Nivel inválido", the dialog
        ' keeps no result and codNivel stays empty.
        Using dlg = Pedir("", Sub(d) msgs = Responder(MsgBoxResult.Ok, Sub() enter(d, "S103B9")))
            Assert.Contains("Nivel inválido", msgs.Single())
            Assert.Equal(DialogResult.None, dlg.DialogResult)
            Assert.Equal("", dlg.codNivel)
        End Using

        ' Na receção só servem os armazéns de receção, também escritos no código
        Using dlg = Pedir("", Sub(d) enter(d, "S103B4"), True)
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
        End Using
        ' S2 has bitRececao = 0, so in reception mode its otherwise valid code is refused with
        ' "Armazém inválido" and no warehouse code is returned.
        Using dlg = Pedir("", Sub(d) msgs = Responder(MsgBoxResult.Ok, Sub() enter(d, "S203B4")), True)
            Assert.Contains("Armazém inválido", msgs.Single())
            Assert.Equal(DialogResult.None, dlg.DialogResult)
            Assert.Equal("", dlg.codArmazem)
        End Using
    End Sub

End Class
