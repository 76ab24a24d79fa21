' Collects the data for a new article: material, material type, format and dimension values, plus
' supplier, price, VAT, unit, category and family. On OK it hands them back through the public
' fields. Each lookup loads its list when its popup opens, or in Shown when a preset value exists.
' Picking a format fills the dimension grid, and any change to material, type, format or a
' dimension cell rebuilds the generated code and description. btnOK_Click copies the editors into
' the public fields, builds the dimension list with formula dimensions computed from the material
' density, and closes only when the required data is complete.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Controls

Public Class DialogNovoComponente


    ''' <summary>
    ''' The public fields are the dialog's output, filled by btnOK_Click and read by the caller
    ''' after DialogResult OK. UNIDADE, COD_IVA, CATEGORIA, FAMILIA and ENTIDADE_FORN also receive
    ''' the last article's values in the constructor. The first four keep those values when their
    ''' lookup is left blank on OK.
    ''' </summary>
    Public CODIGO As String = String.Empty 'Código do Artigo
    ''' <summary>
    ''' Nullable; when Nothing, Shown neither loads the supplier list nor preselects a supplier.
    ''' </summary>
    Public ENTIDADE_FORN As Integer? 'Entidade Fornecedora (id)
    Public PRECO As Decimal = 0 'Preço
    Public COD_IVA As String = String.Empty 'Código do IVA
    Public UNIDADE As String = String.Empty 'Código da unidade
    Public CATEGORIA As String = String.Empty 'Código da categoria
    Public FAMILIA As String = String.Empty 'Código da família

    Public DESCRICAO As String = String.Empty 'Descrição do Artigo


    Public MATERIAL As String = String.Empty 'Material do Artigo
    Public TIPO_MAT As String = String.Empty 'Tipo de Material do Artigo
    Public FORMATO As String = String.Empty 'Formato do Artigo


    ''' <summary>
    ''' Replaced on every OK click by GetListaDimensoes, even if validation then keeps the dialog
    ''' open. It holds the grid rows followed by the formula dimensions.
    ''' </summary>
    Public DIMENSOES As New List(Of Class_SolretorArtigo.Dimensao) 'Dimensões do componente


    ''' <summary>
    ''' When True, Load enlarges the row height of every lookup grid and of the dimension grid.
    ''' </summary>
    Dim TOUCH As Boolean = False 'Touch

    ''' <summary>
    ''' Presets given to the second constructor. Shown applies each one only when it is not blank.
    ''' </summary>
    Dim CodMaterial As String = String.Empty 'Código do material do artigo.
    Dim CodTipoMaterial As String = String.Empty 'Código do tipo de material do artigo.
    Dim CodFormato As String = String.Empty 'Código do formato do artigo.
    ''' <summary>
    ''' Four elements, indices 0 to 3, holding D1 to D4. Shown maps the dimension numbered n to
    ''' Dims(n - 1).
    ''' </summary>
    Dim Dims(3) As Decimal 'Dimensões do artigo.

    Dim col_materiais_codigo As String = String.Empty 'Nome da coluna "codigo" da grid "gluevMateriais".
    Dim col_materiais_descricao As String = String.Empty 'Nome da coluna "descricao" da grid "gluevMateriais".
    Dim col_taxas_iva_codigo As String = String.Empty 'Nome da coluna "codigo" da grid "gluevTaxasIva".
    Dim col_taxas_iva_descricao As String = String.Empty 'Nome da coluna "descricao" da grid "gluevTaxasIva".

#Region "Rotinas Main"

    ''' <summary>
    ''' Rebuilds txtCodigo and txtDescricao from the current material, type, format and fixed
    ''' dimension values. Example: codes "A", "B", "C" with fixed values 10 and 2.5 give code
    ''' "MABC-10X2.5" (decimal written per the current culture) and a description of the three
    ''' display texts followed by "10X2.5", both uppercased.
    ''' </summary>
    Private Sub AtualizarDescricao()

        Dim cod_material As String = glueMateriais.EditValue
        ' The display text is used only when a code is selected, so an empty lookup adds nothing
        ' but its separating space.
        Dim desc_material As String = If(Not String.IsNullOrWhiteSpace(cod_material), glueMateriais.Text, "")

        Dim cod_tipo_material As String = glueTiposMaterial.EditValue
        Dim desc_tipo_material As String = If(Not String.IsNullOrWhiteSpace(cod_tipo_material), glueTiposMaterial.Text, "")

        Dim cod_formato As String = glueFormatos.EditValue
        Dim desc_formato As String = If(Not String.IsNullOrWhiteSpace(cod_formato), glueFormatos.Text, "")

        Dim formato_dimensoes As String = String.Empty

        For i As Integer = 0 To gc_gvDimensoes.RowCount - 1
            Dim isvar As Boolean = gc_gvDimensoes.GetRowCellValue(i, "Variável")
            ' Variable dimensions are left out of both code and description.
            If isvar Then Continue For

            ' An empty (DBNull) cell counts as 0, so it still appears in the code as "0".
            Dim [DIM] As Decimal = If(IsDBNull(gc_gvDimensoes.GetRowCellValue(i, "Valor")), 0, gc_gvDimensoes.GetRowCellValue(i, "Valor"))
            ' The first value is written without the "X" separator, which only goes between
            ' values.
            If String.IsNullOrWhiteSpace(formato_dimensoes) Then
                formato_dimensoes = [DIM]
                Continue For
            End If

            formato_dimensoes &= "X" & [DIM]
        Next

        Dim codigo As String = "M" & cod_material & cod_tipo_material & cod_formato & "-" & formato_dimensoes
        ' Code and description are cut to 30 and 150 characters before uppercasing.
        If codigo.Length > 30 Then codigo = codigo.Substring(0, 30)

        Dim descricao As String = desc_material & " " & desc_tipo_material & " " & desc_formato & " " & formato_dimensoes
        If descricao.Length > 150 Then descricao = descricao.Substring(0, 150)

        txtCodigo.Text = UCase(codigo)
        txtDescricao.Text = UCase(descricao)

    End Sub

    ''' <summary>
    ''' Binds the dimension grid to the selected format's dimension list and shows only five
    ''' columns. In the edit form only Valor and Stock stay editable. A blank format exits before
    ''' touching the grid, so the previous rows stay in place.
    ''' </summary>
    Private Sub CarregarGrelhaDimensoes()

        Dim codigo_formato As String = glueFormatos.EditValue

        If String.IsNullOrWhiteSpace(codigo_formato) Then Exit Sub 'RSTTEC-539

        gcDimensoes.DataSource = Class_SolretorFormato.Dimensao.GetListaView(codigo_formato, False)

        Dim list As New List(Of String) From {"Número", "Descrição", "Variável", "Valor", "Stock"}

        For Each GC As GridColumn In gc_gvDimensoes.Columns

            ' Hides every field except Valor and Stock from the edit form, so the user can change
            ' only those two.
            If GC.FieldName <> "Valor" AndAlso GC.FieldName <> "Stock" Then GC.OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False 'RSTTEC-506
            ' Columns outside the list stay bound but hidden. Fórmula is still readable by
            ' RowStyle.
            If Not list.Contains(GC.FieldName) Then GC.Visible = False

        Next

        gc_gvDimensoes.BestFitColumns()

        ' A new calculator editor with larger fonts is built on each reload and assigned to the
        ' Valor column.
        Dim txt As New DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit()
        txt.Buttons(txt.ActionButtonIndex).Width = 35
        txt.Appearance.Font = New Font(txt.Appearance.Font.FontFamily, 18)
        txt.AppearanceDropDown.Font = New Font(txt.AppearanceDropDown.Font.FontFamily, 30)
        ' Shares the popup handler of txtPreco, which disables some buttons of the calculator
        ' popup.
        AddHandler txt.Popup, AddressOf TXTs_NUMBER_Popup 'RSTTEC-506

        gc_gvDimensoes.Columns("Valor").ColumnEdit = txt

    End Sub

    ''' <summary>
    ''' Turns every grid row into an article dimension, then appends the format's formula dimensions
    ''' with computed values. The ByRef flags are only ever set to True, never reset, so the caller
    ''' must pass False.
    ''' </summary>
    Private Function GetListaDimensoes(ByRef ExistemNulos As Boolean, ByRef ExisteDimStock As Boolean) As List(Of Class_SolretorArtigo.Dimensao)

        Dim ListaDimensoes As New List(Of Class_SolretorArtigo.Dimensao)
        For i As Integer = 0 To gc_gvDimensoes.RowCount - 1

            Dim dimensao As New Class_SolretorArtigo.Dimensao
            ' Takes the current text of txtCodigo, so AtualizarDescricao must have run for the
            ' code to match the selections.
            dimensao.Artigo = txtCodigo.Text
            dimensao.Formato = glueFormatos.EditValue
            dimensao.Codigo = gc_gvDimensoes.GetRowCellValue(i, "Código")
            dimensao.Descricao = gc_gvDimensoes.GetRowCellValue(i, "Descrição")
            dimensao.Numero = gc_gvDimensoes.GetRowCellValue(i, "Número")
            dimensao.Valor = If(IsDBNull(gc_gvDimensoes.GetRowCellValue(i, "Valor")), 0, gc_gvDimensoes.GetRowCellValue(i, "Valor"))
            dimensao.Stock = gc_gvDimensoes.GetRowCellValue(i, "Stock")

            Dim isvar As Boolean = gc_gvDimensoes.GetRowCellValue(i, "Variável")
            ' A zero value is an error only for fixed dimensions; variable dimensions may stay at
            ' 0.
            If dimensao.Valor = 0 AndAlso Not isvar Then ExistemNulos = True
            If dimensao.Stock Then ExisteDimStock = True
            dimensao.Variavel = isvar

            ListaDimensoes.Add(dimensao)

        Next

        'Obtenção da densidade atual do material (necessária, caso 1 das dimensões utilize ou o volume ou a área):

        Dim codmaterial As String = glueMateriais.EditValue
        Dim codtipomaterial As String = glueTiposMaterial.EditValue
        ' Density is looked up once from the selected material and type and shared by every
        ' formula.
        Dim densidade As Decimal = Class_SolretorMaterial.Tipo.GetDensidade(codmaterial, codtipomaterial)

        'Calcular as dimensões de fórmulas, cujo valor é resultado de uma ou várias operações:

        For Each dimensao As Class_SolretorFormato.Dimensao In Class_SolretorFormato.Dimensao.GetListaFormulas(glueFormatos.EditValue, Nothing, Nothing)

            Dim dim2 As New Class_SolretorArtigo.Dimensao
            dim2.Artigo = txtCodigo.Text
            dim2.Formato = glueFormatos.EditValue
            dim2.Codigo = dimensao.Codigo
            dim2.Descricao = dimensao.Descricao
            dim2.Numero = dimensao.Numero
            ' Each iteration receives the list with every row added so far, including formula
            ' dimensions computed in earlier iterations. Stock and Variavel keep their defaults on
            ' these rows.
            dim2.Valor = Class_SolretorArtigo.Dimensao.CalcularFormula(dimensao.Formula, densidade, ListaDimensoes)

            ListaDimensoes.Add(dim2)

        Next

        Return ListaDimensoes

    End Function

#End Region
#Region "Construtores"

    ''' <summary>
    ''' Loads the last article's unit, VAT code, category, family and supplier into the public
    ''' fields through ByRef arguments. Shown later selects them in the lookups.
    ''' </summary>
    Sub New(Optional Touch As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TOUCH = Touch

        Class_SolretorArtigo.GetDadosUltimoArtigo(Me.UNIDADE, Me.COD_IVA, Me.CATEGORIA, Me.FAMILIA, Me.ENTIDADE_FORN)

    End Sub

    ''' <summary>
    ''' Chains to the first constructor, so controls and last-article defaults are set up first. The
    ''' presets are only stored here; applying them needs the lookup lists, which Shown loads.
    ''' </summary>
    Sub New(Touch As Boolean, Material As String, TipoMaterial As String, Formato As String, Optional D1 As Decimal = 0, Optional D2 As Decimal = 0, Optional D3 As Decimal = 0, Optional D4 As Decimal = 0)

        Me.New(Touch)

        'Dados do Artigo.
        Me.CodMaterial = Material
        Me.CodTipoMaterial = TipoMaterial
        Me.CodFormato = Formato

        'Dimensões do Artigo.
        Me.Dims(0) = D1
        Me.Dims(1) = D2
        Me.Dims(2) = D3
        Me.Dims(3) = D4

    End Sub

#End Region
#Region "Eventos do Formulário"

    Private Sub DialogNovoComponente_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If TOUCH Then 'RSTTEC-506

            gluevEntidadesForn.RowHeight = 35
            gluevMateriais.RowHeight = 35
            gluevTiposMaterial.RowHeight = 35
            gluevFormatos.RowHeight = 35
            gluevFamilias.RowHeight = 35
            gluevTaxasIva.RowHeight = 35
            gluevUnidades.RowHeight = 35
            gluevCategorias.RowHeight = 35
            gc_gvDimensoes.RowHeight = 35

        End If

    End Sub

    ''' <summary>
    ''' The order matters. The material must be set before the type, because CarregarTiposMaterial
    ''' reads glueMateriais.EditValue and the material change clears the type. Setting the format
    ''' fills the dimension grid through EditValueChanged, before the loop writes the preset values.
    ''' </summary>
    Private Sub DialogNovoComponente_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        If Not String.IsNullOrWhiteSpace(Me.CodMaterial) Then
            CarregarMateriais()
            glueMateriais.EditValue = Me.CodMaterial
        End If

        If Not String.IsNullOrWhiteSpace(Me.CodTipoMaterial) Then
            CarregarTiposMaterial()
            glueTiposMaterial.EditValue = Me.CodTipoMaterial
        End If

        If Not String.IsNullOrWhiteSpace(Me.CodFormato) Then
            CarregarFormatos()
            glueFormatos.EditValue = Me.CodFormato
        End If

        ' Runs over whatever rows the chosen format loaded; with no format the grid may be empty
        ' and nothing is written.
        For i As Integer = 0 To gc_gvDimensoes.RowCount - 1
            Dim nr As Integer = gc_gvDimensoes.GetRowCellValue(i, "Número")
            ' Only dimension numbers up to 4 (Dims.Length) get a value. Each write raises
            ' CellValueChanged, which refreshes code and description.
            If Me.Dims.Length >= nr Then gc_gvDimensoes.SetRowCellValue(i, "Valor", Me.Dims(nr - 1))
        Next

        If Me.ENTIDADE_FORN IsNot Nothing Then
            CarregarEntidadesFornecedoras()
            glueEntidadesForn.EditValue = Me.ENTIDADE_FORN
        End If

        ' Only the list is loaded, with no value selected. This lets the material change handler
        ' find a matching family; FAMILIA itself stays as output unless the user picks one.
        If Not String.IsNullOrWhiteSpace(Me.FAMILIA) Then CarregarFamilias()

        If Not String.IsNullOrWhiteSpace(Me.COD_IVA) Then
            CarregarTaxasIva()
            glueTaxasIva.EditValue = Me.COD_IVA
        End If

        If Not String.IsNullOrWhiteSpace(Me.UNIDADE) Then
            CarregarUnidades()
            glueUnidades.EditValue = Me.UNIDADE
        End If

        If Not String.IsNullOrWhiteSpace(Me.CATEGORIA) Then
            CarregarCategorias()
            glueCategorias.EditValue = Me.CATEGORIA
        End If

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates in order: non-blank code; then description, material, type and format all filled;
    ''' then no fixed dimension at zero; then a stock dimension chosen. The dialog stays open with a
    ''' message on the first failure.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        'Carrega os dados do Artigo para as variáveis públicas:

        If String.IsNullOrWhiteSpace(txtCodigo.EditValue) Then
            MsgBox("Descrição não válida.")
            Exit Sub
        End If

        CODIGO = txtCodigo.EditValue
        ' Assigned even when no supplier is selected, replacing the default loaded in the
        ' constructor.
        ENTIDADE_FORN = glueEntidadesForn.EditValue

        If Not String.IsNullOrWhiteSpace(txtPreco.EditValue) Then
            Try
                ' Both "." and "," are replaced by the configured decimal separator before
                ' conversion. With ",", for example, "12.50" becomes "12,50" and converts to 12.5.
                ' If conversion fails, PRECO keeps its previous value.
                PRECO = CType(txtPreco.EditValue.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal), Decimal)
            Catch ex As Exception
            End Try
        End If

        ' A blank lookup keeps the current field value, which may be the default from the
        ' constructor.
        If Not String.IsNullOrWhiteSpace(glueTaxasIva.EditValue) Then COD_IVA = glueTaxasIva.EditValue
        If Not String.IsNullOrWhiteSpace(glueUnidades.EditValue) Then UNIDADE = glueUnidades.EditValue
        If Not String.IsNullOrWhiteSpace(glueCategorias.EditValue) Then CATEGORIA = glueCategorias.EditValue
        If Not String.IsNullOrWhiteSpace(glueFamilias.EditValue) Then FAMILIA = glueFamilias.EditValue

        DESCRICAO = txtDescricao.EditValue

        If Not String.IsNullOrWhiteSpace(glueMateriais.EditValue) Then MATERIAL = glueMateriais.EditValue
        If Not String.IsNullOrWhiteSpace(glueTiposMaterial.EditValue) Then TIPO_MAT = glueTiposMaterial.EditValue
        If Not String.IsNullOrWhiteSpace(glueFormatos.EditValue) Then FORMATO = glueFormatos.EditValue

        'Carrega a lista de dimensões:

        Dim nulos As Boolean = False 'Existem dimensões não variáveis nulas?

        Dim existedimstock As Boolean = False 'Existe uma dimensão definida como "Stock"?

        ' The list is built before the checks so its flags can decide the outcome. DIMENSOES is
        ' therefore replaced even when the dialog stays open.
        DIMENSOES = GetListaDimensoes(nulos, existedimstock)

        'Avaliações.

        If Not String.IsNullOrWhiteSpace(DESCRICAO) AndAlso Not String.IsNullOrWhiteSpace(MATERIAL) AndAlso Not String.IsNullOrWhiteSpace(TIPO_MAT) AndAlso Not String.IsNullOrWhiteSpace(FORMATO) Then

            If nulos Then
                MsgBox("As dimensões não variáveis não podem ser nulas.", MsgBoxStyle.Exclamation, "CYBEZO")
            ElseIf Not existedimstock Then
                MsgBox("Selecione a dimensão de stock.", MsgBoxStyle.Exclamation, "CYBEZO")
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Else
            MsgBox("Preencha todos os campos.", MsgBoxStyle.Exclamation, "CYBEZO")
        End If

    End Sub

