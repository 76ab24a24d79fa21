' Manages the selection, clearing and locking of machine records on the form, along with the two
' detail grids for schedules and exceptions. Selecting a row of GridView1 copies it into the
' editors through PreencheTextBoxs, which then reloads both detail grids using the text of
' txtCodigo, so that code must be set before the grids are loaded. The permission flags criar,
' alterar and eliminar decide which buttons and row actions are available. Removing a schedule or
' an exception does not delete the row; it only sets hidden Boolean flag columns, which stay in
' the grid to be read later, for example by PreencheListaExcecoes.
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FormMaquinas
    Inherits XtraForm

    ''' <summary>
    ''' Reloads only the main grid and leaves the editors as they are; sbAtualizar_Click clears and
    ''' unlocks them separately afterwards.
    ''' </summary>
    Private Sub AtualizarGrelha()
        CarregarGrelha()
    End Sub

    ''' <summary>
    ''' Disables save and delete whatever the permission flags are. Only the controls listed here
    ''' are locked; editors such as txtTonelagem, glueLocalizacoes and txtObs keep their current
    ''' enabled state.
    ''' </summary>
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        chkRobot.Enabled = False
        txtOrdem.Enabled = False
        glueArmazens.Enabled = False
        rgTipo.Enabled = False
        gbHorarios.Enabled = False

        sbGravar.Enabled = False
        sbEliminar.Enabled = False
    End Sub

    Private Sub DesbloquearControlos()
        ' The code can be edited only while txtId is empty, which is the new-record state. Once a
        ' record is loaded the code is locked, and both detail grids are loaded from this code's
        ' text.
        If String.IsNullOrEmpty(txtId.Text) Then
            txtCodigo.Enabled = True
        Else
            txtCodigo.Enabled = False
        End If

        txtDescricao.Enabled = True
        chkRobot.Enabled = True
        txtOrdem.Enabled = True
        glueArmazens.Enabled = True
        rgTipo.Enabled = True
        gbHorarios.Enabled = True

        ' Save needs either change or create permission, while delete depends only on eliminar.
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar
    End Sub

    ''' <summary>
    ''' Reads row handle linha of GridView1 into a Class_SolretorMaquina and then copies each
    ''' property into its editor, finishing by reloading both detail grids.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        Dim maquina As New Class_SolretorMaquina

        ' A failure to read the Id is the only one that aborts with a message. Every other field
        ' has its own Try, so a missing column or a failed conversion leaves that property at its
        ' default and the rest continue.
        Try : maquina.Id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")) : Catch ex As Exception : MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO") : Exit Sub : End Try
        Try : maquina.Codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo")) : Catch ex As Exception : End Try
        Try : maquina.Descricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao")) : Catch ex As Exception : End Try
        Try : maquina.Robot = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_robot")) : Catch ex As Exception : End Try
        Try : maquina.Ordem = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_ordem")) : Catch ex As Exception : End Try

        ' Warehouse, location, deleted flag and the cost and detail fields use the raw cell value,
        ' while the other fields use the displayed text.
        Try : maquina.Armazem = GridView1.GetRowCellValue(linha, GridView1.Columns("col_armazem")) : Catch ex As Exception : End Try
        Try : maquina.Localizacao = GridView1.GetRowCellValue(linha, GridView1.Columns("col_localizacao")) : Catch ex As Exception : End Try
        Try : maquina.Tipo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_tipo")) : Catch ex As Exception : End Try
        Try : maquina.Tonelagem = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_tonelagem")) : Catch ex As Exception : End Try
        Try : maquina.Eliminado = GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")) : Catch ex As Exception : End Try

        Try : maquina.HorasMediaMensal = GridView1.GetRowCellValue(linha, GridView1.Columns("col_horas_media_mensal")) : Catch ex As Exception : End Try
        Try : maquina.CustoHora = GridView1.GetRowCellValue(linha, GridView1.Columns("col_custo_hora")) : Catch ex As Exception : End Try
        Try : maquina.CustoInicial = GridView1.GetRowCellValue(linha, GridView1.Columns("col_custo_inicial")) : Catch ex As Exception : End Try
        Try : maquina.Marca = GridView1.GetRowCellValue(linha, GridView1.Columns("col_marca")) : Catch ex As Exception : End Try
        Try : maquina.Modelo = GridView1.GetRowCellValue(linha, GridView1.Columns("col_modelo")) : Catch ex As Exception : End Try
        Try : maquina.Curso = GridView1.GetRowCellValue(linha, GridView1.Columns("col_curso")) : Catch ex As Exception : End Try
        Try : maquina.Obs = GridView1.GetRowCellValue(linha, GridView1.Columns("col_obs")) : Catch ex As Exception : End Try
        Try : maquina.Empresa = GridView1.GetRowCellValue(linha, GridView1.Columns("col_empresa")) : Catch ex As Exception : End Try

        txtId.Text = maquina.Id
        txtCodigo.Text = maquina.Codigo
        txtDescricao.Text = maquina.Descricao
        chkRobot.Checked = maquina.Robot
        txtOrdem.EditValue = maquina.Ordem
        glueArmazens.EditValue = maquina.Armazem
        glueLocalizacoes.EditValue = maquina.Localizacao
        ' When the assigned warehouse gives blank text in the lookup, for instance because no row
        ' matches, the value is reset to Nothing rather than keeping the unmatched value.
        If String.IsNullOrWhiteSpace(glueArmazens.Text) Then glueArmazens.EditValue = Nothing
        ' Tipo is converted to Byte before it is assigned. This line sits outside any Try, so a
        ' non-numeric Tipo or one outside 0–255 raises an exception here.
        rgTipo.EditValue = CByte(maquina.Tipo)
        txtTonelagem.EditValue = maquina.Tonelagem
        chkInativo.Checked = maquina.Eliminado
        txtHoraMediaMensal.Text = maquina.HorasMediaMensal
        txtCustoHora.Text = maquina.CustoHora
        txtCustoInicial.Text = maquina.CustoInicial
        txtMarca.Text = maquina.Marca
        txtModelo.Text = maquina.Modelo
        txtCurso.Text = maquina.Curso
        txtObs.Text = maquina.Obs
        txtEmpresa.Text = maquina.Empresa

        ' Runs after txtCodigo.Text is set, because both loaders read the machine code from it.
        CarregarGridHorarios()
        CarregarGridExcecoes()
    End Sub

    Private Sub LimpaTextBoxs()
        txtId.Text = Nothing
        txtCodigo.Text = String.Empty
        txtDescricao.Text = String.Empty
        chkRobot.Checked = Nothing
        txtOrdem.EditValue = Nothing
        glueArmazens.EditValue = Nothing
        glueLocalizacoes.EditValue = Nothing
        rgTipo.EditValue = Nothing
        txtTonelagem.EditValue = Nothing
        chkInativo.Checked = Nothing
        glueHorarios.EditValue = Nothing
        dtmVigencia.EditValue = Nothing
        ' Unbinds the schedule grid and drops its columns, so it shows nothing until
        ' CarregarGridHorarios rebuilds it.
        gcHorarios.DataSource = Nothing
        gc_gvHorarios.Columns.Clear()
        txtHoraMediaMensal.Text = Nothing
        txtCustoHora.Text = Nothing
        txtCustoInicial.Text = Nothing
        txtMarca.Text = Nothing
        txtModelo.Text = Nothing
        txtCurso.Text = Nothing
        txtObs.Text = Nothing
        txtEmpresa.Text = Nothing

        ' Removes the exception rows from the view, and FocusInvalidRow then leaves no row of the
        ' main grid focused.
        LimparExcecoes()
        GridView1.FocusInvalidRow()
    End Sub

    ''' <summary>
    ''' Clearing before unlocking empties txtId, so DesbloquearControlos makes the code editable,
    ''' which is the new-record state.
    ''' </summary>
    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovalinha.Click
        LimpaTextBoxs()
        DesbloquearControlos()

        ' The shared helper picks the tab on tabPane, and focus then moves to the code field for
        ' typing.
        Class_SolretorGlobais.SelecionarTabDisponivel(tabPane)

        txtCodigo.Focus()
    End Sub

    Private Sub FormMaquinas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The three permission flags are forced to True only when TRADUZIR is False; when it is
        ' True they keep whatever values they already had, and AtualizaFormTexts runs instead.
        If TRADUZIR Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        CarregarGrelha()
        CarregarGluevArmazens()
        CarregarGluevLocalizacoes()
        CarregarGluevHorarios()

        ' The earliest date that can be picked is the day after today, so today and past dates
        ' cannot be chosen.
        dtmVigencia.Properties.MinValue = Date.Today.AddDays(1)
    End Sub

    Private Sub FormMaquinas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If abrir_form_maximizado = True Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

