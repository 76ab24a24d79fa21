' Event handlers for a requisition form with two DevExpress grids, one of articles (gc_gvArtigos)
' and one of their detail lines (gc_gvDetalhes). When an article row is updated, a detail
' DataTable is built for its position and cached in DictDetalhes. Focusing an article reloads its
' details, and editing a detail row recalculates formulas and revalidates quantities. The
' destination document and article lookups reload their lists on popup and refuse inactive
' entries. Each lookup clears the other, so only one of them drives the loaded lines. The detail
' grid's STOCK summary accumulates into the form field QTD_COL_STOCK across the Start, Calculate
' and Finalize calls.
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel

Partial Public Class FormRequisicoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves both grids, and the sender decides which branch runs.
    ''' </summary>
    Private Sub GRIDs_RowUpdated(sender As Object, e As RowObjectEventArgs) Handles gc_gvArtigos.RowUpdated, gc_gvDetalhes.RowUpdated
        Dim currentGrid As GridView = CType(sender, GridView)
        Dim doc_destino As String = CType(glueDocsDestino.EditValue, String)
        Dim pos_doc_destino As Integer? = CType(txtPosDocDestino.EditValue, Integer?)
        ' VB compares a String with Nothing as an empty string, so this is true when no
        ' destination document is chosen, whether the value is Nothing or "".
        Dim isComprasClientes As Boolean = doc_destino = Nothing

        If currentGrid Is gc_gvArtigos Then
            Dim artigo As String = CType(e.Row("Código"), String)
            Dim posicao As Integer = CType(e.Row("Posição"), Integer)

            ' Details are built only once per position. Later updates to the same article row,
            ' even ones that change its Código, keep the cached table until GLUES_ButtonClick
            ' clears DictDetalhes.
            If DictDetalhes.ContainsKey(posicao) = False Then
                Dim dtDetalhe As New DataTable
                Dim codigos As New List(Of String)

                ' With no destination, the candidate source articles come from
                ' GetArtigosComComposto. Otherwise the one candidate is the article on the
                ' destination order line, so txtPosDocDestino must hold a value whenever a
                ' destination is set.
                If isComprasClientes Then
                    codigos = Class_SolretorArtigo.Dimensao.GetArtigosComComposto(artigo)
                Else
                    Dim artigoEncomenda As String = Class_SolretorEncomendaCliente.GetArtigo(glueDocsDestino.Text, pos_doc_destino.Value)
                    codigos.Add(artigoEncomenda)
                End If
                ' With no candidate the table is empty and holds only its schema. For example,
                ' num_dimensoes = 3 gives the columns Qtd., D1, D2 and D3.
                If codigos.Count = 0 Then
                    Dim num_dimensoes As Integer = Convert.ToInt32(Class_SolretorArtigo.Dimensao.GetNumDimensoes(artigo))
                    dtDetalhe.Columns.Add("Qtd.", GetType(Decimal))
                    For i As Integer = 1 To num_dimensoes
                        dtDetalhe.Columns.Add("D" & i, GetType(Decimal))
                    Next
                ElseIf codigos.Count = 1 Then
                    dtDetalhe = Class_SolretorArtigo.Dimensao.GetDetalhes(codigos(0), artigo, CDqtd)
                ElseIf codigos.Count > 1 Then
                    ' With several candidates, the user picks the source article in an input box
                    ' whose editor is a lookup over the candidate codes.
                    Dim inpargs As New XtraInputBoxArgs
                    inpargs.Caption = "Artigos Compostos"
                    inpargs.Prompt = "Selecione um artigo de onde o composto '" & artigo & "' vai obter os detalhes:"
                    inpargs.DefaultButtonIndex = 0

                    Dim glue As New GridLookUpEdit
                    glue.Properties.DataSource = codigos
                    glue.Properties.NullText = "Selecione um artigo..."
                    glue.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
                    glue.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
                    glue.Properties.ShowFooter = False
                    glue.Properties.View.OptionsCustomization.AllowColumnMoving = False
                    glue.Properties.View.OptionsCustomization.AllowFilter = False
                    glue.Properties.View.OptionsView.EnableAppearanceEvenRow = True
                    glue.Properties.View.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
                    glue.Properties.View.OptionsView.ShowAutoFilterRow = True
                    glue.Properties.View.OptionsView.ShowFooter = False
                    glue.Properties.View.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Default
                    glue.Properties.View.OptionsView.ShowGroupPanel = False
                    glue.Properties.View.OptionsView.ShowIndicator = False

                    inpargs.Editor = glue
                    inpargs.DefaultResponse = glue.EditValue

                    Dim response = XtraInputBox.Show(inpargs)
                    ' Cancelling the input box falls back to the same empty Qtd./D1..Dn schema
                    ' used when there is no candidate.
                    If response Is Nothing Then
                        Dim num_dimensoes As Integer = Convert.ToInt32(Class_SolretorArtigo.Dimensao.GetNumDimensoes(artigo))
                        dtDetalhe.Columns.Add("Qtd.", GetType(Decimal))
                        For i As Integer = 1 To num_dimensoes
                            dtDetalhe.Columns.Add("D" & i, GetType(Decimal))
                        Next
                    Else
                        Dim codigo As String = response.ToString
                        dtDetalhe = Class_SolretorArtigo.Dimensao.GetDetalhes(codigo, artigo, CDqtd)
                    End If
                End If
                ' Linha is inserted at ordinal 1, right after the first column, and numbered from
                ' 1. For example, three loaded rows get 1, 2 and 3. Rows added later are not
                ' numbered here.
                dtDetalhe.Columns.Add("Linha", GetType(Integer)).SetOrdinal(1)
                For i As Integer = 0 To (dtDetalhe.Rows.Count - 1) Step 1
                    dtDetalhe.Rows(i)("Linha") = i + 1
                Next

                DictDetalhes.Add(posicao, dtDetalhe)
            End If
        ElseIf currentGrid Is gc_gvDetalhes Then
            ' Detail edits take the article code from the focused article row, so the detail grid
            ' is assumed to show that article's lines.
            Dim codigo_artigo As String = CType(gc_gvArtigos.GetFocusedRowCellValue("Código"), String)
            Dim row_detalhe As DataRowView = CType(e.Row, DataRowView)

            Class_SolretorArtigo.Dimensao.CalcularFormulasHoriz(row_detalhe, codigo_artigo, gc_gvDetalhes.Columns)

            ValidarQtdsDetalhes()
        End If

        ' Columns are refitted after every update so that new values stay visible.
        currentGrid.BestFitColumns()
    End Sub

    ''' <summary>
    ''' The inactive check runs only while the lookup has focus, so values assigned in code are
    ''' never blocked. A Nothing value is let through so the lookup can be cleared.
    ''' </summary>
    Private Sub GLUES_Inativos_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles glueDocsDestino.EditValueChanging, GridLookUpEdit2.EditValueChanging
        Dim glue As GridLookUpEdit = CType(sender, GridLookUpEdit)
        If glue.ContainsFocus = False OrElse e.NewValue Is Nothing Then
            Exit Sub
        End If
        ' The key value is resolved to its source row so that its Inativo flag can be read.
        ' Cancelling the event keeps the previous value.
        Dim focusedRow As DataRowView = CType(glue.Properties.GetRowByKeyValue(e.NewValue), DataRowView)
        If CBool(focusedRow("Inativo")) Then
            MsgBox("Não é possível selecionar valor inativo.", MsgBoxStyle.Exclamation, "CYBEZO")
            e.Cancel = True
        End If
    End Sub

    Private Sub gc_gvArtigos_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gc_gvArtigos.FocusedRowChanged
        ' Negative handles, such as group or new-item rows, have no article to load.
        If e.FocusedRowHandle < 0 Then
            Exit Sub
        End If
        CarregarDetalhes()
    End Sub

    ''' <summary>
    ''' The row menu is offered only for data rows not marked Eliminado. The header reads, for
    ''' example, "3. [A100] Parafuso".
    ''' </summary>
    Private Sub gc_gvArtigos_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles gc_gvArtigos.PopupMenuShowing
        If e.MenuType <> GridMenuType.Row Then
            Exit Sub
        End If

        Dim stEliminado As Boolean = CBool(gc_gvArtigos.GetRowCellValue(e.HitInfo.RowHandle, "Eliminado"))

        If e.HitInfo.RowHandle < 0 OrElse stEliminado = True Then
            Exit Sub
        End If

        Dim posicao As Integer = CInt(gc_gvArtigos.GetRowCellValue(e.HitInfo.RowHandle, "Posição"))
        Dim artigo As String = CStr(gc_gvArtigos.GetRowCellValue(e.HitInfo.RowHandle, "Código"))
        Dim descricao As String = CStr(gc_gvArtigos.GetRowCellValue(e.HitInfo.RowHandle, "Descrição"))

        Dim MenuHeader As New DevExpress.Utils.Menu.DXMenuHeaderItem
        MenuHeader.Caption = posicao & ". [" & artigo & "] " & descricao

        Dim MenuItemCarregar As New DevExpress.Utils.Menu.DXMenuItem("Carregar artigo", AddressOf Me.MenuContexto_CarregarArtigo)
        MenuItemCarregar.Tag = artigo
        Dim MenuItemEliminar As New DevExpress.Utils.Menu.DXMenuItem("Anular linha", AddressOf Me.MenuContexto_EliminarLinhaArtigos)
        MenuItemEliminar.Shortcut = Shortcut.CtrlDel
        ' The row handle travels in Tag so the menu callback knows which row to annul. Only the
        ' header and this item are added to the menu.
        MenuItemEliminar.Tag = e.HitInfo.RowHandle
        MenuItemEliminar.BeginGroup = True

        e.Menu.Items.Add(MenuHeader)
        e.Menu.Items.Add(MenuItemEliminar)
    End Sub

    Private Sub gc_gvDetalhes_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles gc_gvDetalhes.PopupMenuShowing
        If e.MenuType <> GridMenuType.Row Then
            Exit Sub
        End If

        ' The detail menu follows the focused article's Eliminado flag, so lines of an annulled
        ' article get no delete menu.
        Dim stEliminado As Boolean = CBool(gc_gvArtigos.GetFocusedRowCellValue("Eliminado"))

        If e.HitInfo.RowHandle < 0 OrElse stEliminado = True Then
            Exit Sub
        End If

        Dim linha As Integer = CInt(gc_gvDetalhes.GetRowCellValue(e.HitInfo.RowHandle, "Linha"))

        Dim MenuHeader As New DevExpress.Utils.Menu.DXMenuHeaderItem
        MenuHeader.Caption = "Linha " & linha

        Dim MenuItemEliminar As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", AddressOf Me.MenuContexto_EliminarLinhaDetalhe)
        MenuItemEliminar.Shortcut = Shortcut.CtrlDel
        MenuItemEliminar.Tag = e.HitInfo.RowHandle
        MenuItemEliminar.BeginGroup = True

        e.Menu.Items.Add(MenuHeader)
        e.Menu.Items.Add(MenuItemEliminar)
    End Sub

    ''' <summary>
    ''' Headers of columns tagged STOCK are painted aquamarine. The caption and the visible inner
    ''' elements, such as sort glyphs, are then drawn by hand, and Handled stops the default
    ''' painting from covering them.
    ''' </summary>
    Private Sub gc_gvDetalhes_CustomDrawColumnHeader(sender As Object, e As DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs) Handles gc_gvDetalhes.CustomDrawColumnHeader
        If e.Column Is Nothing OrElse e.Column.Tag <> "STOCK" Then
            Exit Sub
        End If

        e.Cache.FillRectangle(Color.Aquamarine, e.Bounds)
        e.Appearance.DrawString(e.Cache, CType(e.Info, DevExpress.Utils.Drawing.HeaderObjectInfoArgs).Caption, CType(e.Info, DevExpress.Utils.Drawing.HeaderObjectInfoArgs).CaptionRect)

        For Each drElement As DevExpress.Utils.Drawing.DrawElementInfo In CType(e.Info, DevExpress.Utils.Drawing.HeaderObjectInfoArgs).InnerElements
            If drElement.Visible = False Then
                Continue For
            End If
            DevExpress.Utils.Drawing.ObjectPainter.DrawObject(e.Cache, drElement.ElementPainter, drElement.ElementInfo)
        Next
        e.Handled = True
    End Sub

    Private Sub gc_gvDetalhes_KeyDown(sender As Object, e As KeyEventArgs) Handles gc_gvDetalhes.KeyDown
        ' Modifiers must equal exactly Control, so Ctrl+Shift+Del does nothing. This matches the
        ' Ctrl+Del shortcut shown on the menu item.
        If e.KeyCode = Keys.Delete AndAlso e.Modifiers = Keys.Control Then
            EliminarLinhaDetalhe(gc_gvDetalhes.FocusedRowHandle)
        End If
    End Sub

    ''' <summary>
    ''' Annulled rows are drawn grey and struck through. HighPriority lets this style override the
    ''' focus and selection appearance.
    ''' </summary>
    Private Sub gc_gvArtigos_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gc_gvArtigos.RowStyle
        If e.RowHandle < 0 Then
            Exit Sub
        End If

        Dim stEliminado As Boolean = CBool(gc_gvArtigos.GetRowCellValue(e.RowHandle, "Eliminado"))

        If stEliminado = False Then
            Exit Sub
        End If

        e.Appearance.ForeColor = Color.Gray
        e.Appearance.FontStyleDelta = FontStyle.Strikeout
        e.HighPriority = True
    End Sub

    ''' <summary>
    ''' The destination list is reloaded each time its popup opens, so it reflects current data.
    ''' </summary>
    Private Sub glueDocsDestino_QueryPopUp(sender As Object, e As CancelEventArgs) Handles glueDocsDestino.QueryPopUp, GridLookUpEdit2.QueryPopUp
        CarregarDocumentosDestino()
    End Sub

    Private Sub GLUES_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles glueDocsDestino.ButtonClick, GridLookUpEdit2.ButtonClick
        Dim BtnGLUE As GridLookUpEdit = CType(sender, GridLookUpEdit)
        ' Button index 0 resets the whole selection: the lookup value, ArtigosRequisitados, both
        ' grid sources, the detail cache and the detail columns.
        If e.Button.Index = 0 Then
            BtnGLUE.EditValue = Nothing
            ArtigosRequisitados = Nothing
            gcArtigos.DataSource = Nothing
            DictDetalhes.Clear()
            gcDetalhes.DataSource = Nothing
            gc_gvDetalhes.Columns.Clear()
        End If
    End Sub

    Private Sub glueDocsDestino_EditValueChanged(sender As Object, e As EventArgs) Handles glueDocsDestino.EditValueChanged, GridLookUpEdit2.EditValueChanged
        If String.IsNullOrWhiteSpace(CStr(glueDocsDestino.EditValue)) Then
            txtPosDocDestino.EditValue = Nothing
        Else
            ' The position stored in the selected lookup row feeds txtPosDocDestino, which
            ' RowUpdated reads for destination articles.
            Dim drdestino As DataRowView = CType(glueDocsDestino.GetSelectedDataRow, DataRowView)
            If drdestino Is Nothing Then
                txtPosDocDestino.EditValue = Nothing
            Else
                Dim doc_destino As String = glueDocsDestino.Text
                Dim pos_documento_destino As Integer = CInt(drdestino("Posição"))
                txtPosDocDestino.EditValue = pos_documento_destino

                ' Whether lines were already loaded is captured before CarregarLinhas runs. If
                ' they were, the lookup is cleared afterwards.
                Dim eraLinhasCarregadas As Boolean = (Not ArtigosRequisitados Is Nothing AndAlso ArtigosRequisitados.Rows.Count > 0)

                CarregarLinhas(False)

                If eraLinhasCarregadas Then
                    glueDocsDestino.EditValue = Nothing
                End If
            End If
            ' Clearing the article lookup keeps the two lookups from both driving the lines at
            ' once.
            glueArtigos.EditValue = Nothing
        End If
    End Sub

    Private Sub btnAlterarEstado_Click(sender As Object, e As EventArgs) Handles btnAlterarEstado.Click
        AlterarEstado()
    End Sub

    ''' <summary>
    ''' Start resets the accumulator. Calculate adds Qtd. × the STOCK value for each row, and
    ''' Finalize publishes the total. For example, rows (2, 5) and (3, 1.5) give 10 + 4.5 = 14.5.
    ''' </summary>
    Private Sub gc_gvDetalhes_CustomSummaryCalculate(sender As Object, e As CustomSummaryEventArgs) Handles gc_gvDetalhes.CustomSummaryCalculate
        If e.SummaryProcess = CustomSummaryProcess.Start Then
            QTD_COL_STOCK = 0D
        ElseIf e.SummaryProcess = CustomSummaryProcess.Calculate Then
            Dim colSTOCK As GridColumn = Nothing
            For Each col As GridColumn In gc_gvDetalhes.Columns
                If col.Tag = "STOCK" Then
                    colSTOCK = col
                    Exit For
                End If
            Next
            ' Without a STOCK-tagged column nothing is added, so the total stays 0.
            If colSTOCK Is Nothing Then
                Exit Sub
            End If

            Dim qtdreq As Decimal = ParaDecimal(gc_gvDetalhes.GetRowCellValue(e.RowHandle, "Qtd."))
            Dim qtdcol As Decimal = ParaDecimal(e.FieldValue)

            QTD_COL_STOCK += (qtdreq * qtdcol)
        ElseIf e.SummaryProcess = CustomSummaryProcess.Finalize Then
            e.TotalValue = QTD_COL_STOCK
        End If
    End Sub

    ''' <summary>
    ''' Both '.' and ',' are mapped to SeparadorDecimal before CDec parses the text with the current
    ''' culture. With separator ",", "2.5" becomes "2,5". Nothing and DBNull convert to "" and
    ''' return 0.
    ''' </summary>
    Private Shared Function ParaDecimal(valor As Object) As Decimal
        Dim texto As String = Convert.ToString(valor).Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
        If String.IsNullOrWhiteSpace(texto) Then
            Return 0D
        End If
        Return CDec(texto)
    End Function

    ''' <summary>
    ''' The number on entry is kept so that Leave can tell whether the user changed it.
    ''' </summary>
    Private Sub txtNumeroDoc_Enter(sender As Object, e As EventArgs) Handles txtNumeroDoc.Enter
        nr_documento_anterior = txtNumeroDoc.Text
    End Sub

    Private Sub txtNumeroDoc_Leave(sender As Object, e As EventArgs) Handles txtNumeroDoc.Leave
        If txtNumeroDoc.Text = nr_documento_anterior Then
            Exit Sub
        End If

        ' A blank number is not accepted, and the value from entry is restored instead.
        If String.IsNullOrWhiteSpace(txtNumeroDoc.Text) Then
            txtNumeroDoc.Text = nr_documento_anterior
        Else
            ValidaNrDocumento()
        End If
    End Sub

    Private Sub txtNumeroDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumeroDoc.KeyDown
        ' Enter or Tab validates at once, without waiting for focus to leave.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            ValidaNrDocumento()
        End If
    End Sub

    ''' <summary>
    ''' Choosing an article clears the destination document and loads lines for that article. The
    ''' lookup then clears itself, so it acts as a one-shot picker.
    ''' </summary>
    Private Sub glueArtigos_EditValueChanged(sender As Object, e As EventArgs) Handles glueArtigos.EditValueChanged, GridLookUpEdit1.EditValueChanged
        glueDocsDestino.EditValue = Nothing
        If String.IsNullOrWhiteSpace(CStr(glueArtigos.EditValue)) = False Then
            CarregarLinhasByArtigo()
        End If
        glueArtigos.EditValue = Nothing
    End Sub

    ''' <summary>
    ''' The article list is reloaded each time its popup opens.
    ''' </summary>
    Private Sub glueArtigos_QueryPopUp(sender As Object, e As CancelEventArgs) Handles glueArtigos.QueryPopUp, GridLookUpEdit1.QueryPopUp
        CarregarArtigos()
    End Sub

End Class
