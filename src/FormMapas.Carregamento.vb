' Sets up the map form: it translates captions, hides controls the current profile may not reach,
' and binds the profile, identifying-column and filter grids to the shared fields Permissoes,
' ColunasIdent and GridFiltros. It also starts the background load of the map grid.
' AtualizaFormTexts looks up every caption by the form name and the control name, and it calls
' CarregarPermissoes with that same form name. CarregarGrelhaFiltros needs a view chosen in
' glueViews and a numeric map ID in txtIdMapa. CarregarMapa hands its query and layout to
' bwGridMapa rather than loading the grid on the UI thread.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraScheduler.Outlook
Imports DevExpress.XtraTreeList.Nodes
Imports Excel = Microsoft.Office.Interop.Excel
Imports Neodynamic.WinControls.DataGridBarcode
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Net.Mail
Imports System.Threading.Thread
Imports PELVETOR.Class_SolretorDicionario


Partial Public Class FormMapas
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each caption is keyed by form name plus control name. Editor placeholders add a suffix to
    ''' the key, so glueFamilia's NullText comes from the key "glueFamilia_placeholder".
    ''' </summary>
    Private Sub AtualizaFormTexts()

        Dim formulario As String = Me.Name
        Me.Text = UpdateText(formulario, "Form")

        CarregarPermissoes(formulario)

        dpCriarMapa.Text = UpdateText(formulario, dpCriarMapa.Name)
        lblFamilia.Text = UpdateText(formulario, lblFamilia.Name)
        glueFamilia.Properties.NullText = UpdateText(formulario, glueFamilia.Name & "_placeholder")
        lblNomeMapa.Text = UpdateText(formulario, lblNomeMapa.Name)
        lblView.Text = UpdateText(formulario, lblView.Name)
        glueViews.Properties.NullText = UpdateText(formulario, glueViews.Name & "_placeholder")
        btnCriar.Text = UpdateText(formulario, btnCriar.Name)

        lblColunaData.Text = UpdateText(formulario, lblColunaData.Name)
        lblDataInicio.Text = UpdateText(formulario, lblDataInicio.Name)
        lblDataFim.Text = UpdateText(formulario, lblDataFim.Name)

        tnpFiltros.Text = UpdateText(formulario, tnpFiltros.Name)
        btnAplicarFiltros.Text = UpdateText(formulario, btnAplicarFiltros.Name)

        btnAtualizar.Text = UpdateText(formulario, btnAtualizar.Name)
        btnExportar.Text = UpdateText(formulario, btnExportar.Name)
        btnGravar.Text = UpdateText(formulario, btnGravar.Name)
        btnSair.Text = UpdateText(formulario, btnSair.Name)

    End Sub
    ''' <summary>
    ''' Every check compares the profile's level for the form with the level required for one item,
    ''' and hides the item only when the form level is lower. For example, a form level of 2 against
    ''' an item level of 3 hides the item, while equal levels keep it visible. GetFormPermissions is
    ''' given the criar, alterar and eliminar fields.
    ''' </summary>
    Private Sub CarregarPermissoes(form As String)

        GetFormPermissions(GlobalIdPerfil, form, criar, alterar, eliminar)

        Dim permissaoForm As Integer = GetNivelFormulario(GlobalIdPerfil, form)
        ' The starting value of 9 is replaced by the first GetNivel call before it is ever read.
        Dim permissaoItem As Integer = 9

        ' When map creation is denied, the whole left container is hidden and the checks for its
        ' inner items are skipped. The date, filter and button checks after this block run in
        ' either case.
        permissaoItem = GetNivel(form, dpCriarMapa.Name)
        If permissaoForm < permissaoItem Then
            hideContainerLeft.Visible = False
        Else

            permissaoItem = GetNivel(form, lblFamilia.Name)
            If permissaoForm < permissaoItem Then
                lblFamilia.ContentVisible = False
            End If

            permissaoItem = GetNivel(form, lblNomeMapa.Name)
            If permissaoForm < permissaoItem Then
                lblNomeMapa.ContentVisible = False
            End If

            permissaoItem = GetNivel(form, lblIdMapa.Name)
            If permissaoForm < permissaoItem Then
                lblIdMapa.ContentVisible = False
            End If

            permissaoItem = GetNivel(form, lblView.Name)
            If permissaoForm < permissaoItem Then
                lblView.ContentVisible = False
            End If

            permissaoItem = GetNivel(form, tnpColunasIdent.Name)
            If permissaoForm < permissaoItem Then
                tabColunasIdentificadoras.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

            permissaoItem = GetNivel(form, tnpGridFiltros.Name)
            If permissaoForm < permissaoItem Then
                tabGridFiltros.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

            permissaoItem = GetNivel(form, tnpPermissoes.Name)
            If permissaoForm < permissaoItem Then
                tabPermissoes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

            permissaoItem = GetNivel(form, btnCriar.Name)
            If permissaoForm < permissaoItem Then
                btnCriar.Visible = False
            End If
        End If

        permissaoItem = GetNivel(form, lblColunaData.Name)
        If permissaoForm < permissaoItem Then
            lblColunaData.ContentVisible = False
        End If

        permissaoItem = GetNivel(form, lblDataInicio.Name)
        If permissaoForm < permissaoItem Then
            lblDataInicio.ContentVisible = False
        End If

        permissaoItem = GetNivel(form, lblDataFim.Name)
        If permissaoForm < permissaoItem Then
            lblDataFim.ContentVisible = False
        End If

        permissaoItem = GetNivel(form, tnpFiltros.Name)
        If permissaoForm < permissaoItem Then
            ' Besides hiding the filter layout, the split container is collapsed to Panel1 so the
            ' remaining panel takes the freed space.
            lcFiltros.Visible = False
            SplitContainerControl2.PanelVisibility = SplitPanelVisibility.Panel1
        End If

        permissaoItem = GetNivel(form, btnAtualizar.Name)
        If permissaoForm < permissaoItem Then
            btnAtualizar.Visible = False
        End If

        permissaoItem = GetNivel(form, btnExportar.Name)
        If permissaoForm < permissaoItem Then
            btnExportar.Visible = False
        End If

        permissaoItem = GetNivel(form, btnGravar.Name)
        If permissaoForm < permissaoItem Then
            btnGravar.Visible = False
        End If

        permissaoItem = GetNivel(form, btnSair.Name)
        If permissaoForm < permissaoItem Then
            btnSair.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Binding the permission view for map ID and calling PopulateColumns rebuilds the columns from
    ''' the new source. The flag and key columns are then hidden, and each row's Selecionado value
    ''' becomes the grid's row selection, so what the user sees as selected mirrors the stored flag.
    ''' </summary>
    Private Sub CarregarPerfis(ID As Integer)

        Permissoes = Class_SolretorMapa.Permissao.GetView(ID)
        gcPerfis.DataSource = Permissoes
        gc_gvPerfis.PopulateColumns()

        gc_gvPerfis.Columns("Selecionado").Visible = False
        gc_gvPerfis.Columns("ID").Visible = False

        Dim i As Integer
        For i = 0 To gc_gvPerfis.RowCount - 1
            Dim stat = CBool(gc_gvPerfis.GetRowCellValue(i, "Selecionado"))
            If stat = True Then
                gc_gvPerfis.SelectRow(i)
            Else
                gc_gvPerfis.UnselectRow(i)
            End If
        Next
        gc_gvPerfis.BestFitColumns()
    End Sub

    Private Sub CarregarColunasIdentificadoras(Familia As String, Mapa As String)

        Dim mapaId As Integer = 0
        ' mapaId starts at 0 and is passed to GetId together with family and map name to resolve
        ' the map's key before the view is loaded.
        GetId(mapaId, Familia, Mapa)

        ColunasIdent = ColunaIdentificadora.GetColunasIdentificadorasView(mapaId)
        gcColunasIdentificadoras.DataSource = ColunasIdent
        gc_gvColunasIdentificadoras.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Removes the focused row through the grid view, which acts on the data bound from
    ''' ColunasIdent.
    ''' </summary>
    Private Sub EliminarColunaIdentificadora()
        Dim cl As Integer = gc_gvColunasIdentificadoras.FocusedRowHandle
        gc_gvColunasIdentificadoras.DeleteRow(cl)
    End Sub


    ''' <summary>
    ''' Rebinds the filter grid for the chosen view and map. It hides the Selecionado flag and
    ''' retitles Filtro as "Descrição". It also locks Coluna and Tipo, so only the description stays
    ''' editable. The flag is then mirrored into row selection, as in CarregarPerfis.
    ''' </summary>
    Private Sub CarregarGrelhaFiltros()
        Dim viewTitle As String = glueViews.EditValue
        ' The text is converted to Integer implicitly; text that is empty or not numeric raises an
        ' InvalidCastException.
        Dim idMapa As Integer = txtIdMapa.Text
        GridFiltros = GetFiltrosView(viewTitle, idMapa)
        gcFiltros.DataSource = GridFiltros

        gc_gvFiltros.Columns("Selecionado").Visible = False
        gc_gvFiltros.Columns("Coluna").Caption = "Coluna"
        gc_gvFiltros.Columns("Tipo").Caption = "Tipo"
        gc_gvFiltros.Columns("Filtro").Caption = "Descrição"

        gc_gvFiltros.Columns("Coluna").OptionsColumn.AllowEdit = False
        gc_gvFiltros.Columns("Tipo").OptionsColumn.AllowEdit = False

        Dim i As Integer
        For i = 0 To gc_gvFiltros.RowCount - 1
            Dim stat = CBool(gc_gvFiltros.GetRowCellValue(i, "Selecionado"))
            If stat = True Then
                gc_gvFiltros.SelectRow(i)
            Else
                gc_gvFiltros.UnselectRow(i)
            End If
        Next
        gc_gvFiltros.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Columns are cleared first, so the previous map's columns disappear even when the method
    ''' returns early. Nothing runs when no node is focused or the worker is still busy. A busy
    ''' BackgroundWorker would throw InvalidOperationException on a second RunWorkerAsync.
    ''' </summary>
    Private Sub CarregarMapa(Optional query As String = "", Optional layout As String = "")

        gc_gvMapa.Columns.Clear()

        Dim selectedNode As TreeListNode = tlMapas.FocusedNode
        If selectedNode Is Nothing Then
            Return
        End If

        If bwGridMapa.IsBusy = True Then
            Return
        End If

        ' The progress panel is shown only once the load is certain to start.
        ppGridMapas.Show()

        If String.IsNullOrWhiteSpace(query) Then
            If selectedNode IsNot Nothing Then

                ' Level 2 nodes have no query of their own and run their parent node's query.
                ' Other levels use their own query. In both cases a DBNull query becomes an empty string.
                If selectedNode.Level = 2 Then
                    ' A level-2 node has no query of its own and uses its parent's col_query. Any
                    ' other level uses the node's own col_query.
                    query = If(IsDBNull(selectedNode.ParentNode.Item("col_query")), "", selectedNode.ParentNode.Item("col_query"))
                Else
                    query = If(IsDBNull(selectedNode.Item("col_query")), "", selectedNode.Item("col_query"))
                End If

            End If
        End If

        ' The worker's DoWork receives this list as its argument, so the order matters: index 0
        ' carries the query and index 1 the layout. Either value may be an empty string.
        Dim singleParams As New List(Of String)
        singleParams.Add(query)
        singleParams.Add(layout)

        bwGridMapa.RunWorkerAsync(singleParams)
    End Sub

End Class
