Imports DevExpress.XtraEditors

''' <summary>Dados mestre dos artigos: FormCategorias, FormColoracoes, FormTiposComponente, FormMateriais, FormFormatos,
''' FormEmbalamento e FormConversaoUnidades, abertos como o arranque os abre.</summary>
Public Class ArtigosTests

    ''' <summary>
    ''' Iniciar fills the shared globals only on its first call; the assembly disables parallel
    ''' tests, so the screens never share them at the same time.
    ''' </summary>
    Public Sub New()
        Arranque.Iniciar()
    End Sub

    ''' <summary>Carrega no botão respondendo com a resposta dada a cada mensagem; devolve os textos mostrados.</summary>
    Private Shared Function Clicar(ecra As Form, botao As String, Optional resposta As DialogResult = DialogResult.Yes) As List(Of String)
        ' The answerer is armed before the click because the click blocks inside the modal message
        ' box until the 100 ms timer closes it with this result.
        ResponderMensagens(resposta)
        CType(Campo(ecra, botao), SimpleButton).PerformClick()
        ' Copied before disarming, because every ResponderMensagens call clears Mensagens,
        ' including the None call that follows.
        Dim textos = Mensagens.ToList()
        ResponderMensagens(DialogResult.None)
        Return textos
    End Function

    Private Shared Sub Escrever(ecra As Form, ParamArray campos As String())
        ' The arguments are read as name and value pairs, so their count must be even. For example
        ' ("txtCodigo", "CA1", "txtDescricao", "X") sets two controls; with an odd count, campos(i
        ' + 1) is out of range.
        For i = 0 To campos.Length - 1 Step 2
            CType(Campo(ecra, campos(i)), Control).Text = campos(i + 1)
        Next
    End Sub

    <Fact>
    Public Sub Categorias_CriarEditarEliminar_RecusaCodigoVazioEDuplicado()
        Using ecra As New FormCategorias(True)
            Abrir(ecra)
            For Each c In {"CA1", "CA2"}
                Clicar(ecra, "sbNovaLinha")
                Escrever(ecra, "txtCodigo", c, "txtDescricao", "Categoria " & c)
                ' An empty list means the save raised no message box.
                Assert.Empty(Clicar(ecra, "sbGravar"))
            Next
            Clicar(ecra, "sbNovaLinha")
            Escrever(ecra, "txtCodigo", "CA1", "txtDescricao", "Outra")
            ' A repeated code must raise exactly one message. OK closes it, and the new row stays
            ' in the editors for the next attempts.
            Assert.Single(Clicar(ecra, "sbGravar", DialogResult.OK))
            Escrever(ecra, "txtCodigo", "", "txtDescricao", "Sem código")
            Assert.Single(Clicar(ecra, "sbGravar", DialogResult.OK))
            Escrever(ecra, "txtCodigo", "   ")
            ' A code of only spaces must show exactly the screen's own msg_cod_n_valido text, read
            ' from the form by reflection.
            Assert.Equal({CStr(Campo(ecra, "msg_cod_n_valido"))}, Clicar(ecra, "sbGravar", DialogResult.OK))
            ' Only the first two saves reached the table, so LIKE 'CA%' counts CA1 and CA2.
            Assert.Equal(2, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Artigos_Categorias WHERE StrCodigo LIKE 'CA%'")))

            ' Focar first sets podeMudarSelecao, so the screen accepts the row change, and then
            ' moves the focus to the row whose col_codigo is CA1.
            Focar(ecra, "col_codigo", "CA1")
            Escrever(ecra, "txtDescricao", "Tintas")
            Clicar(ecra, "sbGravar")
            Assert.Equal("Tintas", Escalar("SELECT StrDescricao FROM Tbl_Artigos_Categorias WHERE StrCodigo = 'CA1'"))
            Focar(ecra, "col_codigo", "CA2")
            Clicar(ecra, "sbEliminar")
            ' Deleting keeps the row and only sets bitEliminado.
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Artigos_Categorias WHERE StrCodigo = 'CA2'")))
        End Using
    End Sub

    <Fact>
    Public Sub Coloracoes_CriarEditarEliminar_RecusaDuplicado()
        Using ecra As New FormColoracoes(True)
            Abrir(ecra)
            For Each c In {"AZ", "VM"}
                Clicar(ecra, "btnNovo")
                Escrever(ecra, "txtCodigo", c, "txtDescricao", "Cor " & c, "txtPantone", c & " 100 C")
                Assert.Empty(Clicar(ecra, "btnGravar"))
            Next
            Clicar(ecra, "btnNovo")
            Escrever(ecra, "txtCodigo", "AZ", "txtDescricao", "Outra", "txtPantone", "1 C")
            ' The duplicate message is compared as the whole list, so exactly this one text is
            ' expected.
            Assert.Equal({"Já existe um item com a mesma chave primária"}, Clicar(ecra, "btnGravar", DialogResult.OK))

            Focar(ecra, "col_codigo", "AZ")
            Escrever(ecra, "txtPantone", "289 U")
            Clicar(ecra, "btnGravar")
            Assert.Equal("289 U", Escalar("SELECT strPantone FROM Tbl_Coloracoes WHERE strCodigo = 'AZ'"))
            Focar(ecra, "col_codigo", "VM")
            Clicar(ecra, "btnEliminar")
            Assert.True(CBool(Escalar("SELECT bitAnulado FROM Tbl_Coloracoes WHERE strCodigo = 'VM'")))
        End Using
    End Sub

    ''' <summary>Um tipo novo com um código existente é recusado como duplicado (antes corria CInt("")).</summary>
    <Fact>
    Public Sub TiposComponente_CriarEliminar_NovoComCodigoExistenteRecusado()
        Using ecra As New FormTiposComponente(True)
            Abrir(ecra)
            For Each c In {"TMP", "TEM"}
                Clicar(ecra, "sbNovalinha")
                Escrever(ecra, "txtCodigo", c, "txtDescricao", "Tipo " & c)
                ' Only TMP gets the checkbox ticked, and the query below expects
                ' bitCalculoPercentagem to follow it.
                ecra.chkMatPrima.Checked = c = "TMP"
                Assert.Empty(Clicar(ecra, "sbGravar"))
            Next
            Assert.True(CBool(Escalar("SELECT bitCalculoPercentagem FROM Tbl_TiposComponente WHERE strCodigo = 'TMP'")))
            Clicar(ecra, "sbNovalinha")
            Escrever(ecra, "txtCodigo", "TMP", "txtDescricao", "Outro")
            ' Assert.Single requires one message, and Contains lets that text carry more than the
            ' duplicate-key phrase.
            Assert.Contains("Já existe um item com a mesma chave primária", Assert.Single(Clicar(ecra, "sbGravar", DialogResult.OK)))
            ' The rejected save must leave the stored description of TMP as it was.
            Assert.Equal("Tipo TMP", Escalar("SELECT strDescricao FROM Tbl_TiposComponente WHERE strCodigo = 'TMP'"))

            Focar(ecra, "col_codigo", "TEM")
            Clicar(ecra, "sbEliminar")
            Assert.True(CBool(Escalar("SELECT bitInativo FROM Tbl_TiposComponente WHERE strCodigo = 'TEM'")))
        End Using
    End Sub

    ''' <summary>Eliminar um material elimina o material (antes eliminava o formato com o mesmo id).</summary>
    <Fact>
    Public Sub Materiais_CriarComTiposEliminar()
        Using ecra As New FormMateriais(True)
            Abrir(ecra)
            For Each c In {"MPP", "MPE"}
                Clicar(ecra, "btnNovo")
                Escrever(ecra, "txtCodigo", c, "txtDescricao", "Material " & c)
                Assert.Empty(Clicar(ecra, "btnGravar"))
            Next
            ' Focar passes the column name straight to LocateByValue, so this screen's grid is
            ' searched by "Código" rather than col_codigo.
            Focar(ecra, "Código", "MPP")
            Dim gv = ecra.gc_gvTipos
            ' The new type row goes into the detail grid of the focused material MPP.
            gv.AddNewRow()
            gv.SetRowCellValue(gv.FocusedRowHandle, "Código", "H")
            gv.SetRowCellValue(gv.FocusedRowHandle, "Descrição", "Homopolímero")
            gv.SetRowCellValue(gv.FocusedRowHandle, "Densidade", 0.905D)
            gv.SetRowCellValue(gv.FocusedRowHandle, "Default", True)
            ' UpdateCurrentRow commits the edited row to the grid's data before the save reads it.
            gv.UpdateCurrentRow()
            Clicar(ecra, "btnGravar")
            Assert.Equal(0.905, CDbl(Escalar("SELECT fltDensidade FROM Tbl_Materiais_Tipos WHERE strMaterial = 'MPP' AND strCodigo = 'H' AND bitDefault = 1")))

            ' Um tipo escondido pelo filtro da grelha continua gravado.
            Focar(ecra, "Código", "MPP")
            gv.AddNewRow()
            gv.SetRowCellValue(gv.FocusedRowHandle, "Código", "C")
            gv.SetRowCellValue(gv.FocusedRowHandle, "Descrição", "Copolímero")
            gv.SetRowCellValue(gv.FocusedRowHandle, "Densidade", 0.9D)
            gv.UpdateCurrentRow()
            Clicar(ecra, "btnGravar")
            Focar(ecra, "Código", "MPP")
            ' The filter leaves only the H row visible, and RowCount 1 confirms that C is hidden.
            gv.ActiveFilterString = "StartsWith([Código], 'H')"
            Assert.Equal(1, gv.RowCount)
            Clicar(ecra, "btnGravar")
            ' Saving while C is filtered out must still keep both types, so the count of rows not
            ' eliminated is 2.
            Assert.Equal(2, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Materiais_Tipos WHERE strMaterial = 'MPP' AND bitEliminado = 0")))

            ' This count is taken before deleting the material, so the check after the delete
            ' shows that no format changed. Both values are boxed scalars compared by
            ' Assert.Equal.
            Dim formatos = Escalar("SELECT COUNT(*) FROM Tbl_Formatos WHERE bitEliminado = 1")
            Focar(ecra, "Código", "MPE")
            Clicar(ecra, "btnEliminar")
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Materiais WHERE strCodigo = 'MPE'")))
            Assert.Equal(formatos, Escalar("SELECT COUNT(*) FROM Tbl_Formatos WHERE bitEliminado = 1"))
        End Using
    End Sub

    <Fact>
    Public Sub Formatos_CriarComImagemEDimensoes()
        Using ecra As New FormFormatos(True)
            Abrir(ecra)
            Clicar(ecra, "btnNovo")
            Escrever(ecra, "txtCodigo", "F1", "txtDescricao", "Formato 1")
            ' The 40x20 blank bitmap is only there so that imgImagem is stored as non-null.
            CType(Campo(ecra, "pbImagem"), PictureEdit).Image = New Bitmap(40, 20)
            Assert.Empty(Clicar(ecra, "btnGravar"))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Formatos WHERE strCodigo = 'F1' AND imgImagem IS NOT NULL")))

            Focar(ecra, "col_codigo", "F1")
            ' Focusing the saved row must load the image back into the editor.
            Assert.NotNull(CType(Campo(ecra, "pbImagem"), PictureEdit).Image)
            Dim gv = ecra.gc_gvDimensoes
            ' The dimensions grid already has rows for F1 without the test adding any, and the
            ' save must write them to Tbl_Formatos_Dimensoes.
            Assert.True(gv.RowCount > 0)
            Clicar(ecra, "btnGravar")
            Assert.True(CInt(Escalar("SELECT COUNT(*) FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = 'F1'")) > 0)
        End Using
    End Sub

    <Fact>
    Public Sub Embalamento_BotoesCriamEditamEliminamEReativam()
        ' The type and articles are inserted through Escalar (ExecuteScalar runs the INSERT and
        ' returns nothing) before the screen is created, so the data exists when it loads.
        Escalar("INSERT INTO Tbl_TiposComponente (strCodigo, strDescricao, bitEmbalamento) VALUES ('TEMB', 'Embalagem', 1)")
        Escalar("INSERT INTO Tbl_Artigos (strCodArtigo, strNomeArtigo, bitInativo, strTipoComponente) VALUES ('ECX', 'Caixa', 0, 'TEMB'), ('EPL', 'Palete', 0, 'TEMB')")
        Using ecra As New FormEmbalamento()
            Abrir(ecra)
            For Each c In {"ECX", "EPL"}
                Clicar(ecra, "sbNovaLinha")
                ' The lookup editors are set by their values directly instead of being chosen from
                ' a list.
                ecra.glueArtigos.EditValue = c
                ecra.chkInterno.Checked = True
                ecra.glueTipos.EditValue = "CX"
                Assert.Empty(Clicar(ecra, "sbGravar"))
            Next
            Clicar(ecra, "sbNovaLinha")
            ecra.glueArtigos.EditValue = "ECX"
            ecra.glueTipos.EditValue = "PAL"
            ' ECX was already saved, so a second packing with the same article must raise one
            ' message.
            Assert.Single(Clicar(ecra, "sbGravar", DialogResult.OK))
            ' The stored description is expected to equal the article name, and the rejected
            ' duplicate must not change it.
            Assert.Equal("Caixa", Escalar("SELECT strDescricao FROM Tbl_Embalamentos WHERE strCodigo = 'ECX'"))

            Focar(ecra, "col_codigo", "EPL")
            ecra.txtObs.Text = "Europeia"
            ' The first save is answered No and the second Yes, and only the value stored after
            ' both is checked.
            Clicar(ecra, "sbGravar", DialogResult.No)
            Clicar(ecra, "sbGravar")
            Assert.Equal("Europeia", Escalar("SELECT strObs FROM Tbl_Embalamentos WHERE strCodigo = 'EPL'"))
            Focar(ecra, "col_codigo", "EPL")
            Clicar(ecra, "sbEliminar")
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Embalamentos WHERE strCodigo = 'EPL'")))
            ' The grid filter is cleared before focusing, so it cannot keep LocateByValue from
            ' finding EPL after the delete.
            ecra.GridView1.ActiveFilterString = ""
            Focar(ecra, "col_codigo", "EPL")
            ResponderMensagens(DialogResult.Yes)
            ' Reactivation is a private context-menu handler, run through Chamar while any
            ' confirmation is answered Yes.
            Chamar(ecra, "MenuContexto_Reativar")
            ResponderMensagens(DialogResult.None)
            Assert.False(CBool(Escalar("SELECT bitEliminado FROM Tbl_Embalamentos WHERE strCodigo = 'EPL'")))
        End Using
    End Sub

    <Fact>
    Public Sub ConversaoUnidades_AdicionarEditarEliminar_RecusaParRepetido()
        Using ecra As New FormConversaoUnidades(True)
            ' Show is used instead of Abrir, so there is no wait for a bwDicionario here.
            ecra.Show()
            Dim gv = CType(Campo(ecra, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
            ' Each triple holds unit 1, unit 2 and the factor text, which CDec turns into a
            ' Decimal for the cell.
            For Each par In {({"KG", "UN", "2"}), ({"M", "M2", "3"})}
                gv.AddNewRow()
                gv.SetRowCellValue(gv.FocusedRowHandle, "Unidade 1", par(0))
                gv.SetRowCellValue(gv.FocusedRowHandle, "Unidade 2", par(1))
                gv.SetRowCellValue(gv.FocusedRowHandle, "Fator", CDec(par(2)))
                Assert.True(gv.UpdateCurrentRow())
            Next
            gv.AddNewRow()
            ' UN/KG is the reverse of the saved KG/UN pair and is expected to be refused as a
            ' repeated pair.
            gv.SetRowCellValue(gv.FocusedRowHandle, "Unidade 1", "UN")
            gv.SetRowCellValue(gv.FocusedRowHandle, "Unidade 2", "KG")
            ResponderMensagens(DialogResult.OK)
            ' UpdateCurrentRow returns False when the row fails validation; the message it raises
            ' is answered OK.
            Assert.False(gv.UpdateCurrentRow())
            ResponderMensagens(DialogResult.None)
            ' The refused row is cancelled so that the grid is no longer holding it when the save
            ' runs.
            gv.CancelUpdateCurrentRow()
            Clicar(ecra, "btnGravar", DialogResult.OK)
            Assert.Equal(2.0, CDbl(Escalar("SELECT fltFator FROM Tbl_Unidades_Conversao WHERE strCodUnidade1 = 'KG' AND strCodUnidade2 = 'UN'")))
        End Using
        ' A new instance of the screen reloads what the first one saved, so the rows found below
        ' are the stored KG and M pairs.
        Using ecra As New FormConversaoUnidades(True)
            ecra.Show()
            Dim gv = CType(Campo(ecra, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
            gv.AddNewRow()
            gv.SetRowCellValue(gv.FocusedRowHandle, "Fator", 5D)
            ' Responder arms the answerer, runs the action and returns the texts shown. It disarms
            ' in Finally, even when the assertion inside throws.
            Assert.Equal({"Unidades em falta."}, Responder(MsgBoxResult.Ok, Sub() Assert.False(gv.UpdateCurrentRow())))
            gv.CancelUpdateCurrentRow()
            gv.SetRowCellValue(gv.LocateByValue("Unidade 1", "M"), "Fator", 4D)
            gv.SetRowCellValue(gv.LocateByValue("Unidade 1", "KG"), "Eliminado", True)
            Clicar(ecra, "btnGravar", DialogResult.OK)
            Assert.Equal(4.0, CDbl(Escalar("SELECT fltFator FROM Tbl_Unidades_Conversao WHERE strCodUnidade1 = 'M'")))
            ' Ticking the Eliminado cell and saving stores the pair as flagged, not removed, so
            ' the query still finds the KG row.
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Unidades_Conversao WHERE strCodUnidade1 = 'KG'")))
        End Using
    End Sub

End Class