#End Region
#Region "ENTIDADES FORNECEDORAS"

    ''' <summary>
    ''' Reloads the supplier list. TratarGlue sets "Nome" as the shown text and "Id" as the value,
    ''' with the given column captions.
    ''' </summary>
    Private Sub CarregarEntidadesFornecedoras()

        glueEntidadesForn.Properties.DataSource = Class_SolretorEntidade_Fornecedora.GetLista

        Class_SolretorGlobais.TratarGlue(glueEntidadesForn, "Nome", "Id", New Dictionary(Of String, String) From {{"Id", "ID"}, {"Nome", "Nome"}})

    End Sub

#End Region
#Region "MATERIAIS"

    ''' <summary>
    ''' Clears the data source and rebuilds the popup columns so they match the list's field names.
    ''' Typing in a column filters by "contains". The family, VAT, unit and category variants use
    ''' lowercase field names, matching their list types.
    ''' </summary>
    Private Sub InicializarGluevMateriais()

        glueMateriais.Properties.DataSource = Nothing

        gluevMateriais.Columns.Clear()

        Dim codigo As GridColumn = gluevMateriais.Columns.AddVisible("Codigo", "Código")
        codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Dim descricao As GridColumn = gluevMateriais.Columns.AddVisible("Descricao", "Descrição")
        descricao.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

    End Sub


    ''' <summary>
    ''' Resets the columns before binding, so each popup open shows a fresh list. The value stored
    ''' in EditValue is the material code.
    ''' </summary>
    Private Sub CarregarMateriais()

        InicializarGluevMateriais()

        '1ª COLUNA.
        glueMateriais.Properties.DataSource = Class_SolretorMaterial.GetLista

        '2ª COLUNA.
        glueMateriais.Properties.DisplayMember = "Descricao"
        glueMateriais.Properties.ValueMember = "Codigo"

        gluevMateriais.BestFitColumns()

    End Sub

#End Region
#Region "TIPOS DE MATERIAL"

    Private Sub InicializarGluevTiposMaterial()

        glueTiposMaterial.Properties.DataSource = Nothing

        gluevTiposMaterial.Columns.Clear()

        Dim codigo As GridColumn = gluevTiposMaterial.Columns.AddVisible("Codigo", "Código")
        codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Dim descricao As GridColumn = gluevTiposMaterial.Columns.AddVisible("Descricao", "Descrição")
        descricao.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

    End Sub

    ''' <summary>
    ''' The list is cleared first, and a blank material exits before binding. The type popup is
    ''' therefore empty until a material is chosen.
    ''' </summary>
    Private Sub CarregarTiposMaterial()

        InicializarGluevTiposMaterial()

        Dim codmaterial As String = glueMateriais.EditValue
        If String.IsNullOrWhiteSpace(codmaterial) Then Exit Sub

        '1ª COLUNA.
        glueTiposMaterial.Properties.DataSource = Class_SolretorMaterial.Tipo.GetLista(codmaterial)

        '2ª COLUNA.
        glueTiposMaterial.Properties.DisplayMember = "Descricao"
        glueTiposMaterial.Properties.ValueMember = "Codigo"

        gluevTiposMaterial.BestFitColumns()

    End Sub

#End Region
#Region "FORMATOS"

    Private Sub InicializarGluevFormatos()

        glueFormatos.Properties.DataSource = Nothing

        gluevFormatos.Columns.Clear()

        Dim codigo As GridColumn = gluevFormatos.Columns.AddVisible("Codigo", "Código")
        codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Dim descricao As GridColumn = gluevFormatos.Columns.AddVisible("Descricao", "Descrição")
        descricao.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

    End Sub

    ''' <summary>
    ''' Reloads all formats with their code as value and description as text. Selecting one rebuilds
    ''' the dimension grid through EditValueChanged.
    ''' </summary>
    Private Sub CarregarFormatos()

        InicializarGluevFormatos()

        '1ª COLUNA.
        glueFormatos.Properties.DataSource = Class_SolretorFormato.GetLista

        '2ª COLUNA.
        glueFormatos.Properties.DisplayMember = "Descricao"
        glueFormatos.Properties.ValueMember = "Codigo"

        gluevFormatos.BestFitColumns()

    End Sub

#End Region
#Region "FAMILIAS"

    Private Sub InicializarGluevFamilias()

        glueFamilias.Properties.DataSource = Nothing

        gluevFamilias.Columns.Clear()

        Dim codigo As GridColumn = gluevFamilias.Columns.AddVisible("codigo", "Código")
        codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Dim descricao As GridColumn = gluevFamilias.Columns.AddVisible("descricao", "Descrição")
        descricao.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

    End Sub

    ''' <summary>
    ''' Both filter arguments are Nothing when fetching the family list.
    ''' </summary>
    Private Sub CarregarFamilias()

        InicializarGluevFamilias()

        '1ª COLUNA.
        glueFamilias.Properties.DataSource = Class_Erp_Familia.GetLista(Nothing, Nothing)

        '2ª COLUNA.
        glueFamilias.Properties.DisplayMember = "descricao"
        glueFamilias.Properties.ValueMember = "codigo"

        gluevFamilias.BestFitColumns()

    End Sub