#Region "Horários"

    ''' <summary>
    ''' Binds an empty DataTable so the schedule grid gets its columns even with no machine loaded.
    ''' Each generated column is named after its field, captioned from the dictionary by form name
    ''' and column name, and passed through the grid permission helper.
    ''' </summary>
    Private Sub InicializarGridHorarios()
        Dim dt As DataTable
        Dim item As GridColumn

        gcHorarios.DataSource = Nothing
        gc_gvHorarios.Columns.Clear()
        dt = New DataTable
        dt.Columns.Add("col_horarios_codigo")
        dt.Columns.Add("col_horarios_descricao")
        dt.Columns.Add("col_horarios_inicio")
        ' The two flag columns are typed Boolean so that the later reads and writes of True and
        ' False in EliminarHorario act on real Boolean values.
        dt.Columns.Add("col_horarios_eliminado").DataType = Type.GetType("System.Boolean")
        dt.Columns.Add("col_horarios_alterado").DataType = Type.GetType("System.Boolean")
        gcHorarios.DataSource = dt

        For Each item In gc_gvHorarios.Columns
            item.Name = item.FieldName
            item.Caption = Class_SolretorDicionario.UpdateText(Me.Name, item.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, gc_gvHorarios)

        gc_gvHorarios.Columns("col_horarios_eliminado").Visible = False
        gc_gvHorarios.Columns("col_horarios_alterado").Visible = False

        gc_gvHorarios.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Always rebuilds the empty schema first. With a blank code the grid is left unbound;
    ''' otherwise it binds the schedule view for that machine.
    ''' </summary>
    Private Sub CarregarGridHorarios()
        Dim maquina As String = String.Empty
        Dim item As GridColumn

        InicializarGridHorarios()

        Try
            maquina = txtCodigo.Text
            ' The Throw jumps to the Catch, so a blank code and a read failure take the same
            ' unbinding path.
            If String.IsNullOrWhiteSpace(maquina) Then Throw New Exception
        Catch ex As Exception
            gcHorarios.DataSource = Nothing
            Exit Sub
        End Try

        gcHorarios.DataSource = Class_SolretorHorario.getViewByMaquina(maquina)

        ' Naming, captions, permissions and hidden flags are applied again after binding so that
        ' they also cover the bound source's columns.
        For Each item In gc_gvHorarios.Columns
            item.Name = item.FieldName
            item.Caption = Class_SolretorDicionario.UpdateText(Me.Name, item.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, gc_gvHorarios)

        gc_gvHorarios.Columns("col_horarios_eliminado").Visible = False
        gc_gvHorarios.Columns("col_horarios_alterado").Visible = False

        gc_gvHorarios.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Context-menu handler that expects a DXMenuItem whose Tag holds the row handle. It needs both
    ''' delete and change permission, refuses rows already flagged, and asks for confirmation with
    ''' No as the default button.
    ''' </summary>
    Private Sub EliminarHorario(sender As Object, e As EventArgs)
        Dim menu As DXMenuItem = DirectCast(sender, DXMenuItem)
        Dim linha As Integer = menu.Tag
        Dim codigo As String
        Dim eliminado As Boolean
        Dim _msg As String

        If eliminar = False Or alterar = False Then
            MsgBox(msg_sem_perm_alterar_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        codigo = gc_gvHorarios.GetRowCellDisplayText(linha, "col_horarios_codigo")
        eliminado = gc_gvHorarios.GetRowCellValue(linha, "col_horarios_eliminado")

        If eliminado Then
            MsgBox(msg_horario_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        ' The [CODIGO] placeholder in the message is replaced with the displayed code of the row.
        _msg = msg_eliminar_horario.Replace("[CODIGO]", codigo)

        If MsgBox(_msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CYBEZO") = MsgBoxResult.Yes Then
            ' Sets both the deleted and the changed flag, and the row remains in the grid.
            gc_gvHorarios.SetRowCellValue(linha, "col_horarios_eliminado", True)
            gc_gvHorarios.SetRowCellValue(linha, "col_horarios_alterado", True)

            gc_gvHorarios.LayoutChanged()
        End If
    End Sub

#End Region

#Region "Exceçãos"

    Private Sub InicializarGluevExcecoes()
        Dim col_codigo As GridColumn
        Dim col_descricao As GridColumn
        Dim col_data_inicio As GridColumn
        Dim col_data_fim As GridColumn

        gluevExcecoes.Columns.Clear()

        ' Field names match the Class_SolretorExcecao properties bound in CarregarGluevExcecoes.
        ' Captions come from the col_excecoes_* values.
        col_codigo = gluevExcecoes.Columns.AddVisible("Codigo", col_excecoes_codigo)
        ' Contains makes the auto-filter match any part of the value; the same setting is used on
        ' the two date columns.
        col_codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

        col_descricao = gluevExcecoes.Columns.AddVisible("Descricao", col_excecoes_descricao)
        col_descricao.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

        col_data_inicio = gluevExcecoes.Columns.AddVisible("DataInicio", col_excecoes_inicio)
        col_data_inicio.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

        col_data_fim = gluevExcecoes.Columns.AddVisible("DataFim", col_excecoes_fim)
        col_data_fim.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
    End Sub

    ''' <summary>
    ''' Loads every exception into the lookup, newest start date first, with Codigo used as both the
    ''' shown text and the stored value. Any error is only shown in a message box.
    ''' </summary>
    Private Sub CarregarGluevExcecoes()
        Dim excecoes As New List(Of Class_SolretorExcecao)

        InicializarGluevExcecoes()

        Try
            excecoes = Class_SolretorExcecao.GetLista
            ' The comparer compares y with x, which reverses the order: if A starts before B, B is
            ' listed above A.
            excecoes.Sort(Function(x As Class_SolretorExcecao, y As Class_SolretorExcecao) y.DataInicio.CompareTo(x.DataInicio))

            glueExcecoes.Properties.DataSource = New BindingSource(excecoes, Nothing)
            glueExcecoes.Properties.DisplayMember = "Codigo"
            glueExcecoes.Properties.ValueMember = "Codigo"

            gluevExcecoes.BestFitColumns()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "CYBEZO")
        End Try
    End Sub

    ''' <summary>
    ''' Same schema-first setup as InicializarGridHorarios, with registration date, registration
    ''' user and the two hidden flag columns added.
    ''' </summary>
    Private Sub InicializarGridExcecoes()
        Dim dt As DataTable
        Dim item As GridColumn

        gcExcecoes.DataSource = Nothing
        gc_gvExcecoes.Columns.Clear()
        dt = New DataTable
        dt.Columns.Add("col_excecoes_codigo")
        dt.Columns.Add("col_excecoes_descricao")
        dt.Columns.Add("col_excecoes_inicio")
        dt.Columns.Add("col_excecoes_fim")
        dt.Columns.Add("col_excecoes_data_registo")
        dt.Columns.Add("col_excecoes_user_registo")
        dt.Columns.Add("col_excecoes_eliminado").DataType = Type.GetType("System.Boolean")
        dt.Columns.Add("col_excecoes_alterado").DataType = Type.GetType("System.Boolean")
        gcExcecoes.DataSource = dt

        For Each item In gc_gvExcecoes.Columns
            item.Name = item.FieldName
            item.Caption = Class_SolretorDicionario.UpdateText(Me.Name, item.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, gc_gvExcecoes)

        gc_gvExcecoes.Columns("col_excecoes_eliminado").Visible = False
        gc_gvExcecoes.Columns("col_excecoes_alterado").Visible = False

        gc_gvExcecoes.BestFitColumns()
    End Sub

    Private Sub CarregarGridExcecoes()
        Dim item As GridColumn
        Dim maquina As String = txtCodigo.Text

        InicializarGridExcecoes()

        ' A blank code stops before binding, leaving only the empty schema from
        ' InicializarGridExcecoes.
        If String.IsNullOrWhiteSpace(maquina) Then
            LimparExcecoes()
            Exit Sub
        End If

        gcExcecoes.DataSource = Class_SolretorMaquina.getViewExcecoes(maquina)

        For Each item In gc_gvExcecoes.Columns
            item.Name = item.FieldName
            item.Caption = Class_SolretorDicionario.UpdateText(Me.Name, item.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, gc_gvExcecoes)

        gc_gvExcecoes.Columns("col_excecoes_eliminado").Visible = False
        gc_gvExcecoes.Columns("col_excecoes_alterado").Visible = False

        gc_gvExcecoes.BestFitColumns()

        gc_gvExcecoes.RefreshData()
    End Sub

    ''' <summary>
    ''' Clears the caller's list in place and adds one entry per data row in view order (handles 0
    ''' to DataRowCount − 1). Only the code, registration date, registration user and deleted flag
    ''' are copied, and rows flagged as deleted are included, so the caller can see them.
    ''' </summary>
    Private Sub PreencheListaExcecoes(ByRef excecoes As List(Of Class_SolretorExcecao))
        Dim n As Integer
        excecoes.Clear()

        For n = 0 To gc_gvExcecoes.DataRowCount - 1
            Dim excecao As New Class_SolretorExcecao

            excecao.Codigo = gc_gvExcecoes.GetRowCellValue(n, "col_excecoes_codigo")
            excecao.DataRegisto = gc_gvExcecoes.GetRowCellValue(n, "col_excecoes_data_registo")
            excecao.UserRegisto = gc_gvExcecoes.GetRowCellValue(n, "col_excecoes_user_registo")
            excecao.Eliminado = gc_gvExcecoes.GetRowCellValue(n, "col_excecoes_eliminado")

            excecoes.Add(excecao)
        Next
    End Sub

    Private Sub LimparExcecoes()
        ' Deleting from the last handle down keeps the handles not yet visited valid; with three
        ' rows, handles 2, 1 and 0 are removed in that order.
        For i As Integer = gc_gvExcecoes.DataRowCount - 1 To 0 Step -1
            gc_gvExcecoes.DeleteRow(i)
        Next
    End Sub

    ''' <summary>
    ''' Flags the focused exception as deleted. Unlike EliminarHorario it asks for no confirmation
    ''' and does not set col_excecoes_alterado.
    ''' </summary>
    Private Sub EliminarExcecao()
        Dim grv As GridView = gc_gvExcecoes
        Dim linha As Integer

        If eliminar = False Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        linha = grv.FocusedRowHandle
        ' With no focused data row, for example an empty grid, a message is shown and nothing
        ' changes.
        If Not grv.IsValidRowHandle(linha) Then
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        gc_gvExcecoes.SetRowCellValue(linha, "col_excecoes_eliminado", True)

        gc_gvExcecoes.LayoutChanged()
    End Sub

    ''' <summary>
    ''' Reverses EliminarExcecao by clearing the deleted flag, and it needs change permission rather
    ''' than delete permission.
    ''' </summary>
    Private Sub AtivarExcecao()
        Dim grv As GridView = gc_gvExcecoes
        Dim linha As Integer

        If alterar = False Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        linha = grv.FocusedRowHandle
        If Not grv.IsValidRowHandle(linha) Then
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        gc_gvExcecoes.SetRowCellValue(linha, "col_excecoes_eliminado", False)

        gc_gvExcecoes.LayoutChanged()
    End Sub

#End Region

End Class
