' Windows form for maintaining schedules. A main grid lists TbHorarios rows, and focusing one
' loads it into the Class_SolretorHorario held in horario, fills the text boxes and shows its
' linked shifts in a second grid. Shifts are added from a lookup and marked deleted or reactivated
' only in that grid's table; Gravar then turns them into the object's shift list before saving.
' When opened with translation, captions, permissions and control visibility come from
' Class_SolretorDicionario and a background worker replaces the messages; otherwise all
' permissions are granted.
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.EditForm.Helper
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.Utils.Menu

Public Class FormHorarios

    ' Privilégios do utilizador neste formulário
    Private criar As Boolean = False
    ''' <summary>
    ''' Together with criar and eliminar this starts False; Load either grants all three or
    ''' CarregarPermissoes sets them from the user's profile.
    ''' </summary>
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of a schedule to focus when the grid is loaded; it is cleared once found.
    ''' </summary>
    Private codigo_inicial As String = String.Empty
    Private TRADUZIR As Boolean = False
    ''' <summary>
    ''' Current schedule object; LimpaTextBoxs replaces it and PreencheTextBoxs refills it through
    ''' Find on each focus change.
    ''' </summary>
    Private horario As New Class_SolretorHorario

    ' Dicionario - Strings
    Private msg_sem_perm_criar As String = "Sem permissão para criar"
    Private msg_sem_perm_alterar As String = "Sem permissão para editar"
    Private msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Private msg_selec_linha As String = "Selecione uma linha"
    Private msg_n_possivel_det_ID As String = "Não foi possível determinar o ID"
    Private msg_item_ja_eliminado As String = "O item já se encontra eliminado"
    Private msg_cod_n_valido As String = "Código não válido"
    Private msg_descricao_n_valida As String = "Descrição não válida"
    Private msg_exist_item_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    ''' <summary>
    ''' Bracketed placeholders are swapped at use, e.g. [CODIGO] with H01 gives "...com o código
    ''' H01?".
    ''' </summary>
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Private msg_incoerencia_dados As String = "Incoerência nos dados"
    Private msg_n_possivel_add_turno_eliminado As String = "Não é possível adicionar turno eliminado"
    Private msg_turno_ja_associado_horario As String = "O turno [CODIGO_TURNO] já se encontra associao a este horário"

    ' Cabeçalhos da grelha
    Private col_turnos_codigo As String = String.Empty
    ''' <summary>
    ''' These headers, with col_turnos_codigo above, are the captions InicializarGluevTurnos gives
    ''' the lookup columns.
    ''' </summary>
    Private col_turnos_descricao As String = String.Empty
    Private col_turnos_inicio As String = String.Empty
    Private col_turnos_fim As String = String.Empty
    Private col_turnos_eliminado As String = String.Empty

    ''' <summary>
    ''' Set by MouseDown and read by BeforeLeaveRow, so the focused schedule changes only after a
    ''' click on a cell, or when DataSourceChanged focuses the initial code.
    ''' </summary>
    Private podeMudarSelecao As Boolean = False

    Public Sub New(Optional Traduzir As Boolean = False)
        InitializeComponent()
        Me.TRADUZIR = Traduzir
    End Sub

    ''' <summary>
    ''' Delegates to the first constructor so InitializeComponent runs before the extra settings are
    ''' stored.
    ''' </summary>
    Public Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional Traduzir As Boolean = False)

        Me.New(Traduzir:=Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub

#Region "Comportamento Form"
    ''' <summary>
    ''' Permissions load right after the form title, and the message strings are fetched last on
    ''' bwDicionario; until that worker finishes, message boxes show the Portuguese defaults
    ''' declared above.
    ''' </summary>
    Private Sub AtualizaFormTexts()

        Dim NomeForm As String = Me.Name

        ' Atribui dicionário ao texto do form
        Me.Text = Class_SolretorDicionario.UpdateText(NomeForm, "Form")

        ' Vai buscar as permissões a base de dados
        CarregarPermissoes(NomeForm)

        ' Atualiza a capção de todos os controls
        lblTitle.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblTitle.Name)
        btnAtualizar.Text = Class_SolretorDicionario.UpdateText(NomeForm, btnAtualizar.Name)
        btnNovo.Text = Class_SolretorDicionario.UpdateText(NomeForm, btnNovo.Name)
        btnGravar.Text = Class_SolretorDicionario.UpdateText(NomeForm, btnGravar.Name)
        btnEliminar.Text = Class_SolretorDicionario.UpdateText(NomeForm, btnEliminar.Name)
        btnFechar.Text = Class_SolretorDicionario.UpdateText(NomeForm, btnFechar.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(NomeForm, gbInfo.Name)
        tnpInfo.PageText = Class_SolretorDicionario.UpdateText(NomeForm, tnpInfo.Name)
        tnpTurnos.PageText = Class_SolretorDicionario.UpdateText(NomeForm, tnpTurnos.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(NomeForm, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblDescricao.Name)
        gbTurnos.Text = Class_SolretorDicionario.UpdateText(NomeForm, gbTurnos.Name)
        lblTurno.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblTurno.Name)
        glueTurnos.Properties.NullText = Class_SolretorDicionario.UpdateText(NomeForm, glueTurnos.Name & "_placeholder")

        ' Atualiza dicionário
        bwDicionario.RunWorkerAsync()

    End Sub
    ''' <summary>
    ''' Hides each control whose required level from GetNivel exceeds the user's form level, e.g.
    ''' user level 2 against control level 3 hides it, while 3 against 3 keeps it. Hiding gbInfo
    ''' collapses the split container to Panel2 and skips every check for the controls inside it.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)

        ' A partir do curso, vai buscar as permissões 
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        ' This level governs visibility only; the three flags from GetFormPermissions govern
        ' Enabled on the buttons below.
        Dim nivelUtilizador As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        ' The starting 9 is overwritten before its first comparison.
        Dim nivelFoco As Integer = 9

        ' Label Title
        nivelFoco = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivelUtilizador < nivelFoco Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        ' Group Box Info
        nivelFoco = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivelUtilizador < nivelFoco Then
            scc.PanelVisibility = SplitPanelVisibility.Panel2
        Else
            ' Tab Navigation Geral 
            nivelFoco = Class_SolretorDicionario.GetNivel(form, tnpInfo.Name)
            If nivelUtilizador < nivelFoco Then
                tnpInfo.PageVisible = False
            Else

                ' Id
                nivelFoco = Class_SolretorDicionario.GetNivel(form, lblId.Name)
                If nivelUtilizador < nivelFoco Then
                    lblId.Visible = False
                    txtId.Visible = False
                End If

                ' Codigo
                nivelFoco = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
                If nivelUtilizador < nivelFoco Then
                    lblCodigo.Visible = False
                    txtCodigo.Visible = False
                End If

                ' Descricao
                nivelFoco = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
                If nivelUtilizador < nivelFoco Then
                    lblDescricao.Visible = False
                    txtDescricao.Visible = False
                End If

            End If

            ' Tab Navigation Turnos
            nivelFoco = Class_SolretorDicionario.GetNivel(form, tnpTurnos.Name)
            If nivelUtilizador < nivelFoco Then
                tnpTurnos.PageVisible = False
            Else

                ' Turnos
                nivelFoco = Class_SolretorDicionario.GetNivel(form, lblTurno.Name)
                If nivelUtilizador < nivelFoco Then
                    lblTurno.Visible = False
                End If

                nivelFoco = Class_SolretorDicionario.GetNivel(form, glueTurnos.Name)
                If nivelUtilizador < nivelFoco Then
                    glueTurnos.Visible = False
                End If

                ' Adicionar
                nivelFoco = Class_SolretorDicionario.GetNivel(form, btnAdicionar.Name)
                If nivelUtilizador < nivelFoco Then
                    btnAdicionar.Visible = False
                End If

            End If

        End If

        ' Called only after the visibility of every tab page is settled above.
        Class_SolretorGlobais.SelecionarTabDisponivel(tabPane)

        ' Btn novo
        nivelFoco = Class_SolretorDicionario.GetNivel(form, btnNovo.Name)
        If nivelUtilizador < nivelFoco Then
            btnNovo.Visible = False
        Else
            btnNovo.Enabled = criar
        End If

        ' Btn Gravar
        nivelFoco = Class_SolretorDicionario.GetNivel(form, btnGravar.Name)
        If nivelUtilizador < nivelFoco Then
            btnGravar.Visible = False
        Else
            ' Requires both flags here, while DesbloquearControlos later enables it when either
            ' flag is set.
            btnGravar.Enabled = alterar And criar
        End If

        ' Btn Eliminar
        nivelFoco = Class_SolretorDicionario.GetNivel(form, btnEliminar.Name)
        If nivelUtilizador < nivelFoco Then
            btnEliminar.Visible = False
        Else
            btnEliminar.Enabled = eliminar
        End If

        ' Btn Eliminadas
        nivelFoco = Class_SolretorDicionario.GetNivel(form, btnAtualizar.Name)
        If nivelUtilizador < nivelFoco Then
            btnAtualizar.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Binds all schedules and sets each column's Name to its field name, so the dictionary and
    ''' permission lookups find it by that key. Assigning DataSource raises DataSourceChanged, where
    ''' the initial code may be focused.
    ''' </summary>
    Private Sub CarregarGrelha()

        GridControl1.DataSource = Class_SolretorHorario.getView

        For Each column As GridColumn In GridView1.Columns
            column.Name = column.FieldName
            column.Caption = Class_SolretorDicionario.UpdateText(Me.Name, column.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        GridView1.BestFitColumns()
        GridView1.RefreshData()
        ' Soft-deleted rows stay in the data source and are only hidden by this filter.
        GridView1.ActiveFilterString = "[col_horarios_eliminado] = false"

    End Sub
    ''' <summary>
    ''' Used for soft-deleted schedules: nothing can be edited or saved until another row is focused
    ''' or Novo is pressed.
    ''' </summary>
    Private Sub BloquearControlos()

        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        gbTurnos.Enabled = False
        btnGravar.Enabled = False
        btnEliminar.Enabled = False

    End Sub
    Private Sub DesbloquearControlos()

        ' The code is editable only for an unsaved schedule, when txtId is empty or 0, so a stored
        ' code cannot be changed here.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0
        txtDescricao.Enabled = True
        gbTurnos.Enabled = True
        btnGravar.Enabled = alterar OrElse criar
        btnEliminar.Enabled = eliminar

    End Sub
    ''' <summary>
    ''' Reads the code from the row's displayed text, reloads horario from the database by that code
    ''' and shows its fields. A cell that cannot be read becomes an empty code passed to Find.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)

        Dim _codigo As String

        Try
            _codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_horarios_codigo"))
        Catch ex As Exception
            _codigo = String.Empty
        End Try

        horario.Find(_codigo)

        ' Info
        txtId.Text = horario.Id
        txtCodigo.Text = horario.Codigo
        txtDescricao.Text = horario.Descricao

        ' Turnos
        CarregarTurnos()

    End Sub
    ''' <summary>
    ''' A new Class_SolretorHorario resets the boxes to Id 0 with empty code and description.
    ''' FocusInvalidRow then leaves no row focused, which FocusedRowChanged ignores because the
    ''' handle is negative.
    ''' </summary>
    Private Sub LimpaTextBoxs()

        horario = New Class_SolretorHorario

        ' Info
        txtId.Text = horario.Id
        txtCodigo.Text = horario.Codigo
        txtDescricao.Text = horario.Descricao

        'Turnos
        LimparTurnos()

        GridView1.FocusInvalidRow()

    End Sub
    ''' <summary>
    ''' Soft-deletes the current schedule after permission, selection and confirmation checks. It
    ''' acts on horario as loaded by the focus handler, without re-reading the grid row.
    ''' </summary>
    Private Sub EliminarHorario()

        If eliminar = False Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        Dim rowFocused As Integer

        Try
            rowFocused = GridView1.FocusedRowHandle
            ' A negative handle (no row, a group row or the filter row) is turned into the
            ' selection message.
            If rowFocused < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        ' Obtém id da linha selecionada
        If horario.Id = 0 Then
            MsgBox(msg_selec_linha, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        If horario.Eliminado Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        Dim msg_eliminar As String = msg_eliminar_item.Replace("[CODIGO]", horario.Codigo)

        If MsgBox(msg_eliminar, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then Return

        ' On success the controls lock as for any deleted row; either way the grid reloads and its
        ' filter hides the row.
        If horario.elimina Then
            BloquearControlos()
        Else
            MsgBox(horario.message, MsgBoxStyle.Critical, "CYBEZO")
        End If

        CarregarGrelha()

    End Sub
    ''' <summary>
    ''' Field names are the Class_SolretorTurno property names, because the lookup is bound to a list of
    ''' objects rather than a table.
    ''' </summary>
    Private Sub InicializarGluevTurnos()

        ' Cleared first because this runs on every popup; otherwise the columns would accumulate.
        gluevTurnos.Columns.Clear()

        ' Vai ao ficheiro do idioma e atualiza todos os objectos do form
        Dim column_codigo As DevExpress.XtraGrid.Columns.GridColumn
        column_codigo = gluevTurnos.Columns.AddVisible("Codigo", col_turnos_codigo)
        column_codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

        Dim column_descricao As DevExpress.XtraGrid.Columns.GridColumn
        column_descricao = gluevTurnos.Columns.AddVisible("Descricao", col_turnos_descricao)
        column_descricao.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

        Dim column_inicio As DevExpress.XtraGrid.Columns.GridColumn
        column_inicio = gluevTurnos.Columns.AddVisible("Inicio", col_turnos_inicio)
        column_inicio.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

        Dim column_fim As DevExpress.XtraGrid.Columns.GridColumn
        column_fim = gluevTurnos.Columns.AddVisible("Fim", col_turnos_fim)
        column_fim.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

        Dim column_eliminado As DevExpress.XtraGrid.Columns.GridColumn
        column_eliminado = gluevTurnos.Columns.AddVisible("Eliminado", col_turnos_eliminado)
        column_eliminado.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

    End Sub
    ''' <summary>
    ''' Rebuilds the columns and re-reads the shift list each time the lookup opens. Any exception
    ''' is swallowed, leaving the previous data source bound.
    ''' </summary>
    Private Sub CarregarGluevTurnos()

        InicializarGluevTurnos()

        Dim turnos As New List(Of Class_SolretorTurno)

        Try
            turnos = Class_SolretorTurno.GetLista(True)
            ' Sorted by Codigo with String.CompareTo, which compares using the current culture.
            turnos.Sort(Function(x As Class_SolretorTurno, ByVal y As Class_SolretorTurno)
                            Return x.Codigo.CompareTo(y.Codigo)
                        End Function)
            glueTurnos.Properties.DataSource = New BindingSource(turnos, Nothing)
            ' Display and value are both the shift code, so EditValue holds the code that
            ' btnAdicionar_Click passes to Find.
            glueTurnos.Properties.DisplayMember = "Codigo"
            glueTurnos.Properties.ValueMember = "Codigo"
            gluevTurnos.BestFitColumns()
        Catch ex As Exception
        End Try

        ' The filter names the object property Eliminado, matching the field names set in
        ' InicializarGluevTurnos.
        gluevTurnos.ActiveFilterString = "[Eliminado] = false"

    End Sub
    ''' <summary>
    ''' Loads the linked shifts for the focused schedule's code; a blank code clears the grid
    ''' instead of querying.
    ''' </summary>
    Private Sub CarregarTurnos()

        Dim _codigo_horario As String = CStr(GridView1.GetFocusedRowCellValue("col_horarios_codigo"))

        If String.IsNullOrWhiteSpace(_codigo_horario) Then
            LimparTurnos()
            Return
        End If

        gcTurnos.DataSource = Class_SolretorHorario.getViewTurnos(_codigo_horario)

        For Each column As GridColumn In gc_gvTurnos.Columns
            column.Name = column.FieldName
            column.Caption = Class_SolretorDicionario.UpdateText(Me.Name, column.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, gc_gvTurnos)

        gc_gvTurnos.Columns("col_turnos_eliminado").Visible = False
        gc_gvTurnos.BestFitColumns()
        gc_gvTurnos.RefreshData()

    End Sub
    ''' <summary>
    ''' Rebuilds the object's shift list from the grid rows. Only code, date and user are copied,
    ''' and the save path uses only the code. The list comes through the Turnos property, whose
    ''' getter may first reload it from the database before the Clear; being passed ByRef, it is
    ''' written back through the setter.
    ''' </summary>
    Private Sub PreencheListaTurnos(ByRef turnos As List(Of Class_SolretorTurno))

        turnos.Clear()

        For i As Integer = 0 To gc_gvTurnos.DataRowCount - 1

            ' Rows marked deleted in the grid are left out of the list.
            If CBool(gc_gvTurnos.GetRowCellValue(i, "col_turnos_eliminado")) Then Continue For

            Dim t As New Class_SolretorTurno

            t.Codigo = CStr(gc_gvTurnos.GetRowCellValue(i, "col_turnos_codigo"))
            t.DataRegisto = CDate(gc_gvTurnos.GetRowCellValue(i, "col_turnos_data_registo"))
            t.UserRegisto = CStr(gc_gvTurnos.GetRowCellValue(i, "col_turnos_user_registo"))

            turnos.Add(t)

        Next

    End Sub
    ''' <summary>
    ''' Deletes from the last row to the first because each deletion shifts the handles of the rows
    ''' after it; only the grid's table is affected.
    ''' </summary>
    Private Sub LimparTurnos()

        For i As Integer = gc_gvTurnos.DataRowCount - 1 To 0 Step -1
            gc_gvTurnos.DeleteRow(i)
        Next

    End Sub
    ''' <summary>
    ''' Marks the focused shift row deleted in the grid's table only; nothing reaches the database
    ''' until a save runs PreencheListaTurnos.
    ''' </summary>
    Private Sub EliminarTurno()

        With gc_gvTurnos

            If eliminar = False Then
                MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
                Return
            End If

            Dim rowFocused As Integer = .FocusedRowHandle

            If Not .IsValidRowHandle(rowFocused) Then
                MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
                Return
            End If

            ' LayoutChanged repaints the rows so RowStyle applies the strikeout at once.
            gc_gvTurnos.SetRowCellValue(rowFocused, "col_turnos_eliminado", True)
            gc_gvTurnos.LayoutChanged()

        End With

    End Sub
    ''' <summary>
    ''' Reverse of EliminarTurno, guarded by the alterar permission instead of eliminar.
    ''' </summary>
    Private Sub AtivarTurno()

        With gc_gvTurnos
            If alterar = False Then
                MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
                Return
            End If

            Dim rowFocused As Integer = .FocusedRowHandle

            If Not .IsValidRowHandle(rowFocused) Then
                MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
                Return
            End If

            gc_gvTurnos.SetRowCellValue(rowFocused, "col_turnos_eliminado", False)
            gc_gvTurnos.LayoutChanged()

        End With

    End Sub
