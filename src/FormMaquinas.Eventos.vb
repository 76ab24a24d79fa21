' Event handlers for a machine maintenance form with a master grid (GridView1), detail editors,
' and a schedule grid (gc_gvHorarios). The save handler reads and validates the editors into a
' Class_SolretorMaquina, appends only the schedule rows flagged as changed, calls grava, and then
' refreshes the grid. A mouse-down flag decides whether BeforeLeaveRow lets focus move, and the
' data-source handler sets the same flag to focus codigo_inicial once. Schedule rows are added
' locally with the changed flag set and are re-sorted by start date, newest first. Removed
' machines get a red row style and a reactivation menu item, and removed schedule rows are struck
' out.
Imports BEPlacar
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Partial Public Class FormMaquinas
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub sbGravar_Click(sender As Object, e As EventArgs) Handles sbGravar.Click

        ' The Try blocks below fill this object in order, and every validation failure exits
        ' before grava is called.
        Dim objeto As New Class_SolretorMaquina

        ' The local criar shadows the form field, so the permission fields are read as Me.criar
        ' and Me.alterar. An empty txtId means a new machine, and any Id means an edit whose
        ' focused row handle is kept so focus can return to it after saving.
        Dim criar As Boolean
        Dim rowHandle As Integer = 0
        If String.IsNullOrWhiteSpace(txtId.Text) Then
            criar = True
        Else
            criar = False
            objeto.Id = txtId.Text
            rowHandle = GridView1.FocusedRowHandle()
        End If

        If criar = True And Me.criar = False Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        If criar = False And Me.alterar = False Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        Dim pergunta As String
        ' Only edits ask for confirmation, with [ID] in the prompt replaced by the current Id.
        If criar = False Then
            pergunta = msg_alterar_linha_ID.Replace("[ID]", objeto.id)
            If MsgBox(pergunta, vbYesNo, "CYBEZO") <> vbYes Then
                Exit Sub
            End If
        End If


        Try
            objeto.Codigo = txtCodigo.Text
            ' Throwing on an empty value sends control into the Catch so that empty and
            ' unconvertible input share one message and one focus target.
            If objeto.Codigo = String.Empty Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        Try
            objeto.Descricao = txtDescricao.Text
            If objeto.Descricao = String.Empty Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        Try
            objeto.Robot = chkRobot.Checked
        Catch ex As Exception
            objeto.Robot = False
        End Try

        ' Conversion failures for warehouse and location are ignored, so the property keeps
        ' whatever value it had before.
        Try
            objeto.Armazem = glueArmazens.EditValue
        Catch ex As Exception

        End Try

        Try
            objeto.Localizacao = glueLocalizacoes.EditValue
        Catch ex As Exception

        End Try

        Try
            objeto.Ordem = txtOrdem.EditValue
        Catch ex As Exception
            objeto.Ordem = 0
        End Try

        Try
            Dim rg As Nullable(Of Integer) = Nothing
            ' rg stays Nothing when no option is chosen or the value is blank, and that case is
            ' turned into the same exception as a bad conversion.
            If rgTipo.EditValue IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(rgTipo.EditValue.ToString) Then rg = CInt(rgTipo.EditValue)
            If rg Is Nothing Then Throw New Exception
            objeto.Tipo = rg
        Catch ex As Exception
            MsgBox(msg_selec_tipo, MsgBoxStyle.Critical, "CYBEZO")
            rgTipo.Focus()
            Exit Sub
        End Try


        Try
            ' Both '.' and ',' are replaced with SeparadorDecimal before the string is converted
            ' to the numeric property, so either typed separator parses. With ',' configured,
            ' "12.5" becomes "12,5". A Nothing EditValue throws on ToString and is reported as an
            ' invalid tonnage.
            objeto.Tonelagem = txtTonelagem.EditValue.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
            If objeto.Tonelagem < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_invalid_tonelagem, MsgBoxStyle.Critical, "CYBEZO")
            txtTonelagem.Focus()
            Exit Sub
        End Try

        objeto.Eliminado = chkInativo.Checked

        Try
            ' Convert.ToInt32 on a Decimal rounds to the nearest integer and sends ties to the
            ' even number, so 7.5 hours becomes 8 and 6.5 becomes 6.
            objeto.HorasMediaMensal = Convert.ToInt32(CDec(txtHoraMediaMensal.EditValue.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)))
            If objeto.HorasMediaMensal < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_horas_media_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtHoraMediaMensal.Focus()
            Exit Sub
        End Try
        Try
            objeto.CustoHora = txtCustoHora.EditValue.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
            If objeto.CustoHora < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_custo_hora_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCustoHora.Focus()
            Exit Sub
        End Try
        Try
            objeto.CustoInicial = txtCustoInicial.EditValue.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
            If objeto.CustoInicial < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_custo_inicial_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCustoInicial.Focus()
            Exit Sub
        End Try

        objeto.Marca = txtMarca.Text
        objeto.Modelo = txtModelo.Text
        objeto.Curso = txtCurso.Text
        objeto.Obs = txtObs.Text
        objeto.Empresa = txtEmpresa.Text

        ' Only rows whose changed flag is set are sent. Unchanged rows loaded from the data source
        ' are left out of objeto.Horarios.
        For l As Integer = 0 To gc_gvHorarios.DataRowCount - 1
            If Not gc_gvHorarios.GetRowCellValue(l, "col_horarios_alterado") Then Continue For
            Dim solretor_horario As New Class_SolretorHorario
            solretor_horario.Codigo = gc_gvHorarios.GetRowCellValue(l, "col_horarios_codigo")
            solretor_horario.DataInicio = gc_gvHorarios.GetRowCellValue(l, "col_horarios_inicio")
            solretor_horario.Eliminado = gc_gvHorarios.GetRowCellValue(l, "col_horarios_eliminado")
            objeto.Horarios.Add(solretor_horario)
        Next

        PreencheListaExcecoes(objeto.Excecoes)

        ' After a successful save, a new machine focuses the last visible row and an edit goes
        ' back to the saved handle. AtualizarGrelha runs whether or not the save succeeded.
        If objeto.grava = True Then
            LimpaTextBoxs()
            If criar = True Then
                GridView1.MoveLastVisible()
            Else
                GridView1.FocusedRowHandle = rowHandle
            End If
        Else
            MsgBox(objeto.message, MsgBoxStyle.Exclamation, "CYBEZO")
        End If

        AtualizarGrelha()

    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clicking the label flips the checkbox, so the label acts as its caption.
    ''' </summary>
    Private Sub lblRobot_Click(sender As Object, e As EventArgs) Handles lblRobot.Click
        Me.chkRobot.Checked = Not Me.chkRobot.Checked
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing

        ' The column-header menu is suppressed completely.
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Column Then
            e.Allow = False
            Exit Sub
        End If

        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then


            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim cod As String = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo"))
            Dim desc As String = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_descricao"))
            Dim eliminado As Boolean = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))
            Dim header As New DXMenuHeaderItem
            header.Caption = cod & " - " & desc
            ' The row handle is stored in Tag when the menu is built, so ReativarItem acts on the
            ' row that was focused when the menu opened. The header and this item are only added
            ' for removed rows, so active rows get no menu.
            Dim reativar As New DXMenuItem("Reativar item", AddressOf ReativarItem)
            reativar.BeginGroup = True
            reativar.Tag = view.FocusedRowHandle

            If eliminado = True Then
                e.Menu.Items.Add(header)
                e.Menu.Items.Add(reativar)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Only the code of the tagged row is set before reativar is called. On failure the object's
    ''' message is shown, and on success the grid is reloaded.
    ''' </summary>
    Private Sub ReativarItem(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim item As DXMenuItem = sender
        Dim rowhandle As Integer = item.Tag

        Dim objeto As New Class_SolretorMaquina
        objeto.codigo = (GridView1.GetRowCellValue(rowhandle, "col_codigo"))
        If objeto.reativar = False Then
            MsgBox(objeto.message, MsgBoxStyle.OkOnly, "CYBEZO")
        Else
            AtualizarGrelha()
        End If

    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle

        ' Negative handles, such as group or new-item rows, have no data row, so they are skipped.
        If Not GridView1.IsValidRowHandle(e.RowHandle) Then Exit Sub
        If e.RowHandle < 0 Then Exit Sub

        Dim eliminado As Boolean = GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))

        If eliminado Then
            e.Appearance.BackColor = Color.Tomato
            e.Appearance.BackColor2 = Color.White
            ' HighPriority lets this red-to-white gradient win over the grid's other row
            ' appearances.
            e.HighPriority = True
        End If

    End Sub


    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        ' A negative handle has no data to show, so the editors are left as they are.
        If e.FocusedRowHandle < 0 Then Exit Sub

        PreencheTextBoxs(e.FocusedRowHandle)

        Dim eliminado As Boolean = False
        ' If the flag cannot be read, the row counts as active and delete follows the eliminar right.
        Try
            eliminado = GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        Catch ex As Exception

        End Try

        ' Delete is enabled only when the user has the eliminar right and the row is not already
        ' removed.
        sbEliminar.Enabled = eliminar AndAlso Not eliminado

    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown

        ' Each mouse-down resets podeMudarSelecao. Only a left click on a row cell sets it to
        ' True, so a right-click or a click outside the cells keeps the focused row in place.
        Dim hi As GridHitInfo = GridView1.CalcHitInfo(e.Location)
        If hi.InRowCell And e.Button = MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If

    End Sub

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' Focus leaves a row only while the flag is True, so every programmatic focus change must
        ' set the flag first.
        e.Allow = podeMudarSelecao
    End Sub


    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged

        ' Runs once per data-source change until codigo_inicial is found. The code is then cleared
        ' so later reloads do not move focus again, while a code that is not found is kept for the
        ' next change.
        If String.IsNullOrWhiteSpace(codigo_inicial) Then Exit Sub

        Dim rowhandle As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)
        If GridView1.IsValidRowHandle(rowhandle) Then
            ' The flag is set first because BeforeLeaveRow would otherwise refuse the focus
            ' change.
            podeMudarSelecao = True
            GridView1.FocusedRowHandle = rowhandle
            GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
            codigo_inicial = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' The lookup list is reloaded each time it opens, so it reflects current data.
    ''' </summary>
    Private Sub glueArmazens_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles glueArmazens.QueryPopUp
        CarregarGluevArmazens()
    End Sub
    Private Sub glueHorarios_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles glueHorarios.QueryPopUp
        CarregarGluevHorarios()
    End Sub
    Private Sub GLUES_Properties_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles glueHorarios.ButtonClick, glueExcecoes.ButtonClick
        ' Button index 0 clears the editor. The late-bound sender works for both lookups this
        ' handler serves.
        If e.Button.Index = 0 Then
            sender.EditValue = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Focuses the auto-filter row on the display-member column and opens its editor, so typing
    ''' filters the popup list at once.
    ''' </summary>
    Private Sub GLUES_Popup(sender As Object, e As EventArgs)
        Dim editor As DevExpress.XtraEditors.GridLookUpEdit = TryCast(sender, DevExpress.XtraEditors.GridLookUpEdit)
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = editor.Properties.View
        view.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        view.FocusedColumn = view.Columns(editor.Properties.DisplayMember)
        view.ShowEditor()
    End Sub

    Private Sub btnAddHorario_Click(sender As Object, e As EventArgs) Handles btnAddHorario.Click
        Dim codigo_H As String = glueHorarios.EditValue
        Dim dataVigencia As Date = dtmVigencia.EditValue
        ' Both a schedule code and a start date are required before the grid is scanned.
        If String.IsNullOrWhiteSpace(codigo_H) Then
            MsgBox(msg_selec_horario_valido, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(dtmVigencia.EditValue) Then
            MsgBox(msg_selec_data_valida, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        ' The grid is kept sorted by start date, newest first, so rows are checked from latest to
        ' earliest and removed rows are ignored. Any active row with the same date is a clash. The
        ' first active row earlier than the new date is the schedule in force just before it, and
        ' it may not have the same code. For example, with active rows starting on days 20 and 10,
        ' a new start on day 15 with the day-10 code is rejected, while day 20 is passed over. The
        ' scan stops at the first earlier row.
        For l As Integer = 0 To gc_gvHorarios.DataRowCount - 1
            Dim row_inicio As Date = gc_gvHorarios.GetRowCellValue(l, "col_horarios_inicio")
            Dim row_codigo As String = gc_gvHorarios.GetRowCellValue(l, "col_horarios_codigo")
            Dim row_eliminado As Boolean = gc_gvHorarios.GetRowCellValue(l, "col_horarios_eliminado")
            If row_eliminado = True Then Continue For
            Dim msg As String
            msg = msg_ja_existe_horario_em_vigor.Replace("[INICIO]", dataVigencia)
            If row_inicio = dataVigencia Then
                MsgBox(msg, MsgBoxStyle.Exclamation, "CYBEZO")
                dtmVigencia.Focus()
                Exit Sub
            ElseIf row_inicio < dataVigencia Then
                If row_codigo = codigo_H Then
                    MsgBox(msg_horario_ja_atribuido, MsgBoxStyle.Exclamation, "CYBEZO")
                    glueHorarios.Focus()
                    Exit Sub
                End If
                Exit For
            End If
        Next

        ' New rows start active and flagged as changed, so sbGravar will send them.
        Dim eliminado As Boolean = False
        Dim alterado As Boolean = True
        Dim solretor_horario As Class_SolretorHorario = Class_SolretorHorario.GetDados(codigo_H)

        If gcHorarios.DataSource Is Nothing Then InicializarGridHorarios()

        ' The late-bound Rows.Add takes values positionally as code, description, start date,
        ' removed flag and changed flag, so the order must match the columns created by
        ' InicializarGridHorarios.
        gcHorarios.DataSource.Rows.Add(solretor_horario.Codigo, solretor_horario.Descricao, dataVigencia, eliminado, alterado)
        ' The descending start-date sort is reapplied after each add because the scan above
        ' depends on it. The Finally block makes sure EndSort runs even if sorting fails.
        gc_gvHorarios.BeginSort()
        Try
            gc_gvHorarios.ClearSorting()
            gc_gvHorarios.Columns("col_horarios_inicio").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        Finally
            gc_gvHorarios.EndSort()
        End Try

        ' Clearing both pickers also disables the add button through
        ' Cabecalho_Horarios_EditValueChanged.
        glueHorarios.EditValue = Nothing
        dtmVigencia.EditValue = Nothing

    End Sub

    Private Sub gc_gvHorarios_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles gc_gvHorarios.PopupMenuShowing

        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then


            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim cod As String = gc_gvHorarios.GetRowCellValue(view.FocusedRowHandle, "col_horarios_codigo")
            Dim desc As String = gc_gvHorarios.GetRowCellValue(view.FocusedRowHandle, "col_horarios_descricao")
            Dim eliminado As Boolean = gc_gvHorarios.GetRowCellValue(view.FocusedRowHandle, "col_horarios_eliminado")
            Dim header As New DXMenuHeaderItem
            header.Caption = cod & " - " & desc
            ' The row handle is stored in Tag for EliminarHorario, and the item is disabled for
            ' rows that are already removed.
            Dim eliminar As New DXMenuItem("Eliminar linha", AddressOf EliminarHorario)
            eliminar.Tag = view.FocusedRowHandle
            eliminar.BeginGroup = True
            eliminar.Enabled = Not eliminado

            e.Menu.Items.Add(header)
            e.Menu.Items.Add(eliminar)

        End If

    End Sub
    Private Sub gc_gvHorarios_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gc_gvHorarios.RowStyle

        If Not gc_gvHorarios.IsValidRowHandle(e.RowHandle) Then Exit Sub
        If e.RowHandle < 0 Then Exit Sub

        Dim eliminado As Boolean = gc_gvHorarios.GetRowCellValue(e.RowHandle, gc_gvHorarios.Columns("col_horarios_eliminado"))

        If eliminado Then
            ' Removed schedule rows stay in the grid, struck out in light gray, instead of being
            ' taken out.
            e.Appearance.FontStyleDelta = Drawing.FontStyle.Strikeout
            e.Appearance.ForeColor = Color.LightGray
            e.HighPriority = True
        End If

    End Sub

    Private Sub FormMaquinas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub Cabecalho_Horarios_EditValueChanged(sender As Object, e As EventArgs) Handles glueHorarios.EditValueChanged, dtmVigencia.EditValueChanged
        ' Add is enabled only when both a schedule and a start date have non-blank values.
        btnAddHorario.Enabled = String.IsNullOrWhiteSpace(glueHorarios.EditValue) = False AndAlso String.IsNullOrWhiteSpace(dtmVigencia.EditValue) = False
    End Sub

    Private Sub lblExcecao_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblExcecao.LinkClicked
        ' Opens FormExcecoes without blocking, passing the name currently selected in the
        ' exceptions lookup.
        Dim nome As String = Me.glueExcecoes.EditValue
        Dim formExcecoes As New FormExcecoes(False, nome, False)
        formExcecoes.Show()
    End Sub

End Class
