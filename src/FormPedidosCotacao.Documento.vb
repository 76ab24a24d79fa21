' Handles the document side of the quotation-request form: it fills the document type and state
' lookups with defaults, loads an existing request, sets up detail dimension columns, toggles
' editing and navigation, clears the form and saves. Loading caches the per-line detail tables in
' DictDetalhes, keyed by line position, and the quotation tables in DictCotacoes, keyed by
' supplier code. Gravar reads both caches, so lines and quotations must be loaded before saving.
' TimeStampCab is Nothing for an unsaved document and holds the stored stamp otherwise. It drives
' IsNovo and goes back to the save call with the document.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing

Partial Public Class FormPedidosCotacao
    Inherits System.Windows.Forms.Form

#Region "Documento"
    ''' <summary>
    ''' Reads the decimal places for the current document type from txtTipoDoc.Text. CDqtd is then
    ''' passed to the line and detail loaders, so call this after the type changes and before
    ''' reloading lines.
    ''' </summary>
    Private Sub AtualizarCasasDecimais()
        CDvalorLinha = Class_SolretorTiposDocumento.GetCasasDecimaisValorLinha(txtTipoDoc.Text)
        CDvalorTotal = Class_SolretorTiposDocumento.GetCasasDecimaisValorTotal(txtTipoDoc.Text)
        CDqtd = Class_SolretorTiposDocumento.GetCasasDecimaisQtd(txtTipoDoc.Text)
        CDperc = Class_SolretorTiposDocumento.GetCasasDecimaisPerc(txtTipoDoc.Text)
    End Sub

    Private Sub CarregarDocumentos()
        Documentos = Class_SolretorTiposDocumento.GetLista(True, 7, False) 'Pedidos Cotação
        glueTiposDoc.Properties.DataSource = Documentos
        Class_SolretorGlobais.TratarGlue(glueTiposDoc, "Descricao", "Codigo", New Dictionary(Of String, String) From {{"Codigo", "Código"}, {"Descricao", "Descrição"}})
    End Sub

    ''' <summary>
    ''' Picks the default type for supplier documents. If the cached Documentos list lacks it, the
    ''' list is reloaded once and checked again. If the default is still absent, or there is no
    ''' default, the lookup is left empty.
    ''' </summary>
    Private Sub SelecionarTipoDoc()
        Dim default_tipodoc = Class_SolretorTiposDocumento.GetDefault(7, Class_SolretorTiposEntidade.Entidades.FORNECEDOR, Nothing, Nothing)
        If String.IsNullOrWhiteSpace(default_tipodoc) Then
            glueTiposDoc.EditValue = Nothing
        Else
            If Documentos.Exists(Function(d) d.Codigo = default_tipodoc) Then
                glueTiposDoc.EditValue = default_tipodoc
            Else
                CarregarDocumentos()
                If Documentos.Exists(Function(d) d.Codigo = default_tipodoc) Then
                    glueTiposDoc.EditValue = default_tipodoc
                Else
                    glueTiposDoc.EditValue = Nothing
                End If
            End If
        End If
    End Sub

    Private Sub CarregarEstados()
        Dim tipodoc As String = txtTipoDoc.Text
        Estados = Class_SolretorTiposDocumentos_Estados.GetLista(tipodoc, True)
        glueEstados.Properties.DataSource = Estados
        Class_SolretorGlobais.TratarGlue(glueEstados, "Descricao", "Id", New Dictionary(Of String, String) From {{"Id", "ID"}, {"Descricao", "Descrição"}})
    End Sub

    ''' <summary>
    ''' Works like SelecionarTipoDoc but for the initial state of the current type. A blank type or
    ''' a type with no initial state clears the lookup, and the state list is reloaded at most once
    ''' before giving up.
    ''' </summary>
    Private Sub SelecionarEstado()
        Dim tipodoc = txtTipoDoc.Text
        If String.IsNullOrWhiteSpace(tipodoc) Then
            glueEstados.EditValue = Nothing
            Exit Sub
        End If

        Dim default_Est = Class_SolretorTiposDocumento.GetEstadoInicial(tipodoc, Nothing, Nothing)
        If Not default_Est.HasValue Then
            glueEstados.EditValue = Nothing
            Exit Sub
        End If

        If Estados.Exists(Function(e) e.Id = default_Est.Value) Then
            glueEstados.EditValue = default_Est
        Else
            CarregarEstados()
            If Estados.Exists(Function(e) e.Id = default_Est.Value) Then
                glueEstados.EditValue = default_Est
            Else
                glueEstados.EditValue = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the year and the last four characters of the displayed number identify the current
    ''' document. The first/previous and last/next button pairs are each enabled together.
    ''' </summary>
    Private Sub ControlaBotoesNavegacao()
        Dim docs_manager As New Class_SolretorPedidoCotacao
        With docs_manager
            .CodEmp = Class_SolretorGlobais.ScrCharEmp
            .TipoDoc = txtTipoDoc.Text
            .Ano = dtpDataDoc.Value.Year
            ' Assumes the sequential number sits in the final four characters of the displayed
            ' "type-…" string, the same form that LimparDocumento and Gravar build.
            .Numero = Microsoft.VisualBasic.Right(txtNumeroDoc.Text, 4)
            If .HasPreviousDoc() Then
                btnPrimeiro.Enabled = True
                btnAnterior.Enabled = True
            Else
                btnPrimeiro.Enabled = False
                btnAnterior.Enabled = False
            End If
            If .HasNextDoc() Then
                btnUltimo.Enabled = True
                btnSeguinte.Enabled = True
            Else
                btnUltimo.Enabled = False
                btnSeguinte.Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' The order matters. TimeStampCab is set before DocumentoAtivo so IsNovo is already false, and
    ''' the price-grid suppliers load before CarregarCotacoes, which walks that grid's rows.
    ''' </summary>
    Private Sub CarregarDocumento(NumDoc As String)
        Dim doc As Class_SolretorPedidoCotacao = Class_SolretorPedidoCotacao.GetDados(NumDoc)
        txtNumeroDoc.Text() = doc.Numero_Str
        dtpDataDoc.Value = doc.Data

        glueEstados.EditValue = Class_SolretorTiposDocumentos_Estados.GetEstadoDocumentoPedCotacao(doc.Numero_Str)
        ' The state text shows the lookup's display text only when a state id was found, and is
        ' empty otherwise.
        txtEstado.Text = If(String.IsNullOrWhiteSpace(glueEstados.EditValue), String.Empty, glueEstados.Text)
        meHist_Obs.EditValue = Class_SolretorTiposDocumentos_Estados.GetObsEstadoDocumentoPedCotacao(doc.Numero_Str)
        txtObs.Text = doc.Observacoes
        TimeStampCab = doc.UpdateStamp
        DocumentoAtivo()
        chkAnulado.Checked = doc.Eliminado
        tnpPrecos.PageVisible = True
        btnExportar.Visible = True
        CarregarLinhas()
        CarregarFornecedores(gc_tvFornecedores, Nothing)
        CarregarFornecedores(gc_tvFornecedoresPrecos, Nothing)
        CarregarCotacoes()
        CarregarHistoricoEstados()
        ControlaBotoesNavegacao()
    End Sub

    ''' <summary>
    ''' Builds one quotation table per supplier row of the prices grid, keyed by supplier code. A
    ''' supplier code appearing twice would make Add throw.
    ''' </summary>
    Private Sub CarregarCotacoes()
        Dim NumDoc = txtNumeroDoc.Text
        DictCotacoes.Clear()
        For i As Integer = 0 To gc_tvFornecedoresPrecos.RowCount - 1 '-1 para desprezar a própria row
            Dim fornecedor As String = gc_tvFornecedoresPrecos.GetRowCellValue(i, "Código")
            Dim TableCotacoes = Class_SolretorPedidoCotacao.GetCotacoesView(NumDoc, fornecedor)
            DictCotacoes.Add(fornecedor, TableCotacoes)
        Next
    End Sub

    Private Sub CarregarLinhas(Optional ByVal existente As Boolean = True)
        Dim NumDoc = txtNumeroDoc.Text
        ' existente chooses between the articles already on this request and the articles not yet
        ' requested, which come from requisitions, for a new document.
        ArtigosRequisitados = If(existente, Class_SolretorPedidoCotacao.Linha.GetArtigosComPedidoView(NumDoc, CDqtd), Class_SolretorPedidoCotacao.Linha.GetArtigosSemPedidoView(CDqtd))
        gcArtigos.DataSource = ArtigosRequisitados
        gc_gvArtigos.BestFitColumns()
        ' Leaves no row focused, so CarregarDetalhes falls back to position 0 until the user
        ' focuses a line.
        gc_gvArtigos.FocusInvalidRow()
        CarregarFamilias()

        DictDetalhes.Clear()
        ' Caches one detail table per line position. Saved lines read theirs from this request,
        ' and new lines read theirs from the source requisition line. A repeated position would
        ' make Add throw.
        For i = 0 To gc_gvArtigos.RowCount - 1  ' -1 para desprezar a própria row
            Dim pos As Integer = gc_gvArtigos.GetRowCellValue(i, "Posição")
            Dim TableDetalhes As DataTable
            If existente Then
                TableDetalhes = Class_SolretorPedidoCotacao.Linha.Detalhe.GetView(NumDoc, pos, CDqtd)
            Else
                Dim nreq As String = gc_gvArtigos.GetRowCellValue(i, "Requisição")
                Dim posreq As Integer = gc_gvArtigos.GetRowCellValue(i, "Pos. Req.")
                TableDetalhes = Class_SolretorRequisicao.Linha.Detalhe.GetView(nreq, posreq, CDqtd)
            End If
            DictDetalhes.Add(pos, TableDetalhes)
        Next
        ' Multi-selection is on only for a new document, where the user ticks which requisition
        ' lines to include. Gravar saves only the selected rows.
        gc_gvArtigos.OptionsSelection.MultiSelect = Not existente
    End Sub

    ''' <summary>
    ''' Shows the cached details of the focused line. For an article with dimensions, it renames
    ''' each "D&lt;n&gt;" column, hides the positions the article lacks, applies formula expressions
    ''' and marks the stock dimension.
    ''' </summary>
    Private Sub CarregarDetalhes()
        Dim NumDoc = txtNumeroDoc.Text
        Dim pos As Integer = 0
        Dim codArtigo As String = String.Empty
        If gc_gvArtigos.FocusedRowHandle >= 0 Then
            pos = gc_gvArtigos.GetFocusedRowCellValue("Posição")
            codArtigo = gc_gvArtigos.GetFocusedRowCellValue("Código")
        End If
        If DictDetalhes.ContainsKey(pos) Then
            gcDetalhes.DataSource = DictDetalhes(pos)
            gc_gvDetalhes.PopulateColumns()
        Else
            gcDetalhes.DataSource = Nothing
            ' Walks backwards so RemoveAt does not shift columns that have not been checked yet.
            For i As Integer = gc_gvDetalhes.Columns.Count - 1 To 0 Step -1
                If Class_SolretorArtigo.Dimensao.IsColDimensao(gc_gvDetalhes.Columns(i).FieldName) Then gc_gvDetalhes.Columns.RemoveAt(i)
            Next
            Exit Sub
        End If

        Dim dimStk = Class_SolretorFormato.Dimensao.GetDimensaoStock(codArtigo, Nothing, Nothing)
        Dim NumDimensoes = Class_SolretorArtigo.Dimensao.GetNumDimensoes(codArtigo)
        Dim nd As Integer = Convert.ToInt32(NumDimensoes)
        ' An article with zero dimensions has no meaningful detail grid, so both the data and the
        ' columns are cleared.
        If nd = 0 Then
            gcDetalhes.DataSource = Nothing
            gc_gvDetalhes.Columns.Clear()
            Exit Sub
        End If

        For Each col As GridColumn In gc_gvDetalhes.Columns
            If col.FieldName = "Qtd." OrElse col.FieldName = "Linha" Then Continue For
            ' Every column other than "Qtd." and "Linha" is taken as a dimension column named with
            ' one prefix letter, e.g. "D3" gives posDimensao 3.
            Dim posDimensao As Integer = col.FieldName.Substring(1)
            Dim formato As String = Class_SolretorArtigo.GetFormato(codArtigo, Nothing, Nothing)
            ' With nd = 2, column D3 is hidden, while D1 and D2 stay visible and are configured.
            If posDimensao > nd Then
                col.Visible = False
                Continue For
            End If
            Dim codDimensao As String = Class_SolretorFormato.Dimensao.GetCodigo(formato, posDimensao)
            Dim formula As String = Class_SolretorFormato.Dimensao.GetFormula(formato, codDimensao)
            Dim isDimensaoFormula As Boolean = Not String.IsNullOrWhiteSpace(formula)
            Dim isDimensaoStock As Boolean = dimStk = posDimensao

            col.Caption = "D" & posDimensao & " - " & Class_SolretorArtigo.Dimensao.GetNomeDimensao(codArtigo, posDimensao)

            ' A dimension with a formula becomes a computed column and is kept out of the edit
            ' form.
            If isDimensaoFormula Then
                col.UnboundExpression = formula
                col.OptionsEditForm.Visible = DefaultBoolean.False
            End If

            ' Only the stock dimension gets the "STOCK" tag and a custom summary. Other columns
            ' have their tag reset, so no stale mark remains from a previously focused article.
            If isDimensaoStock Then
                col.Tag = "STOCK"
                col.Summary.Clear()
                col.Summary.Add(SummaryItemType.Custom, col.FieldName, "{0}")
            Else
                col.Tag = Nothing
            End If
        Next
        gc_gvDetalhes.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Locks every header control and the save and cancel buttons for a cancelled document.
    ''' </summary>
    Private Sub DocumentoAnulado()
        glueTiposDoc.Enabled = False
        txtNumDocExterno.Enabled = False
        dtpDataDoc.Enabled = False
        glueEstados.Enabled = False
        meHist_Obs.Enabled = False
        btnAlterarEstado.Enabled = False
        txtObs.Enabled = False
        btnGuardar.Enabled = False
        btnAnular.Enabled = False
    End Sub

    ''' <summary>
    ''' The type can only be chosen while the document is new. Saving needs the create permission
    ''' for a new document and the alter permission for an existing one. Cancelling needs both alter
    ''' and delete.
    ''' </summary>
    Private Sub DocumentoAtivo()
        glueTiposDoc.Enabled = IsNovo()

        txtNumDocExterno.Enabled = True
        dtpDataDoc.Enabled = True
        glueEstados.Enabled = True
        meHist_Obs.Enabled = True
        btnAlterarEstado.Enabled = True
        txtObs.Enabled = True

        btnGuardar.Enabled = If(IsNovo(), criar, alterar)
        btnAnular.Enabled = alterar AndAlso eliminar
    End Sub

    ''' <summary>
    ''' TimeStampCab is filled by CarregarDocumento and after a successful save, and cleared by
    ''' LimparDocumento.
    ''' </summary>
    Private Function IsNovo() As Boolean
        Return TimeStampCab Is Nothing
    End Function

    Private Sub LimparDocumento()
        ' Cleared before DocumentoAtivo so IsNovo returns true and the type lookup is enabled.
        TimeStampCab = Nothing
        DocumentoAtivo()

        SelecionarTipoDoc()
        ' Built after SelecionarTipoDoc because it uses txtTipoDoc.Text. It only previews the next
        ' number for today's year, and Gravar asks for a fresh number when the new document is
        ' saved.
        txtNumeroDoc.Text() = txtTipoDoc.Text & "-" & Class_SolretorPedidoCotacao.GetStrNumero(Date.Today.Year, Class_SolretorPedidoCotacao.GetNumeroNovo(Class_SolretorGlobais.ScrCharEmp, txtTipoDoc.Text, Date.Today.Year))
        txtNumDocExterno.Text() = String.Empty
        txtEstado.Text = String.Empty
        meHist_Obs.EditValue = Nothing
        dtpDataDoc.Value = Date.Today
        Class_SolretorGlobais.SelecionarTabDisponivel(tabPane)
        ArtigosRequisitados = New DataTable
        gcArtigos.DataSource = ArtigosRequisitados
        DictDetalhes.Clear()
        DictCotacoes.Clear()
        gcDetalhes.DataSource = Nothing
        gc_gvDetalhes.Columns.Clear()
        txtObs.Text = String.Empty
        gcEstados.DataSource = Nothing
        ControlaBotoesNavegacao()

        ' The grids are emptied again after ControlaBotoesNavegacao, and the prices tab and export
        ' button stay hidden until a document is loaded or saved.
        gcArtigos.DataSource = Nothing
        gcFamilias.DataSource = Nothing
        gcDetalhes.DataSource = Nothing
        gcFornecedores.DataSource = Nothing
        tnpPrecos.PageVisible = False
        btnExportar.Visible = False
        gcFornecedoresPrecos.DataSource = Nothing
        gcArtigosPrecos.DataSource = Nothing
    End Sub

    Private Sub Gravar()
        ' A request with no article rows is refused before anything is built.
        If gc_gvArtigos.RowCount = 0 Then
            MsgBox("Impossível gravar documento de pedido de cotação sem artigos.", MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        'Inicialização dados do Pedido de Cotação
        Dim doc As New Class_SolretorPedidoCotacao
        With doc
            .CodEmp = Class_SolretorGlobais.ScrCharEmp
            .TipoDoc = txtTipoDoc.Text
            .Ano = dtpDataDoc.Value.Year
            If IsNovo() Then
                ' A new document receives its number at save time for the year of the chosen date.
                ' An existing one keeps the number shown on screen.
                .Numero = Class_SolretorPedidoCotacao.GetNumeroNovo(.CodEmp, .TipoDoc, .Ano)
            Else
                .Numero = Microsoft.VisualBasic.Right(txtNumeroDoc.Text, 4)
            End If
            .Numero_Str = .TipoDoc & "-" & Class_SolretorPedidoCotacao.GetStrNumero(.Ano, .Numero)
            .Data = dtpDataDoc.Value
            .Observacoes = txtObs.Text
            ' Carries the stamp read at load time (Nothing when new) so the save can compare it
            ' with the stored row.
            .UpdateStamp = TimeStampCab
        End With

        'Dados do cabeçalho

        'Inicialização dos dados das linhas
        Dim lRows() As Integer
        lRows = gc_gvArtigos.GetSelectedRows()
        For Each idx_row As Integer In lRows
            ' Negative handles are not data rows and are skipped.
            If idx_row < 0 Then Continue For 'para desprezar a própria row
            Dim linhaPedCot As New Class_SolretorPedidoCotacao.Linha
            With linhaPedCot
                .Posicao = gc_gvArtigos.GetRowCellValue(idx_row, "Posição")
                .CodArtigo = gc_gvArtigos.GetRowCellValue(idx_row, "Código")
                .DescArtigo = gc_gvArtigos.GetRowCellValue(idx_row, "Descrição")
                .CodFamilia = gc_gvArtigos.GetRowCellValue(idx_row, "Cód. Família")
                .DescFamilia = gc_gvArtigos.GetRowCellValue(idx_row, "Desc. Família")
                .Qtd = gc_gvArtigos.GetRowCellValue(idx_row, "Qtd.")
                .Unidade = gc_gvArtigos.GetRowCellValue(idx_row, "Un.")
                .NumDocRequisicao = gc_gvArtigos.GetRowCellValue(idx_row, "Requisição")
                .PosDocRequisicao = gc_gvArtigos.GetRowCellValue(idx_row, "Pos. Req.")
                .Eliminado = gc_gvArtigos.GetRowCellValue(idx_row, "Eliminado")
                ' Takes the detail table cached under this line's position by CarregarLinhas.
                .Detalhes = DictDetalhes(.Posicao)
            End With
            doc.Linhas.Add(linhaPedCot)
        Next

        Dim IdxFornecedor As Integer = 0
        ' Every listed supplier is visited. For an existing document, that supplier's cached
        ' quotations are merged in, so each code here must already be a key of DictCotacoes. Only
        ' rows ticked "Selecionado" are added as suppliers of the request.
        While IdxFornecedor <= gc_tvFornecedores.RowCount - 1 '-1 para desprezar a própria row
            Dim fornecedor As New Class_SolretorPedidoCotacao.Fornecedor
            fornecedor.CodFornecedor = gc_tvFornecedores.GetRowCellValue(IdxFornecedor, "Código")
            fornecedor.NomeFornecedor = gc_tvFornecedores.GetRowCellValue(IdxFornecedor, "Nome")
            If Not IsNovo() Then doc.Cotacoes.Merge(DictCotacoes(fornecedor.CodFornecedor))
            If gc_tvFornecedores.GetRowCellValue(IdxFornecedor, "Selecionado") Then
                doc.Fornecedores.Add(fornecedor)
            End If
            IdxFornecedor += 1
        End While
        'End cabeçalho

        If Not doc.grava(Nothing, Nothing) Then
            ' On failure the message is shown and the form keeps its state, including a Nothing
            ' stamp for a new document.
            MsgBox(doc.message, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If
        Me.txtNumeroDoc.Text = doc.Numero_Str
        ' Re-reading the stamp makes the document count as existing, and the next save will send
        ' the current stamp.
        Me.TimeStampCab = Class_SolretorPedidoCotacao.GetTimeStamp(doc.CodEmp, doc.TipoDoc, doc.Ano, doc.Numero, Nothing, Nothing)
        'Gravação do estado
        If IsEstadoAlterado() Then
            AlterarEstado()
        End If
        MsgBox("Documento gravado com sucesso!", MsgBoxStyle.Information, "CYBEZO")

        'Após validação das encomendas, para as row selecionadas o NDoc coincide com o da encomenda
        'Pelo que, em vez de refazer as queries, fica a tabela como está, devendo-se eliminar dos fornecedores os que não estão a ser cotados
        'tendo-se o cuidado de marcar o eliminado

        'Remove linhas não selecionadas (que ficaram inválidas)
        For i = gc_gvArtigos.RowCount - 1 To 0 Step -1 'i >= 0
            ' Only in the multi-select (new document) mode are unselected article rows dropped.
            ' Turning multi-select off then makes the grid behave as it does for a loaded
            ' document.
            If gc_gvArtigos.OptionsSelection.MultiSelect AndAlso Not gc_gvArtigos.IsRowSelected(i) Then
                gc_gvArtigos.DeleteRow(i)
            End If
        Next
        gc_gvArtigos.OptionsSelection.MultiSelect = False

        'Remove os fornecedores que não ficaram selecionados
        For i As Integer = gc_tvFornecedores.RowCount - 1 To 0 Step -1 'i >= 0
            ' Suppliers that were not ticked are removed, so the price grids list only the
            ' suppliers being quoted.
            If Not CBool(gc_tvFornecedores.GetRowCellValue(i, "Selecionado")) Then
                gc_tvFornecedores.DeleteRow(i)
            End If
        Next

        'Apresentação das cotações
        CarregarFornecedores(gc_tvFornecedoresPrecos, Nothing)
        ValidarEncomendas()
        CarregarCotacoes()

        ' Moving focus forward then back raises the view's focus change so that anything bound to
        ' it sees the reloaded quotations. On the last row MoveNext does nothing and focus ends
        ' one row earlier.
        gc_tvFornecedoresPrecos.MoveNext()
        gc_tvFornecedoresPrecos.MovePrev()
        tnpPrecos.PageVisible = True
        btnExportar.Visible = True

    End Sub
#End Region

End Class
