Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Tile

''' <summary>
''' FormProduto2 (operações de uma peça encomendada, equipamentos, novo componente), FormMapas (mapa sobre uma vista
''' da base de dados, vista pessoal com filtros) e FormCentroAcoes (ações registadas).
''' </summary>
Public Class ProdutoMapasTests

    ''' <summary>
    ''' Seeds shared data only when operation T_CORTE is missing, so all of it is inserted together
    ''' or none of it is. The data is the operation, two equipment items, an active mold and a
    ''' deleted one, and customer order ECL.2024.7 with lines T_P100 (10 units) and T_P200 (5
    ''' units).
    ''' </summary>
    Public Sub New()
        Arranque.Iniciar()
        If CInt(Escalar("SELECT COUNT(*) FROM Tbl_Operacoes WHERE strCodigo = 'T_CORTE'")) = 0 Then
            Escalar("INSERT INTO Tbl_Operacoes (strCodOperacao, strCodigo, strDescricao, bitEliminado) VALUES ('T_CORTE', 'T_CORTE', 'Corte', 0)")
            Escalar("INSERT INTO Tbl_Equipamentos (strCodigo, strDescricao, bitInativo) VALUES ('T_EQ1', 'Serrote', 0), ('T_EQ2', 'Rebarbadora', 0)")
            Escalar("INSERT INTO Tbl_Moldes (strCodigo, strDescricao, bitEliminado) VALUES ('T_MD1', 'Molde', 0), ('T_MD9', 'Antigo', 1)")
            Escalar("INSERT INTO Mov_EncomendasCliente_Cab (strTipoDoc, strAno, intNumero, strNumero, strNumExterno, bitEliminado) VALUES ('ECL', '2024', 7, 'ECL.2024.7', 'REF-T', 0)")
            ' Both delivery dates fall in 2030, the range that the map tests filter on.
            Escalar("INSERT INTO Mov_EncomendasCliente_Lin (strTipoDoc, strAno, intNumero, intPosicao, strCodArtigo, strDescricaoArtigo, fltQtd, dtmDataEntrega) VALUES " &
                    "('ECL', '2024', 7, 1, 'T_P100', 'Suporte', 10, '2030-06-30'), ('ECL', '2024', 7, 2, 'T_P200', 'Tampa', 5, '2030-07-15')")
        End If
    End Sub

    ''' <summary>
    ''' Saves an operation of an ordered part with times, cost and mold, then adds two equipment
    ''' rows and saves again.
    ''' </summary>
    <Fact>
    Public Sub Produto_OperacaoDaPecaGravaComDoisEquipamentos()
        Using f As New FormProduto2
            f.Show()
            Dim artigos = CType(Campo(f, "gc_tvArtigos"), TileView)
            ' Focusing the part loads its description into lblDescPeca_Edit.
            artigos.FocusedRowHandle = artigos.LocateByValue("CodArtigo", "T_P100")
            Assert.Equal("Suporte", CType(Campo(f, "lblDescPeca_Edit"), LabelControl).Text)
            Dim operacoes = CType(Campo(f, "gc_tvOperacoes"), TileView)
            operacoes.FocusedRowHandle = operacoes.LocateByValue("Código", "T_CORTE")
            CType(Campo(f, "txtPessoas"), CalcEdit).Value = 2
            CType(Campo(f, "txtTempoPeca"), CalcEdit).Value = 1.5D
            CType(Campo(f, "txtTempoSetup"), CalcEdit).Value = 10
            CType(Campo(f, "txtCusto"), CalcEdit).Value = 12.5D
            ' O molde escolhe-se da lista que a abertura carrega: só os moldes ativos
            Dim moldes = CType(Campo(f, "glueMoldes"), GridLookUpEdit)
            ' The popup is opened before reading DataSource, which holds T_MD1 and not the deleted
            ' T_MD9.
            moldes.ShowPopup()
            Dim lista = CType(moldes.Properties.DataSource, List(Of Class_SolretorMolde))
            Assert.Contains(lista, Function(m) m.codigo = "T_MD1")
            Assert.DoesNotContain(lista, Function(m) m.codigo = "T_MD9")
            moldes.ClosePopup()
            moldes.EditValue = "T_MD1"
            CType(Campo(f, "btnGravarOperacao"), SimpleButton).PerformClick()
            ' The 1.5 typed as time per piece is stored on the Tbl_Artigos_Compostos row with
            ' intTipo = 1.
            Assert.Equal(1.5, CDbl(Escalar("SELECT fltTempoPeca FROM Tbl_Artigos_Compostos WHERE strCodArtigo = 'T_P100' AND strCodComposto = 'T_CORTE' AND intTipo = 1")))
            Assert.Equal("T_MD1", Escalar("SELECT strMolde FROM Tbl_Artigos_Compostos WHERE strCodArtigo = 'T_P100' AND strCodComposto = 'T_CORTE'"))

            ' Gravada, a operação passa a ter equipamentos: dois, cada um na sua linha (Class_SolretorComponente.Equipamento.isNew)
            Dim equipamentos = CType(CType(Campo(f, "gcEquipamentos"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            ' Rows go straight into the grid's DataTable in its column order: code, description,
            ' quantity and two flags.
            equipamentos.Rows.Add("T_EQ1", "Serrote", 2D, False, False)
            equipamentos.Rows.Add("T_EQ2", "Rebarbadora", 1D, True, False)
            CType(Campo(f, "btnGravarOperacao"), SimpleButton).PerformClick()
            ' The second save writes one row per equipment item, and T_EQ2 keeps its quantity of
            ' 1. The grid still shows both rows.
            Assert.Equal(2, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Operacoes_Equipamentos WHERE strArtigo = 'T_P100' AND strOperacao = 'T_CORTE'")))
            Assert.Equal(1.0, CDbl(Escalar("SELECT fltQtd FROM Tbl_Operacoes_Equipamentos WHERE strArtigo = 'T_P100' AND strEquipamento = 'T_EQ2'")))
            Assert.Equal(2, CType(Campo(f, "gc_gvEquipamentos"), GridView).RowCount)
        End Using
    End Sub

    ''' <summary>Prepara no separador de corte uma linha de stock de 500 x 300 da chapa MT_CH sob a operação dada.</summary>
    Private Shared Sub CorteDeStock(f As FormProduto2, operacao As String, pecas As Integer)
        Dim operacoes = CType(Campo(f, "gc_tvOperacoes"), TileView)
        operacoes.FocusedRowHandle = operacoes.LocateByValue("Código", operacao)
        Dim formatos = CType(Campo(f, "gc_tvFormatos"), TileView)
        formatos.FocusedRowHandle = formatos.LocateByValue("Código", "T_CH")
        ' It is called after format T_CH is focused, so it runs against that format.
        Chamar(f, "AtualizarNomesDimensoes")
        CType(Campo(f, "XtraTabControl1"), DevExpress.XtraTab.XtraTabControl).SelectedTabPage = CType(Campo(f, "tnpCorte"), DevExpress.XtraTab.XtraTabPage)
        CType(Campo(f, "lblComponente"), LabelControl).Text = "MT_CH"
        Chamar(f, "CarregarGrelhaDimensoes")
        ' Loads the stock grid for the sheet article MT_CH-2000X1000. The two Nothing arguments
        ' are passed as the handler expects.
        Chamar(f, "CarregarGrelhaStocks", "MT_CH-2000X1000", Nothing, Nothing)
        CType(Campo(f, "txtQtdPecas"), CalcEdit).Value = pecas
        CType(Campo(f, "txtD1_Corte"), CalcEdit).Value = 500
        CType(Campo(f, "txtD2_Corte"), CalcEdit).Value = 300
        ' "STOCK" takes the material from stock. The test later switches to "ENC" to get a
        ' requisition instead.
        CType(Campo(f, "rgStock"), RadioGroup).EditValue = "STOCK"
    End Sub

    ''' <summary>
    ''' A cut from stock reserves the SSCC, a cut by order creates a requisition, removing lines
    ''' undoes each effect, and the same material under another operation counts its pieces only
    ''' there.
    ''' </summary>
    <Fact>
    Public Sub Produto_DetalheDeCorteReservaSSCCouRequisitaNumaTransacao()
        ' T_SOLDA may already exist from another test, hence the guard.
        Escalar("IF NOT EXISTS (SELECT * FROM Tbl_Operacoes WHERE strCodigo = 'T_SOLDA') INSERT INTO Tbl_Operacoes (strCodOperacao, strCodigo, strDescricao, bitEliminado) VALUES ('T_SOLDA', 'T_SOLDA', 'Solda', 0)")
        ' Seeds format T_CH with two dimensions, a requisition type TRQ whose initial state is the
        ' highest state id, and SSCC T_SSCC1 holding 5000 of the sheet with nothing reserved.
        Escalar("INSERT INTO Tbl_Formatos (strCodigo, strDescricao, bitEliminado) VALUES ('T_CH', 'Chapa', 0); " &
                "INSERT INTO Tbl_Formatos_Dimensoes (strCodDimensao, intNumDimensao, strDescDimensao, strCodFormato) VALUES ('COMP', 1, 'Comprimento', 'T_CH'), ('LARG', 2, 'Largura', 'T_CH'); " &
                "INSERT INTO Tbl_TiposDocumentos_Estados (strTipoDoc, strEstado, bitAtivo, intOrdem, bitEliminado) VALUES ('TRQ', 'Aberta', 1, 1, 0); " &
                "INSERT INTO Tbl_TiposDocumentos (strAbreviatura, strDescricao, bitDispRequisicoes, bitDefault, intEntidade, intIdEstadoInicial, bitEliminado) VALUES ('TRQ', 'Req', 1, 1, 1, (SELECT MAX(intId) FROM Tbl_TiposDocumentos_Estados), 0); " &
                "INSERT INTO Mov_SSCC_Cab (strIA_00_SSCC, strArtigoCodigo, fltQuantidadeInicial, fltQtdActual, fltQtdReservada, bitEliminado) VALUES ('T_SSCC1', 'MT_CH-2000X1000', 5000, 5000, 0, 0)")
        ' The sheet is 2000 by 1000, and only its COMP dimension is marked as Stock.
        Dim chapa As New Class_SolretorArtigo With {.Codigo = "MT_CH-2000X1000", .Descricao = "Chapa", .CodFormato = "T_CH", .CodUnidadeStock = "M", .CodUnidadeCompra = "M", .IdEntidadeFornecedora = 1}
        chapa.Dimensoes.Add(New Class_SolretorArtigo.Dimensao With {.Artigo = chapa.Codigo, .Formato = "T_CH", .Numero = 1, .Codigo = "COMP", .Descricao = "Comprimento", .Valor = 2000, .Stock = True})
        chapa.Dimensoes.Add(New Class_SolretorArtigo.Dimensao With {.Artigo = chapa.Codigo, .Formato = "T_CH", .Numero = 2, .Codigo = "LARG", .Descricao = "Largura", .Valor = 1000})
        Assert.True(chapa.grava(""))
        Using f As New FormProduto2
            f.Show()
            Dim artigos = CType(Campo(f, "gc_tvArtigos"), TileView)
            artigos.FocusedRowHandle = artigos.LocateByValue("CodArtigo", "T_P200")
            CorteDeStock(f, "T_CORTE", 4)
            ' The answer is preset to OK before the click. The empty join of Mensagens shows that
            ' no box appeared.
            ResponderMensagens(DialogResult.OK)
            CType(Campo(f, "btnAdicionarDetalhe"), SimpleButton).PerformClick()
            Assert.Equal("", String.Join("|", Mensagens))
            ' O SSCC do detalhe grava-se na mesma transação (Class_SolretorComponente.vb GravarListaSSCCs)
            Assert.Equal("T_SSCC1", Escalar("SELECT s.strSSCC FROM Tbl_Artigos_Compostos_Corte_SSCC s JOIN Tbl_Artigos_Compostos_Corte k ON k.intId = s.intIdArtigoCompCorte JOIN Tbl_Artigos_Compostos_Dimensoes d ON d.intId = k.intIdArtigoCompDim WHERE d.strCodArtigo = 'T_P200'"))
            ' The save leaves 2000 of the SSCC's 5000 reserved.
            Assert.Equal(2000.0, CDbl(Escalar("SELECT fltQtdReservada FROM Mov_SSCC_Cab WHERE strIA_00_SSCC = 'T_SSCC1'")))

            ' Switching to "ENC" with a due date 30 days ahead and 2 pieces makes the next detail
            ' a requisition, so the cut grid holds two rows.
            CType(Campo(f, "rgStock"), RadioGroup).EditValue = "ENC"
            CType(Campo(f, "dtpDataLimite"), DateEdit).EditValue = Date.Today.AddDays(30)
            CType(Campo(f, "txtQtdPecas"), CalcEdit).Value = 2
            CType(Campo(f, "btnAdicionarDetalhe"), SimpleButton).PerformClick()
            Dim corte = CType(Campo(f, "gc_gvCorte"), GridView)
            Assert.Equal(2, corte.RowCount)
            ' Row 0 carries the requisition document, whose number starts with "TRQ-". One
            ' requisition line exists for the sheet.
            Dim requisicao = CStr(corte.GetRowCellValue(0, "Doc. Requisição"))
            Assert.StartsWith("TRQ-", requisicao)
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Mov_RequisicoesPedidoCotacao_Lin WHERE strCodArtigo = 'MT_CH-2000X1000'")))

            ' Remover a linha requisitada (e anular a requisição)
            ResponderMensagens(DialogResult.Yes)
            ' The row handle travels in the menu item's Tag, and the preset answer is set back to
            ' None after the call.
            Chamar(f, "EliminarLinhaCorte", New DevExpress.Utils.Menu.DXMenuItem("Remover linha") With {.Tag = 0}, EventArgs.Empty)
            ResponderMensagens(DialogResult.None)
            Assert.Equal(1, corte.RowCount)
            ' No cut row keeps the requisition number once that line is removed.
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Artigos_Compostos_Corte WHERE strNumRequisicao = '" & requisicao & "'")))

            ' A última linha leva o componente, liberta a reserva e sai também da lista geral de corte
            ResponderMensagens(DialogResult.Yes)
            Chamar(f, "EliminarLinhaCorte", New DevExpress.Utils.Menu.DXMenuItem("Remover linha") With {.Tag = 0}, EventArgs.Empty)
            ResponderMensagens(DialogResult.None)
            ' With the last line gone, the reservation on T_SSCC1 drops back to 0 and the general
            ' cut grid is empty.
            Assert.Equal(0.0, CDbl(Escalar("SELECT fltQtdReservada FROM Mov_SSCC_Cab WHERE strIA_00_SSCC = 'T_SSCC1'")))
            Assert.Equal(0, CType(Campo(f, "gc_gvCorteGeral"), GridView).RowCount)

            ' O mesmo material noutra operação fica na linha de componente dessa operação, e só ela conta as suas peças
            CorteDeStock(f, "T_SOLDA", 1)
            Assert.Empty(Responder(MsgBoxResult.Ok, Sub() CType(Campo(f, "btnAdicionarDetalhe"), SimpleButton).PerformClick()))
            ' The dimension row points to the T_SOLDA component row, which counts 1 piece while
            ' the T_CORTE row counts 0.
            Dim solda = CInt(Escalar("SELECT intId FROM Tbl_Artigos_Compostos WHERE strCodArtigo = 'T_P200' AND strOperacao = 'T_SOLDA'"))
            Assert.Equal(solda, CInt(Escalar("SELECT intIdComposto FROM Tbl_Artigos_Compostos_Dimensoes WHERE strCodArtigo = 'T_P200'")))
            Assert.Equal(1, CInt(Escalar("SELECT intQtdPecas FROM Tbl_Artigos_Compostos WHERE intId = " & solda)))
            Assert.Equal(0, CInt(Escalar("SELECT intQtdPecas FROM Tbl_Artigos_Compostos WHERE strCodArtigo = 'T_P200' AND strOperacao = 'T_CORTE'")))
        End Using
    End Sub

    ''' <summary>
    ''' An internal operation with zero time per piece fails with msg_invalid_tempo_peca. Marking
    ''' the same operation as external lets it save.
    ''' </summary>
    <Fact>
    Public Sub Produto_OperacaoInternaSemTempoPorPeca_Recusada()
        Dim op As New Class_SolretorComponente.Operacao With {.Artigo = "T_P200", .Codigo = "T_CORTE", .Pessoas = 1, .TempoPeca = 0}
        Assert.False(op.Grava())
        Assert.Equal(Class_SolretorComponente.Operacao.Mensagens.msg_invalid_tempo_peca, op.message)
        op.Externo = True
        Assert.True(op.Grava())
    End Sub

    ''' <summary>
    ''' Saves the same component under two operations, updates one of them, and checks that removing
    ''' a cut line changes only the piece count of its own operation.
    ''' </summary>
    <Fact>
    Public Sub Produto_MesmoComponenteEmDuasOperacoes_GravarUmaMantemAOutra()
        Escalar("IF NOT EXISTS (SELECT * FROM Tbl_Operacoes WHERE strCodigo = 'T_SOLDA') INSERT INTO Tbl_Operacoes (strCodOperacao, strCodigo, strDescricao, bitEliminado) VALUES ('T_SOLDA', 'T_SOLDA', 'Solda', 0)")
        ' O ecrã grava o componente sob a operação focada: o mesmo componente numa linha por operação
        Dim corte As New Class_SolretorComponente With {.CodArtigo = "T_P300", .CodComponente = "T_CHAPA", .Qtd = 4, .QtdPecas = 2, .CodOperacao = "T_CORTE"}
        ' corte.message is the assert's text, so a failed save shows its reason.
        Assert.True(corte.grava(), corte.message)
        Dim solda As New Class_SolretorComponente With {.CodArtigo = "T_P300", .CodComponente = "T_CHAPA", .Qtd = 1, .QtdPecas = 1, .CodOperacao = "T_SOLDA"}
        Assert.True(solda.grava(), solda.message)
        Assert.Equal("T_SOLDA", solda.CodOperacao)
        ' Alterar a linha do corte (update) deixa a da solda como estava
        corte.Qtd = 6
        Assert.True(corte.grava(), corte.message)
        Assert.Equal(6.0, CDbl(Escalar("SELECT fltQtd FROM Tbl_Artigos_Compostos WHERE strCodArtigo = 'T_P300' AND strCodComposto = 'T_CHAPA' AND strOperacao = 'T_CORTE'")))
        Assert.Equal(1.0, CDbl(Escalar("SELECT fltQtd FROM Tbl_Artigos_Compostos WHERE strCodArtigo = 'T_P300' AND strCodComposto = 'T_CHAPA' AND strOperacao = 'T_SOLDA'")))
        ' Remover uma linha de corte da solda tira as peças à linha da solda, não à do corte
        Dim linha As New Class_SolretorComponente.Detalhe With {.IdComponente = solda.Id, .CodArtigo = "T_P300", .CodComponente = "T_CHAPA", .Qtd = 1}
        linha.DadosCorte.NumEncomenda = "T_ENC" : linha.DadosCorte.PosEncomenda = 1 : linha.DadosCorte.DataLimite = Date.Today
        Assert.True(linha.grava(), linha.message)
        Assert.True(linha.elimina(), linha.message)
        Assert.Equal(0, CInt(Escalar("SELECT intQtdPecas FROM Tbl_Artigos_Compostos WHERE strCodArtigo = 'T_P300' AND strCodComposto = 'T_CHAPA' AND strOperacao = 'T_SOLDA'")))
        Assert.Equal(2, CInt(Escalar("SELECT intQtdPecas FROM Tbl_Artigos_Compostos WHERE strCodArtigo = 'T_P300' AND strCodComposto = 'T_CHAPA' AND strOperacao = 'T_CORTE'")))
    End Sub

    ''' <summary>
    ''' Choosing a material in the new component dialog fills the code even though only the
    ''' materials list was loaded.
    ''' </summary>
    <Fact>
    Public Sub NovoComponente_EscolherMaterialSemFamiliasCarregadas_NaoFalha()
        Escalar("IF NOT EXISTS (SELECT * FROM Tbl_Materiais WHERE strCodigo = 'T_AL') INSERT INTO Tbl_Materiais (strCodigo, strDescricao, bitEliminado) VALUES ('T_AL', 'Alumínio', 0)")
        Using d As New DialogNovoComponente(False)
            d.Show()
            Dim materiais = CType(Campo(d, "glueMateriais"), GridLookUpEdit)
            ' Only CarregarMateriais runs before the choice.
            Chamar(d, "CarregarMateriais")
            materiais.Focus()
            materiais.EditValue = "T_AL"
            ' Picking T_AL yields a code in txtCodigo that starts with "MT_AL".
            Assert.StartsWith("MT_AL", CType(Campo(d, "txtCodigo"), TextEdit).Text)
        End Using
    End Sub

    ''' <summary>
    ''' Saves a map with two filters, checks the filter table and the data query, and loads a saved
    ''' WHERE clause back into the filter controls.
    ''' </summary>
    <Fact>
    Public Sub Mapas_VistaPessoalReabreComOsSeusFiltros()
        Dim mapa As New Class_SolretorMapa With {.Familia = "Testes", .Nome = "Peças sem árvore", .View = "USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore_SubPosicoes"}
        mapa.Filtros.Add(New Class_SolretorMapa.Filtro With {.NomeColuna = "Num", .TipoColuna = "nvarchar", .NomeFiltro = "Encomenda"})
        mapa.Filtros.Add(New Class_SolretorMapa.Filtro With {.NomeColuna = "DataEntrega", .TipoColuna = "datetime", .NomeFiltro = "Entrega"})
        mapa.Permissoes.Add(New Class_SolretorMapa.Permissao With {.IdPerfil = Class_SolretorGlobais.GlobalIdPerfil})
        Assert.True(mapa.grava(), mapa.message)
        Dim id As Integer = 0
        ' GetId writes the map's id into the variable it is given, which starts at 0.
        Class_SolretorMapa.GetId(id, "Testes", "Peças sem árvore")
        ' Os filtros do mapa e as restantes colunas da vista (a consulta de Class_SolretorMapa.GetFiltrosView)
        Dim filtros = Class_SolretorMapa.GetFiltrosView("USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore_SubPosicoes", id)
        Assert.Equal(2, filtros.Select("Selecionado = True").Length)
        Assert.Equal(5, filtros.Rows.Count)
        ' The two seeded lines of ECL.2024.7 are the rows the raw query returns.
        Assert.Equal(2, Class_SolretorMapa.GetMapaView("SELECT * FROM USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore_SubPosicoes WHERE [Num] LIKE 'ECL.2024.7'").Rows.Count)

        Using f As New FormMapas(True)
            f.Show()
            Chamar(f, "CarregarFiltros", "Testes", "Peças sem árvore")
            ' The WHERE text is read back into the controls: the Num control gets 'ECL.2024.7' and
            ' the date column picker gets DataEntrega.
            Chamar(f, "CarregarFiltrosView", " WHERE [DataEntrega] BETWEEN '2030-01-01T00:00:00' AND '2030-12-31T00:00:00' AND [Num] LIKE 'ECL.2024.7'")
            Dim lc = CType(Campo(f, "lcFiltros"), DevExpress.XtraLayout.LayoutControl)
            Assert.Equal("ECL.2024.7", lc.Controls.Cast(Of Control).First(Function(c) c.Name = "Num").Text)
            Assert.Equal("DataEntrega", CType(Campo(f, "glueColunaData"), GridLookUpEdit).EditValue)
        End Using
    End Sub

    ''' <summary>
    ''' Defines a map on the screen, opens and filters it, saves a personal view through the
    ''' "Guardar Vista" box, and checks that the view reopens with its filters.
    ''' </summary>
    <Fact>
    Public Sub Mapas_DefinirNoEcraEGuardarVistaPessoalQueReabreFiltrada()
        ' A view over four columns of the base view, for the map created here.
        Escalar("CREATE VIEW USR_SOLRETOR3_XX_LST_Linhas AS SELECT Num, Linha, Qtd, DataEntrega FROM USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore_SubPosicoes")
        Using f As New FormMapas(True)
            f.Show()
            ' Pumps messages while the named BackgroundWorker is busy, then once more so that its
            ' RunWorkerCompleted handler, posted to the UI thread, has run.
            Dim esperar = Sub(bw As String)
                              Do While CType(Campo(f, bw), ComponentModel.BackgroundWorker).IsBusy : Application.DoEvents() : Loop
                              Application.DoEvents()
                          End Sub
            ' The tree loads in the background when the form opens and must finish first.
            esperar("bwTreeMapas")
            ' Família nova escrita, nome, view; filtros Num e DataEntrega; perfil do utilizador
            CType(Campo(f, "glueFamilia"), GridLookUpEdit).EditValue = "Relatorios"
            CType(Campo(f, "txtNomeMapa"), TextEdit).EditValue = "Linhas"
            CType(Campo(f, "glueViews"), GridLookUpEdit).EditValue = "USR_SOLRETOR3_XX_LST_Linhas"
            Dim filtros = CType(Campo(f, "gc_gvFiltros"), GridView)
            filtros.SelectRow(filtros.LocateByValue("Coluna", "DataEntrega"))
            filtros.SelectRow(filtros.LocateByValue("Coluna", "Num"))
            filtros.SetRowCellValue(filtros.LocateByValue("Coluna", "Num"), "Filtro", "Encomenda")
            ' The first profile row gives the map a permission.
            CType(Campo(f, "gc_gvPerfis"), GridView).SelectRow(0)
            ResponderMensagens(DialogResult.OK)
            ' The click handler is called directly with OK preset. Mensagens stays empty, and the
            ' query saved is SELECT * over the view.
            Chamar(f, "btnCriar_Click", f, EventArgs.Empty)
            ResponderMensagens(DialogResult.None)
            Assert.Empty(Mensagens)
            Assert.Equal("SELECT * FROM USR_SOLRETOR3_XX_LST_Linhas", Escalar("SELECT strQuery FROM Tbl_Mapas_Listagens WHERE strFamiliaMapa = 'Relatorios' AND strNomeMapa = 'Linhas'"))
            Assert.Equal("Encomenda", Escalar("SELECT f.strNomeFiltro FROM Tbl_Mapas_Filtros f JOIN Tbl_Mapas_Listagens m ON m.intId = f.intIdMapa WHERE m.strNomeMapa = 'Linhas' AND f.strNomeColuna = 'Num'"))
            ' Creating a map reloads the tree in the background, and the new node can only be
            ' found after that.
            esperar("bwTreeMapas")

            ' Abrir o mapa, filtrar, e guardar a vista pessoal (caixa "Guardar Vista")
            Dim arvore = CType(Campo(f, "tlMapas"), DevExpress.XtraTreeList.TreeList)
            ' Focusing the "Linhas" node opens the map and builds its filter controls in
            ' lcFiltros.
            arvore.FocusedNode = arvore.FindNode(Function(n) CStr(n("col_mapa")) = "Linhas")
            Dim lc = CType(Campo(f, "lcFiltros"), DevExpress.XtraLayout.LayoutControl)
            lc.Controls.Cast(Of Control).First(Function(c) c.Name = "Num").Text = "ECL.2024.7"
            CType(Campo(f, "glueColunaData"), GridLookUpEdit).EditValue = "DataEntrega"
            CType(Campo(f, "dtpDataInicio"), DateEdit).EditValue = New Date(2030, 1, 1)
            CType(Campo(f, "dtpDataFim"), DateEdit).EditValue = New Date(2030, 12, 31)
            ' The filter runs on bwGridMapa and returns both seeded lines, whose due dates fall
            ' within 2030.
            CType(Campo(f, "btnAplicarFiltros"), SimpleButton).PerformClick()
            esperar("bwGridMapa")
            Assert.Equal(2, CType(Campo(f, "gc_gvMapa"), GridView).RowCount)
            ' "Guardar Vista" is modal, so PerformClick blocks. This Timer ticks on the modal loop
            ' every 100 ms until the box appears, then names the view "Semana" and closes the box
            ' with OK. Stopping the timer first keeps it from acting twice.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   Dim caixa = Application.OpenForms.OfType(Of XtraForm)().FirstOrDefault(Function(x) x.Text = "Guardar Vista")
                                   If caixa Is Nothing Then Return
                                   t.Stop()
                                   caixa.Controls.OfType(Of GridLookUpEdit)().First().EditValue = "Semana"
                                   caixa.DialogResult = DialogResult.OK
                               End Sub
            t.Start()
            CType(Campo(f, "btnGravar"), SimpleButton).PerformClick()
            t.Dispose()
            ' The saved view stores the Num filter in strFiltroAplicado.
            Assert.Contains("[Num] LIKE 'ECL.2024.7'", CStr(Escalar("SELECT strFiltroAplicado FROM Tbl_Mapas_Vistas WHERE strDescricao = 'Semana' AND strNomeMapa = 'Linhas'")))
            esperar("bwTreeMapas")

            ' A vista reabre com os seus filtros (a vista pendura-se no mapa com o nome dele, FormMapas.Eventos.vb)
            lc.Controls.Cast(Of Control).First(Function(c) c.Name = "Num").Text = ""
            arvore.FocusedNode = arvore.FindNode(Function(n) CStr(n("col_mapa")) = "Semana")
            Assert.Equal("Linhas", CType(Campo(f, "txtNomeMapa"), TextEdit).Text)
            ' Reopening loads the parent map "Linhas" and leaves exactly one Num control, holding
            ' 'ECL.2024.7'.
            Assert.Equal("ECL.2024.7", Assert.Single(lc.Controls.Cast(Of Control), Function(c) c.Name = "Num").Text)
            Assert.Equal("DataEntrega", CType(Campo(f, "glueColunaData"), GridLookUpEdit).EditValue)
        End Using
    End Sub

    ''' <summary>
    ''' Clique direito no nó (o menu que tlMapas_PopupMenuShowing monta), "Eliminar", resposta à confirmação e espera
    ''' que a árvore recarregue; devolve as mensagens mostradas.
    ''' </summary>
    Private Function EliminarNoMenu(f As FormMapas, no As String, resposta As MsgBoxResult) As List(Of String)
        Dim arvore = CType(Campo(f, "tlMapas"), DevExpress.XtraTreeList.TreeList)
        ' Builds the node menu the tree would pass, and the handler fills its items.
        Dim menu As New DevExpress.XtraTreeList.Menu.TreeListNodeMenu(arvore, NoDaArvore(f, no))
        Chamar(f, "tlMapas_PopupMenuShowing", arvore, New DevExpress.XtraTreeList.PopupMenuShowingEventArgs(menu, Point.Empty))
        ' Single requires exactly one "Eliminar" item. The texts returned are those of the boxes
        ' the click showed.
        Dim textos = Responder(resposta, Sub() menu.Items.Single(Function(i) i.Caption = "Eliminar").PerformClick())
        EsperarArvore(f)
        Return textos
    End Function

    Private Function NoDaArvore(f As FormMapas, no As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' Returns Nothing when no node has that col_mapa, which the tests use to check for
        ' removal.
        Return CType(Campo(f, "tlMapas"), DevExpress.XtraTreeList.TreeList).FindNode(Function(n) CStr(n("col_mapa")) = no)
    End Function

    ''' <summary>
    ''' Pumps messages until the tree reload finishes, then once more for its completion handler.
    ''' </summary>
    Private Sub EsperarArvore(f As FormMapas)
        Do While CType(Campo(f, "bwTreeMapas"), ComponentModel.BackgroundWorker).IsBusy : Application.DoEvents() : Loop
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Deleting a view from the tree menu asks first; No keeps everything, and Yes removes only
    ''' that view, leaving the map and its other view.
    ''' </summary>
    <Fact>
    Public Sub Mapas_EliminarVistaPeloMenuDaArvore()
        Dim mapa As New Class_SolretorMapa With {.Familia = "T_Vistas", .Nome = "Mapa com vistas", .View = "USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore_SubPosicoes"}
        mapa.Permissoes.Add(New Class_SolretorMapa.Permissao With {.IdPerfil = Class_SolretorGlobais.GlobalIdPerfil})
        Assert.True(mapa.grava(), mapa.message)
        For Each vista In {"Vista a apagar", "Vista que fica"}
            Assert.True(New Class_SolretorMapa.Vista With {.Familia = "T_Vistas", .NomeMapa = "Mapa com vistas", .NomeVista = vista}.grava())
        Next
        Using f As New FormMapas(True)
            f.Show()
            EsperarArvore(f)
            ' The confirmation names the full path, family > map > view, and answering No leaves
            ' the node and both rows in place.
            Assert.Equal({"Pretende eliminar 'T_Vistas > Mapa com vistas > Vista a apagar'?"}, EliminarNoMenu(f, "Vista a apagar", MsgBoxResult.No))
            Assert.NotNull(NoDaArvore(f, "Vista a apagar"))
            Assert.Equal(2, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Mapas_Vistas WHERE strNomeMapa = 'Mapa com vistas'")))
            EliminarNoMenu(f, "Vista a apagar", MsgBoxResult.Yes)
            Assert.Null(NoDaArvore(f, "Vista a apagar"))
            Assert.NotNull(NoDaArvore(f, "Vista que fica"))
            Assert.Equal("Vista que fica", Escalar("SELECT strDescricao FROM Tbl_Mapas_Vistas WHERE strNomeMapa = 'Mapa com vistas'"))
            ' The map itself is still there after its view is deleted.
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Mapas_Listagens WHERE strNomeMapa = 'Mapa com vistas'")))
        End Using
    End Sub

    ''' <summary>
    ''' Deleting a map removes its five related rows and leaves its sibling. Deleting the family
    ''' then removes the remaining map and the family's own row.
    ''' </summary>
    <Fact>
    Public Sub Mapas_EliminarMapaEFamiliaPeloMenuDaArvore()
        ' Each map gets one identifying column, one filter, one permission and one view, so linhas
        ' counts 5 for each.
        For Each nome In {"Mapa a apagar", "Mapa que fica"}
            Dim mapa As New Class_SolretorMapa With {.Familia = "T_Eliminar", .Nome = nome, .View = "USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore_SubPosicoes"}
            mapa.ColunasIdent.Add(New Class_SolretorMapa.ColunaIdentificadora With {.NomeColuna = "Num", .NomeFormulario = "Produto"})
            mapa.Filtros.Add(New Class_SolretorMapa.Filtro With {.NomeColuna = "Num", .TipoColuna = "nvarchar", .NomeFiltro = "Encomenda"})
            mapa.Permissoes.Add(New Class_SolretorMapa.Permissao With {.IdPerfil = Class_SolretorGlobais.GlobalIdPerfil})
            Assert.True(mapa.grava(), mapa.message)
            Assert.True(New Class_SolretorMapa.Vista With {.Familia = "T_Eliminar", .NomeMapa = nome, .NomeVista = "Vista de " & nome}.grava())
        Next
        Dim apagar As Integer = 0, fica As Integer = 0
        Class_SolretorMapa.GetId(apagar, "T_Eliminar", "Mapa a apagar")
        Class_SolretorMapa.GetId(fica, "T_Eliminar", "Mapa que fica")
        ' The family has its own row in Tbl_Mapas_Listagens, with a NULL family and the family
        ' name in strNomeMapa.
        Dim familia = CInt(Escalar("SELECT intId FROM Tbl_Mapas_Listagens WHERE strFamiliaMapa IS NULL AND strNomeMapa = 'T_Eliminar'"))
        ' O mapa, a coluna identificadora, o filtro, a permissão e a vista
        Dim linhas = Function(id As Integer, nome As String) CInt(Escalar(
            "SELECT (SELECT COUNT(*) FROM Tbl_Mapas_Listagens WHERE intId = " & id & ") + (SELECT COUNT(*) FROM Tbl_Mapas_Colunas_Identificadoras WHERE intIdMapa = " & id & ") + " &
            "(SELECT COUNT(*) FROM Tbl_Mapas_Filtros WHERE intIdMapa = " & id & ") + (SELECT COUNT(*) FROM Tbl_Mapas_Perfis WHERE intIdMapa = " & id & ") + " &
            "(SELECT COUNT(*) FROM Tbl_Mapas_Vistas WHERE strNomeMapa = '" & nome & "')"))
        Assert.Equal(5, linhas(apagar, "Mapa a apagar"))
        Using f As New FormMapas(True)
            f.Show()
            EsperarArvore(f)
            EliminarNoMenu(f, "Mapa a apagar", MsgBoxResult.No)
            ' Answering No keeps all 5 rows.
            Assert.Equal(5, linhas(apagar, "Mapa a apagar"))
            Assert.Equal({"Pretende eliminar 'T_Eliminar > Mapa a apagar'?"}, EliminarNoMenu(f, "Mapa a apagar", MsgBoxResult.Yes))
            Assert.Equal(0, linhas(apagar, "Mapa a apagar"))
            Assert.Equal(5, linhas(fica, "Mapa que fica"))
            Assert.Null(NoDaArvore(f, "Mapa a apagar"))
            Assert.NotNull(NoDaArvore(f, "Mapa que fica"))

            ' A família leva os seus mapas e depois a sua própria linha com as suas permissões; os outros mapas ficam
            Dim outros = CInt(Escalar("SELECT COUNT(*) FROM Tbl_Mapas_Listagens")) - 2
            Assert.Equal({"Pretende eliminar 'T_Eliminar'?"}, EliminarNoMenu(f, "T_Eliminar", MsgBoxResult.Yes))
            Assert.Equal(0, linhas(fica, "Mapa que fica"))
            ' The family's own row and its profile rows are gone too, so linhas gives 0 for its
            ' id.
            Assert.Equal(0, linhas(familia, "T_Eliminar"))
            Assert.Equal(outros, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Mapas_Listagens")))
            Assert.Null(NoDaArvore(f, "T_Eliminar"))
        End Using
    End Sub

    ''' <summary>
    ''' Inserts two actions, then checks the list, the text search and the tab list built from the
    ''' action forms.
    ''' </summary>
    <Fact>
    Public Sub CentroAcoes_ListaPesquisaESeparadores()
        Escalar("INSERT INTO Tbl_Notificacoes (strCodNotificacao, strDescricao, strFormAcao, strTipoAcao, strUtilizador, dtmDate) VALUES " &
                "('T1', 'Máquina M1', 'Gestão de Máquinas', 'Nova máquina', 'ADMN', GETDATE()), ('T2', 'Série S1', 'Gestão de Séries', 'Remoção de série', 'ADMN', GETDATE())")
        Using f As New FormCentroAcoes
            f.Show()
            Dim grelha = CType(Campo(f, "gridCentroAcao"), DevExpress.XtraGrid.GridControl)
            ' Older actions may exist, so at least 2 rows are expected.
            Assert.True(CType(grelha.DataSource, DataTable).Rows.Count >= 2)
            CType(Campo(f, "txtPesquisa"), TextEdit).Text = "Série S1"
            ' The search replaces the grid's DataTable, which then holds only T2.
            Assert.Equal("T2", CType(grelha.DataSource, DataTable).Rows(0)("Código"))
            Assert.Equal(1, CType(grelha.DataSource, DataTable).Rows.Count)
            Dim separadores = CType(CType(Campo(f, "glueSeparadores"), GridLookUpEdit).Properties.DataSource, DataTable)
            Assert.Contains(separadores.Rows.Cast(Of DataRow), Function(r) CStr(r("Separador")) = "Gestão de Séries")
        End Using
    End Sub

    <Fact>
    Public Sub CentroAcoes_RecolheFiltrosTiposDeAcaoEFechaComConfirmacao()
        ' Inserting and then deleting a print type is what puts "Remoção de tipo de impressão"
        ' among the action types checked below.
        Class_PlasImpressao.InsertQuery("T_IMP", "Tampografia")
        Class_PlasImpressao.DeleteQuery("T_IMP", "Tampografia")
        Using f As New FormCentroAcoes
            f.Show()
            Dim painel = CType(Campo(f, "pnlFiltros"), Panel), filtros = CType(Campo(f, "btnFiltros"), Button)
            ' The first click collapses the filter panel to the left of the grid, and the second
            ' restores it to 278 wide.
            filtros.PerformClick()
            Assert.True(painel.Right < CType(Campo(f, "gridCentroAcao"), Control).Left)
            filtros.PerformClick()
            Assert.Equal(278, painel.Width)
            Dim tipos = CType(CType(Campo(f, "glueTiposAcao"), GridLookUpEdit).Properties.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Tipo de Ação"))).ToList()
            Assert.Contains("Remoção de tipo de impressão", tipos)
            ' Each action type appears once in the list.
            Assert.Equal(tipos.Distinct().Count(), tipos.Count)
            ResponderMensagens(DialogResult.No)
            ' With No preset the form stays open. With Yes it closes, and Mensagens holds one
            ' entry, the exit question.
            CType(Campo(f, "btnClose"), Button).PerformClick()
            Assert.True(f.Visible)
            ResponderMensagens(DialogResult.Yes)
            CType(Campo(f, "btnClose"), Button).PerformClick()
            Assert.False(f.Visible)
            Assert.Equal("Tem a certeza que pretende sair do Centro de Ações?", Mensagens.Single())
            ResponderMensagens(DialogResult.None)
        End Using
    End Sub

End Class