#End Region

#Region "Performance Form"
    ''' <summary>
    ''' Without translation every permission is granted and the dictionary is skipped; with it,
    ''' AtualizaFormTexts sets the permissions. The grid loads after either path.
    ''' </summary>
    Private Sub FormHorarios_Load(sender As Object, e As EventArgs) Handles Me.Load
        If TRADUZIR Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If
        CarregarGrelha()
    End Sub
    Private Sub FormHorarios_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If abrir_form_maximizado Then Me.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' Reloads the grid, then clears and unlocks the editor as for a new record.
    ''' </summary>
    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        CarregarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub
    ''' <summary>
    ''' LimpaTextBoxs sets Id 0, so DesbloquearControlos enables the code box.
    ''' </summary>
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        LimpaTextBoxs()
        DesbloquearControlos()
        Class_SolretorGlobais.SelecionarTabDisponivel(tabPane)
        txtCodigo.Focus()
    End Sub
    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Decides insert or update from txtId, checks permission, confirmation and inputs, then copies
    ''' the form into horario and calls grava.
    ''' </summary>
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        ' *****************************************************
        ' botão para Gravar o registo na base de dados
        ' *****************************************************

        Dim result As Boolean = False

        ' Vai verificar qual a operação a ser efectuada
        Dim novo As Boolean
        Dim idHorario As New Nullable(Of Integer)
        Dim rowFocused As Integer

        ' An empty or zero Id means a new record, e.g. txtId 0 inserts, while txtId 12 updates row
        ' 12 after confirmation.
        If String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0 Then
            novo = True
            idHorario = 0
        Else
            novo = False
            idHorario = CInt(txtId.Text)
            ' The focused handle is kept so the same position can be refocused after the grid
            ' reloads.
            rowFocused = GridView1.FocusedRowHandle
        End If

        ' Verifica permissões
        If novo And criar = False Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If
        If novo = False And alterar = False Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        ' Confirma que o utilizador quer alterar
        If novo = False Then
            ' e.g. Id 12 gives "...linha com o ID 12?".
            Dim id = msg_alterar_linha_ID.Replace("[ID]", idHorario)
            If MsgBox(id, MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        ' Vai buscar o valor do Código
        Dim Codigo As String
        ' Whitespace-only input is rejected by throwing into the catch that shows the message and
        ' refocuses the box.
        Try
            Codigo = txtCodigo.Text
            If String.IsNullOrWhiteSpace(Codigo) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        ' Vai buscar o valor da Descrição
        Dim Descricao As String
        Try
            Descricao = txtDescricao.Text
            If String.IsNullOrWhiteSpace(Descricao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        ' Verifica coerencia do ID selecionado com o ID existente no ecra
        If idHorario = horario.Id <> True Then
            ' Reached when (idHorario = horario.Id) <> True, the comparisons evaluating left to
            ' right, e.g. txtId 12 while horario holds Id 9; for a new record both are 0.
            MsgBox(msg_incoerencia_dados, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        ' Preenche variáveis
        horario.Id = idHorario
        horario.Codigo = Codigo
        horario.Descricao = Descricao
        ' Replaces the object's shift list with the grid's non-deleted rows before saving.
        PreencheListaTurnos(horario.Turnos)

        ' Grava
        result = horario.grava

        ' Verifica resultado
        If result Then

            ' Reload, clear, then refocus: a new record is taken as the last visible row, and an
            ' updated one is refocused at its old handle.
            CarregarGrelha()
            LimpaTextBoxs()
            If novo Then
                GridView1.MoveLastVisible()
            Else
                GridView1.FocusedRowHandle = rowFocused
            End If

        Else

            ' horario.message is shown as is, then the grid reloads to match the database.
            MsgBox(horario.message, MsgBoxStyle.Critical, "CYBEZO")
            CarregarGrelha()

        End If

    End Sub
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        EliminarHorario()
    End Sub
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle

        ' Skips invalid handles and the auto-filter row, which carry no data.
        If Not GridView1.IsValidRowHandle(e.RowHandle) OrElse e.RowHandle = GridControl.AutoFilterRowHandle Then Exit Sub

        Dim eliminado As Boolean = CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_horarios_eliminado")))

        If eliminado = True Then
            e.Appearance.ForeColor = Color.LightGray
            e.Appearance.FontStyleDelta = System.Drawing.FontStyle.Strikeout
            ' HighPriority lets this style take precedence over the grid's focus and selection
            ' appearance.
            e.HighPriority = True
        End If

    End Sub
    ''' <summary>
    ''' Group menus are suppressed. Row menus get a header with code and description and a delete
    ''' entry, disabled for rows already deleted. The values come from the focused row, not
    ''' necessarily the row that was right-clicked.
    ''' </summary>
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing

        If e.MenuType = GridMenuType.Group Then
            e.Allow = False
            Exit Sub
        End If

        If e.MenuType <> GridMenuType.Row Then Exit Sub

        Dim grid As GridView = CType(sender, GridView)

        Dim Codigo As String = CStr(GridView1.GetRowCellValue(grid.FocusedRowHandle, GridView1.Columns("col_horarios_codigo")))
        Dim Descricao As String = CStr(GridView1.GetRowCellValue(grid.FocusedRowHandle, GridView1.Columns("col_horarios_descricao")))
        Dim Eliminado As Boolean = CBool(GridView1.GetRowCellValue(grid.FocusedRowHandle, GridView1.Columns("col_horarios_eliminado")))

        ' Titulo
        Dim header As DXMenuHeaderItem = New DXMenuHeaderItem
        header.Caption = Codigo & " - " & Descricao
        Dim mnuEliminar As New DXMenuItem("Eliminar linha", AddressOf EliminarHorario)
        mnuEliminar.BeginGroup = True

        ' Atribuição de propriedades
        mnuEliminar.Enabled = Not Eliminado

        ' Determinar os Menu actuais que deverão ser apresentados
        CType(e.Menu, DXSubMenuItem).Items.Add(header)
        CType(e.Menu, DXSubMenuItem).Items.Add(mnuEliminar)

    End Sub
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        ' Negative handles, such as after FocusInvalidRow or on the filter row, load nothing.
        If e.FocusedRowHandle < 0 Then Exit Sub

        PreencheTextBoxs(e.FocusedRowHandle)

        Dim Eliminado As Boolean = False

        ' If the flag cannot be read it stays False and the controls unlock.
        Try
            Eliminado = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_horarios_eliminado")))
        Catch ex As Exception
        End Try

        If Eliminado Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If

    End Sub
    ''' <summary>
    ''' Only a press inside a data cell allows the next row change; presses on headers, the
    ''' indicator or empty space block it.
    ''' </summary>
    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Dim info As GridHitInfo = GridView1.CalcHitInfo(e.Location)
        If info.InRowCell Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' Any leave not preceded by a press on a row cell, or by the initial-code focus, is
        ' refused, including keyboard navigation.
        e.Allow = podeMudarSelecao
    End Sub
    ''' <summary>
    ''' Raised on each CarregarGrelha. The initial code is focused once and then cleared, so later
    ''' reloads keep the user's row; a code that is not found stays set and is tried again on the
    ''' next reload.
    ''' </summary>
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged

        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then

            Dim rowHandle As Integer = GridView1.LocateByValue("col_horarios_codigo", codigo_inicial)

            If GridView1.IsValidRowHandle(rowHandle) Then
                ' Set first so BeforeLeaveRow allows this programmatic focus change.
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If

        End If

    End Sub
    Private Sub FormHorarios_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the instance as it closes, so it cannot be shown again.
        Me.Dispose()
    End Sub
#End Region

#Region "Gluevs"
    Private Sub lblTurno_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblTurno.LinkClicked
        ' Opens FormTurnos modelessly with the lookup's current code.
        Dim f As New FormTurnos(False, glueTurnos.EditValue, False)
        f.Show()
    End Sub
    ''' <summary>
    ''' Adds the chosen shift to the grid. A deleted shift is refused, and an existing row with the
    ''' same code is reactivated or reported. Otherwise a new row is appended; the database is
    ''' untouched until Gravar.
    ''' </summary>
    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click

        If String.IsNullOrWhiteSpace(glueTurnos.EditValue) Then Exit Sub

        Dim t As New Class_SolretorTurno
        t.Find(glueTurnos.EditValue)

        If t.Eliminado Then
            MsgBox(msg_n_possivel_add_turno_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        For i As Integer = 0 To gc_gvTurnos.DataRowCount - 1

            Dim codigo As String = CStr(gc_gvTurnos.GetRowCellValue(i, "col_turnos_codigo"))
            Dim eliminado As Boolean = CBool(gc_gvTurnos.GetRowCellValue(i, "col_turnos_eliminado"))

            If codigo <> t.Codigo Then Continue For

            ' e.g. T1 already in the grid but flagged: it is unflagged and no second row is added.
            If eliminado Then
                gc_gvTurnos.SetRowCellValue(i, "col_turnos_eliminado", False)
                gc_gvTurnos.LayoutChanged()
            Else
                Dim msg As String = msg_turno_ja_associado_horario.Replace("[CODIGO_TURNO]", t.Codigo)
                MsgBox(msg, vbInformation, "CYBEZO")
            End If

            Exit Sub

        Next

        ' With no data source yet, a query for an empty code supplies a table with the expected
        ' columns before the row is added.
        If gcTurnos.DataSource Is Nothing Then gcTurnos.DataSource = Class_SolretorHorario.getViewTurnos(String.Empty) : gc_gvTurnos.Columns("col_turnos_eliminado").Visible = False
        ' Values are added positionally, in the table's column order.
        gcTurnos.DataSource.Rows.Add(t.Codigo, t.Descricao, t.Inicio, t.Fim, Date.Now, Class_SolretorGlobais.GlobalUtilizador, t.Eliminado)

        With gc_gvTurnos
            ' BeginSort and EndSort batch the change so the grid re-sorts once, ordering shifts by
            ' start time.
            .BeginSort()
            Try
                .ClearSorting()
                .Columns("col_turnos_inicio").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            Finally
                .EndSort()
            End Try
        End With


        ' Clearing the value raises EditValueChanged, which disables btnAdicionar.
        glueTurnos.EditValue = Nothing

    End Sub
    ''' <summary>
    ''' Reloads the lookup's data each time before it opens.
    ''' </summary>
    Private Sub glueTurnos_QueryPopUp(sender As Object, e As CancelEventArgs) Handles glueTurnos.QueryPopUp
        CarregarGluevTurnos()
    End Sub
    Private Sub glueTurnos_EditValueChanged(sender As Object, e As EventArgs) Handles glueTurnos.EditValueChanged
        If String.IsNullOrWhiteSpace(glueTurnos.EditValue) Then
            btnAdicionar.Enabled = False
            Exit Sub
        End If

        btnAdicionar.Enabled = True
    End Sub
    ''' <summary>
    ''' Focuses the lookup's auto-filter row in the display column and opens its editor, so typing
    ''' filters by code at once.
    ''' </summary>
    Private Sub glueTurnos_Popup(sender As Object, e As EventArgs) Handles glueTurnos.Popup

        Dim gcb As GridLookUpEdit = CType(sender, GridLookUpEdit)
        Dim gv As GridView = gcb.Properties.View
        gv.FocusedRowHandle = GridControl.AutoFilterRowHandle

        ' Vamos associar o valor digitado às colunas que estão no gridview
        ' Precisamos atualizar o valor de acordo com a coluna que está focada para procurar
        gv.FocusedColumn = gv.Columns(sender.Properties.DisplayMember)

        gv.ShowEditor()
    End Sub
#End Region

#Region "Menu Turnos"
    Private Sub gc_gvTurnos_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gc_gvTurnos.RowStyle

        If Not gc_gvTurnos.IsValidRowHandle(e.RowHandle) OrElse e.RowHandle = GridControl.AutoFilterRowHandle Then Exit Sub

        Dim eliminado As Boolean = CBool(gc_gvTurnos.GetRowCellValue(e.RowHandle, "col_turnos_eliminado"))

        If eliminado = True Then
            e.Appearance.ForeColor = Color.LightGray
            e.Appearance.FontStyleDelta = System.Drawing.FontStyle.Strikeout
            e.HighPriority = True
        End If

    End Sub
    ''' <summary>
    ''' Refuses the menu on invalid or filter rows. Reativar shows only for flagged rows and
    ''' Eliminar is enabled only for unflagged ones; the values come from the focused row.
    ''' </summary>
    Private Sub gc_gvTurnos_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles gc_gvTurnos.PopupMenuShowing

        If e.MenuType <> GridMenuType.Row Then Exit Sub

        Dim grid As GridView = CType(sender, GridView)

        If Not grid.IsValidRowHandle(e.HitInfo.RowHandle) OrElse
            e.HitInfo.RowHandle = GridControl.AutoFilterRowHandle Then
            e.Allow = False
            Exit Sub
        End If

        Dim codigo As String = CStr(grid.GetRowCellValue(grid.FocusedRowHandle, grid.Columns("col_turnos_codigo")))
        Dim descricao As String = CStr(grid.GetRowCellValue(grid.FocusedRowHandle, grid.Columns("col_turnos_descricao")))
        Dim eliminado As Boolean = CBool(grid.GetRowCellValue(grid.FocusedRowHandle, grid.Columns("col_turnos_eliminado")))

        ' Titulo
        Dim header As DXMenuHeaderItem = New DXMenuHeaderItem
        header.Caption = codigo & " - " & descricao
        Dim mnuEliminarTurno As New DXMenuItem("Eliminar linha", AddressOf EliminarTurno)
        mnuEliminarTurno.BeginGroup = True
        Dim mnuAtivarTurno As New DXMenuItem("Reativar linha", AddressOf AtivarTurno)

        ' Atribuição de propriedades
        mnuEliminarTurno.Enabled = Not eliminado
        mnuAtivarTurno.Visible = eliminado

        ' Determinar os Menu actuais que deverão ser apresentados
        CType(e.Menu, DXSubMenuItem).Items.Add(header)
        CType(e.Menu, DXSubMenuItem).Items.Add(mnuEliminarTurno)
        CType(e.Menu, DXSubMenuItem).Items.Add(mnuAtivarTurno)

    End Sub
#End Region

#Region "BackgroundWorker Form"
    ''' <summary>
    ''' Runs on a worker thread and overwrites the message fields with dictionary text keyed by
    ''' field name; messages not listed here keep their defaults.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork

        Dim NomeForm As String = Me.Name

        ' Strings do dicionário
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(NomeForm, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(NomeForm, "msg_selec_linha")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(NomeForm, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(NomeForm, "msg_eliminar_item")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(NomeForm, "msg_sem_perm_alterar")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(NomeForm, "msg_sem_perm_criar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(NomeForm, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(NomeForm, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(NomeForm, "msg_descricao_n_valida")
        msg_incoerencia_dados = Class_SolretorDicionario.UpdateText(NomeForm, "msg_incoerencia_dados")
        msg_n_possivel_add_turno_eliminado = Class_SolretorDicionario.UpdateText(NomeForm, "msg_n_possivel_add_turno_eliminado")
        msg_turno_ja_associado_horario = Class_SolretorDicionario.UpdateText(NomeForm, "msg_turno_ja_associado_horario")

    End Sub
#End Region

End Class
