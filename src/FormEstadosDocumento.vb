' Maintains the states of a chosen document type. A lookup of document types filters a grid of
' states loaded from the database, and the text boxes below mirror the focused row so it can be
' edited, saved or marked deleted. Choosing a type raises EditValueChanged, which runs
' CarregarGrelha; that reload clears the editors, and focusing a row refills them through
' PreencheTextBoxs after checking the row against the database. The criar, alterar and eliminar
' flags are shared by every action: they are all set True when no translation is asked, and are
' otherwise left to CarregarPermissoes during Load. Translated message texts are fetched on a
' background worker, so the Portuguese defaults below are shown until it finishes.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class FormEstadosDocumento
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Permission flags for create, edit and delete. They start False, so on the translating path
    ''' an action stays refused unless CarregarPermissoes sets the flag.
    ''' </summary>
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False

    ''' <summary>
    ''' Read in the Shown handler; the parameterless constructor keeps True, so the form opens
    ''' maximized unless the longer constructor passes False.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True

    ''' <summary>
    ''' When not blank, CarregarTiposDoc preselects this document type, which in turn loads the grid
    ''' for it.
    ''' </summary>
    Dim codigo_documento_inicial As String = String.Empty
    ''' <summary>
    ''' Matched against the col_descricao column, not col_id, once the grid receives data. It is
    ''' cleared after the first successful match.
    ''' </summary>
    Dim codigo_estado_inicial As String = String.Empty

    ''' <summary>
    ''' Chooses the Load path: True loads translated texts and permissions, False grants every
    ''' permission and keeps the default texts.
    ''' </summary>
    Private TRADUZIR As Boolean = False

    'Tradução deste form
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
    ''' The literal "[CODIGO]", brackets included, is replaced by the row description, so "Pendente"
    ''' gives "Deseja eliminar o item com o código Pendente?".
    ''' </summary>
    Dim msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    ''' <summary>
    ''' "[ID]" is replaced by the id typed in txtId; for id 12 the prompt reads "Deseja alterar a
    ''' linha com o ID 12?".
    ''' </summary>
    Dim msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Dim msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"

    Dim msg_tipoDoc_n_valido As String = "Tipo de documento não válido"
    Dim msg_estado_n_valido As String = "Estado não válido"
    Dim msg_ordem_n_valida As String = "Ordem não válida"

    Dim msg_incoerencia_form_bd As String = "Incoerências entre o formulário e a base de dados, por favor atualize a grelha e volte a tentar eliminar."
    Dim msg_incoerencia_grelha_bd = "Incoerências entre os dados na grelha e a base de dados, por favor recarregue a grelha."

    ''' <summary>
    ''' Only records the translation choice. Permissions and texts are applied later, in the Load
    ''' handler.
    ''' </summary>
    Public Sub New(Optional Traduzir As Boolean = False)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TRADUZIR = Traduzir
    End Sub

    ''' <summary>
    ''' Chains to the first constructor, so InitializeComponent runs before the three start values
    ''' are stored.
    ''' </summary>
    Sub New(ByVal maximizado As Boolean, codigo_documento_inicial As String, codigo_estado_inicial As String, Optional Traduzir As Boolean = False)
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_documento_inicial = codigo_documento_inicial
        Me.codigo_estado_inicial = codigo_estado_inicial
    End Sub

    ''' <summary>
    ''' Rebuilds the dropdown grid of the type lookup with just two columns: Codigo, shown first,
    ''' and Descricao, shown second.
    ''' </summary>
    Private Sub InicializarGluevTiposDoc()

        Me.gluevTiposDocumento.Columns.Clear()
        Dim column_codigo As DevExpress.XtraGrid.Columns.GridColumn = Me.gluevTiposDocumento.Columns.AddField("Codigo")
        column_codigo.Caption = "Código"
        column_codigo.VisibleIndex = 0

        Dim column_descricao As DevExpress.XtraGrid.Columns.GridColumn = Me.gluevTiposDocumento.Columns.AddField("Descricao")
        column_descricao.Caption = "Descrição"
        column_descricao.VisibleIndex = 1
    End Sub

    ''' <summary>
    ''' The columns are built first. Then the list is bound with Codigo as the value, so an
    ''' EditValue set from codigo_documento_inicial resolves to a listed type.
    ''' </summary>
    Private Sub CarregarTiposDoc()
        InicializarGluevTiposDoc()
        ' desenhar a GridLookUpEdit que servira como FILTRO das linhas da grelha
        Dim Lista_TipoDoc As New List(Of Class_SolretorTiposDocumento)
        Try
            ' If loading fails, the error text is shown and the empty list made above is bound
            ' instead, leaving the lookup with no choices.
            Lista_TipoDoc = Class_SolretorTiposDocumento.GetLista(False, -1, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.glueTiposDocumentos.Properties.DataSource = New BindingSource(Lista_TipoDoc, Nothing)
        Me.glueTiposDocumentos.Properties.DisplayMember = "Descricao"
        Me.glueTiposDocumentos.Properties.ValueMember = "Codigo"
        gluevTiposDocumento.BestFitColumns()

        ' Setting EditValue here raises glueTiposDocumentos_EditValueChanged, which is what first
        ' fills the grid when a start type is given.
        If Not String.IsNullOrWhiteSpace(codigo_documento_inicial) Then
            Me.glueTiposDocumentos.EditValue = codigo_documento_inicial
        End If

    End Sub

    Private Sub glueTiposDocumentos_EditValueChanged(sender As Object, e As EventArgs) Handles glueTiposDocumentos.EditValueChanged
        Dim glue As GridLookUpEdit = sender

        ' A blank selection leaves the grid as it was. Any chosen type reloads it from the
        ' database.
        If Not String.IsNullOrWhiteSpace(glue.EditValue) Then
            CarregarGrelha()
        End If
    End Sub

    Private Sub FormEstadosDocumento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On the translating path the flags stay False until CarregarPermissoes runs inside
        ' AtualizaFormTexts. Otherwise all three are granted here before any button is used.
        If TRADUZIR Then ' se for preciso traduzir
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If
        ' Runs last, after permissions are settled, because selecting a start type loads the grid
        ' straight away.
        CarregarTiposDoc()

    End Sub

    Private Sub AtualizaFormTexts()
        ' The form's Name is the dictionary key for every caption, permission and level looked up
        ' here and in the grid.
        Dim form As String = MyBase.Name

        Me.Text = Class_SolretorDicionario.UpdateText(form, "Form")

        ' Runs before the captions so hidden or disabled controls are settled first. Button
        ' enabling there reads the flags it receives from this call.
        CarregarPermissoes(form)

        ' botões
        Me.lblTitle.Text = Class_SolretorDicionario.UpdateText(form, Me.lblTitle.Name)
        Me.sbAtualizar.Text = Class_SolretorDicionario.UpdateText(form, Me.sbAtualizar.Name)
        Me.sbNovaLinha.Text = Class_SolretorDicionario.UpdateText(form, Me.sbNovaLinha.Name)
        Me.sbGravar.Text = Class_SolretorDicionario.UpdateText(form, Me.sbGravar.Name)
        Me.sbEliminar.Text = Class_SolretorDicionario.UpdateText(form, Me.sbEliminar.Name)
        Me.sbFechar.Text = Class_SolretorDicionario.UpdateText(form, Me.sbFechar.Name)
        Me.btnDuplicarEstados.Text = Class_SolretorDicionario.UpdateText(form, Me.btnDuplicarEstados.Name)
        Me.gbInfo.Text = Class_SolretorDicionario.UpdateText(form, Me.gbInfo.Name)

        ' labels
        Me.lblId.Text = Class_SolretorDicionario.UpdateText(form, Me.lblId.Name)
        Me.lblDescricao.Text = Class_SolretorDicionario.UpdateText(form, Me.lblDescricao.Name)
        Me.lblAtivo.Text = Class_SolretorDicionario.UpdateText(form, Me.lblAtivo.Name)
        Me.lblOrdem.Text = Class_SolretorDicionario.UpdateText(form, Me.lblOrdem.Name)

        ' Starts the translation of the message fields on a worker thread. Until DoWork finishes,
        ' the message boxes still show the default texts.
        bwDicionario.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Hides each control whose required level is above the user's level. For example, a user level
    ''' of 3 against a GetNivel result of 5 hides the control, while 5 against 5 keeps it. Visible
    ''' buttons are then enabled from the permission flags.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)
        Dim nivel_necessario As Integer = 0

        'Carregar as permissões apartir da BD para as variáveis globais
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        Dim nivel_user As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        ' 9 = nivel de seguranca mais alto
        nivel_necessario = 9

        ' configuração do form
        '--------------------------------------------------------------

        ' titulo
        nivel_necessario = Class_SolretorDicionario.GetNivel(form, Me.lblTitle.Name)
        If nivel_user < nivel_necessario Then
            Me.lblTitle.Visible = False
            Me.scc.Visible = False
        End If

        ' informações
        nivel_necessario = Class_SolretorDicionario.GetNivel(form, Me.gbInfo.Name)
        ' If the info group is over the user's level, only the split container's second panel is
        ' shown, and the per-field checks in the Else branch are skipped.
        If nivel_user < nivel_necessario Then
            Me.scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            ' tipo de documento
            nivel_necessario = Class_SolretorDicionario.GetNivel(form, lblTipoDoc.Name)
            If nivel_user < nivel_necessario Then
                Me.lblTipoDoc.Visible = False
                Me.glueTiposDocumentos.Visible = False
            End If

            ' id
            nivel_necessario = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivel_user < nivel_necessario Then
                Me.lblId.Visible = False
                Me.txtId.Visible = False
            End If

            ' descricao
            nivel_necessario = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivel_user < nivel_necessario Then
                Me.lblDescricao.Visible = False
                Me.txtDescricao.Visible = False
            End If

            ' ativo
            nivel_necessario = Class_SolretorDicionario.GetNivel(form, lblAtivo.Name)
            If nivel_user < nivel_necessario Then
                Me.lblAtivo.Visible = False
                Me.chkAtivo.Visible = False
            End If

            ' ordem
            nivel_necessario = Class_SolretorDicionario.GetNivel(form, lblOrdem.Name)
            If nivel_user < nivel_necessario Then
                Me.lblOrdem.Visible = False
                Me.txtOrdem.Visible = False
            End If

        End If

        ' botões
        '--------------------------------------------------------------

        ' novo
        nivel_necessario = Class_SolretorDicionario.GetNivel(form, Me.sbNovaLinha.Name)
        If nivel_user < nivel_necessario Then
            Me.sbNovaLinha.Visible = False
        Else
            Me.sbNovaLinha.Enabled = criar
        End If

        ' gravar
        nivel_necessario = Class_SolretorDicionario.GetNivel(form, Me.sbGravar.Name)
        If nivel_user < nivel_necessario Then
            Me.sbGravar.Visible = False
        Else
            ' Here Gravar needs both flags. DesbloquearControlos later enables it with either
            ' flag, so its state depends on which of the two ran last.
            Me.sbGravar.Enabled = alterar AndAlso criar
        End If

        ' eliminar
        nivel_necessario = Class_SolretorDicionario.GetNivel(form, Me.sbEliminar.Name)
        If nivel_user < nivel_necessario Then
            Me.sbEliminar.Visible = False
        Else
            Me.sbEliminar.Enabled = eliminar
        End If

        ' duplicar estados
        nivel_necessario = Class_SolretorDicionario.GetNivel(form, Me.btnDuplicarEstados.Name)
        If nivel_user < nivel_necessario Then
            Me.btnDuplicarEstados.Visible = False
        End If

        ' atualizar
        nivel_necessario = Class_SolretorDicionario.GetNivel(form, Me.sbAtualizar.Name)
        If nivel_user < nivel_necessario Then
            Me.sbAtualizar.Visible = False
        End If

    End Sub

    ' tabela
    Private Sub CarregarGrelha()
        ' Only SqlException is caught here. Other errors from getView leave this method before the
        ' permission, best-fit and button steps below.
        Try
            Dim dt As New DataTable
            dt = Class_SolretorTiposDocumentos_Estados.getView(Me.glueTiposDocumentos.EditValue)
            ' Rows marked deleted are hidden by this filter. Deleted rows only show, with the red
            ' style from RowStyle, if the user clears the filter.
            Me.GridView1.ActiveFilterString = "[col_eliminado] = false"

            Me.GridControl1.DataSource = dt

            If Me.GridView1.Columns.Count > 0 Then

                ' Any failure while setting captions or read-only columns, such as a missing
                ' column name, is swallowed so the grid still shows.
                Try

                    ' traduções do dicionario
                    For Each c As DevExpress.XtraGrid.Columns.GridColumn In Me.GridView1.Columns
                        ' Each column's Name is set to its field name, so dictionary captions and
                        ' grid permissions can be keyed by the database column name.
                        c.Name = c.FieldName
                        c.Caption = Class_SolretorDicionario.UpdateText(MyBase.Name, c.Name)
                    Next

                    ' só de leitura
                    Me.GridView1.Columns("col_id").OptionsColumn.ReadOnly = True
                    Me.GridView1.Columns("col_data_registo").OptionsColumn.ReadOnly = True
                    Me.GridView1.Columns("col_user_registo").OptionsColumn.ReadOnly = True
                    Me.GridView1.Columns("col_data_alteracao").OptionsColumn.ReadOnly = True
                    Me.GridView1.Columns("col_user_alteracao").OptionsColumn.ReadOnly = True
                    Me.GridView1.Columns("col_eliminado").OptionsColumn.ReadOnly = True
                    Me.GridView1.Columns("col_data_eliminado").OptionsColumn.ReadOnly = True
                    Me.GridView1.Columns("col_user_eliminado").OptionsColumn.ReadOnly = True

                Catch ex As Exception

                End Try

            End If

        Catch ex As SqlClient.SqlException
            MessageBox.Show(ex.Message)
        End Try

        ' atualizar as permissões e formatar os dados
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(MyBase.Name, GridView1)
        Me.GridView1.BestFitColumns()

        ' atualizar estado do botão duplicar
        Me.GridView1.RefreshData()

        ' DataRowCount counts the rows left after the deleted-row filter, so duplicating is
        ' disabled when the type has no live states.
        If Me.GridView1.DataRowCount > 0 Then
            Me.btnDuplicarEstados.Enabled = True
        Else
            Me.btnDuplicarEstados.Enabled = False
        End If

        ' Clears the editors and removes row focus, so every reload leaves nothing selected.
        LimpaTextBoxs()

    End Sub

    Private Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle

        ' Negative handles are not data rows and are skipped. A null or missing col_eliminado cell
        ' throws and the row keeps its normal look.
        If e.RowHandle >= 0 Then
            Try
                Dim eliminado As Boolean = GridView1.GetRowCellValue(e.RowHandle, Me.GridView1.Columns("col_eliminado"))

                If eliminado = True Then
                    e.Appearance.BackColor = Color.Tomato
                    e.Appearance.BackColor2 = Color.White
                    ' HighPriority lets this colour win over the grid's own focused or selected
                    ' row appearance.
                    e.HighPriority = True
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

    Private Sub AtualizarGrelha()
        ' The grid's source is cleared before reloading. GridView1_DataSourceChanged therefore
        ' runs both when the source is cleared and when it is set again.
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    Private Sub sbAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()
        LimpaTextBoxs()
        ' Reloading leaves the editors cleared and unfocused. Re-enabling them here lets the user
        ' type a new state straight away.
        DesbloquearControlos()
    End Sub

    ''' <summary>
    ''' Clearing txtId is what makes the next Gravar an insert. Focus goes to the type lookup
    ''' because the new state is saved under the type chosen there.
    ''' </summary>
    Private Sub sbNovaLinha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbNovaLinha.Click
        LimpaTextBoxs()
        DesbloquearControlos()
        Me.glueTiposDocumentos.Focus()
    End Sub

    Private Sub GridView1_PopupMenuShowing(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' Column header menus are suppressed entirely. Row menus get a header and a delete item.
        If e.MenuType = GridMenuType.Column Then
            e.Allow = False
        ElseIf e.MenuType = GridMenuType.Row Then
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView
            view = sender
            Dim menuHeader As New DevExpress.Utils.Menu.DXMenuHeaderItem()
            ' Header and deleted state are read from the focused row, not from the row under the
            ' pointer.
            menuHeader.Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, Me.GridView1.Columns("col_descricao"))
            ' Runs the same path as the Eliminar button.
            Dim mi_eliminar As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar)
            mi_eliminar.BeginGroup = True

            Dim eliminado As Boolean = GridView1.GetRowCellValue(view.FocusedRowHandle, Me.GridView1.Columns("col_eliminado"))
            If eliminado = True Then
                mi_eliminar.Enabled = False
            End If

            e.Menu.Items.Add(menuHeader)
            e.Menu.Items.Add(mi_eliminar)
        End If
    End Sub

    ''' <summary>
    ''' Checks the delete permission first, then the focused row. After LimpaTextBoxs no row is
    ''' focused, so the handle is negative and the user is asked to select a row.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()
        If eliminar = False Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
        Else
            Dim linha As Integer
            Try
                linha = GridView1.FocusedRowHandle
                If linha < 0 Then
                    Throw New Exception
                End If
            Catch ex As Exception
                MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
                Return
            End Try

            EliminarLinha(linha)

        End If

    End Sub

    ''' <summary>
    ''' Deletes one grid row only after the database agrees with it. The state is looked up by
    ''' document type and description, and its Id must equal the row's col_id. A silent return
    ''' happens when no type is chosen or the description can't be read.
    ''' </summary>
    Private Sub EliminarLinha(ByVal linha As Integer)
        'PK
        Dim tipodoc_id As String
        Dim estado_id As Integer
        Try
            ' The id is read as display text and converted to Integer, so an empty or non-numeric
            ' cell lands in the Catch.
            estado_id = GridView1.GetRowCellDisplayText(linha, Me.GridView1.Columns("col_id"))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        Try
            tipodoc_id = glueTiposDocumentos.EditValue
            If String.IsNullOrWhiteSpace(tipodoc_id) Then
                Throw New Exception
            End If
        Catch ex As Exception
            Return
        End Try

        'Resto dos dados
        Dim Descricao As String
        Try
            Descricao = Me.GridView1.GetRowCellDisplayText(linha, Me.GridView1.Columns("col_descricao"))
        Catch ex As Exception
            Return
        End Try

        Dim eliminado As Boolean = False
        Try
            eliminado = GridView1.GetRowCellValue(linha, Me.GridView1.Columns("col_eliminado"))
        Catch ex As Exception
        End Try

        If eliminado = True Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        Dim CK As New Class_SolretorTiposDocumentos_Estados
        CK = Class_SolretorTiposDocumentos_Estados.GetDados(tipodoc_id, Descricao)

        Dim result As Boolean = False

        ' Example: the grid shows id 7 for "Fechado", but the database returns Id 9 for that type
        ' and description. The ids differ, so nothing is deleted and the user is told to refresh.
        If CK.Id = estado_id Then
            Dim msg_eliminar_item_local As String = msg_eliminar_item.Replace("[CODIGO]", Descricao)
            If MsgBox(msg_eliminar_item_local, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "CYBEZO") = MsgBoxResult.Yes Then
                result = CK.elimina()

            Else
                Return
            End If
        Else
            MsgBox(msg_incoerencia_form_bd, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        ' On success the editors are locked because the shown row is now deleted. On failure the
        ' object's message explains why.
        If result Then
            Call BloquearControlos()
        Else
            MsgBox(CK.message, MsgBoxStyle.Critical, "CYBEZO")
        End If

        ' atualiza a grelha
        AtualizarGrelha()
    End Sub

    ''' <summary>
    ''' Stops in-grid editing of deleted rows. A DBNull col_eliminado counts as not deleted and is
    ''' left editable.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor

        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim eliminado = GridView1.GetRowCellValue(View.FocusedRowHandle, Me.GridView1.Columns("col_eliminado"))

        If Not IsDBNull(eliminado) Then
            If eliminado = True Then
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub sbFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the editors from the database for each newly focused data row, then locks or unlocks
    ''' them by the row's deleted flag. If the flag can't be read, the row counts as not deleted.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        If e.FocusedRowHandle >= 0 Then
            PreencheTextBoxs(e.FocusedRowHandle)

            Dim eliminado As Boolean = False
            Try
                eliminado = GridView1.GetRowCellValue(e.FocusedRowHandle, Me.GridView1.Columns("col_eliminado"))
            Catch ex As Exception
            End Try

            If eliminado = True Then
                BloquearControlos()
            Else
                DesbloquearControlos()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set by each mouse press on the grid and read by BeforeLeaveRow. It keeps the value of the
    ''' last press.
    ''' </summary>
    Private podeMudarSelecao As Boolean = False

    ''' <summary>
    ''' Only a left-button press inside a row cell sets the flag. Presses on headers, empty space or
    ''' with other buttons clear it.
    ''' </summary>
    Private Sub GridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseDown
        Dim hitinfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)
        If hitinfo.InRowCell And e.Button = Windows.Forms.MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    Private Sub GridView1_BeforeLeaveRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' Leaving the focused row is allowed only when the last mouse press was a left click on a
        ' row cell. Otherwise focus stays on the current row.
        e.Allow = podeMudarSelecao
    End Sub

    ''' <summary>
    ''' Used when the shown row is deleted. The type lookup and txtId stay as they are, and only the
    ''' fields and the save and delete buttons are locked.
    ''' </summary>
    Private Sub BloquearControlos()
        Me.txtDescricao.Enabled = False
        Me.chkAtivo.Enabled = False
        Me.txtOrdem.Enabled = False

        Me.sbGravar.Enabled = False
        Me.sbEliminar.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables Gravar with alterar or criar, and Eliminar with eliminar.
    ''' Eliminar and Gravar check the flags again.
    ''' </summary>
    Private Sub DesbloquearControlos()
        Me.txtDescricao.Enabled = True
        Me.chkAtivo.Enabled = True
        Me.txtOrdem.Enabled = True

        Me.sbGravar.Enabled = alterar OrElse criar
        Me.sbEliminar.Enabled = eliminar
    End Sub

    ''' <summary>
    ''' The editors take their values from the database object found by document type and
    ''' description, not from the grid cells. The grid's col_id only serves as a check. If the ids
    ''' differ, the grid is reloaded, which clears the editors.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)

        Dim CodId As Int32?
        Try
            ' An empty or non-numeric id cell fails the conversion to Int32? and ends the fill
            ' with a message.
            CodId = GridView1.GetRowCellDisplayText(linha, Me.GridView1.Columns("col_id"))
        Catch ex As Exception
            CodId = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        Dim tipodoc_id As String
        Try
            ' With no type chosen the method exits without a message and the editors keep their
            ' previous contents.
            tipodoc_id = glueTiposDocumentos.EditValue
            If String.IsNullOrWhiteSpace(tipodoc_id) Then
                Throw New Exception
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Dim Descricao As String
        Try
            Descricao = GridView1.GetRowCellDisplayText(linha, Me.GridView1.Columns("col_descricao"))
        Catch ex As Exception
            Descricao = String.Empty
        End Try

        Dim Ativo As Boolean
        Try
            Ativo = GridView1.GetRowCellValue(linha, Me.GridView1.Columns("col_ativo"))
        Catch ex As Exception
            Ativo = False
        End Try

        Dim Ordem As Int32?
        Try
            Ordem = GridView1.GetRowCellDisplayText(linha, Me.GridView1.Columns("col_ordem"))
        Catch ex As Exception
            Ordem = Nothing
        End Try

        Dim CK As New Class_SolretorTiposDocumentos_Estados
        CK = Class_SolretorTiposDocumentos_Estados.GetDados(tipodoc_id, Descricao)

        Dim incoerencias_form_bd As Boolean = False

        ' A mismatch means the grid is stale compared with the database. AtualizarGrelha replaces
        ' the grid's data and clears the editors.
        If Not (CK.Id = CodId) Then
            MsgBox(msg_incoerencia_grelha_bd, MsgBoxStyle.Critical, "CYBEZO")
            Me.AtualizarGrelha()
        Else
            Me.txtId.Text = CK.Id
            Me.txtDescricao.Text = CK.Descricao
            Me.chkAtivo.Checked = CK.Ativo
            Me.txtOrdem.Text = CK.Ordem
        End If
    End Sub

    ''' <summary>
    ''' Resets the editors to the values of a freshly built object, then drops row focus.
    ''' sbInserir_Click treats an empty or zero txtId as a new row, so it relies on the Id shown
    ''' here.
    ''' </summary>
    Private Sub LimpaTextBoxs()
        Dim CK As New Class_SolretorTiposDocumentos_Estados
        Me.txtId.Text = CK.Id
        Me.txtDescricao.Text = CK.Descricao
        Me.txtOrdem.Text = CK.Ordem
        Me.chkAtivo.Checked = CK.Ativo
        GridView1.FocusInvalidRow()
    End Sub

    ''' <summary>
    ''' Handles Gravar for both insert and update. An empty or zero txtId means insert, any other
    ''' number means update of that id. Permissions are checked, updates are confirmed, the fields
    ''' are validated, and after a successful save the grid is reloaded with focus restored.
    ''' </summary>
    Private Sub sbInserir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbGravar.Click
        Dim out As Boolean = False

        Dim Insercao As Boolean

        ' Estas variáveis guardam o rowhandle para saber a posição da linha inserida
        ' e tb para que a repetição da inserção seja mais coerente, pois sem isto
        ' a focused row handle depende da linha que está aberta para editar, a nao ser 
        ' que o utilizador selecione primeiro uma linha, dando assim logo um focus
        ' no entanto estas 2 poderão ser removidas caso se decida deixar assim
        Dim linha_inicial As Integer = 0
        ' On update this keeps the focused handle so focus can return to the same position after
        ' the reload.
        Dim rowHandle As Integer

        ' CInt on a txtId that holds non-numeric text throws here, outside any Try.
        If String.IsNullOrEmpty(Me.txtId.Text) OrElse (CInt(Me.txtId.Text) = 0) Then ' INSERÇÃO
            Insercao = True

        Else
            Insercao = False
            linha_inicial = txtId.Text

            ' Guarda o rowHandle para onde a nova row vai cair (que é no fim)
            rowHandle = GridView1.FocusedRowHandle
        End If

        ' validação das permissões
        If Insercao Then
            ' An insert needs both the create and the edit permission. An update needs only edit.
            If criar = False Then
                MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
                Return
            ElseIf alterar = False Then
                MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
                Return
            End If
        Else
            If alterar = False Then
                MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
                Return
            End If

            Dim msg_alterar_linha_ID_local As String = msg_alterar_linha_ID.Replace("[ID]", linha_inicial)

            If Not MsgBox(msg_alterar_linha_ID_local, MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then
                Exit Sub
            End If

        End If

        ' obter valores
        '--------------------------------------------------------------------------------

        ' obter KEY TIPOS DOCUMENTO
        Dim tipodoc_id As String = String.Empty
        Try
            tipodoc_id = glueTiposDocumentos.EditValue
            If String.IsNullOrWhiteSpace(tipodoc_id) Then
                Throw New Exception
            End If
        Catch ex As Exception
            MsgBox(msg_tipoDoc_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            glueTiposDocumentos.Focus()
            Exit Sub
        End Try

        ' obter DESCRICAO
        Dim Estado_descricao_antigo As String = String.Empty
        Try
            Estado_descricao_antigo = GridView1.GetFocusedRowCellDisplayText("col_descricao")
        Catch ex As Exception
            ' para casos onde o utilizador usou o teclado para alterar o item da grelha
        End Try

        Dim Estado_descricao As String
        Try
            Estado_descricao = txtDescricao.Text
            ' Only an exactly empty description is rejected. Text made of spaces passes.
            If (Estado_descricao = "") Then
                Throw New Exception
            End If
        Catch ex As Exception
            MsgBox(msg_estado_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        ' obter ATIVO
        Dim Estado_Ativo As Boolean
        Try
            Estado_Ativo = chkAtivo.Checked
        Catch ex As Exception
            Estado_Ativo = False
        End Try

        ' obter ORDEM
        Dim Estado_ordem As Int32?
        Try
            ' The text is converted to Int32?, so empty or non-numeric text throws and shows the
            ' "invalid order" message. Negative values are also rejected, for example "-1", while
            ' "3" is accepted.
            Estado_ordem = txtOrdem.Text
            If (Estado_ordem < 0) Then
                Throw New Exception
            End If
        Catch ex As Exception
            MsgBox(msg_ordem_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtOrdem.Focus()
            Exit Sub
        End Try

        ' construir o objeto e fazer as ações respetivas na Base de Dados
        '--------------------------------------------------------
        Dim C As New Class_SolretorTiposDocumentos_Estados

        ' Carries 0 for an insert and the id from txtId for an update.
        C.Id = linha_inicial
        C.Tipo_Documento = tipodoc_id
        C.Descricao = Estado_descricao
        C.Ativo = Estado_Ativo
        C.Ordem = Estado_ordem

        ' Both user fields are set for insert and update alike.
        C.Registo_user = Class_SolretorGlobais.GlobalUtilizador
        C.Alteracao_user = Class_SolretorGlobais.GlobalUtilizador

        out = C.grava()

        If out = True Then

            ' The reload clears the editors and focus. The branches below then pick the row to
            ' focus.
            Me.AtualizarGrelha()
            Me.LimpaTextBoxs()

            ' arranjar linha onde a nova row é adicionada (ou mover ao inves de ir buscar o rowHandle)
            If Insercao Then

                ' Dá um focus sobre a linha mais abaixo (a ultima linha)
                If GridView1.DataRowCount > 0 Then
                    ' The new row is assumed to be the last visible one after the reload.
                    GridView1.MoveLastVisible()
                End If

            Else
                ' Dá um focus sobre a linha onde foi feito o update (porque ela não mudou de posição no xray lab)
                GridView1.FocusedRowHandle = rowHandle

            End If

        Else
            ' The saved object's own message explains why it failed. The grid and editors are left
            ' as they were.
            MsgBox(C.message, MsgBoxStyle.Critical, "CYBEZO")
        End If

    End Sub

    Private Sub sbEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbEliminar.Click
        MenuContexto_Eliminar()
    End Sub

    ''' <summary>
    ''' Lets a click on the caption toggle the checkbox. This works even while BloquearControlos has
    ''' disabled chkAtivo, because the label itself stays enabled.
    ''' </summary>
    Private Sub lblAtivo_Click(sender As Object, e As EventArgs) Handles lblAtivo.Click
        chkAtivo.Checked = Not chkAtivo.Checked
    End Sub

    ''' <summary>
    ''' Opens the duplicate dialog for the chosen type. If the dialog returns OK, the lookup
    ''' switches to the type it reports, and EditValueChanged then loads that type's grid.
    ''' </summary>
    Private Sub btnDuplicarEstados_Click(sender As Object, e As EventArgs) Handles btnDuplicarEstados.Click

        Dim tipodoc_id As String = String.Empty
        Try
            tipodoc_id = glueTiposDocumentos.EditValue
            If String.IsNullOrWhiteSpace(tipodoc_id) Then
                Throw New Exception
            End If
        Catch ex As Exception
            MsgBox(msg_tipoDoc_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            glueTiposDocumentos.Focus()
            Exit Sub
        End Try

        ' The dialog receives the current type code, which must not be blank.
        Dim F As New FormEstadosDocumentosDuplicar(tipodoc_id)
        F.ShowDialog()

        If F.result = DialogResult.OK Then
            glueTiposDocumentos.EditValue = F.newCodigo
        End If

    End Sub

    Private Sub FormEstadosDocumento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form disposes itself while closing, so each instance can be shown only once.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Maximizing happens only once the form is first shown, and only when abrir_form_maximizado is
    ''' set.
    ''' </summary>
    Private Sub FormEstadosDocumento_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' selects the row in question after the grid is populated with data
        If Not String.IsNullOrWhiteSpace(codigo_estado_inicial) Then
            ' LocateByValue searches col_descricao. If nothing matches, the value is kept and the
            ' search runs again on the next data load.
            Dim hd As Integer = GridView1.LocateByValue("col_descricao", codigo_estado_inicial)
            If GridView1.IsValidRowHandle(hd) Then
                GridView1.FocusedRowHandle = hd
                ' to reset the codigo_estado_inicial variable because it only needs to focus once,
                ' the first time the data source is loaded
                codigo_estado_inicial = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and overwrites the message fields one by one. A message box raised
    ''' while this runs may show either the default or the translated text.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim form As String = MyBase.Name

        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(form, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(form, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(form, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(form, "msg_eliminar_item")
        msg_incoerencia_form_bd = Class_SolretorDicionario.UpdateText(form, "msg_incoerencia_form_bd")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(form, "msg_n_possivel_obter_dados_linha")
        msg_incoerencia_grelha_bd = Class_SolretorDicionario.UpdateText(form, "msg_incoerencia_grelha_bd")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(form, "msg_alterar_linha_ID")

        msg_tipoDoc_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_tipoDoc_n_valido")
        msg_estado_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_estado_n_valido")
        msg_ordem_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_ordem_n_valida")

    End Sub

    Private Sub TXTs_NUM_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrdem.KeyPress
        ' Whether the key is swallowed is decided by the shared validaTextBoxsNumeric helper.
        e.Handled = Class_SolretorGlobais.validaTextBoxsNumeric(sender, e)
    End Sub

End Class
