' Windows form that lists records in a grid and helps the user narrow them. On load, the grid and
' two lookup editors are bound to results from Class_CentroAcoes. Typing in the search box rebinds
' the grid. A button collapses or expands the filter panel, and closing asks for confirmation.
Imports DevExpress.XtraEditors

Public Class FormCentroAcoes
    ''' <summary>
    ''' True while pnlFiltros is shrunk to its 40-pixel strip; it starts False, so the first click
    ''' collapses the panel.
    ''' </summary>
    Dim panelCollapse As Boolean = False


    Private Sub SairCentroAcoes()
        Dim dialog = XtraMessageBox.Show("Tem a certeza que pretende sair do Centro de Ações?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ' Only Yes closes the form, and No leaves it open.
        If dialog = DialogResult.Yes Then
            [Close]()
        ElseIf dialog = DialogResult.No Then
            Return
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        SairCentroAcoes()
    End Sub

    Private Sub btnFiltros_Click(sender As Object, e As EventArgs) Handles btnFiltros.Click
        If panelCollapse = False Then
            ' Height stays 654 and only the width toggles: 40 on the first click, then back to 278
            ' on the next.
            pnlFiltros.Size = New Size(40, 654)
            panelCollapse = True
        ElseIf panelCollapse = True Then
            pnlFiltros.Size = New Size(278, 654)
            panelCollapse = False
        End If
    End Sub

    Private Sub FormCentroAcoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        gridCentroAcao.DataSource = Class_CentroAcoes.SelectQuery()
        ' DisplayMember and ValueMember name the same column, so the selected value is the
        ' separator text itself.
        With glueSeparadores.Properties
            .DataSource = Class_CentroAcoes.SelectSeparadores()
            .DisplayMember = "Separador"
            .ValueMember = "Separador"
            .NullText = "Selecione um Separador"
            .ShowFooter = False
            .BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
            .View.OptionsView.ColumnAutoWidth = False
            .View.OptionsView.EnableAppearanceEvenRow = True
            .View.OptionsView.ShowAutoFilterRow = True
            ' Runs after DataSource is set, so the popup's columns are built from that data.
            .PopulateViewColumns()
        End With
        With glueTiposAcao.Properties
            .DataSource = Class_CentroAcoes.SelectTiposAcao()
            .DisplayMember = "Tipo de Ação"
            .ValueMember = "Tipo de Ação"
            .NullText = "Selecione um Tipo de Ação"
            .ShowFooter = False
            .BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
            .View.OptionsView.ColumnAutoWidth = False
            .View.OptionsView.EnableAppearanceEvenRow = True
            .View.OptionsView.ShowAutoFilterRow = True
            .PopulateViewColumns()
        End With
    End Sub

    Private Sub txtPesquisa_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisa.TextChanged
        Dim Pesquisa As String = txtPesquisa.Text
        ' Each keystroke runs a new query and replaces the grid's data source.
        gridCentroAcao.DataSource = Class_CentroAcoes.SelectPesquisa(Pesquisa)
    End Sub

    Private Sub pnlFiltros_Paint(sender As Object, e As PaintEventArgs) Handles pnlFiltros.Paint

    End Sub
End Class
