' Turns awarded supplier quotation lines into purchase orders and manages the form's article and
' detail grids, its document state history and its family and supplier tile lists.
' ValidarEncomendas first scans DictCotacoes, keyed by supplier code, to confirm there is
' something to order. It then builds, saves and links one order per supplier from the
' awarded-lines view. Grid row menus pass the clicked row handle through the menu item's Tag to
' the delete routines. A state change needs a saved document and reloads the state history after
' it succeeds.
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Serializing
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Tile

Partial Public Class FormPedidosCotacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation once, and only if some supplier table has a row marked Adjudicado
    ''' whose order number is null or blank; if there is none, or the user declines, no order is
    ''' created.
    ''' </summary>
    Private Sub ValidarEncomendas()
        Dim PedidoCotacao As String = txtNumeroDoc.Text

        Dim erroGravacao As Boolean = False
        Dim itemFound As Boolean = False
        For Each itm In DictCotacoes
            For Each detalhe In itm.Value.Rows
                If detalhe.Item("Adjudicado") AndAlso (IsDBNull(detalhe.Item("Nº Encomenda")) OrElse String.IsNullOrWhiteSpace(detalhe.Item("Nº Encomenda"))) Then
                    itemFound = True

                    If MsgBox("Deseja encomendar os artigos adjudicados ?", vbQuestion + vbYesNo, "CYBEZO") <> vbYes Then
                        Exit Sub
                    End If

                    Exit For
                End If
            Next

            ' Setting itemFound also ends the outer loop, so the question is never repeated for
            ' another supplier.
            If itemFound Then
                Exit For
            End If
        Next

        If itemFound = False Then
            Exit Sub
        End If

        'Criar as encomendas
        Dim counterEncs As Integer = 0
        For Each itm In DictCotacoes
            Dim CodFornecedor As String = itm.Key

            ' Order lines come from GetEncomendaView for this quotation and supplier, not from the
            ' in-memory table; an empty view means nothing was awarded to this supplier, so no
            ' order is created for it.
            Dim tmpView As DataTable = Class_SolretorPedidoCotacao.Cotacao.GetEncomendaView(PedidoCotacao, CodFornecedor)
            If (tmpView.Rows.Count < 1) Then
                'Não adjudicados a este fornecedor
                Continue For
            End If

            Dim SolretorObj As New Class_SolretorEncomendaFornecedor
            With SolretorObj
                .CodEmp = Class_SolretorGlobais.ScrCharEmp
                ' Without a default document type or an initial state the routine exits, so orders
                ' already saved for earlier suppliers stay saved and no summary message is shown.
                .TipoDoc = Class_SolretorTiposDocumento.GetDefault(Class_SolretorTiposDocumento.TIPOS.COMPRA, Class_SolretorTiposEntidade.Entidades.FORNECEDOR, Nothing, Nothing)
                If String.IsNullOrWhiteSpace(SolretorObj.TipoDoc) Then
                    MsgBox("Não existem tipos de documento default para a criação de Encomendas a Fornecedor.", vbCritical, "CYBEZO")
                    Exit Sub
                End If
                .Ano = Date.Now.Year
                ' The number comes from GetNumeroLivre for the company, type and current year;
                ' Numero_Str joins the type, "-" and GetStrNumero, and this string is what gets
                ' written back to the quotation lines after saving.
                .Numero_Int = Class_SolretorEncomendaFornecedor.GetNumeroLivre(SolretorObj.CodEmp, SolretorObj.TipoDoc, SolretorObj.Ano)
                .Numero_Str = SolretorObj.TipoDoc & "-" & Class_SolretorEncomendaFornecedor.GetStrNumero(SolretorObj.Ano, SolretorObj.Numero_Int)
                .CodFornecedor = CodFornecedor
                .NomeFornecedor = Class_Erp_Fornecedor.GetNome(CodFornecedor, Nothing, Nothing)
                .Data = Date.Now
                .Hash = Guid.NewGuid.ToString
                .Estado = Class_SolretorTiposDocumento.GetEstadoInicial(SolretorObj.TipoDoc, Nothing, Nothing)
                .PedidoCotacao = txtNumeroDoc.Text
                If .Estado.HasValue = False Then
                    MsgBox("Não existe nenhum estado inicial atribuído para o tipo de documento selecionado.", vbCritical, "CYBEZO")
                    Exit Sub
                End If

                Dim linhasDet As Integer = 0
                For Each detalhe In tmpView.Rows
                    linhasDet += 1
                    Dim lin As New Class_SolretorEncomendaFornecedor.Linha
                    With lin
                        ' Linha counts 1, 2, 3… within this order, while Posicao keeps the quotation
                        ' line number.
                        .Linha = linhasDet
                        .Posicao = detalhe.Item("Linha")
                        .Artigo = detalhe.Item("Código")
                        .Descricao = detalhe.Item("Descrição")
                        .Unidade = detalhe.Item("Un.")
                        .Qtd = detalhe.Item("Qtd.")
                        .PrecoUnitario = detalhe.Item("Preço Un.")
                        ' A DBNull delivery date becomes an empty Date? instead of failing the
                        ' cast.
                        .DataEntrega = CType(If(IsDBNull(detalhe.Item("Data Entrega")), Nothing, detalhe.Item("Data Entrega")), Date?)
                        .Requisicao = txtNumeroDoc.Text
                        .Requisitante = Class_SolretorGlobais.GlobalUtilizador
                        ' The detail set is fetched per order line, filtered by that line's
                        ' article and unit price.
                        .Detalhes = Class_SolretorPedidoCotacao.Cotacao.GetEncomendaDetalhesView(PedidoCotacao, CodFornecedor, .Artigo, .PrecoUnitario)
                    End With
                    .Linhas.Add(lin)
                Next

                'Gravar encomenda
                If .Grava = False Then
                    ' On a save failure the object's message is shown, the remaining suppliers are
                    ' skipped, and the final count message is suppressed even if earlier orders
                    ' were saved.
                    MsgBox(SolretorObj.message, vbExclamation, "CYBEZO")
                    erroGravacao = True
                    Exit For
                Else
                    'Relacionar artigos da cotação com o documento da encomenda
                    For Each detalhe In tmpView.Rows
                        ' Quotation rows are linked only after Grava succeeds, using each view
                        ' row's intId.
                        Class_SolretorPedidoCotacao.Cotacao.SetDocEncomendaForn(SolretorObj.Numero_Str, CInt(detalhe.Item("intId")))
                    Next

                    counterEncs += 1
                End If
            End With
        Next

        If erroGravacao = False AndAlso counterEncs > 0 Then
            ' For counterEncs = 1 this shows "1 encomenda gravada com sucesso!", and for 3 it
            ' shows "3 encomendas gravadas".
            MsgBox(counterEncs & If(counterEncs > 1, " encomendas gravadas", " encomenda gravada com sucesso!"), vbInformation, "CYBEZO")
        End If

    End Sub

    ''' <summary>
    ''' Next free position is the highest "Posição" in the article grid plus one. An empty grid
    ''' gives 1, and positions 1, 4 and 2 give 5. Rows flagged Eliminado are still in the grid, so
    ''' their positions are never reused.
    ''' </summary>
    Private Function GetNovaPosicao() As Integer
        Dim maxPos As Integer = 0
        For rowhandle As Integer = 0 To gc_gvArtigos.RowCount - 1
            Dim val As Integer = gc_gvArtigos.GetRowCellValue(rowhandle, "Posição")
            If val > maxPos Then
                maxPos = val
            End If
        Next

        Return maxPos + 1
    End Function

    ''' <summary>
    ''' Same max-plus-one rule over the detail grid's "Linha" column. Detail rows are physically
    ''' deleted, so a removed last line number can be handed out again.
    ''' </summary>
    Private Function GetNovaLinha() As Integer
        Dim maxLinha As Integer = 0
        For rowhandle As Integer = 0 To gc_gvDetalhes.RowCount - 1
            Dim val As Integer = gc_gvDetalhes.GetRowCellValue(rowhandle, "Linha")
            If val > maxLinha Then
                maxLinha = val
            End If
        Next

        Return maxLinha + 1
    End Function

    ''' <summary>
    ''' Only row menus get the item. The handler is picked by which view raised the event, and the
    ''' Tag holds the row handle that the handler casts back to Integer.
    ''' </summary>
    Private Sub gc_gvLinhas_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles gc_gvArtigos.PopupMenuShowing, gc_gvDetalhes.PopupMenuShowing
        If e.MenuType <> DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then Return
        Dim eliminar As New DXMenuItem("Eliminar linha", If(sender Is gc_gvArtigos, New EventHandler(AddressOf MenuContexto_EliminarLinhaArtigos), New EventHandler(AddressOf MenuContexto_EliminarLinhaDetalhe)))
        eliminar.Tag = e.HitInfo.RowHandle
        e.Menu.Items.Add(eliminar)
    End Sub

    Private Sub MenuContexto_CarregarArtigo(sender As Object, e As EventArgs)
        Dim DXMenuItem As DXMenuItem = CType(sender, DXMenuItem)
        Dim codigo As String = CStr(DXMenuItem.Tag)

    End Sub

    Private Sub MenuContexto_EliminarLinhaArtigos(sender As Object, e As EventArgs)
        Dim DXMenuItem As DXMenuItem = CType(sender, DXMenuItem)
        Dim index As Integer = CType(DXMenuItem.Tag, Integer)
        EliminarLinhaArtigos(index)
    End Sub

    Private Sub MenuContexto_EliminarLinhaDetalhe(sender As Object, e As EventArgs)
        Dim DXMenuItem As DXMenuItem = CType(sender, DXMenuItem)
        Dim index As Integer = CType(DXMenuItem.Tag, Integer)
        EliminarLinhaDetalhe(index)
    End Sub

    ''' <summary>
    ''' Confirmation defaults to No. The row is then removed from the view outright, unlike article
    ''' rows.
    ''' </summary>
    Private Function EliminarLinhaDetalhe(ByVal index As Integer) As Boolean
        Dim linha As Integer = gc_gvDetalhes.GetRowCellValue(index, "Linha")
        If MsgBox("Remover linha " & linha & "?", vbQuestion + vbYesNo + vbDefaultButton2, "CYBEZO") <> vbYes Then
            Return False
        End If

        gc_gvDetalhes.DeleteRow(index)
        gc_gvDetalhes.LayoutChanged()

        Return True
    End Function

    ''' <summary>
    ''' Article rows are not deleted: they are only flagged Eliminado, so the row and its position
    ''' remain in the grid.
    ''' </summary>
    Private Function EliminarLinhaArtigos(ByVal index As Integer) As Boolean
        Dim pos As Integer = gc_gvArtigos.GetRowCellValue(index, "Posição")
        If MsgBox("Remover posição " & pos & "?", vbYesNo, "CYBEZO") <> vbYes Then
            Return False
        End If

        gc_gvArtigos.SetRowCellValue(index, "Eliminado", True)

        Return True
    End Function

    ''' <summary>
    ''' Returns True only for a saved document with a non-zero state selected whose displayed text
    ''' differs from txtEstado. An EditValue of 0 counts as no selection, and the comparison is on
    ''' text, not on the state id.
    ''' </summary>
    Private Function IsEstadoAlterado() As Boolean
        If IsNovo() Then
            MsgBox("É necessário gravar o documento antes de proceder à alteração do estado.", vbExclamation, "CYBEZO")
            Return False
        End If

        Dim estado As Integer? = glueEstados.EditValue
        If estado.GetValueOrDefault = 0 Then estado = Nothing

        If estado.HasValue Then
            If glueEstados.Text = txtEstado.Text Then
                Return False
            End If
        Else
            Return False
        End If

        Return True
    End Function

    Private Sub AlterarEstado()
        If IsEstadoAlterado() = False Then Exit Sub

        ' Uses the same 0-to-Nothing rule as IsEstadoAlterado, which has already ensured a state
        ' is selected here.
        Dim newEstado As Integer? = glueEstados.EditValue
        If newEstado.GetValueOrDefault = 0 Then newEstado = Nothing
        Dim newObs As String = meHist_Obs.Text
        Dim numeroDoc As String = txtNumeroDoc.Text

        ' History and txtEstado are refreshed only when AlterarEstadoPedidoCot reports success.
        ' This keeps txtEstado equal to the stored state, which the next IsEstadoAlterado text
        ' comparison relies on.
        If Class_SolretorTiposDocumentos_Estados.AlterarEstadoPedidoCot(numeroDoc, newEstado, newObs) Then
            'Carregar histórico de estados
            CarregarHistoricoEstados()

            'Alterar o estado do documento
            txtEstado.Text = If(newEstado.HasValue, Class_SolretorTiposDocumentos_Estados.GetDados(newEstado.Value).Descricao, "")
        End If
    End Sub

    Private Sub CarregarHistoricoEstados()
        Dim NumeroDoc As String = txtNumeroDoc.Text
        gcEstados.DataSource = Class_SolretorTiposDocumentos_Estados.GetHistoricoPedidosCotView(NumeroDoc)
    End Sub

    Private Sub CarregarFamilias()
        'Obter todas as famílias
        Dim view As New DataView(ArtigosRequisitados)
        ' ToTable with distinct set to True yields one row per distinct family code and
        ' description pair in ArtigosRequisitados. Each row then gets a Selecionado flag that
        ' starts False.
        Dim dt As DataTable = view.ToTable(True, "Cód. Família", "Desc. Família")
        dt.Columns.Add("Selecionado", GetType(Boolean))
        For Each row In dt.Rows
            row.Item("Selecionado") = False
        Next

        'Definir como origem de dados do controlo
        gcFamilias.DataSource = dt

        'Desligar seleção de linha e alterar a coluna a exibir da tile
        TryCast(gc_tvFamilias.TileTemplate(0), TileViewItemElement).Column = gc_tvFamilias.Columns("Desc. Família")
        ' Leaves no tile focused, so none looks selected when the list first appears.
        gc_tvFamilias.FocusInvalidRow()
    End Sub

    Private Sub CarregarFornecedores(tileview As TileView, Optional familias As List(Of String) = Nothing)
        Dim PedidoCotacao As String = txtNumeroDoc.Text

        'Obter os fornecedores
        Dim dt As DataTable = Class_SolretorPedidoCotacao.Fornecedor.GetFornecedoresView(If(familias Is Nothing, PedidoCotacao, familias))
        dt.Columns.Add("Selecionado", GetType(Boolean))
        For Each row In dt.Rows
            row.Item("Selecionado") = familias Is Nothing
        Next

        'Definir como origem de dados do controlo
        tileview.GridControl.DataSource = dt

        'Desligar seleção de linha e alterar a coluna a exibir da tile
        TryCast(tileview.TileTemplate(0), TileViewItemElement).Column = tileview.Columns("Nome")
        ' As with the families, no tile is left focused after loading.
        tileview.FocusInvalidRow()
    End Sub

End Class
