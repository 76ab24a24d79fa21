' Loads, clears and saves the operation panel of the product form, plus its equipment,
' material-picker and cutting grids. The focused rows in gc_tvArtigos and gc_tvOperacoes are the
' keys for every load and save. CarregarDadosOperacao fills the editors and calls
' CarregarEquipamentos. GravarOperacao reads those editors and the equipment grid back, then
' reloads the operations through CarregarOperacoes. Removing equipment only flags a row as
' Eliminado, and the save skips flagged rows. The three tile views choose a material, then a
' quality filtered by that material, then a format, and AtualizarNomeComponente joins their codes
' into the component name.
Imports System.Drawing.Imaging
Imports DevExpress.Utils
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars
Imports System.Drawing
Imports System.Data.SqlClient
Imports DevExpress.Utils.Menu
Imports System.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Tile

Partial Public Class FormProduto2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the focused operation row has Existente set, the stored record is fetched by article
    ''' and operation code and copied into the editors. Otherwise every editor is reset to zero or
    ''' empty. In both cases the label shows the row's description.
    ''' </summary>
    Private Sub CarregarDadosOperacao()
        Dim EXISTENTE As Boolean = gc_tvOperacoes.GetFocusedRowCellValue("Existente")
        If EXISTENTE = True Then
            Dim REG As New Class_SolretorComponente.Operacao
            REG.Artigo = gc_tvArtigos.GetFocusedRowCellValue("CodArtigo")
            REG.Codigo = gc_tvOperacoes.GetFocusedRowCellValue("Código")
            ' REG is replaced by the object GetDados returns, so the editors show that returned
            ' object's values.
            REG = REG.GetDados
            With REG
                ' The format "0.####…" drops trailing zeros without losing decimals, so 2.50 is
                ' shown as "2.5" and 3.00 as "3".
                txtPessoas.Value = .Pessoas.ToString("0.#########################")
                txtTempoSetup.Value = .TempoSetup.ToString("0.#########################")
                txtCusto.Value = .Preco.ToString("0.#########################")
                txtTempoPeca.Value = .TempoPeca.ToString("0.#########################")
                chkExterna.Checked = .Externo
                txtQtdMinRent.Value = .QtdMinRentavel.ToString("0.#########################")
                glueMoldes.EditValue = .Molde
                txtObsOperacao.EditValue = .Observacoes
                ' Equipment is loaded only for existing operations; a new operation gets an
                ' unbound equipment grid below.
                CarregarEquipamentos()
            End With
        Else
            txtPessoas.Value = 0
            txtTempoSetup.Value = 0
            txtCusto.Value = 0
            txtTempoPeca.Value = 0
            chkExterna.Checked = False
            txtQtdMinRent.Value = 0
            glueMoldes.EditValue = Nothing
            gcEquipamentos.DataSource = Nothing
            txtObsOperacao.EditValue = String.Empty
        End If
        lblNomeOperacao.Text = gc_tvOperacoes.GetFocusedRowCellValue("Descrição")
    End Sub

    ''' <summary>
    ''' Binds the equipment grid to the view for the focused article and operation, then attaches
    ''' new editors to its columns on every call.
    ''' </summary>
    Private Sub CarregarEquipamentos()
        Dim CodArtigo As String = gc_tvArtigos.GetFocusedRowCellValue("CodArtigo")
        Dim CodOperacao As String = gc_tvOperacoes.GetFocusedRowCellValue("Código")

        gcEquipamentos.DataSource = Class_SolretorComponente.Operacao.Equipamento.GetView(CodArtigo, CodOperacao, 8)
        ' Removal only flags rows through Eliminado, so that column stays bound but hidden.
        gc_gvEquipamentos.Columns("Eliminado").Visible = False
        gc_gvEquipamentos.BestFitColumns()

        ' Double-clicking a code cell opens the search dialog in Repo_DoubleClick.
        Dim TXT1 As New RepositoryItemTextEdit
        AddHandler TXT1.DoubleClick, AddressOf Repo_DoubleClick
        gc_gvEquipamentos.Columns("Código").ColumnEdit = TXT1

        ' The quantity column gets a calculator editor with enlarged fonts and a 35-pixel button.
        ' Clicking it runs the select-all handler, and opening its popup runs the number handler.
        Dim TXT2 As New RepositoryItemCalcEdit
        With TXT2
            .Buttons(.ActionButtonIndex).Width = 35
            .Appearance.Font = New Font(.Appearance.Font.FontFamily, 18)
            .AppearanceDropDown.Font = New Font(.AppearanceDropDown.Font.FontFamily, 30)
            AddHandler .Click, AddressOf TXTs_SELECT_ALL_Click
            AddHandler .Popup, AddressOf TXTs_NUMBER_Popup
        End With
        gc_gvEquipamentos.Columns("Qtd.").ColumnEdit = TXT2

        gc_gvEquipamentos.Columns("Descrição").OptionsEditForm.Visible = DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' Binds MATERIAIS to the tile view, shows Descrição on the first tile element and leaves no
    ''' tile focused, so nothing counts as selected until the user picks one.
    ''' </summary>
    Private Sub CarregarTiposMaterial()
        gcTipoMaterial.DataSource = MATERIAIS

        With TryCast(gc_tvTipoMaterial.TileTemplate.Item(0), TileViewItemElement)
            .Column = gc_tvTipoMaterial.Columns("Descrição")
        End With

        gc_tvTipoMaterial.FocusInvalidRow()
    End Sub

    Private Sub CarregarQualidades()
        Dim TipoMaterial As String = gc_tvTipoMaterial.GetFocusedRowCellValue("Código")

        Dim t As DataView
        t = New DataView(TIPOS_MATERIAL)
        ' Doubling single quotes keeps the filter literal valid, so a code O'X becomes 'O''X'.
        ' ToTable then copies only the matching rows into a new table.
        t.RowFilter = "Material = '" & Replace(TipoMaterial, "'", "''") & "'"

        gcQualidade.DataSource = t.ToTable

        With TryCast(gc_tvQualidade.TileTemplate.Item(0), TileViewItemElement)
            .Column = gc_tvQualidade.Columns("Descrição")
        End With

        gc_tvQualidade.FocusInvalidRow()
    End Sub

    ''' <summary>
    ''' Tile elements 0, 1 and 2 show the format's image, code and description. As with the other
    ''' pickers, the focus starts on no row.
    ''' </summary>
    Private Sub CarregarFormatos()
        gcFormatos.DataSource = FORMATOS

        With TryCast(gc_tvFormatos.TileTemplate.Item(0), TileViewItemElement)
            .Column = gc_tvFormatos.Columns("Imagem")
        End With

        With TryCast(gc_tvFormatos.TileTemplate.Item(1), TileViewItemElement)
            .Column = gc_tvFormatos.Columns("Código")
        End With

        With TryCast(gc_tvFormatos.TileTemplate.Item(2), TileViewItemElement)
            .Column = gc_tvFormatos.Columns("Descrição")
        End With

        gc_tvFormatos.FocusInvalidRow()
    End Sub

    ''' <summary>
    ''' When limparEncomenda is True, the order-level labels, grids and images are cleared as well.
    ''' The operation editors, component name, material focus, dimensions and stock grids are reset
    ''' in every case, and the first tab is selected.
    ''' </summary>
    Private Sub LimparDados(limparEncomenda As Boolean)
        If limparEncomenda Then
            gcOperacoes.DataSource = Nothing
            lblNumEncomenda.Text = String.Empty
            lblPosEncomenda.Text = String.Empty
            lblRefPeca_Edit.Text = String.Empty
            lblCodPeca_Edit.Text = String.Empty
            lblDescPeca_Edit.Text = String.Empty
            lblQtdEnc_Edit.Text = String.Empty
            lblDataEntrega_Edit.Text = String.Empty
            gcSubPosicoes.DataSource = Nothing
            gcCorteGeral.DataSource = Nothing
            picPDF.Image = Nothing
            pic2D.Image = Nothing
        End If

        lblNomeOperacao.Text = String.Empty
        txtPessoas.Value = 0
        txtTempoPeca.Value = 0
        txtTempoSetup.Value = 0
        txtQtdMinRent.Value = 0
        txtCusto.Value = 0
        glueMoldes.EditValue = Nothing
        chkExterna.Checked = False
        ' Reselects the equipment page so the next operation opens on it.
        tabPaneOperacao.SelectedPage = tnpEquipamentos
        gcEquipamentos.DataSource = Nothing
        txtObsOperacao.EditValue = String.Empty

        lblComponente.Text = String.Empty
        gc_tvTipoMaterial.FocusInvalidRow()
        txtD1.Value = 0
        txtD2.Value = 0
        txtD3.Value = 0
        txtD4.Value = 0

        gcArtigosDims.DataSource = Nothing
        gcArtigosStock.DataSource = Nothing
        txtQtdPecas.EditValue = 0
        txtD4_Corte.EditValue = 0
        XtraTabControl1.SelectedTabPageIndex = 0
    End Sub

    ''' <summary>
    ''' Resets only the cutting tab: the dimensions, the two checkboxes, the tolerance, the stock
    ''' and cutting grids, and the _Corte copies of the dimensions.
    ''' </summary>
    Private Sub LimparTabCorte()
        txtD1.Value = 0
        txtD2.Value = 0
        txtD3.Value = 0
        txtD4.Value = 0
        chkCima.Checked = False
        chkBaixo.Checked = False
        txtTolerancia.Value = 0

        gcArtigosDims.DataSource = Nothing
        gcArtigosStock.DataSource = Nothing
        txtQtdPecas.Value = 0

        txtD1_Corte.Value = 0
        txtD2_Corte.Value = 0
        txtD3_Corte.Value = 0
        txtD4_Corte.Value = 0

        gcCorte.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Runs only while the material tab is selected. If any of the three tile views has no focused
    ''' row, the label is cleared and the method stops.
    ''' </summary>
    Private Sub AtualizarNomeComponente()
        If XtraTabControl1.SelectedTabPage IsNot tnpMaterial Then Return

        If gc_tvTipoMaterial.FocusedRowHandle = GridControl.InvalidRowHandle Then
            lblComponente.Text = String.Empty
            Return
        End If
        Dim CodMaterial As String = gc_tvTipoMaterial.GetFocusedRowCellValue("Código")

        If gc_tvQualidade.FocusedRowHandle = GridControl.InvalidRowHandle Then
            lblComponente.Text = String.Empty
            Return
        End If
        Dim CodTipo As String = gc_tvQualidade.GetFocusedRowCellValue("Código")

        If gc_tvFormatos.FocusedRowHandle = GridControl.InvalidRowHandle Then
            lblComponente.Text = String.Empty
            Return
        End If

        Dim CodFormato As String = gc_tvFormatos.GetFocusedRowCellValue("Código")

        ' With material "01", quality "A" and format "R", the label becomes "M01AR".
        lblComponente.Text = "M" & CodMaterial & CodTipo & CodFormato
        ' Moving to the next tab means that later calls return at the first guard, so the tab
        ' advances only once.
        XtraTabControl1.SelectedTabPageIndex += 1
    End Sub

    ''' <summary>
    ''' For each of the four dimensions of the focused format, the label takes the description from
    ''' Class_SolretorFormato.Dimensao. The editor is enabled only if that description is not blank
    ''' and the dimension is not fixed. The cutting-tab label and editor copy both results.
    ''' </summary>
    Private Sub AtualizarNomesDimensoes()
        Dim CodFormato As String = gc_tvFormatos.GetFocusedRowCellValue("Código")
        lblD1.Text = Class_SolretorFormato.Dimensao.GetDescricao(CodFormato, 1)
        txtD1.Enabled = Not String.IsNullOrWhiteSpace(lblD1.Text) AndAlso Not Class_SolretorFormato.Dimensao.IsFixa(CodFormato, 1)
        lblD1_Corte.Text = lblD1.Text
        txtD1_Corte.Enabled = txtD1.Enabled

        lblD2.Text = Class_SolretorFormato.Dimensao.GetDescricao(CodFormato, 2)
        txtD2.Enabled = Not String.IsNullOrWhiteSpace(lblD2.Text) AndAlso Not Class_SolretorFormato.Dimensao.IsFixa(CodFormato, 2)
        lblD2_Corte.Text = lblD2.Text
        txtD2_Corte.Enabled = txtD2.Enabled

        lblD3.Text = Class_SolretorFormato.Dimensao.GetDescricao(CodFormato, 3)
        txtD3.Enabled = Not String.IsNullOrWhiteSpace(lblD3.Text) AndAlso Not Class_SolretorFormato.Dimensao.IsFixa(CodFormato, 3)
        lblD3_Corte.Text = lblD3.Text
        txtD3_Corte.Enabled = txtD3.Enabled

        lblD4.Text = Class_SolretorFormato.Dimensao.GetDescricao(CodFormato, 4)
        txtD4.Enabled = Not String.IsNullOrWhiteSpace(lblD4.Text) AndAlso Not Class_SolretorFormato.Dimensao.IsFixa(CodFormato, 4)
        lblD4_Corte.Text = lblD4.Text
        txtD4_Corte.Enabled = txtD4.Enabled
    End Sub

    ''' <summary>
    ''' Returns False after showing a message and focusing the field that failed. Returns True only
    ''' when Grava succeeds and the operations list has been reloaded.
    ''' </summary>
    Private Function GravarOperacao() As Boolean
        If gc_tvArtigos.FocusedRowHandle < 0 Then
            MsgBox("Selecione um artigo", MsgBoxStyle.Exclamation, "CYBEZO")
            Return False
        End If

        Dim REG As New Class_SolretorComponente.Operacao
        REG.Artigo = gc_tvArtigos.GetFocusedRowCellValue("CodArtigo")

        REG.Molde = glueMoldes.EditValue
        Try
            ' Both "." and "," are replaced by SeparadorDecimal, so "1.5" and "1,5" give the same
            ' text. Any exception raised by the assignment is reported as an invalid price.
            REG.Preco = txtCusto.Text.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
        Catch ex As Exception
            MsgBox("Preço não válido", MsgBoxStyle.Exclamation, "CYBEZO")
            txtCusto.Focus()
            Return False
        End Try
        REG.Codigo = gc_tvOperacoes.GetFocusedRowCellValue("Código")
        REG.Externo = chkExterna.Checked
        ' For an external operation, the people, piece-time and setup-time fields are not read, so
        ' REG keeps whatever values it starts with.
        If REG.Externo = False Then
            Try
                REG.Pessoas = txtPessoas.Text.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
            Catch ex As Exception
                MsgBox("Nº Pessoas não válido", MsgBoxStyle.Exclamation, "CYBEZO")
                txtPessoas.Focus()
                Return False
            End Try
            Try
                REG.TempoPeca = txtTempoPeca.Text.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
            Catch ex As Exception
                MsgBox("Tempo/Peça não válido", MsgBoxStyle.Exclamation, "CYBEZO")
                txtTempoPeca.Focus()
                Return False
            End Try
            Try
                ' Setup time goes through CInt with no separator replacement, unlike the other
                ' numeric fields.
                REG.TempoSetup = CInt(txtTempoSetup.Text)
            Catch ex As Exception
                MsgBox("Tempo/Setup não válido", MsgBoxStyle.Exclamation, "CYBEZO")
                txtTempoSetup.Focus()
                Return False
            End Try
        End If
        Try
            REG.QtdMinRentavel = txtQtdMinRent.Text.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
        Catch ex As Exception
            MsgBox("Qtd. Mínima Rentável não válida", MsgBoxStyle.Exclamation, "CYBEZO")
            txtQtdMinRent.Focus()
            Return False
        End Try
        REG.Observacoes = txtObsOperacao.Text

        ' Each grid row becomes one Equipamento unless it is flagged Eliminado, so removed
        ' equipment is never sent to Grava.
        For a As Integer = 0 To gc_gvEquipamentos.RowCount - 1
            If gc_gvEquipamentos.GetRowCellValue(a, "Eliminado") Then Continue For
            Dim EQ As New Class_SolretorComponente.Operacao.Equipamento
            With EQ
                .Equipamento = gc_gvEquipamentos.GetRowCellValue(a, "Código")
                .Qtd = gc_gvEquipamentos.GetRowCellValue(a, "Qtd.")
                .Exclusivo = gc_gvEquipamentos.GetRowCellValue(a, "Exclusivo")
            End With
            REG.Equipamentos.Add(EQ)
        Next

        If REG.Grava = True Then
            CarregarOperacoes()
        Else
            ' Shows the message REG reports when Grava fails.
            MsgBox(REG.message, MsgBoxStyle.Critical, "CYBEZO")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens FormSearch with 11 and the cell's current text. The chosen code is written back only
    ''' on OK, and the dialog is disposed either way.
    ''' </summary>
    Private Sub Repo_DoubleClick(sender As Object, e As EventArgs)
        Dim Edit As DevExpress.XtraEditors.TextEdit = sender
        Dim Form As FormSearch

        Form = New FormSearch(11, Edit.Text, False)
        If Form.ShowDialog = Windows.Forms.DialogResult.OK Then
            Edit.EditValue = Form.cod
        End If
        Form.Dispose()

    End Sub

    ''' <summary>
    ''' The menu item's Tag carries the row handle. After the handle is checked and the user
    ''' confirms, the row is flagged Eliminado instead of deleted, so it stays in the grid under the
    ''' hidden column and GravarOperacao skips it.
    ''' </summary>
    Private Sub EliminarEquipamento(sender As Object, e As EventArgs)
        Dim mItem As DXMenuItem = sender
        Dim RowHandle As Integer = mItem.Tag

        If gc_gvEquipamentos.IsValidRowHandle(RowHandle) = False Then Return

        Dim Codigo As String = gc_gvEquipamentos.GetRowCellValue(RowHandle, "Código")
        If MsgBox("Deseja remover o equipamento '" & Codigo & "'?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "CYBEZO") = MsgBoxResult.Yes Then

            gc_gvEquipamentos.SetRowCellValue(RowHandle, "Eliminado", True)
            gc_gvEquipamentos.RefreshRow(RowHandle)
        End If

    End Sub

    Private Sub MenuContexto_CarregarArtigo(sender As Object, e As EventArgs)

        Dim menu As ToolStripMenuItem = sender
        Dim Op As String = menu.Tag

    End Sub


#Region "Artigos Stock"
    ''' <summary>
    ''' Binds the SSCC list for the article, passing the optional connection and transaction through
    ''' unchanged.
    ''' </summary>
    Private Sub CarregarGrelhaStocks(artigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
        gcArtigosStock.DataSource = Class_SolretorSSCC.GetSSCCsPorComponente(artigo, conn, trans)
        gc_gvArtigosStock.BestFitColumns()
    End Sub
#End Region

#Region "Carregar GC Corte"
    ''' <summary>
    ''' Loads the cutting details by ID. It then hides helper columns: names starting with "D" that
    ''' contain " Variável", names starting with "Nome D", and the columns "ID" and "ID Componente".
    ''' So "D1 Variável" is hidden while "D1" stays visible.
    ''' </summary>
    Private Sub CarregarGrelhaCorte(ID As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
        gcCorte.DataSource = Class_SolretorComponente.Detalhe.GetView(ID, conn, trans)

        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gc_gvCorte.Columns
            If (col.FieldName.StartsWith("D") AndAlso col.FieldName.Contains(" Variável")) OrElse (col.FieldName.StartsWith("Nome D")) OrElse col.FieldName = "ID" OrElse col.FieldName = "ID Componente" Then
                col.Visible = False
            End If
        Next

        gc_gvCorte.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Same column hiding as the ID overload, but the rows are chosen by article and operation
    ''' code.
    ''' </summary>
    Private Sub CarregarGrelhaCorte(CodArtigo As String, CodOperacao As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
        gcCorte.DataSource = Class_SolretorComponente.Detalhe.GetView(CodArtigo, CodOperacao, conn, trans)

        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gc_gvCorte.Columns
            If (col.FieldName.StartsWith("D") AndAlso col.FieldName.Contains(" Variável")) OrElse (col.FieldName.StartsWith("Nome D")) OrElse col.FieldName = "ID" OrElse col.FieldName = "ID Componente" Then
                col.Visible = False
            End If
        Next

        gc_gvCorte.BestFitColumns()
    End Sub

    Private Sub CarregarGrelhaCorteGeral(CodArtigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
        ' An empty operation code is passed here, unlike the overload that takes one. The same
        ' column-hiding rule is then applied to the general grid.
        gcCorteGeral.DataSource = Class_SolretorComponente.Detalhe.GetView(CodArtigo, "", conn, trans)

        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gc_gvCorteGeral.Columns
            If (col.FieldName.StartsWith("D") AndAlso col.FieldName.Contains(" Variável")) OrElse (col.FieldName.StartsWith("Nome D")) OrElse col.FieldName = "ID" OrElse col.FieldName = "ID Componente" Then
                col.Visible = False
            End If
        Next

        gc_gvCorteGeral.BestFitColumns()
    End Sub

#End Region

End Class
