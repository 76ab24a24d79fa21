' Handles the cutting tab of the product form: adding a cut detail for the focused component and
' operation, building its dimension list, and the context menu, styling and popup behaviour of the
' related grids and editors. The add handler validates the entered pieces and dimensions, then
' does every database step inside one SqlTransaction. It creates the component in the tree if it
' is missing, stores the detail, and either creates a requisition (mode "ENC") or reserves
' quantity on the selected stock SSCC. It then recalculates the component totals and reloads the
' cut and stock grids before committing, so any failure rolls back all of these writes together.
Imports System.Data.SqlClient
Partial Public Class FormProduto2
    Inherits System.Windows.Forms.Form


#Region "CORTE"

    Private Sub btnAdicionarDetalhe_Click(sender As Object, e As EventArgs) Handles btnAdicionarDetalhe.Click
        If gc_gvArtigosDims.FocusedRowHandle < 0 Then
            MsgBox("Selecione um componente", MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        ' Both point and comma are replaced by SeparadorDecimal before CDec, so a value typed with
        ' either separator parses the same way, e.g. "2.5" and "2,5" give the same Decimal.
        Dim QtdPecas = CDec(txtQtdPecas.Value.ToString.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
        If QtdPecas <= 0 Then
            MsgBox("Quantidade não válida", MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        ' Nothing assigned to a Decimal is 0, so a dimension whose field is disabled stays 0;
        ' GetDimensoesCalculadasGrelhaCorte skips it by the same Enabled test, so the 0 is never
        ' stored.
        Dim ValorD1 As Decimal = Nothing
        Dim ValorD2 As Decimal = Nothing
        Dim ValorD3 As Decimal = Nothing
        Dim ValorD4 As Decimal = Nothing

        If gc_gvArtigosDims.FocusedRowHandle < 0 Then
            MsgBox("Selecione um artigo", MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        '[VERIFICAR SE OS VALORES INSERIDOS SÃO VÁLIDOS]

        Dim D1Limite = CDec(gc_gvArtigosDims.GetFocusedRowCellValue("D1"))
        ' The limits come from the focused component row and act as upper bounds for the values
        ' typed in the cut fields.
        Dim D2Limite = CDec(gc_gvArtigosDims.GetFocusedRowCellValue("D2"))
        Dim D3Limite = CDec(gc_gvArtigosDims.GetFocusedRowCellValue("D3"))
        Dim D4Limite = CDec(gc_gvArtigosDims.GetFocusedRowCellValue("D4"))

        ' Each enabled dimension must satisfy 0 < value ≤ limit, e.g. with a D1 limit of 3000 an
        ' entry of 3200 is rejected and the message uses the label text of that field.
        If txtD1_Corte.Enabled Then
            ValorD1 = CDec(txtD1_Corte.Value.ToString.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
            If ValorD1 <= 0 OrElse ValorD1 > D1Limite Then
                MsgBox("Valor de " + lblD1_Corte.Text + " não válido", MsgBoxStyle.Exclamation, "CYBEZO")
                Exit Sub
            End If
        End If

        If txtD2_Corte.Enabled Then
            ValorD2 = CDec(txtD2_Corte.Value.ToString.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
            If ValorD2 <= 0 OrElse ValorD2 > D2Limite Then
                MsgBox("Valor de " + lblD2_Corte.Text + " não válido", MsgBoxStyle.Exclamation, "CYBEZO")
                Exit Sub
            End If
        End If

        If txtD3_Corte.Enabled Then
            ValorD3 = CDec(txtD3_Corte.Value.ToString.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
            If ValorD3 <= 0 OrElse ValorD3 > D3Limite Then
                MsgBox("Valor de " + lblD3_Corte.Text + " não válido", MsgBoxStyle.Exclamation, "CYBEZO")
                Exit Sub
            End If
        End If

        If txtD4_Corte.Enabled Then
            ValorD4 = CDec(txtD4_Corte.Value.ToString.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
            If ValorD4 <= 0 OrElse ValorD4 > D4Limite Then
                MsgBox("Valor de " + lblD4_Corte.Text + " não válido", MsgBoxStyle.Exclamation, "CYBEZO")
                Exit Sub
            End If
        End If

        ' The connection and transaction are passed to every lookup, write and grid reload below,
        ' so they all see the same uncommitted state and are undone together on rollback.
        Dim cn As New SqlConnection(conexao)
        Dim tr As SqlTransaction
        Dim cm As New SqlCommand

        cn.Open()
        cm.Connection = cn
        tr = cn.BeginTransaction
        cm.Transaction = tr

        Try
            Dim CodArtigo As String = gc_tvArtigos.GetFocusedRowCellValue("CodArtigo")
            Dim codComponente As String = gc_gvArtigosDims.GetFocusedRowCellValue("Código")
            Dim codOperacao As String = gc_tvOperacoes.GetFocusedRowCellValue("Código")

            ' GetID looks the component up by article, component and operation together; a Nothing
            ' result means this combination is not yet in the tree.
            Dim idComponente? As Integer = Class_SolretorComponente.GetID(CodArtigo, codComponente, codOperacao, cn, tr)

            ' A new component starts with Qtd 1 and QtdPecas 1; both are overwritten further down
            ' by the sums taken from its details.
            If Not idComponente.HasValue Then
                With New Class_SolretorComponente
                    .CodArtigo = CodArtigo
                    .CodComponente = codComponente
                    .Qtd = 1
                    .Tipo = 0
                    .CodOperacao = gc_tvOperacoes.GetFocusedRowCellValue("Código")
                    .Preco = Class_SolretorArtigo.GetPrecoUnitario(.CodComponente, cn, tr)
                    .QtdPecas = 1
                    .Rep = txtRep.Text
                    If Not .grava(cn, tr) Then
                        MsgBox("Ocorreu um erro ao tentar inserir componente na árvore." + vbCrLf + "ERRO: " + .message, MsgBoxStyle.Critical, "CYBEZO")
                        ' This failure path rolls back and leaves directly instead of throwing;
                        ' the Finally block still disposes the connection.
                        tr.Rollback()
                        Exit Sub
                    End If
                    ' The Id is read only after grava succeeds and becomes the parent id of the
                    ' detail created next.
                    idComponente = .Id
                End With
            End If

            With New Class_SolretorComponente.Detalhe
                .IdComponente = idComponente.Value
                .CodArtigo = CodArtigo
                .CodComponente = codComponente
                .Qtd = QtdPecas

                ' The list holds the entered dimensions plus whatever CalcularDimensoes works out,
                ' numbered so they can be copied into the detail's Dim1 to Dim7.
                Dim ListaDimensoes As List(Of Class_SolretorArtigo.Dimensao) = GetDimensoesCalculadasGrelhaCorte(ValorD1, ValorD2, ValorD3, ValorD4, .CodComponente, cn, tr)

                ' Only numbers present in the list are copied; absent dimensions keep the detail's
                ' default values.
                If ListaDimensoes.Exists(Function(x) x.Numero = 1) Then .Dim1 = ListaDimensoes.Find(Function(x) x.Numero = 1).Valor
                If ListaDimensoes.Exists(Function(x) x.Numero = 2) Then .Dim2 = ListaDimensoes.Find(Function(x) x.Numero = 2).Valor
                If ListaDimensoes.Exists(Function(x) x.Numero = 3) Then .Dim3 = ListaDimensoes.Find(Function(x) x.Numero = 3).Valor
                If ListaDimensoes.Exists(Function(x) x.Numero = 4) Then .Dim4 = ListaDimensoes.Find(Function(x) x.Numero = 4).Valor
                If ListaDimensoes.Exists(Function(x) x.Numero = 5) Then .Dim5 = ListaDimensoes.Find(Function(x) x.Numero = 5).Valor
                If ListaDimensoes.Exists(Function(x) x.Numero = 6) Then .Dim6 = ListaDimensoes.Find(Function(x) x.Numero = 6).Valor
                If ListaDimensoes.Exists(Function(x) x.Numero = 7) Then .Dim7 = ListaDimensoes.Find(Function(x) x.Numero = 7).Valor

                '[CALCULAR REQUISIÇÃO PARA ENCOMENDA]
                .DadosCorte.NumEncomenda = gc_tvArtigos.GetFocusedRowCellValue("Num")
                .DadosCorte.PosEncomenda = gc_tvArtigos.GetFocusedRowCellValue("Pos")

                '[RESERVAR SS DE STOCK]
                If rgStock.EditValue = "ENC" Then
                    ' In "ENC" mode the deadline must be strictly after today; the calendar is
                    ' opened for the user and the exception takes the Catch path, which rolls
                    ' back.
                    If dtpDataLimite.EditValue = Nothing OrElse dtpDataLimite.DateTime <= Date.Today Then
                        dtpDataLimite.ShowPopup()
                        Throw New Exception("Selecione uma data limite válida")
                    End If

                    Dim NumRequisicao As String = CriarRequisicao(CodArtigo, codComponente, QtdPecas, ListaDimensoes, dtpDataLimite.DateTime, cn, tr)
                    ' An empty message is thrown on purpose: the Catch still rolls back, but it
                    ' shows no box for a blank message.
                    If String.IsNullOrWhiteSpace(NumRequisicao) Then Throw New Exception("")
                    .DadosCorte.NumRequisicao = NumRequisicao
                    .DadosCorte.DataLimite = dtpDataLimite.DateTime
                Else
                    If gc_gvArtigosStock.FocusedRowHandle < 0 Then Throw New Exception("Selecione um SSCC de stock")

                    ' Free quantity on the SSCC is initial minus already reserved, the same test
                    ' the row styling uses to strike rows out.
                    Dim QtdDisponivel As Decimal = gc_gvArtigosStock.GetFocusedRowCellValue("Qtd. Inicial") - gc_gvArtigosStock.GetFocusedRowCellValue("Qtd. Reservada")
                    Dim QtdNecessaria As Decimal = Nothing

                    ' The component's stock dimension number chooses which entered value is
                    ' consumed per piece, e.g. stock dimension 2 with D2 = 1200 means 1200 per
                    ' piece.
                    Select Case Class_SolretorArtigo.Dimensao.GetNumDimStock(codComponente, cn, tr)
                        Case 1 : QtdNecessaria = ValorD1
                        Case 2 : QtdNecessaria = ValorD2
                        Case 3 : QtdNecessaria = ValorD3
                        Case 4 : QtdNecessaria = ValorD4
                        Case Else : Throw New Exception("Componente sem dimensão de stock definida")
                    End Select

                    Dim UnDimStock As String = Class_SolretorArtigo.Dimensao.GetUnidadeDimStock(codComponente, cn, tr)
                    Dim UnStockSSCC As String = gc_gvArtigosStock.GetFocusedRowCellValue("Un.")

                    ' The per-piece need is converted into the SSCC's unit only when the two unit
                    ' codes differ.
                    If UnDimStock <> UnStockSSCC Then
                        QtdNecessaria = Class_Erp_Unidade.Conversao.Converter(UnDimStock, UnStockSSCC, QtdNecessaria, cn, tr)
                    End If

                    ' The check uses the total for all pieces, e.g. 1200 × 3 = 3600 against 3000
                    ' available fails, while the message shows the per-piece figure (3000 < 1200).
                    If QtdDisponivel < QtdNecessaria * QtdPecas Then
                        Throw New Exception("A qtd. disponível no SSCC de stock selecionado não é suficiente (" & QtdDisponivel & " < " & QtdNecessaria & ")")
                    End If

                    Dim SSCC_Stock As String = gc_gvArtigosStock.GetFocusedRowCellValue("SSCC")
                    .DadosCorte.ListaSSCC.Add(SSCC_Stock)
                    ' The total for all pieces is added to the SSCC's reserved quantity inside the
                    ' transaction, so it is released again if any later step fails.
                    Class_SolretorSSCC.IncrementarQtdReservada(SSCC_Stock, QtdNecessaria * QtdPecas, cn, tr)

                End If

                ' The detail is saved after the stock step so that its DadosCorte already carries
                ' the requisition number or the reserved SSCC.
                If Not .grava(cn, tr) Then
                    Throw New Exception("Ocorreu um erro ao tentar inserir detalhe na árvore." + vbCrLf + "ERRO: " + .message)
                End If

                CarregarGrelhaCorte(CodArtigo, codOperacao, cn, tr)

                '[ATUALIZAR QTD DO COMPONENTE SUM(QtdDimsIguais)]
                Dim QtdComponente As Decimal = Class_SolretorComponente.Detalhe.GetSumQtdDimensoes(.CodArtigo, .CodComponente, .IdComponente, cn, tr)
                If Not Class_SolretorComponente.SetQtd(.CodArtigo, .CodComponente, .IdComponente, QtdComponente, cn, tr) Then
                    Throw New Exception("Ocorreu um erro ao tentar atualizar a qtd. do componente")
                End If

                '[ATUALIZAR QTD PECAS DO COMPONENTE SUM(QtdPecas)]
                Dim QtdPecasComponente As Integer = Convert.ToInt32(Class_SolretorComponente.Detalhe.GetSumQtdDetalhes(.CodArtigo, .CodComponente, .IdComponente, cn, tr))
                If Not Class_SolretorComponente.SetQtdPecas(.CodArtigo, .CodComponente, .IdComponente, QtdPecasComponente, cn, tr) Then
                    Throw New Exception("Ocorreu um erro ao tentar atualizar a qtd. do componente")
                End If

                CarregarGrelhaCorte(idComponente.Value, cn, tr)
                CarregarGrelhaCorteGeral(CodArtigo, cn, tr)

                '[SE STOCK → CARREGAR LISTA DE SS DE STOCKS]
                If rgStock.EditValue = "STOCK" Then
                    CarregarGrelhaStocks(.CodComponente, cn, tr)
                End If

            End With

            ' Commit happens only after every write and grid reload has succeeded.
            tr.Commit()

        Catch ex As Exception
            tr.Rollback()
            If Not String.IsNullOrWhiteSpace(ex.Message) Then MsgBox(ex.Message, MsgBoxStyle.Critical, "CYBEZO")
        Finally
            cn.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one Dimensao per enabled cut field and hands the list to CalcularDimensoes, which
    ''' works on the same list instance that is returned. The stock dimension number is read once
    ''' and compared with each entry.
    ''' </summary>
    Private Function GetDimensoesCalculadasGrelhaCorte(ValorD1 As Decimal, ValorD2 As Decimal, ValorD3 As Decimal, ValorD4 As Decimal, CodComponente As String,
                                           Optional cn As SqlConnection = Nothing,
                                           Optional trans As SqlTransaction = Nothing) As List(Of Class_SolretorArtigo.Dimensao)
        Dim ListaDimensoes As New List(Of Class_SolretorArtigo.Dimensao)

        Dim NumDimStock As Integer = Class_SolretorArtigo.Dimensao.GetNumDimStock(CodComponente, cn, trans)

        If txtD1_Corte.Enabled Then
            ListaDimensoes.Add(New Class_SolretorArtigo.Dimensao With {.Numero = 1, .Valor = ValorD1})
            With ListaDimensoes.Last
                ' The second "=" is a comparison, so Stock receives True only for the dimension
                ' whose number equals the component's stock dimension.
                .Stock = .Numero = NumDimStock
            End With
        End If

        If txtD2_Corte.Enabled Then
            ListaDimensoes.Add(New Class_SolretorArtigo.Dimensao With {.Numero = 2, .Valor = ValorD2})
            With ListaDimensoes.Last
                .Stock = .Numero = NumDimStock
            End With
        End If

        If txtD3_Corte.Enabled Then
            ListaDimensoes.Add(New Class_SolretorArtigo.Dimensao With {.Numero = 3, .Valor = ValorD3})
            With ListaDimensoes.Last
                .Stock = .Numero = NumDimStock
            End With
        End If

        If txtD4_Corte.Enabled Then
            ListaDimensoes.Add(New Class_SolretorArtigo.Dimensao With {.Numero = 4, .Valor = ValorD4})
            With ListaDimensoes.Last
                .Stock = .Numero = NumDimStock
            End With
        End If

        Class_SolretorArtigo.Dimensao.CalcularDimensoes(CodComponente, ListaDimensoes, cn, trans)

        Return ListaDimensoes
    End Function

    Private Sub txtQtdPecas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQtdPecas.KeyPress
        ' Key presses are filtered by validaTextBoxsNumeric before they reach the piece quantity
        ' field.
        validaTextBoxsNumeric(sender, e)
    End Sub

    Private Sub PICs_PopupMenuShowing(sender As Object, e As DevExpress.XtraEditors.Events.PopupMenuShowingEventArgs) Handles picPDF.PopupMenuShowing, pic2D.PopupMenuShowing
        ' Cancelling the event suppresses the editors' built-in context menu on both picture
        ' controls.
        e.Cancel = True
    End Sub

    Private Sub CONTROLS_DoubleClick(sender As Object, e As EventArgs) Handles txtQtdMinRent.DoubleClick, txtTempoSetup.DoubleClick,
                                                                               txtTempoPeca.DoubleClick, txtPessoas.DoubleClick, txtCusto.DoubleClick,
                                                                               txtD1.DoubleClick, txtD2.DoubleClick, txtD3.DoubleClick, txtD4.DoubleClick,
                                                                               txtTolerancia.DoubleClick, dtpDataLimite.DoubleClick,
                                                                               txtD1_Corte.DoubleClick, txtD2_Corte.DoubleClick, txtD3_Corte.DoubleClick, txtD4_Corte.DoubleClick
        ' Calculator and date editors open their popup on double-click; any other sender type is
        ' ignored.
        If TypeOf sender Is DevExpress.XtraEditors.CalcEdit Then
            With CType(sender, DevExpress.XtraEditors.CalcEdit)
                .ShowPopup()
            End With
        ElseIf TypeOf sender Is DevExpress.XtraEditors.DateEdit Then
            With CType(sender, DevExpress.XtraEditors.DateEdit)
                .ShowPopup()
            End With
        End If
    End Sub


#End Region


    Private Sub gc_gvEquipamentos_RowUpdated(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowObjectEventArgs) Handles gc_gvEquipamentos.RowUpdated
        ' Columns are refitted after each row edit so that the new values are not cut off.
        gc_gvEquipamentos.BestFitColumns()
    End Sub

    Private Sub gc_gvCorte_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles gc_gvCorte.PopupMenuShowing
        ' Only row menus are extended; column and group menus are left unchanged.
        If e.MenuType <> DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then Exit Sub

        ' The click point is hit-tested to find the row under the cursor, which may differ from
        ' the focused row.
        Dim HitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gc_gvCorte.CalcHitInfo(e.HitInfo.HitPoint)
        If Not (HitInfo.InRow) Then Exit Sub

        ' A DBNull requisition cell is treated as an empty string, so the row counts as having no
        ' requisition.
        Dim NumRequisicao As String = If(IsDBNull(gc_gvCorte.GetRowCellValue(HitInfo.RowHandle, "Doc. Requisição")), "", gc_gvCorte.GetRowCellValue(HitInfo.RowHandle, "Doc. Requisição"))
        Dim TemRequisicao As Boolean = Not String.IsNullOrWhiteSpace(NumRequisicao)

        Dim ItemRequisitar As New DevExpress.Utils.Menu.DXMenuItem("Requisitar linha", AddressOf RequisitarLinhaCorte)
        ' The row handle is stored in Tag so the menu action knows which row was clicked;
        ' requisitioning is offered only for rows without a requisition.
        ItemRequisitar.Tag = HitInfo.RowHandle
        ItemRequisitar.Enabled = Not TemRequisicao

        Dim ItemRemover As New DevExpress.Utils.Menu.DXMenuItem("Remover linha", AddressOf EliminarLinhaCorte)
        ItemRemover.Tag = HitInfo.RowHandle
        ItemRemover.BeginGroup = True

        e.Menu.Items.Add(ItemRequisitar)
        e.Menu.Items.Add(ItemRemover)

    End Sub

    Private Sub rgStock_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgStock.SelectedIndexChanged
        ' The deadline controls are shown only in "ENC" mode, the only mode in which the add
        ' handler reads the deadline.
        If rgStock.EditValue = "ENC" Then
            lblDataLimite.Visible = True
            dtpDataLimite.Visible = True
        Else
            lblDataLimite.Visible = False
            dtpDataLimite.Visible = False
        End If
    End Sub

    Private Sub gc_gvArtigosStock_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gc_gvArtigosStock.RowStyle
        ' Negative handles are not data rows, so they have no quantities to read.
        If e.RowHandle < 0 Then Exit Sub

        Dim QtdInicial As Decimal = gc_gvArtigosStock.GetRowCellValue(e.RowHandle, "Qtd. Inicial")
        Dim QtdReservada As Decimal = gc_gvArtigosStock.GetRowCellValue(e.RowHandle, "Qtd. Reservada")

        ' Rows whose reserved quantity has reached the initial quantity are greyed and struck
        ' through; HighPriority lets this style override the focused and selected row appearance.
        If QtdInicial <= QtdReservada Then
            e.Appearance.ForeColor = Color.LightGray
            e.Appearance.FontStyleDelta = FontStyle.Strikeout
            e.HighPriority = True
        End If
    End Sub

    Private Sub XtraTabControl1_Click(sender As Object, e As EventArgs) Handles XtraTabControl1.Click

    End Sub
End Class