#End Region
#Region "TAXAS DE IVA"

    Private Sub InicializarGluevTaxasIva()

        glueTaxasIva.Properties.DataSource = Nothing

        gluevTaxasIva.Columns.Clear()

        Dim codigo As GridColumn = gluevTaxasIva.Columns.AddVisible("codigo", "Código")
        codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Dim nome As GridColumn = gluevTaxasIva.Columns.AddVisible("nome", "Descrição")
        nome.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

    End Sub

    ''' <summary>
    ''' Uses "nome" as the display field, unlike materials and families, which use "descricao".
    ''' </summary>
    Private Sub CarregarTaxasIva()

        InicializarGluevTaxasIva()

        '1ª COLUNA.
        glueTaxasIva.Properties.DataSource = Class_Erp_TaxaIVA.GetLista(Nothing, Nothing)

        '2ª COLUNA.
        glueTaxasIva.Properties.DisplayMember = "nome"
        glueTaxasIva.Properties.ValueMember = "codigo"

        gluevTaxasIva.BestFitColumns()

    End Sub

#End Region
#Region "UNIDADES"

    Private Sub InicializarGluevUnidades()

        glueUnidades.Properties.DataSource = Nothing

        gluevUnidades.Columns.Clear()

        Dim codigo As GridColumn = gluevUnidades.Columns.AddVisible("codigo", "Código")
        codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Dim nome As GridColumn = gluevUnidades.Columns.AddVisible("nome", "Descrição")
        nome.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

    End Sub

    Private Sub CarregarUnidades()

        InicializarGluevUnidades()

        '1ª COLUNA.
        glueUnidades.Properties.DataSource = Class_Erp_Unidade.GetLista(Nothing, Nothing)

        '2ª COLUNA.
        glueUnidades.Properties.DisplayMember = "nome"
        glueUnidades.Properties.ValueMember = "codigo"

        gluevUnidades.BestFitColumns()

    End Sub

#End Region
#Region "CATEGORIAS"

    Private Sub InicializarGluevCategorias()

        glueCategorias.Properties.DataSource = Nothing

        gluevCategorias.Columns.Clear()

        Dim codigo As GridColumn = gluevCategorias.Columns.AddVisible("codigo", "Código")
        codigo.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        Dim descricao As GridColumn = gluevCategorias.Columns.AddVisible("descricao", "Descrição")
        descricao.OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains

    End Sub

    Private Sub CarregarCategorias()

        InicializarGluevCategorias()

        '1ª COLUNA.
        glueCategorias.Properties.DataSource = Class_Erp_TipoArtigo.GetLista(Nothing, Nothing)

        '2ª COLUNA.
        glueCategorias.Properties.DisplayMember = "descricao"
        glueCategorias.Properties.ValueMember = "codigo"

        gluevCategorias.BestFitColumns()

    End Sub

#End Region

#Region "Eventos de Componentes"

    ''' <summary>
    ''' Shared handler for material, type and format. A format change rebuilds the dimension grid. A
    ''' material change clears the type, since types belong to a material, and that change itself
    ''' re-enters this handler. Every path ends by rebuilding code and description.
    ''' </summary>
    Private Sub GLUEs_EditValueChanged(sender As Object, e As EventArgs) Handles glueTiposMaterial.EditValueChanged, glueFormatos.EditValueChanged, glueMateriais.EditValueChanged

        Dim glue As DevExpress.XtraEditors.GridLookUpEdit = sender

        If glue Is glueFormatos Then

            CarregarGrelhaDimensoes()

        ElseIf glue Is glueMateriais Then

            glueTiposMaterial.EditValue = Nothing

            ' Only when the user changes the material in the editor (focus inside), not when Shown
            ' sets it. Even then, only if the family list is loaded.
            If glue.ContainsFocus Then

                ' Only when glueFamilias' list is loaded (a List(Of Class_Erp_Familia)).
                Dim dss As List(Of Class_Erp_Familia) = glueFamilias.Properties.DataSource
                ' Picks the family whose code is "M" plus the material code, e.g. material "AL"
                ' selects family "MAL", and only when such a family exists.
                If dss IsNot Nothing AndAlso dss.Exists(Function(x) x.codigo = "M" & glueMateriais.EditValue) Then glueFamilias.EditValue = "M" & glueMateriais.EditValue

            End If

        End If

        AtualizarDescricao()


    End Sub

    ''' <summary>
    ''' Each lookup reloads its list every time its popup opens, so the choices reflect current
    ''' data.
    ''' </summary>
    Private Sub glueEntidadesForn_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueEntidadesForn.QueryPopUp
        CarregarEntidadesFornecedoras()
    End Sub

    Private Sub glueMateriais_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueMateriais.QueryPopUp
        CarregarMateriais()
    End Sub

    Private Sub glueTiposMaterial_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueTiposMaterial.QueryPopUp
        CarregarTiposMaterial()
    End Sub

    Private Sub glueFormatos_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueFormatos.QueryPopUp
        CarregarFormatos()
    End Sub

    ''' <summary>
    ''' Any edited dimension value, variable flag or stock flag changes the generated code and
    ''' description.
    ''' </summary>
    Private Sub gc_gvDimensoes_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles gc_gvDimensoes.CellValueChanged
        AtualizarDescricao()
    End Sub

    ''' <summary>
    ''' The helper's result becomes e.Handled; True rejects the typed key.
    ''' </summary>
    Private Sub txtQtdMinRent_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPreco.KeyPress, txtPreco.KeyPress
        e.Handled = Class_SolretorGlobais.validaTextBoxsDecimais(sender, e)
    End Sub

    Private Sub glueFamilias_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueFamilias.QueryPopUp
        CarregarFamilias()
    End Sub

    Private Sub glueUnidades_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueUnidades.QueryPopUp
        CarregarUnidades()
    End Sub

    Private Sub glueCategorias_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueCategorias.QueryPopUp
        CarregarCategorias()
    End Sub

    Private Sub glueTaxasIva_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueTaxasIva.QueryPopUp
        CarregarTaxasIva()
    End Sub

    Private Sub gc_gvDimensoes_EditFormShowing(sender As Object, e As EditFormShowingEventArgs) Handles gc_gvDimensoes.EditFormShowing


    End Sub

    ''' <summary>
    ''' Colours formula rows light grey and the stock row aquamarine. A formula row that is also the
    ''' stock row gets a grey-to-aquamarine gradient through BackColor2.
    ''' </summary>
    Private Sub gc_gvDimensoes_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gc_gvDimensoes.RowStyle

        Dim isstock As Boolean = gc_gvDimensoes.GetRowCellValue(e.RowHandle, "Stock")
        ' A DBNull formula is read as empty, meaning an ordinary input dimension.
        Dim Formula As String = If(IsDBNull(gc_gvDimensoes.GetRowCellValue(e.RowHandle, "Fórmula")), "", gc_gvDimensoes.GetRowCellValue(e.RowHandle, "Fórmula"))
        Dim isDimFormula As Boolean = Not String.IsNullOrWhiteSpace(Formula)

        If isDimFormula AndAlso isstock Then
            e.Appearance.BackColor = Color.LightGray
            e.Appearance.BackColor2 = Color.Aquamarine
        ElseIf isDimFormula Then
            e.Appearance.BackColor = Color.LightGray
        ElseIf isstock Then
            e.Appearance.BackColor = Color.Aquamarine
        End If


    End Sub

    ''' <summary>
    ''' Handles edits made both in cells and in the edit form. For edit-form events the column comes
    ''' from the event arguments; otherwise the focused column is used. Every other column is
    ''' accepted.
    ''' </summary>
    Private Sub gc_gvDimensoes_ValidatingEditor(sender As Object, e As BaseContainerValidateEditorEventArgs) Handles gc_gvDimensoes.ValidatingEditor

        Dim view As ColumnView = sender
        Dim col As GridColumn = TryCast(e, EditFormValidateEditorEventArgs)?.Column
        col = If(col, view.FocusedColumn)
        e.Valid = True

        If col Is gc_gvDimensoes.Columns("Valor") Then

            ' Negative values are rejected; zero is allowed here, but OK rejects it for fixed
            ' dimensions.
            If Convert.ToInt32(e.Value) < 0 Then
                e.ErrorText = "O valor deve ser igual ou superior a 0."
                e.Valid = False
            End If

        ElseIf col Is gc_gvDimensoes.Columns("Stock") Then

            ' Only setting Stock to True needs checking; clearing it is always accepted.
            Dim value As Boolean = e.Value
            If Not value Then Exit Sub 'Se a opção "Stock" está com o valor "Não" não é necessário validar.

            'Se a opção "Stock" está com o valor "Sim" pode existir apenas uma dimensão em "Stock".

            Dim irow = gc_gvDimensoes.LocateByValue("Stock", e.Value)
            If gc_gvDimensoes.IsValidRowHandle(irow) AndAlso irow <> view.FocusedRowHandle Then
                e.ErrorText = "Já existe uma dimensão definida como dimensão de stock."
                e.Valid = False
            End If

        End If

    End Sub

#End Region

#Region "Touch"

    Private Sub txtDescricao_DoubleClick(sender As Object, e As EventArgs) Handles txtDescricao.DoubleClick
        ' A double-click on the description opens the on-screen keyboard for touch use.
        Class_SolretorGlobais.callTeclado(sender, False)
    End Sub

    ''' <summary>
    ''' Runs for txtPreco and the dimension Valor editor. It walks the calculator popup's controls
    ''' and disables those at the positions in the list. Every popup control is cast to
    ''' SimpleButton.
    ''' </summary>
    Private Sub TXTs_NUMBER_Popup(sender As Object, e As EventArgs) Handles txtPreco.Popup

        Dim controls As Control.ControlCollection = CType(sender, DevExpress.Utils.Win.IPopupControl).PopupWindow.Controls

        Dim list As New List(Of Integer) From {2, 3, 4, 5, 13, 22, 23, 24}

        For i As Integer = 0 To controls.Count - 1
            Dim simplebutton As DevExpress.XtraEditors.SimpleButton = controls(i)
            If list.Contains(i) Then simplebutton.Enabled = False
        Next

    End Sub

#End Region

End Class
