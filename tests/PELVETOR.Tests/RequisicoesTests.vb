Imports DevExpress.XtraGrid.Views.Grid

''' <summary>Requisições e pedidos de cotação: FormRequisicoes, FormRequisicao e FormPedidosCotacao, abertos como o arranque
''' os abre; os tipos de documento, artigos e a encomenda de cliente de que partem são feitos aqui.</summary>
Public Class RequisicoesTests

    ''' <summary>
    ''' Shared across instances, because xUnit builds a new instance of the class for each test; the
    ''' flag makes the seed SQL run only once per process, while `Arranque.Iniciar` still runs on
    ''' every construction.
    ''' </summary>
    Private Shared dados As Boolean

    Public Sub New()
        Arranque.Iniciar()
        If dados Then Return
        dados = True
        ' The flag is set before the batch runs, so if the batch throws, later tests do not retry
        ' it. The batch's UPDATE resets each type's initial state to the smallest id among that
        ' type's inserted states, so the link does not depend on which identity values the
        ' database hands out.
        Executar(DadosSql)
    End Sub

    ''' <summary>Tipos de documento e estados, artigos (um composto com um componente de formato), uma encomenda de cliente</summary>
    Private Const DadosSql As String = "
INSERT INTO Tbl_TiposDocumentos (strAbreviatura, strDescricao, bitDispRequisicoes, bitDispPedidosCotacao, bitDispCompras, bitDefault, intEntidade, intIdEstadoInicial, bitEliminado, intCasasDecimaisValorLinha, intCasasDecimaisValorTotal, intCasasDecimaisQtd, intCasasDecimaisPerc) VALUES
('REQ', 'Requisição', 1, 0, 0, 1, 2, 1, 0, 2, 2, 2, 2),
('PCO', 'Pedido de Cotação', 0, 1, 0, 1, 1, 3, 0, 2, 2, 2, 2),
('ECF', 'Encomenda a Fornecedor', 0, 0, 1, 1, 1, 5, 0, 2, 2, 2, 2);
INSERT INTO Tbl_TiposDocumentos_Estados (strTipoDoc, strEstado, bitAtivo, intOrdem, bitEliminado) VALUES
('REQ', 'Aberta', 1, 1, 0), ('REQ', 'Fechada', 1, 2, 0),
('PCO', 'Em cotação', 1, 1, 0), ('PCO', 'Concluído', 1, 2, 0),
('ECF', 'Pendente', 1, 1, 0);
UPDATE Tbl_TiposDocumentos SET intIdEstadoInicial = (SELECT MIN(intId) FROM Tbl_TiposDocumentos_Estados e WHERE e.strTipoDoc = strAbreviatura) WHERE strAbreviatura IN ('REQ', 'PCO', 'ECF');
INSERT INTO Tbl_Dimensoes (strCodUnidade, strCodigo, strDescricao) VALUES ('M', 'COMP', 'Comprimento'), ('M', 'LARG', 'Largura');
INSERT INTO Tbl_Formatos (strCodigo, strDescricao, bitEliminado) VALUES ('BARRA', 'Barra', 0);
INSERT INTO Tbl_Formatos_Dimensoes (strCodDimensao, intNumDimensao, strDescDimensao, strCodFormato) VALUES ('COMP', 1, 'Comprimento', 'BARRA'), ('LARG', 2, 'Largura', 'BARRA');
INSERT INTO Tbl_Artigos (strCodArtigo, strNomeArtigo, bitInativo, strCodUnidade, strCodUnidadeCompra, strFormato, strFamilia) VALUES
('PA01', 'Caixa montada', 0, 'UN', 'UN', NULL, 'PA'),
('MP01', 'Perfil de alumínio', 0, 'M', 'M', 'BARRA', 'MP'),
('MP02', 'Parafuso M6', 0, 'UN', 'UN', NULL, 'COMP'),
('EMB01', 'Caixa de cartão', 0, 'UN', 'UN', NULL, 'EMB');
INSERT INTO Tbl_Artigos_Dimensoes (strCodArtigo, intNumDimensao, strCodFormato, strCodDimensao, strDescDimensao, fltValor, bitStock, bitVariavel) VALUES
('MP01', 1, 'BARRA', 'COMP', 'Comprimento', 2, 1, 1), ('MP01', 2, 'BARRA', 'LARG', 'Largura', 0.05, 0, 0), ('MP02', 1, NULL, 'COMP', 'Comprimento', 0.03, 0, 0);
INSERT INTO Tbl_Artigos_Compostos (strCodArtigo, strCodComposto, intTipo, bitEliminado, fltQtd) VALUES
('PA01', 'MP01', 2, 0, 2), ('PA01', 'MP02', 2, 0, 8);
INSERT INTO Tbl_Artigos_Compostos_Dimensoes (strCodArtigo, strCodComposto, fltQtd, fltDim1, fltDim2) VALUES ('PA01', 'MP01', 2, 1.5, 0.05);
INSERT INTO Mov_EncomendasCliente_Cab (strCodEmp, strTipoDoc, strAno, intNumero, strNumero, strNumExterno, strCodCliente, dtmData, bitEliminado) VALUES
('PELV', 'ECL', '26', 1, 'ECL26/0001', 'PO-778', 'C001', '2026-12-01', 0);
INSERT INTO Mov_EncomendasCliente_Lin (fltQtd, fltQtdAnulada, strTipoDoc, strAno, intNumero, intPosicao, strCodEmp, strCodArtigo, strDescricaoArtigo, strCodUnidade, dtmDataEntrega) VALUES
(10, 0, 'ECL', '26', 1, 1, 'PELV', 'PA01', 'Caixa montada', 'UN', '2027-01-15'),
(4, 1, 'ECL', '26', 1, 2, 'PELV', 'PA01', 'Caixa montada', 'UN', '2027-02-15');"

    ''' <summary>
    ''' The whole batch is sent as one command over a fresh connection per call. It is used only to
    ''' seed data, and any SQL error surfaces as an exception in the constructor.
    ''' </summary>
    Private Shared Sub Executar(sql As String)
        Using cn As New SqlConnection(Arranque.Ligacao), cmd As New SqlCommand(sql, cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Corre a ação respondendo a cada MsgBox que ela abra; devolve os textos mostrados.</summary>
    Private Shared Function Responder(resposta As MsgBoxResult, acao As Action) As List(Of String)
        ' Texts are collected in the order the boxes were seen, one entry per box.
        Dim textos As New List(Of String)
        ' This is a Windows Forms timer, so Tick runs on the UI thread and only while messages are
        ' pumped. In practice it fires inside the modal loop of a box opened by `acao`, and it
        ' stops when the Using block disposes it after `acao` returns.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   ' The list is copied first because closing forms by setting
                                   ' DialogResult changes `Application.OpenForms` during the loop.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' Forms named "DialogForm" are always closed with OK,
                                       ' whatever `resposta` asks for.
                                       If f.GetType().Name = "DialogForm" AndAlso f.Visible Then f.DialogResult = DialogResult.OK
                                       ' The DialogResult = None check makes each message box
                                       ' counted once, even if it is still visible on the next
                                       ' tick.
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                                           textos.Add(CStr(Campo(f, "msgbox_text")))
                                           ' This cast relies on MsgBoxResult and DialogResult
                                           ' sharing numeric values (OK is 1 and Yes is 6 in
                                           ' both).
                                           f.DialogResult = CType(resposta, DialogResult)
                                       End If
                                   Next
                               End Sub
            t.Start()
            acao()
        End Using
        Return textos
    End Function

    Private Shared Function Vista(ecra As Form, nome As String) As GridView
        ' The cast throws InvalidCastException if the named member is not a GridView.
        Return CType(Campo(ecra, nome), GridView)
    End Function

    Private Shared Function Glue(ecra As Form, nome As String) As DevExpress.XtraEditors.GridLookUpEdit
        Return CType(Campo(ecra, nome), DevExpress.XtraEditors.GridLookUpEdit)
    End Function

    Private Shared Function Clicar(ecra As Form, botao As String, Optional resposta As MsgBoxResult = MsgBoxResult.Ok) As List(Of String)
        ' PerformClick runs inside Responder, so any box the click opens is answered with
        ' `resposta`, which defaults to Ok, and its text is returned.
        Return Responder(resposta, Sub() CType(Campo(ecra, botao), DevExpress.XtraEditors.SimpleButton).PerformClick())
    End Function

    <Fact>
    Public Sub Requisicoes_DeEncomendaEArtigo_LinhasDetalhes_Gravar_Navegar_Estado()
        ' The form is built with no arguments, as startup opens it.
        Using ecra = CriarEcra("FormRequisicoes", {})
            ecra.Show()
            Dim gv = Vista(ecra, "gc_gvArtigos"), gd = Vista(ecra, "gc_gvDetalhes")
            Glue(ecra, "glueDocsDestino").EditValue = "ECL26/0001.1"
            Assert.Equal(2, gv.RowCount)
            ' Row 0 is MP01. Its 20 matches 10 ordered × 2 per PA01 in `Tbl_Artigos_Compostos`.
            Assert.Equal(20D, CDec(gv.GetRowCellValue(0, "Qtd.")))
            gv.AddNewRow()
            gv.SetFocusedRowCellValue("Código", "EMB01")
            gv.SetFocusedRowCellValue("Qtd.", 5D)
            Assert.True(gv.UpdateCurrentRow())
            ' A manually added row takes the ordered article PA01 from the selected order line.
            Assert.Equal("PA01", gv.GetRowCellValue(2, "Artigo Encomendado"))
            ' This deletes row 1, confirming the prompt with Yes.
            Responder(MsgBoxResult.Yes, Sub() Chamar(ecra, "EliminarLinhaArtigos", 1))
            gv.FocusedRowHandle = 0
            ' Focusing MP01 shows its single component-dimension row from
            ' `Tbl_Artigos_Compostos_Dimensoes`.
            Assert.Equal(1, gd.RowCount)
            ' D1 is changed from the seeded 1.5 to 1.25, and the new value is checked again after
            ' reload.
            gd.SetRowCellValue(0, "D1", 1.25D)
            Dim msgs = Clicar(ecra, "btnGuardar")
            Assert.Contains("Documento gravado com sucesso!", msgs)
            ' The expected number is built with the current year and sequence 0001, because this
            ' is the first requisition saved.
            Assert.Equal("REQ-2026.0001".Replace("2026", CStr(Date.Today.Year)), CType(Campo(ecra, "txtNumeroDoc"), Control).Text)
            Dim num1 = CType(Campo(ecra, "txtNumeroDoc"), Control).Text
            Clicar(ecra, "btnNovo")
            Glue(ecra, "glueArtigos").EditValue = "PA01"
            Assert.True(gv.RowCount >= 2)
            Assert.Contains("Documento gravado com sucesso!", Clicar(ecra, "btnGuardar"))
            Dim num2 = CType(Campo(ecra, "txtNumeroDoc"), Control).Text
            ' A requisition started from an article, with no order chosen, is stored with "STOCK"
            ' as destination.
            Assert.Equal("STOCK", Escalar("SELECT strNumDocDestino FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strNumero = '" & num2 & "'"))
            Clicar(ecra, "btnPrimeiro")
            Assert.Equal(num1, CType(Campo(ecra, "txtNumeroDoc"), Control).Text)
            ' Navigating back restores the order line, position suffix included.
            Assert.Equal("ECL26/0001.1", Glue(ecra, "glueDocsDestino").EditValue)
            Assert.Contains("Documento gravado com sucesso!", Clicar(ecra, "btnGuardar"))
            ' The header stores the order number without the ".1" position suffix.
            Assert.Equal("ECL26/0001", Escalar("SELECT strNumDocDestino FROM Mov_RequisicoesPedidoCotacao_Cab WHERE strNumero = '" & num1 & "'"))
            ' Three rows come back because the deleted row is kept and only flagged as
            ' `Eliminado`.
            Assert.Equal(3, gv.RowCount)
            Assert.True(CBool(gv.GetRowCellValue(1, "Eliminado")))
            gv.FocusedRowHandle = 0
            Assert.Equal(1.25D, CDec(gd.GetRowCellValue(0, "D1")))
            Clicar(ecra, "btnSeguinte")
            Assert.Equal(num2, CType(Campo(ecra, "txtNumeroDoc"), Control).Text)
            Dim txt = CType(Campo(ecra, "txtNumeroDoc"), Control)
            txt.Text = num1
            ' Typing an existing number and validating loads that document again.
            Chamar(ecra, "ValidaNrDocumento")
            Assert.Equal(3, gv.RowCount)
            txt.Text = "REQ-2026.0099"
            Chamar(ecra, "ValidaNrDocumento")
            ' A number with no record is rejected, and the field reverts to the document already
            ' loaded.
            Assert.Equal(num1, txt.Text)
            Glue(ecra, "glueEstados").EditValue = Fechada()
            Clicar(ecra, "btnAlterarEstado")
            ' The state change is appended to the states table; the newest row, by highest intId,
            ' holds the closed state's id.
            Assert.Equal(Fechada(), CInt(Escalar("SELECT TOP 1 intIdEstado FROM Mov_RequisicoesPedidoCotacao_Estados WHERE strNumDoc = '" & num1 & "' ORDER BY intId DESC")))
            Assert.Equal("Fechada", CType(Campo(ecra, "txtEstado"), Control).Text)
        End Using
    End Sub

    ''' <summary>Uma requisição gravada pela classe do programa, com uma linha por artigo dado</summary>
    Private Shared Function NovaRequisicao(ParamArray artigos As String()) As String
        ' "STOCK" as destination and on each line marks a requisition not tied to a customer
        ' order.
        Dim req As New Class_SolretorRequisicao With {.CodEmp = ScrCharEmp, .TipoDoc = "REQ", .Ano = CStr(Date.Today.Year), .Data = Date.Today, .NumDocDestino = "STOCK"}
        ' Numbers come from the class itself, so this helper and the form share one sequence per
        ' company, type and year.
        req.Numero = Class_SolretorRequisicao.GetNumeroNovo(req.CodEmp, req.TipoDoc, req.Ano)
        req.Numero_Str = "REQ-" & Class_SolretorRequisicao.GetStrNumero(req.Ano, req.Numero)
        For i = 0 To artigos.Length - 1
            ' Positions are 1-based. Every line asks for 10 UN and names its own article as
            ' parent.
            req.Linhas.Add(New Class_SolretorRequisicao.Linha With {.Posicao = i + 1, .CodArtigo = artigos(i), .DescArtigo = artigos(i), .Qtd = 10, .Unidade = "UN", .CodPai = artigos(i), .NumEncomenda = "STOCK"})
        Next
        ' `grava` returns success, and `message` becomes the assertion text when it fails.
        Assert.True(req.grava(), req.message)
        Return req.Numero_Str
    End Function

    <Fact>
    Public Sub PedidosCotacao_Criar_Exportar_ImportarPrecos_Adjudicar_Encomendar()
        ' This helper saves a fresh requisition with MP01 and MP02, so the quotation screen can
        ' list its two lines.
        Dim req = NovaRequisicao("MP01", "MP02")
        Using ecra = CriarEcra("FormPedidosCotacao", {})
            ecra.Show()
            Dim gv = Vista(ecra, "gc_gvArtigos")
            Dim tv = CType(Campo(ecra, "gc_tvFornecedores"), DevExpress.XtraGrid.Views.Tile.TileView)
            For i = 0 To gv.RowCount - 1
                ' Only this test's requisition rows are selected; rows from other tests are left
                ' alone.
                If CStr(gv.GetRowCellValue(i, "Requisição")) = req Then gv.SelectRow(i)
            Next
            Assert.Equal(2, gv.GetSelectedRows().Length)
            ' At least two suppliers must be listed so the first two can be marked.
            Assert.True(tv.RowCount >= 2)
            tv.SetRowCellValue(0, "Selecionado", True)
            tv.SetRowCellValue(1, "Selecionado", True)
            Assert.Contains("Documento gravado com sucesso!", Clicar(ecra, "btnGuardar"))
            Dim num = CType(Campo(ecra, "txtNumeroDoc"), Control).Text
            Dim tp = CType(Campo(ecra, "gc_tvFornecedoresPrecos"), DevExpress.XtraGrid.Views.Tile.TileView)
            Dim gp = Vista(ecra, "gc_gvArtigosPrecos")
            ' Once saved, the price view shows one tile per marked supplier.
            Assert.Equal(2, tp.RowCount)
            Clicar(ecra, "btnExportar")
            ' Each export goes to My Documents as company_number_supplier.xls.
            Dim ficheiro = Function(h As Integer) IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), ScrCharEmp & "_" & num & "_" & CStr(tp.GetRowCellValue(h, "Código")) & ".xls")
            Dim f0 = ficheiro(0), f1 = ficheiro(1)
            Assert.True(IO.File.Exists(f0) AndAlso IO.File.Exists(f1))
            Dim wb As NPOI.SS.UserModel.IWorkbook
            Using fs = IO.File.OpenRead(f0)
                wb = NPOI.SS.UserModel.WorkbookFactory.Create(fs)
            End Using
            For r = 1 To wb.GetSheetAt(0).LastRowNum
                ' Every row after row 0 gets 12.5 in cell index 22, which is the column the import
                ' reads back as "Valor".
                wb.GetSheetAt(0).GetRow(r).GetCell(22).SetCellValue(12.5)
            Next
            Using fs = IO.File.Create(f0)
                wb.Write(fs)
            End Using
            tp.FocusedRowHandle = 0
            CType(Campo(ecra, "tabPane"), DevExpress.XtraBars.Navigation.TabPane).SelectedPage = CType(Campo(ecra, "tnpPrecos"), DevExpress.XtraBars.Navigation.TabNavigationPage)
            Dim txtFicheiro = CType(Campo(ecra, "txtFicheiro"), Control)
            txtFicheiro.Text = f1
            ' The second supplier's file is offered while the first supplier is focused, so the
            ' import refuses it.
            Assert.Contains("não pertence ao fornecedor selecionado", String.Join("|", Clicar(ecra, "btnAbrirExcel")))
            txtFicheiro.Text = f0
            Assert.Contains("Importação concluída.", Clicar(ecra, "btnAbrirExcel"))
            Assert.Equal(12.5D, CDec(gp.GetRowCellValue(0, "Valor")))
            ' Marking the imported price as awarded and saving with Yes creates exactly one
            ' supplier order.
            gp.SetRowCellValue(0, "Adjudicado", True)
            ' Focus moves off row 0 before saving.
            gp.FocusedRowHandle = 1
            Dim msgs = Clicar(ecra, "btnGuardar", MsgBoxResult.Yes)
            Assert.Contains("1 encomenda gravada com sucesso!", msgs)
            Dim enc = CStr(Escalar("SELECT strNumEncFornecedor FROM Mov_PedidosCotacao_Cotacoes WHERE bitAdjudicado = 1"))
            Assert.StartsWith("ECF-", enc)
            Assert.Equal(CStr(tp.GetRowCellValue(0, "Código")), Escalar("SELECT strCodFornecedor FROM Mov_EncomendasFornecedor_Cab WHERE strNumero = '" & enc & "'"))
            ' Order lines join to their header through `strHash`/`strHashCab`. The imported 12.5
            ' becomes the unit price.
            Assert.Equal(12.5D, CDec(Escalar("SELECT fltPrecoUnitario FROM Mov_EncomendasFornecedor_Lin l JOIN Mov_EncomendasFornecedor_Cab c ON c.strHash = l.strHashCab WHERE c.strNumero = '" & enc & "'")))
            IO.File.Delete(f0)
            IO.File.Delete(f1)
            Clicar(ecra, "btnNovo")
            ' New empties the dictionary of quotation tables kept for the loaded request.
            Assert.Empty(CType(Campo(ecra, "DictCotacoes"), Dictionary(Of String, DataTable)))
            Clicar(ecra, "btnPrimeiro")
            ' Saving twice, with 3.2 and then 4.5, for the second supplier on a reloaded request.
            For Each valor In {3.2D, 4.5D}
                tp.FocusedRowHandle = 1
                gp.SetRowCellValue(0, "Valor", valor)
                gp.FocusedRowHandle = 1
                Assert.Contains("Documento gravado com sucesso!", Clicar(ecra, "btnGuardar"))
            Next
            ' One quotation row for that supplier holds the last value, 4.5.
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Mov_PedidosCotacao_Cotacoes WHERE strNumPedidoCot = '" & num & "' AND strCodFornecedor = '" & CStr(tp.GetRowCellValue(1, "Código")) & "' AND fltValor = 4.5")))
            Assert.Equal(2, gv.RowCount)
            ' o pedido carregado não mostra a coluna de escolha; Novo volta a mostrá-la e as linhas marcadas nela fazem o pedido
            Dim grelha = CType(Campo(gv, "Grelha"), DataGridView)
            Assert.NotEqual("DX$sel", grelha.Columns(0).Name)
            Dim req2 = NovaRequisicao("MP01", "MP02")
            Clicar(ecra, "btnNovo")
            ' After New, the first column is the selection column again.
            Assert.Equal("DX$sel", grelha.Columns(0).Name)
            For i = 0 To gv.RowCount - 1
                ' Selection is made by a simulated left click on the selection cell, column 0, of
                ' each matching row.
                If CStr(gv.GetRowCellValue(i, "Requisição")) = req2 Then Chamar(grelha, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, i, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
            Next
            tv.SetRowCellValue(0, "Selecionado", True)
            Assert.Contains("Documento gravado com sucesso!", Clicar(ecra, "btnGuardar"))
            Dim num2 = CType(Campo(ecra, "txtNumeroDoc"), Control).Text
            Assert.NotEqual(num, num2)
            ' The new request has its own number, and both lines of `req2` are linked to it.
            Assert.Equal(2, CInt(Escalar("SELECT COUNT(*) FROM Mov_PedidosCotacao_Lin WHERE strNumeroCab = '" & num2 & "' AND strNumDocRequisicao = '" & req2 & "'")))
        End Using
    End Sub

    <Fact>
    Public Sub Requisicao_PosicaoDaEncomenda_DevolveValores_RecusaQtdNegativa()
        ' The form receives an article code and a quantity as arguments.
        Using ecra = CriarEcra("FormRequisicao", {"PA01", "3"})
            ecra.Show()
            ' The popup handler is raised first, as opening the list would do, before a value is
            ' set.
            Chamar(ecra, "glueDocumentos_QueryPopUp", ecra, New ComponentModel.CancelEventArgs)
            ' Position 2 of the order is the line with quantity 4, of which 1 is annulled.
            Glue(ecra, "glueDocumentos").EditValue = "ECL26/0001.2"
            ' The external number comes from the order header, and the stock option stays
            ' unchecked for an order line.
            Assert.Equal("PO-778", CType(Campo(ecra, "txtNumExt"), Control).Text)
            Assert.False(CType(Campo(ecra, "chkStock"), DevExpress.XtraEditors.CheckEdit).Checked)
            CType(Campo(ecra, "txtQtd"), Control).Text = "-1"
            Assert.Contains("Qtd. não válida.", Clicar(ecra, "btnConfirmar"))
            ' A rejected quantity leaves the dialog open, with no result set.
            Assert.Equal(DialogResult.None, ecra.DialogResult)
            CType(Campo(ecra, "txtQtd"), Control).Text = ""
            Assert.Contains("Qtd. não válida.", Clicar(ecra, "btnConfirmar"))
            CType(Campo(ecra, "txtQtd"), Control).Text = "4"
            Clicar(ecra, "btnConfirmar")
            Assert.Equal(DialogResult.OK, ecra.DialogResult)
            ' The confirmed choice is exposed in fields. POSICAO is 2, taken from the ".2" suffix,
            ' and QTD is the decimal 4.
            Assert.Equal("ECL26/0001.2", Campo(ecra, "NUM_DOC"))
            Assert.Equal(2, Campo(ecra, "POSICAO"))
            Assert.Equal(4D, Campo(ecra, "QTD"))
            Assert.False(CBool(Campo(ecra, "STOCK")))
        End Using
    End Sub

    Private Shared Function Fechada() As Integer
        ' The state is looked up by name because its identity id is only known after seeding.
        Return CInt(Escalar("SELECT intId FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = 'REQ' AND strEstado = 'Fechada'"))
    End Function

    <Fact>
    Public Sub Requisicoes_SemLinhasRecusada_NumeroExistente_EscolhaDeTipoEEstado()
        Dim num = NovaRequisicao("MP02")
        ' `Existe` checks by the full string number.
        Assert.True(Class_SolretorRequisicao.Existe(num))
        Assert.False(Class_SolretorRequisicao.Existe("REQ-1999.0001"))
        Using ecra = CriarEcra("FormRequisicoes", {})
            ecra.Show()
            Dim antes = Escalar("SELECT COUNT(*) FROM Mov_RequisicoesPedidoCotacao_Cab")
            Assert.Contains("Impossível gravar documento de requisição sem artigos requisitados.", Clicar(ecra, "btnGuardar"))
            ' The refused save writes no header row.
            Assert.Equal(antes, Escalar("SELECT COUNT(*) FROM Mov_RequisicoesPedidoCotacao_Cab"))
            For Each nome In {"glueTiposDoc", "glueEstados"}
                Dim g = Glue(ecra, nome)
                Dim valor = If(nome = "glueEstados", CObj(Fechada()), "REQ")
                ' The lookup must really hold focus before its value is set, so the form is
                ' activated and pending messages are processed first.
                ecra.Activate()
                g.Focus()
                Application.DoEvents()
                Assert.True(g.ContainsFocus)
                g.EditValue = valor
                Assert.Equal(valor, g.EditValue)
                ' An unknown value (99 or "XX") is refused, and the previous value stays.
                g.EditValue = If(nome = "glueEstados", CObj(99), "XX")
                Assert.Equal(valor, g.EditValue)
            Next
            Glue(ecra, "glueDocsDestino").EditValue = "ECL26/0001.1"
            Glue(ecra, "glueArtigos").EditValue = "PA01"
            ' Choosing both an order line and an article in the same form leaves six article rows.
            Assert.Equal(6, Vista(ecra, "gc_gvArtigos").RowCount)
        End Using
    End Sub

End Class
