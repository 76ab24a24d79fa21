Imports System.Reflection
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>Moldes, mãos robot, cavidades, tipos de ciclo, equipamentos e operações, abertos como o arranque os abre
''' (Traduzir = True, permissões do perfil).</summary>
Public Class MoldesTests

    ''' <summary>
    ''' Runs the start-up before each test, because xUnit creates a new instance for each one.
    ''' </summary>
    Public Sub New()
        Arranque.Iniciar()
    End Sub

    ''' <summary>
    ''' Finds a SimpleButton by its field name through Campo and clicks it, answering any message
    ''' box with resposta. The messages shown are discarded, and the default answer is Ok.
    ''' </summary>
    Private Shared Sub Clicar(ecra As Form, botao As String, Optional resposta As MsgBoxResult = MsgBoxResult.Ok)
        Responder(resposta, Sub() CType(Campo(ecra, botao), DevExpress.XtraEditors.SimpleButton).PerformClick())
    End Sub

    ''' <summary>
    ''' campos is read in pairs of field name and text. An odd count makes campos(i + 1) go out of
    ''' range. For example, ("txtCodigo", "TM1", "txtDescricao", "x") sets two controls.
    ''' </summary>
    Private Shared Sub Escrever(ecra As Form, ParamArray campos As String())
        For i = 0 To campos.Length - 1 Step 2
            CType(Campo(ecra, campos(i)), Control).Text = campos(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Creates a mold linked to a robot hand and to a machine, removes the robot hand link, edits
    ''' the mold and soft-deletes it.
    ''' </summary>
    <Fact>
    Public Sub Moldes_CriarComMaoRobotEMaquina_EditarEliminar()
        ' The robot hand is saved through its class and the machine through SQL, so both exist
        ' before the form loads its lists.
        Assert.True(New Class_SolretorMaoRobot With {.codigo = "TMR1", .descricao = "Mão teste"}.grava())
        Escalar("INSERT INTO Tbl_Maquinas (strCodigo, strDescricao) VALUES ('TMQ1', 'Máquina teste')")
        Using ecra As New FormMoldes(True)
            Abrir(ecra)
            ' The title checks that the form opens translated, since it was built with True.
            Assert.Equal("Gestão de Moldes", ecra.Text)
            Assert.Empty(Responder(MsgBoxResult.Ok, Sub() ecra.sbNovalinha.PerformClick()))
            Escrever(ecra, "txtCodigo", "TM1", "txtDescricao", "Molde teste", "txtCavidades", "4")
            ecra.tabPane.SelectedPage = ecra.tnpMaosRobot
            ecra.glueMaosRobot.EditValue = "TMR1"
            ecra.sbAdicionar.PerformClick()
            ' Selecting the TMQ1 row in the machines grid is what writes the Tbl_Moldes_Maquina
            ' link checked below.
            Dim gvm = CType(Campo(ecra, "gc_gvMaquinas"), GridView)
            gvm.SelectRow(gvm.LocateByValue("col_cod_maquina", "TMQ1"))
            Assert.Empty(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Assert.Equal(4, CInt(Escalar("SELECT intCavidade FROM Tbl_Moldes WHERE strCodigo = 'TM1'")))
            Assert.Equal("TMR1", Escalar("SELECT strMaoRobot FROM Tbl_Moldes_MaosRobot WHERE strMolde = 'TM1' AND bitEliminado = 0"))
            Assert.Equal("TMQ1", Escalar("SELECT strMaquina FROM Tbl_Moldes_Maquina WHERE strMolde = 'TM1'"))

            Focar(ecra, "col_codigo", "TM1")
            ' MenuContextoMR_Eliminar acts on the focused robot hand row, which is row 0 here. It
            ' asks for confirmation and only flags the link.
            CType(Campo(ecra, "gc_gvMaosRobot"), GridView).FocusedRowHandle = 0
            Responder(MsgBoxResult.Yes, Sub() Chamar(ecra, "MenuContextoMR_Eliminar"))
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Moldes_MaosRobot WHERE strMolde = 'TM1' AND strMaoRobot = 'TMR1'")))
            Escrever(ecra, "txtDescricao", "Molde alterado")
            ' Saving over an existing mold asks for confirmation, answered Yes.
            Clicar(ecra, "sbGravar", MsgBoxResult.Yes)
            Assert.Equal("Molde alterado", Escalar("SELECT strDescricao FROM Tbl_Moldes WHERE strCodigo = 'TM1'"))

            Focar(ecra, "col_codigo", "TM1")
            ' Deleting a mold sets bitEliminado and does not remove the row.
            Clicar(ecra, "sbEliminar", MsgBoxResult.Yes)
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Moldes WHERE strCodigo = 'TM1'")))
        End Using
    End Sub

    ''' <summary>
    ''' Checks the three refusals on save, an empty code, a repeated code and no right to create,
    ''' and that editing still works without the right to create.
    ''' </summary>
    <Fact>
    Public Sub Moldes_CodigoVazioRepetidoESemDireitoDeCriar_Recusados()
        Using ecra As New FormMoldes(True)
            Abrir(ecra)
            Clicar(ecra, "sbNovalinha")
            Escrever(ecra, "txtDescricao", "Sem código")
            ' With no code, the save returns just the form's msg_cod_n_valido text.
            Assert.Equal({CStr(Campo(ecra, "msg_cod_n_valido"))}, Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            ' Adding the code to the same pending line lets the save go through, which creates
            ' TM2.
            Escrever(ecra, "txtCodigo", "TM2")
            Clicar(ecra, "sbGravar")
            Clicar(ecra, "sbNovalinha")
            Escrever(ecra, "txtCodigo", "TM2", "txtDescricao", "Repetido")
            ' A second TM2 gets one refusal message, and the count stays at 1.
            Assert.Single(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Moldes WHERE strCodigo = 'TM2'")))

            ' Sem direito de criar: a inserção é recusada, a edição (direito de alterar) continua permitida
            ecra.GetType().GetField("criar", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(ecra, False)
            Escrever(ecra, "txtCodigo", "TM3")
            ' Saving the pending new line as TM3 now returns only msg_sem_perm_criar, and no row
            ' is inserted.
            Assert.Equal({CStr(Campo(ecra, "msg_sem_perm_criar"))}, Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Moldes WHERE strCodigo = 'TM3'")))
            Focar(ecra, "col_codigo", "TM2")
            Escrever(ecra, "txtDescricao", "Editado sem criar")
            ' An edit to an existing mold is still saved once it is confirmed.
            Clicar(ecra, "sbGravar", MsgBoxResult.Yes)
            Assert.Equal("Editado sem criar", Escalar("SELECT strDescricao FROM Tbl_Moldes WHERE strCodigo = 'TM2'"))
        End Using
    End Sub

    ''' <summary>
    ''' Creates robot hands, refuses a repeated code, edits one, and shows how deletion treats a
    ''' hand that is still linked to a mold.
    ''' </summary>
    <Fact>
    Public Sub MaosRobot_CriarEditarEliminar_DesassociaDoMolde()
        Using ecra As New FormMaosRobot(True)
            Abrir(ecra)
            For Each c In {"TMR2", "TMR3"}
                Clicar(ecra, "sbNovalinha")
                Escrever(ecra, "txtCodigo", c, "txtDescricao", "Mão " & c)
                Clicar(ecra, "sbGravar")
            Next
            Clicar(ecra, "sbNovalinha")
            Escrever(ecra, "txtCodigo", "TMR2", "txtDescricao", "Repetida")
            ' A repeated TMR2 gets one refusal message.
            Assert.Single(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Focar(ecra, "col_codigo", "TMR3")
            Escrever(ecra, "txtDescricao", "Mão alterada")
            Clicar(ecra, "sbGravar", MsgBoxResult.Yes)
            Assert.Equal("Mão alterada", Escalar("SELECT strDescricao FROM Tbl_MaosRobot WHERE strCodigo = 'TMR3'"))

            ' Ligada a um molde: recusar desassociar mantém-na; aceitar apaga a ligação e elimina-a
            Escalar("INSERT INTO Tbl_Moldes_MaosRobot (strMolde, strMaoRobot, bitEliminado) VALUES ('TMX', 'TMR2', 0)")
            Dim mao = Class_SolretorMaoRobot.getDados("TMR2"), ok As Boolean = True
            ' Answering No to the question about detaching makes elimina return False with
            ' msg_associated, and the hand stays active.
            Assert.Single(Responder(MsgBoxResult.No, Sub() ok = mao.elimina()))
            Assert.False(ok)
            Assert.Equal(Class_SolretorMaoRobot.Mensagens.msg_associated, mao.message)
            Assert.False(CBool(Escalar("SELECT bitEliminado FROM Tbl_MaosRobot WHERE strCodigo = 'TMR2'")))
            Focar(ecra, "col_codigo", "TMR2")
            ' Through the form with Yes, the hand is flagged as deleted and its mold links are
            ' removed from Tbl_Moldes_MaosRobot.
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_MaosRobot WHERE strCodigo = 'TMR2'")))
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Moldes_MaosRobot WHERE strMaoRobot = 'TMR2'")))
        End Using
    End Sub

    ''' <summary>
    ''' The cavity code is derived from the used and total values, and saving refuses a repeated
    ''' code or a used count above the total.
    ''' </summary>
    <Fact>
    Public Sub Cavidades_CriarComCodigoAutomatico_Inativar_RecusaRepetidaEUtilizadasAcimaDoTotal()
        Using ecra As New FormCavidades(True)
            Abrir(ecra)
            Escrever(ecra, "txtUtilizado", "3", "txtTotal", "8")
            ' The code is built as used/total, so 3 and 8 give "3/8" without anything being typed
            ' into txtCodigo.
            Assert.Equal("3/8", ecra.txtCodigo.Text)
            Clicar(ecra, "sbGravar")
            Assert.Equal(8, CInt(Escalar("SELECT intTotal FROM Tbl_Cavidades WHERE strCodigo = '3/8'")))
            Clicar(ecra, "sbNovaLinha")
            Escrever(ecra, "txtUtilizado", "3", "txtTotal", "8")
            ' The same 3 and 8 give "3/8" again, so the save returns one message.
            Assert.Single(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Clicar(ecra, "sbNovaLinha")
            Escrever(ecra, "txtUtilizado", "9", "txtTotal", "8")
            ' 9 used out of 8 is refused with one message, and no "9/8" row is written.
            Assert.Single(Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Cavidades WHERE strCodigo = '9/8'")))

            Focar(ecra, "col_codigo", "3/8")
            ' Inactivation is done through the checkbox and a save, and it is stored in
            ' bitInativo.
            ecra.chkInativo.Checked = True
            Clicar(ecra, "sbGravar")
            Assert.True(CBool(Escalar("SELECT bitInativo FROM Tbl_Cavidades WHERE strCodigo = '3/8'")))
        End Using
    End Sub

    ''' <summary>Os três ecrãs de código e descrição: criar dois, repetido recusado, editar, eliminar (inativa).</summary>
    <Theory>
    <InlineData(GetType(FormTiposCiclo), "Tbl_Moldes_TiposCiclo", "bitInativo")>
    <InlineData(GetType(FormEquipamentos), "Tbl_Equipamentos", "bitInativo")>
    <InlineData(GetType(FormOperacoes), "Tbl_Operacoes", "bitEliminado")>
    Public Sub CodigoDescricao_CriarEditarEliminar(tipo As Type, tabela As String, eliminado As String)
        ' Activator passes {True} to the form's one-Boolean constructor, the same as New
        ' FormX(True).
        Using ecra = CType(Activator.CreateInstance(tipo, New Object() {True}), Form)
            Abrir(ecra)
            Assert.True(CBool(Campo(ecra, "TRADUZIR")))
            For Each c In {"TX1", "TX2", "TX1"}
                Clicar(ecra, "sbNovalinha")
                Escrever(ecra, "txtCodigo", c, "txtDescricao", "Descrição " & c)
                ' FormOperacoes also needs people, time per piece and a minimum profitable
                ' quantity before it saves.
                If tipo Is GetType(FormOperacoes) Then Escrever(ecra, "txtPessoas", "2", "txtTempoPeca", "1", "txtQtdMinRentavel", "10")
                Clicar(ecra, "sbGravar")
            Next
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM " & tabela & " WHERE strCodigo = 'TX1'")))
            If tipo Is GetType(FormOperacoes) Then Escalar("UPDATE Tbl_Operacoes SET intSeccao = 3 WHERE strCodigo = 'TX2'")
            Focar(ecra, "col_codigo", "TX2")
            Escrever(ecra, "txtDescricao", "Alterada")
            ' The first confirmation is answered No and the second Yes. The description read back
            ' after that is "Alterada".
            Clicar(ecra, "sbGravar", MsgBoxResult.No)
            Clicar(ecra, "sbGravar", MsgBoxResult.Yes)
            Assert.Equal("Alterada", Escalar("SELECT strDescricao FROM " & tabela & " WHERE strCodigo = 'TX2'"))
            If tipo Is GetType(FormOperacoes) Then Assert.Equal(3, CInt(Escalar("SELECT intSeccao FROM Tbl_Operacoes WHERE strCodigo = 'TX2'")))
            Focar(ecra, "col_codigo", "TX1")
            Clicar(ecra, "sbEliminar", MsgBoxResult.Yes)
            ' The flag column depends on the table: bitInativo for cycle types and equipment,
            ' bitEliminado for operations.
            Assert.True(CBool(Escalar("SELECT " & eliminado & " FROM " & tabela & " WHERE strCodigo = 'TX1'")))
        End Using
    End Sub

End Class
