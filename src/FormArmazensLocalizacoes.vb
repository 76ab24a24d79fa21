''' <summary>
''' Maintains warehouse location records in Tbl_ArmazensLocalizacoes. A grid lists the rows from
''' Class_SolretorArmazem.GetViewLocalizacoes, and the side panel edits either the focused row or a
''' new one, which is then saved with a direct INSERT or UPDATE. Focusing a grid row copies its
''' cells into the editors through PreencheTextBoxs, and an empty txtId is what later makes
''' sbInserir_Click insert rather than update. Deletion only sets a flag on the row: flagged rows
''' are filtered out of the grid, struck through if shown, locked against editing and refused by the
''' delete paths. The criar, alterar and eliminar flags gate the buttons and actions; all are
''' granted when not translating, and otherwise they come from the dictionary permissions along with
''' translated captions and messages. After each save or delete the grid is rebuilt through
''' AtualizarGrelha, whose data source change also focuses the row matching codigo_inicial until it
''' is found.
''' </summary>
Public Class FormArmazensLocalizacoes

    ''' <summary>
    ''' Permission flags read by the save and delete paths and by button enabling. They stay False
    ''' until Load sets them, either all True when not translating or through CarregarPermissoes.
    ''' </summary>
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False
    Dim Traduzir As Boolean = False
    ''' <summary>
    ''' Read in the Shown handler, so the window is maximized after it is first displayed; the
    ''' second constructor is the only code that changes it.
    ''' </summary>
    Dim abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Location code to focus when the grid gets data; GridView1_DataSourceChanged empties it once
    ''' a matching row is found, so later refreshes keep the user's own selection.
    ''' </summary>
    Dim codigo_inicial As String = String.Empty

    ''' <summary>
    ''' Default Portuguese message texts. When translating, bwDicionario replaces them on its worker
    ''' thread, so a message shown before that finishes still uses these defaults.
    ''' </summary>
    Dim msg_sem_perm_criar As String = "Sem permissão para criar"
    Dim msg_sem_perm_alterar As String = "Sem permissão para editar"
    Dim msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Dim msg_selec_linha As String = "Selecione uma linha"
    Dim msg_n_possivel_det_ID As String = "Não foi possível determinar o ID"
    Dim msg_item_ja_eliminado As String = "O item já se encontra eliminado"
    Dim msg_cod_n_valido As String = "Código não válido"
    Dim msg_descricao_n_valida As String = "Descrição não válida"
    Dim msg_exist_item_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    ''' <summary>
    ''' [CODIGO] here and [ID] below are placeholders, replaced with the row's code or ID right
    ''' before the confirmation box is shown.
    ''' </summary>
    Dim msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Dim msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Dim msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Dim msg_cod_armazem_n_valido As String = "Código de armazém não válido"
    Dim msg_posicao_n_valida As String = "Posição não válida"
    Dim msg_estante_n_valida As String = "Estante não válida"
    Dim msg_nivel_n_valido As String = "Nível não válido"
    Dim msg_qtd_dim_n_valida As String = "Qtd. dimensões não válida"

    Sub New(Optional ByVal Traduzir As Boolean = False)
        InitializeComponent()
        Me.Traduzir = Traduzir
    End Sub

    ''' <summary>
    ''' Lets another form open this one on a given location: maximizado controls the window state on
    ''' Shown, and codigo_inicial picks the row to focus once the grid loads.
    ''' </summary>
    Sub New(maximizado As Boolean, codigo_inicial As String, Optional ByVal Traduzir As Boolean = False)
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
        Me.Traduzir = Traduzir
    End Sub

    Private Sub FormArmazensLocalizacoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without translation every permission is granted; with it, AtualizaFormTexts loads the
        ' flags and hides the components that the profile's level does not reach.
        If Traduzir Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        ' The grid is loaded last; setting its data source raises DataSourceChanged, which may
        ' focus codigo_inicial and fill the editors from that row.
        CarregarArmazens()
        CarregarEstantes()
        CarregarPosicoes()
        CarregarGrelha()
    End Sub

    Private Sub AtualizaFormTexts()
        ' The form's Name is the dictionary key, so each caption is looked up as the pair of form
        ' name and control name, with "Form" used for the window title.
        Dim form As String = Name

        Me.Text = Class_SolretorDicionario.UpdateText(form, "Form")

        ' Called from here, so permissions and level-based hiding are applied only in translation
        ' mode.
        CarregarPermissoes(form)

        lblTitle.Text = Class_SolretorDicionario.UpdateText(form, lblTitle.Name)

        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(form, sbAtualizar.Name)
        sbNovaLinha.Text = Class_SolretorDicionario.UpdateText(form, sbNovaLinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(form, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(form, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(form, sbFechar.Name)

        gbInfo.Text = Class_SolretorDicionario.UpdateText(form, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(form, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(form, lblCodigo.Name)
        lblCodArmazem.Text = Class_SolretorDicionario.UpdateText(form, lblCodArmazem.Name)
        lblEstante.Text = Class_SolretorDicionario.UpdateText(form, lblEstante.Name)
        lblPosicao.Text = Class_SolretorDicionario.UpdateText(form, lblPosicao.Name)
        lblNivel.Text = Class_SolretorDicionario.UpdateText(form, lblNivel.Name)
        lblQtdDimensoes.Text = Class_SolretorDicionario.UpdateText(form, lblQtdDimensoes.Name)
        lblPushBack.Text = Class_SolretorDicionario.UpdateText(form, lblPushBack.Name)

        ' Message texts are fetched on a background worker so loading does not wait for them;
        ' bwDicionario_DoWork overwrites the msg_ fields when it runs.
        bwDicionario.RunWorkerAsync()
    End Sub

    Private Sub CarregarPermissoes(ByVal form As String)
        ' The three permission fields are handed to the dictionary together with the profile; in
        ' translation mode this call is the only code that can change them from False.
        Class_SolretorDicionario.GetFormPermissions(GlobalIdPerfil, form, criar, alterar, eliminar)

        ' Each component has a required level and is hidden when the profile's form level is below
        ' it. For example, with form level 3 a component requiring 5 is hidden, and one requiring
        ' 3 stays visible.
        Dim iNivelAcesso As Integer = Class_SolretorDicionario.GetNivelFormulario(GlobalIdPerfil, form)
        Dim iNivelComponente As Integer = 9

        iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        ' The colon puts both statements inside the single-line If, so the title and scc are
        ' hidden together only when the condition holds.
        If iNivelAcesso < iNivelComponente Then lblTitle.Visible = False : scc.Visible = False

        iNivelComponente = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If iNivelAcesso < iNivelComponente Then
            ' If the info group is out of reach, the split container shows only Panel2, and none
            ' of the per-field checks below run.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If iNivelAcesso < iNivelComponente Then lblId.Visible = False : txtId.Visible = False

            iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If iNivelAcesso < iNivelComponente Then lblCodigo.Visible = False : txtCodigo.Visible = False

            iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblCodArmazem.Name)
            If iNivelAcesso < iNivelComponente Then lblCodArmazem.Visible = False : glueArmazens.Visible = False

            iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblEstante.Name)
            If iNivelAcesso < iNivelComponente Then lblEstante.Visible = False : glueEstantes.Visible = False

            iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblPosicao.Name)
            If iNivelAcesso < iNivelComponente Then lblPosicao.Visible = False : gluePosicoes.Visible = False

            iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblNivel.Name)
            If iNivelAcesso < iNivelComponente Then lblNivel.Visible = False : txtNivel.Visible = False

            iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblQtdDimensoes.Name)
            If iNivelAcesso < iNivelComponente Then lblQtdDimensoes.Visible = False : txtDimensoes.Visible = False

            iNivelComponente = Class_SolretorDicionario.GetNivel(form, lblPushBack.Name)
            If iNivelAcesso < iNivelComponente Then lblPushBack.Visible = False : chkPushBack.Visible = False
        End If

        ' Buttons out of reach are hidden, and reachable ones are enabled from the flags. Gravar
        ' starts enabled only with both alterar and criar; DesbloquearControlos recomputes it
        ' whenever a row is focused or the editors are reset.
        iNivelComponente = Class_SolretorDicionario.GetNivel(form, sbNovaLinha.Name)
        If iNivelAcesso < iNivelComponente Then
            sbNovaLinha.Visible = False
        Else
            sbNovaLinha.Enabled = criar
        End If
        iNivelComponente = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If iNivelAcesso < iNivelComponente Then
            sbGravar.Visible = False
        Else
            sbGravar.Enabled = alterar And criar
        End If
        iNivelComponente = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If iNivelAcesso < iNivelComponente Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If
        iNivelComponente = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If iNivelAcesso < iNivelComponente Then
            sbAtualizar.Visible = False
        End If
    End Sub

    Private Sub CarregarGrelha()
        ' Columns are generated from the view's data; AtualizarGrelha clears them first so that a
        ' reload creates them again.
        GridControl1.DataSource = Class_SolretorArmazem.GetViewLocalizacoes
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            ' Naming each column after its field makes the col_ names used throughout this form
            ' valid column names, and lets each caption be looked up by field name.
            col.Name = col.FieldName
            col.Caption = Class_SolretorDicionario.UpdateText(Name, col.Name)
        Next

        ' Grid-level permissions from the shared globals are applied to the freshly built columns.
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Name, GridView1)

        ' Soft-deleted rows are hidden by default. RowStyle, the editor guard and the delete
        ' guards still handle them if a user clears this filter.
        GridView1.ActiveFilterString = "[col_eliminado] = False"
        GridView1.BestFitColumns()
        GridView1.RefreshData()
    End Sub

    ''' <summary>
    ''' Greys out and strikes through soft-deleted rows. Negative handles, such as group or filter
    ''' rows, are skipped, and an unreadable or DBNull col_eliminado value is swallowed so styling
    ''' never interrupts painting.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        If e.RowHandle >= 0 Then
            Try
                If CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))) Then
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    ' HighPriority makes this style win over the grid's other row appearances,
                    ' such as the focused-row colours.
                    e.HighPriority = True
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub AtualizarGrelha()
        ' Clearing the data source and the columns forces CarregarGrelha to rebuild the columns
        ' for the new data; the new assignment raises DataSourceChanged again.
        GridControl1.DataSource = Nothing
        GridView1.Columns.Clear()
        CarregarGrelha()
    End Sub

    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()
        ' Refresh also discards the editor contents and returns to insert mode, because
        ' LimpaTextBoxs empties txtId.
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovaLinha.Click
        ' Clears txtId so the next save inserts, and re-enables the four fields that make up the
        ' code, which PreencheTextBoxs disables for existing rows.
        LimpaTextBoxs()
        glueArmazens.Enabled = True
        glueEstantes.Enabled = True
        gluePosicoes.Enabled = True
        txtNivel.Enabled = True
        DesbloquearControlos()

        glueArmazens.Focus()
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' Column header menus are suppressed entirely; row menus get the row's code as a header,
        ' followed by a delete entry.
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Column Then
            e.Allow = False
        ElseIf e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then
            ' The focused row is used rather than the row under the cursor. A right click makes
            ' MouseDown clear podeMudarSelecao, and BeforeLeaveRow then keeps focus where it was,
            ' so the menu refers to the focused row.
            Dim View As DevExpress.XtraGrid.Views.Grid.GridView = sender

            Dim itemCodigo As New DevExpress.Utils.Menu.DXMenuHeaderItem()
            itemCodigo.Caption = GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_codigo"))

            Dim menuEliminar As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", Sub() MenuContexto_Eliminar())
            menuEliminar.BeginGroup = True
            ' Deleted rows still show the menu, but with the delete entry disabled.
            If CBool(GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_eliminado"))) Then
                menuEliminar.Enabled = False
            End If

            DirectCast(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(itemCodigo)
            DirectCast(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(menuEliminar)
        End If
    End Sub

    Private Sub MenuContexto_Eliminar()
        ' The permission check comes first, so a user without eliminar gets the permission message
        ' rather than a row prompt.
        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If
        Dim linha As Integer
        Try
            linha = GridView1.FocusedRowHandle
            ' A negative handle means no data row is focused, for example after LimpaTextBoxs
            ' called FocusInvalidRow. Throwing sends it to the same message as a read failure.
            If linha < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        EliminarLinha(linha)
    End Sub

    Private Sub EliminarLinha(ByVal linha As Integer)
        Dim Id As Integer
        Try
            ' The ID is read as display text and converted to Integer implicitly; empty or
            ' non-numeric text throws and aborts before any prompt.
            Id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id"))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        Dim eliminado As Boolean = False
        Try
            ' A missing or unreadable flag leaves eliminado False, so the delete goes on to the
            ' confirmation.
            eliminado = GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado"))
        Catch ex As Exception
        End Try
        If eliminado Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        Dim item As String
        Try
            item = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            ' An unreadable code only affects the prompt text, which then shows an empty code.
            item = String.Empty
        End Try

        Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", item)
        ' Any answer other than Yes cancels before the database is touched.
        If Not MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "CYBEZO") = MsgBoxResult.Yes Then Return

        Dim _Connection = New SqlClient.SqlConnection(conexao)
        Dim _Command = New SqlClient.SqlCommand
        Dim ok As Boolean = True
        Try
            _Connection.Open()
            _Command.Connection = _Connection
            ' Soft delete: the row stays in the table with its flag, deletion time and user set,
            ' and the grid filter then hides it. A missing GlobalUtilizador is stored as an empty
            ' string.
            _Command.CommandText = "UPDATE [Tbl_ArmazensLocalizacoes] Set [bitEliminado] = 1, [dtmDataEliminado] = GETDATE(), [strUserEliminado] = @Utilizador WHERE [intId] = @Id"
            _Command.Parameters.AddWithValue("@Utilizador", If(GlobalUtilizador, String.Empty))
            _Command.Parameters.AddWithValue("@Id", Id)
            _Command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            ok = False
        Finally
            ' Closing in Finally releases the connection even when the command fails.
            _Connection.Close()
            _Command = Nothing
            _Connection = Nothing
        End Try

        ' Editors are locked only when the update succeeded; the grid is reloaded either way, so
        ' it shows the current database state.
        If ok Then BloquearControlos()

        AtualizarGrelha()
    End Sub

    Private Sub GridView1_ShowingEditor(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim ValorEliminado As Object = GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        ' Inline editing is refused on soft-deleted rows. The DBNull check comes first because
        ' comparing DBNull with True would throw.
        If Not IsDBNull(ValorEliminado) AndAlso ValorEliminado = True Then
            e.Cancel = True
        End If
    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles (no row, a group row or the filter row) leave the editors untouched.
        If e.FocusedRowHandle < 0 Then Return

        ' Editors are filled first, and the lock state is then set from the deleted flag. A
        ' deleted row is therefore shown, but its dimensions, push-back, save and delete are
        ' disabled.
        PreencheTextBoxs(e.FocusedRowHandle)

        Dim Eliminado As Boolean = False
        Try
            Eliminado = GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        Catch ex As Exception
        End Try

        If Eliminado Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub

    ''' <summary>
    ''' Set on every mouse-down in the grid and read by BeforeLeaveRow: leaving the current row is
    ''' allowed only after a left click inside a row cell. DataSourceChanged also forces it True
    ''' before moving focus itself.
    ''' </summary>
    Dim podeMudarSelecao As Boolean = True
    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)
        If info.InRowCell And e.Button = MouseButtons.Left Then podeMudarSelecao = True Else podeMudarSelecao = False
    End Sub

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

    ''' <summary>
    ''' Used for deleted rows and after a successful delete; it covers the remaining row fields and
    ''' both action buttons, in addition to the fields PreencheTextBoxs disables.
    ''' </summary>
    Private Sub BloquearControlos()
        txtDimensoes.Enabled = False
        chkPushBack.Enabled = False
        sbGravar.Enabled = False
        sbEliminar.Enabled = False
    End Sub

    ''' <summary>
    ''' Save needs alterar or criar; sbInserir_Click checks the one that the save needs.
    ''' Delete needs both eliminar and alterar.
    ''' </summary>
    Private Sub DesbloquearControlos()
        txtDimensoes.Enabled = True
        chkPushBack.Enabled = True
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar And alterar
    End Sub

    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        Dim _Id As Integer?
        Try
            ' The ID decides insert versus update later, so if it cannot be read the whole fill
            ' stops with a message instead of mixing values from two rows.
            _Id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id"))
        Catch ex As Exception
            _Id = Nothing

            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try
        ' The remaining cells fall back to empty or Nothing when unreadable, so one bad column
        ' does not prevent the rest from showing.
        Dim _Codigo As String
        Try
            _Codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            _Codigo = String.Empty
        End Try
        Dim _CodArmazem As String
        Try
            _CodArmazem = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_cod_armazem"))
        Catch ex As Exception
            _CodArmazem = String.Empty
        End Try
        Dim _Estante As String
        Try
            _Estante = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_estante"))
        Catch ex As Exception
            _Estante = String.Empty
        End Try
        Dim _Posicao As String
        Try
            _Posicao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_posicao"))
        Catch ex As Exception
            _Posicao = String.Empty
        End Try
        Dim _Nivel As Integer?
        Try
            _Nivel = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_nivel"))
        Catch ex As Exception
            _Nivel = Nothing
        End Try
        Dim _QtdDimensoes As Integer?
        Try
            _QtdDimensoes = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_qtd_dimensoes"))
        Catch ex As Exception
            _QtdDimensoes = Nothing
        End Try
        Dim _PushBack As Boolean
        Try
            ' Push-back is read as the raw value, not display text; a DBNull or missing value ends
            ' up False through the catch.
            _PushBack = GridView1.GetRowCellValue(linha, GridView1.Columns("col_pushback"))
        Catch ex As Exception
            _PushBack = Nothing
        End Try

        'Values to TextBoxs
        txtId.Text = _Id
        txtCodigo.Text = _Codigo

        ' The lookups are assigned while unfocused, so glues_EditValueChanged does not rebuild
        ' txtCodigo from them.
        glueArmazens.EditValue = _CodArmazem
        glueEstantes.EditValue = _Estante
        gluePosicoes.EditValue = _Posicao

        ' Missing numbers show as empty text rather than 0.
        txtNivel.Text = If(_Nivel, "")
        txtDimensoes.Text = If(_QtdDimensoes, "")
        chkPushBack.Checked = _PushBack

        ' The fields that make up the code are fixed for existing rows; only sbNovaLinha_Click
        ' re-enables them.
        glueArmazens.Enabled = False
        glueEstantes.Enabled = False
        gluePosicoes.Enabled = False
        txtNivel.Enabled = False
    End Sub

    Private Sub LimpaTextBoxs()
        ' Emptying txtId puts the editors in insert mode for the next save.
        txtId.Text = ""
        txtCodigo.Text = ""

        glueArmazens.EditValue = Nothing
        glueEstantes.EditValue = Nothing
        gluePosicoes.EditValue = Nothing

        ' These defaults match the smallest values sbInserir_Click accepts: level 0 and one
        ' dimension.
        txtNivel.Text = "0"
        txtDimensoes.Text = "1"
        chkPushBack.Checked = False

        ' Removes grid focus so no row is current; the delete paths then report that no row is
        ' selected until a row is clicked again.
        GridView1.FocusInvalidRow()
    End Sub

    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click
        Dim erro = False

        Dim insert As Boolean
        Dim _Id As Integer? = Nothing
        Dim linha As Integer
        ' An empty txtId means insert. Otherwise the ID is converted from the text, and the
        ' focused handle is remembered so the row can be refocused after the reload.
        If String.IsNullOrEmpty(txtId.Text) Then
            insert = True
        Else
            insert = False

            _Id = txtId.Text
            linha = GridView1.FocusedRowHandle
        End If

        ' Permission checks run before any validation, so a user without the needed permission
        ' never reaches the field prompts.
        If insert And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If
        If Not insert And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        If Not insert Then
            ' Updates ask for confirmation with the ID filled in; inserts skip this prompt.
            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", _Id)
            If Not MsgBox(msg, MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then
                Return
            End If
        End If

        ' Fields are validated in this order. The first failure shows its message, focuses that
        ' control and stops, so each click reports only one error.
        Dim _Codigo As String
        Try
            _Codigo = txtCodigo.Text
            If _Codigo = "" Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Return
        End Try
        Dim _Armazem As String
        Try
            _Armazem = glueArmazens.EditValue
            ' A lookup EditValue of Nothing, empty or whitespace is rejected.
            If String.IsNullOrWhiteSpace(_Armazem) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_armazem_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            glueArmazens.Focus()
            Return
        End Try
        Dim _Estante As String
        Try
            _Estante = glueEstantes.EditValue
            If String.IsNullOrWhiteSpace(_Estante) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_estante_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            glueEstantes.Focus()
            Return
        End Try
        Dim _Posicao As String
        Try
            _Posicao = gluePosicoes.EditValue
            If String.IsNullOrWhiteSpace(_Posicao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_posicao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            gluePosicoes.Focus()
            Return
        End Try
        Dim _Nivel As Integer
        Try
            ' Implicit conversion from text: "3" passes and "-1" fails the range check, while
            ' empty or non-numeric text throws during conversion. All three failures end in the
            ' same message.
            _Nivel = txtNivel.Text
            If _Nivel < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_nivel_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtNivel.Focus()
            Return
        End Try
        Dim _QtdDimensoes As Integer?
        Try
            ' Same pattern with a minimum of 1: "0" is rejected and "2" is accepted.
            _QtdDimensoes = txtDimensoes.Text
            If _QtdDimensoes < 1 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_qtd_dim_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDimensoes.Focus()
            Return
        End Try
        Dim _PushBack As Boolean = chkPushBack.Checked

        Dim _Connection = New SqlClient.SqlConnection(conexao)
        Dim _Command = New SqlClient.SqlCommand
        Try
            _Connection.Open()
            _Command.Connection = _Connection
            ' Both statements use the same parameter names. Only the update adds @Id, and it
            ' stamps the alteration date and user instead of the registration ones.
            If insert Then
                _Command.CommandText = "INSERT INTO [Tbl_ArmazensLocalizacoes](strCodigo, StrCodArmazem, StrEstante, StrPosicao, IntNivel, IntQtdDimensoes, BitPushBack, dtmDataRegisto, strUserRegisto) VALUES (@Codigo, @CodArmazem, @Estante, @Posicao, @Nivel, @QtdDimensoes, @PushBack, GETDATE(), @Utilizador)"
            Else
                _Command.CommandText = "UPDATE [Tbl_ArmazensLocalizacoes] SET strCodigo = @Codigo, StrCodArmazem = @CodArmazem, StrEstante = @Estante, StrPosicao = @Posicao, IntNivel = @Nivel, IntQtdDimensoes = @QtdDimensoes, BitPushBack = @PushBack, [dtmDataAlteracao] = GETDATE(), [strUserAlteracao] = @Utilizador WHERE [intId] = @Id"
                _Command.Parameters.AddWithValue("@Id", _Id.Value)
            End If
            ' A blank string is sent as DBNull and any other string as itself; the same rule
            ' applies to all four text values.
            _Command.Parameters.AddWithValue("@Codigo", If(Not String.IsNullOrWhiteSpace(_Codigo), CObj(_Codigo), DBNull.Value))
            _Command.Parameters.AddWithValue("@CodArmazem", If(Not String.IsNullOrWhiteSpace(_Armazem), CObj(_Armazem), DBNull.Value))
            _Command.Parameters.AddWithValue("@Estante", If(Not String.IsNullOrWhiteSpace(_Estante), CObj(_Estante), DBNull.Value))
            _Command.Parameters.AddWithValue("@Posicao", If(Not String.IsNullOrWhiteSpace(_Posicao), CObj(_Posicao), DBNull.Value))
            _Command.Parameters.AddWithValue("@Nivel", _Nivel)
            _Command.Parameters.AddWithValue("@QtdDimensoes", _QtdDimensoes.Value)
            _Command.Parameters.AddWithValue("@PushBack", _PushBack)
            _Command.Parameters.AddWithValue("@Utilizador", If(GlobalUtilizador, String.Empty))
            _Command.ExecuteNonQuery()
        Catch ex As Exception
            Dim msg As String = ex.Message

            If TypeOf ex Is SqlClient.SqlException Then
                ' SQL Server error 2627 is a unique or primary key violation. It is reported with
                ' the translated duplicate-key message instead of the raw text.
                If DirectCast(ex, SqlClient.SqlException).Number = 2627 Then
                    msg = msg_exist_item_c_mesmo_codigo
                End If
            End If

            MsgBox("ERROR: " & msg & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            erro = True
        Finally
            _Connection.Close()
            _Command = Nothing
            _Connection = Nothing
        End Try

        ' On success the grid is rebuilt and the editors are cleared before refocusing: an insert
        ' moves to the last visible row, and an update returns to the remembered handle.
        If Not erro Then
            AtualizarGrelha()
            LimpaTextBoxs()
            If insert Then
                GridView1.MoveLastVisible()
            Else
                GridView1.FocusedRowHandle = linha
            End If
        End If
    End Sub

    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        ' The button goes through the same path as the context menu, so the permission and
        ' focused-row checks are identical.
        MenuContexto_Eliminar()
    End Sub

    Private Sub glueArmazens_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueArmazens.QueryPopUp
        ' The list is reloaded every time the dropdown opens, so entries added elsewhere, such as
        ' in the form opened from lblCodArmazem, appear without refreshing this form.
        CarregarArmazens()
    End Sub

    Private Sub CarregarArmazens()
        ' TratarGlue receives the "codigo" column for both of its column arguments, plus a caption
        ' for each listed column.
        glueArmazens.Properties.DataSource = Class_SolretorArmazem.GetLista(False, True)
        TratarGlue(glueArmazens, "codigo", "codigo", New Dictionary(Of String, String) From {
            {"codigo", "Código"},
            {"descricao", "Descrição"},
            {"rececao", "Receção"},
            {"eliminado", "Inativo"}
        })
    End Sub

    Private Sub CarregarEstantes()
        glueEstantes.Properties.DataSource = Class_SolretorEstante.GetLista(True)
        TratarGlue(glueEstantes, "codigo", "codigo", New Dictionary(Of String, String) From {
            {"codigo", "Código"},
            {"descricao", "Descrição"},
            {"eliminado", "Inativo"}
        })
    End Sub

    Private Sub CarregarPosicoes()
        gluePosicoes.Properties.DataSource = Class_SolretorPosicao.GetLista(True)
        TratarGlue(gluePosicoes, "codigo", "codigo", New Dictionary(Of String, String) From {
            {"codigo", "Código"},
            {"descricao", "Descrição"},
            {"eliminado", "Inativo"}
        })
    End Sub

    Private Sub gluePosicoes_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles gluePosicoes.QueryPopUp
        CarregarPosicoes()
    End Sub

    Private Sub lblPushBack_Click(sender As Object, e As EventArgs) Handles lblPushBack.Click
        ' Clicking the label toggles the check box as if the box itself had been clicked.
        chkPushBack.Checked = Not chkPushBack.Checked
    End Sub

    Private Sub glues_EditValueChanged(sender As DevExpress.XtraEditors.GridLookUpEdit, e As EventArgs) Handles glueArmazens.EditValueChanged, glueEstantes.EditValueChanged, gluePosicoes.EditValueChanged
        ' Only user edits rebuild the code; a lookup changed in code while unfocused, as in
        ' PreencheTextBoxs or LimpaTextBoxs, leaves txtCodigo alone.
        If sender.Focused Then AtualizarCodigo()
    End Sub

    Private Sub AtualizarCodigo()
        ' The code is a plain concatenation of warehouse, shelf, position and level, with no
        ' separators, and empty parts add nothing. For example, A1, E02, P3 and level 0 give
        ' A1E02P30.
        txtCodigo.Text = glueArmazens.EditValue & glueEstantes.EditValue & gluePosicoes.EditValue & txtNivel.Text
    End Sub

    Private Sub IntNivelTextBox_TextChanged(sender As Object, e As EventArgs) Handles txtNivel.TextChanged
        ' Runs on every text change, including changes made in code.
        AtualizarCodigo()
    End Sub

    Private Sub lblEstante_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblEstante.LinkClicked
        ' Opens the shelf form modally, not maximized and untranslated, with the current shelf as
        ' its initial code; this form's shelf list reloads on the next dropdown.
        Dim frm As New FormArmazensEstantes(False, glueEstantes.EditValue, False)
        frm.ShowDialog()
    End Sub

    Private Sub lblPosicao_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblPosicao.LinkClicked
        ' Same pattern for positions, starting on the selected position.
        Dim frm As New FormArmazensPosicoes(False, gluePosicoes.EditValue, False)
        frm.ShowDialog()
    End Sub

    Private Sub lblCodArmazem_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblCodArmazem.LinkClicked
        ' Same pattern for warehouses, starting on the selected warehouse.
        Dim frm As New FormArmazens(False, glueArmazens.EditValue, False)
        frm.ShowDialog()
    End Sub

    Private Sub glueEstantes_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueEstantes.QueryPopUp
        CarregarEstantes()
    End Sub

    Private Sub glues_Popup(sender As DevExpress.XtraEditors.GridLookUpEdit, e As EventArgs) Handles glueArmazens.Popup, glueEstantes.Popup, gluePosicoes.Popup
        ' When a dropdown opens, focus moves to the auto-filter row on the display column and its
        ' editor is opened, so typing filters the list at once.
        sender.Properties.View.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        sender.Properties.View.FocusedColumn = sender.Properties.View.Columns(sender.Properties.DisplayMember)
        sender.Properties.View.ShowEditor()
    End Sub

    Private Sub glues_Properties_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles glueArmazens.Properties.ButtonClick, glueEstantes.Properties.ButtonClick, gluePosicoes.Properties.ButtonClick
        ' Button 0 clears the selection. Because sender is typed as Object, these calls are
        ' resolved at run time on the lookup.
        If e.Button.Index = 0 Then
            sender.ClosePopup()
            sender.EditValue = Nothing
        End If
    End Sub

    Private Sub FormArmazensLocalizacoes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose()
    End Sub

    Private Sub FormArmazensLocalizacoes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If abrir_form_maximizado Then WindowState = FormWindowState.Maximized
    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' The requested code is looked up on each data source change until it is found.
        ' podeMudarSelecao is forced True so that BeforeLeaveRow does not block this move made in
        ' code.
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            Dim rowHandle As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)
            If GridView1.IsValidRowHandle(rowHandle) Then
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by AtualizaFormTexts, so only in translation mode; it
    ''' assigns only the msg_ string fields and touches no controls.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim form As String = Name

        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(form, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(form, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(form, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(form, "msg_eliminar_item")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(form, "msg_n_possivel_obter_dados_linha")

        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(form, "msg_alterar_linha_ID")

        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_cod_n_valido")
        msg_cod_armazem_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_cod_armazem_n_valido")
        msg_posicao_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_posicao_n_valida")
        msg_estante_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_estante_n_valida")
        msg_nivel_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_nivel_n_valido")
        msg_qtd_dim_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_qtd_dim_n_valida")
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(form, "msg_exist_item_c_mesmo_codigo")
    End Sub

    Private Sub txtNivel_EditValueChanged(sender As Object, e As EventArgs) Handles txtNivel.EditValueChanged
    End Sub

    Private Sub TXTs_NUM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDimensoes.KeyPress, txtNivel.KeyPress
        ' When validaTextBoxsNumeric returns True, the key is marked as handled and discarded;
        ' both numeric fields share this handler.
        e.Handled = validaTextBoxsNumeric(sender, e)
    End Sub

End Class
