' Event handlers and helpers for a DevExpress form whose tabs are walked with back and next
' buttons rather than visible headers. Focus changes in the article, operation, material-type,
' quality and format grids enable panels, reload dependent grids and refresh the component name
' and the cut tab. Context-menu actions on the cut grid create a requisition for a cut line, or
' delete a line and undo what hangs on it. Each of these actions runs its database calls on one
' SqlConnection and SqlTransaction, commits only when every step succeeds, and rolls back and
' shows a message box otherwise.
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.SqlClient
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.OleDb
Imports DevExpress.XtraTreeList.Services
Imports System.Math
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraBars
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraGrid.Blending
Imports DevExpress.XtraGrid.Columns

Partial Public Class FormProduto2
    Inherits System.Windows.Forms.Form

#Region " FUNCTIONS "

    ''' <summary>
    ''' Builds a requisition with a single line, saves it and moves it to its document type's
    ''' initial state, returning its Numero_Str. On any failure it shows its own message box and
    ''' returns String.Empty, so callers treat an empty result as failure. Every call that takes
    ''' conn and trans joins the caller's transaction, so the caller's rollback also undoes the
    ''' save.
    ''' </summary>
    Private Function CriarRequisicao(CodArtigo As String, CodComponente As String, QtdComponente As Decimal, dimensoes As List(Of Class_SolretorArtigo.Dimensao), DataLimite? As Date, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String

        Dim RequisicaoAuto As New Class_SolretorRequisicao

        ' Without a supplying entity nothing can be built, so the method stops here with an empty
        ' result.
        Dim CodEntidadeFornecedora? As Integer = Class_SolretorArtigo.GetEntidadeFornecedora(CodComponente, conn, trans)
        If CodEntidadeFornecedora Is Nothing Then
            MsgBox("Artigo '" & CodComponente & "' sem Entidade Fornecedora especificada", MsgBoxStyle.Exclamation, "CYBEZO")
            Return String.Empty
        End If

        Dim TipoEntidade As Integer
        ' An entity value of 1 selects the FORNECEDOR entity type and any other value selects
        ' CLIENTE. That type, with the fixed 6, picks the default document type below.
        If CodEntidadeFornecedora = 1 Then
            TipoEntidade = Class_SolretorTiposEntidade.Entidades.FORNECEDOR
        Else
            TipoEntidade = Class_SolretorTiposEntidade.Entidades.CLIENTE
        End If

        With RequisicaoAuto
            .TipoDoc = Class_SolretorTiposDocumento.GetDefault(6, TipoEntidade, conn, trans)
            .CodEmp = Class_SolretorGlobais.ScrCharEmp
            .Ano = Date.Now.Year
            .Data = Date.Now
            ' The number is asked for per company, document type and year. Numero_Str is the
            ' document type, a dash, and the text that GetStrNumero makes from year and number.
            ' Callers receive this string.
            .Numero = Class_SolretorRequisicao.GetNumeroNovo(.CodEmp, .TipoDoc, .Ano, conn, trans)
            .Numero_Str = .TipoDoc & "-" & Class_SolretorRequisicao.GetStrNumero(.Ano, .Numero)

            ' The destination number and position come from whichever row of gc_tvArtigos is
            ' focused when this runs, not from the arguments.
            .NumDocDestino = gc_tvArtigos.GetFocusedRowCellValue("Num")
            .PosDocDestino = gc_tvArtigos.GetFocusedRowCellValue("Pos")

            Dim success As Boolean = True

            Dim linha As New Class_SolretorRequisicao.Linha
            With linha
                .Posicao = 1
                .CodPai = CodArtigo
                .CodArtigo = CodComponente

                .DescArtigo = Class_SolretorArtigo.GetDescricao(CodComponente, conn, trans)
                ' Checked before the Find below, which needs a Stock dimension to read Valor from.
                If Not dimensoes.Exists(Function(x) x.Stock) Then
                    MsgBox("Não foi possível obter a quantidade da linha a requisitar, pois nenhuma das dimensões do componente foi definida como sendo de Stock.", MsgBoxStyle.Exclamation, "CYBEZO")
                    Return String.Empty
                End If
                'dimensao stock= necessidade real do componente a ser requisitado

                .Qtd = QtdComponente * dimensoes.Find(Function(x) x.Stock).Valor

                Dim unStock As String = Class_SolretorArtigo.Dimensao.GetUnidadeDimStock(.CodArtigo, Nothing, Nothing)
                Dim unCompra As String = Class_SolretorArtigo.GetUnidadeCompra(.CodArtigo, Nothing, Nothing)
                ' The quantity is first in the stock dimension's unit and is converted to the
                ' purchase unit only when the two differ. For example, 3 pieces with a stock
                ' dimension of 1.5 give 4.5 before conversion.
                If unStock <> unCompra Then
                    .Qtd = Class_Erp_Unidade.Conversao.Converter(unStock, unCompra, .Qtd, conn, trans)
                End If
                .Unidade = unCompra
                .DataLimite = DataLimite

                If success Then
                    Dim dt As New DataTable
                    dt.Columns.Add("Linha", GetType(Integer))
                    dt.Columns.Add("Qtd.", GetType(Decimal))
                    ' The detail table always has Linha, Qtd. and D1 to D7, so every requisition
                    ' gets the same layout however many dimensions are passed.
                    For cd As Integer = 1 To 7
                        dt.Columns.Add("D" & cd, GetType(Decimal))
                    Next
                    Dim dr As DataRow = dt.NewRow
                    dr("Linha") = 1
                    dr("Qtd.") = QtdComponente
                    For cd As Integer = 1 To 7
                        ' A number with no matching dimension is stored as 0. For example,
                        ' dimensions numbered 1 and 3 fill D1 and D3, and D2 and D4 to D7 get 0.
                        dr("D" & cd) = If(dimensoes.Exists(Function(z) z.Numero = cd), dimensoes.Find(Function(x) x.Numero = cd).Valor, 0)
                    Next
                    dt.Rows.Add(dr)
                    .Detalhes = dt
                End If

            End With
            .Linhas.Add(linha)

            ' If the save fails, the requisition's own message is shown. No state change is
            ' attempted.
            Dim gravou As Boolean = .grava(conn, trans)
            If Not gravou Then
                MsgBox(.message, MsgBoxStyle.Exclamation, "CYBEZO")
                Return String.Empty
            End If

            ' The initial state comes from the document type and is applied by Numero_Str after
            ' the save, because the state change looks the requisition up by that string.
            Dim estadoInicialReq As Integer? = Class_SolretorTiposDocumento.GetEstadoInicial(.TipoDoc, conn, trans)
            Class_SolretorTiposDocumentos_Estados.AlterarEstadoRequisicao(.Numero_Str, estadoInicialReq, "", conn, trans)
        End With

        Return RequisicaoAuto.Numero_Str
    End Function

    ''' <summary>
    ''' Fills the article-by-dimension grid for the component code in lblComponente. When no stored
    ''' article matches the entered values, it first creates one.
    ''' </summary>
    Private Sub CarregarGrelhaDimensoes()
        Dim CodArtigo As String = lblComponente.Text
        ' Each editor value is written as text with both '.' and ',' replaced by SeparadorDecimal,
        ' and the text is then assigned back to a Decimal.
        Dim D1 As Decimal = txtD1.Value.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
        Dim D2 As Decimal = txtD2.Value.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
        Dim D3 As Decimal = txtD3.Value.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
        Dim D4 As Decimal = txtD4.Value.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
        Dim Tolerancia As Integer = txtTolerancia.Value
        Dim Cima As Boolean = chkCima.Checked
        Dim Baixo As Boolean = chkBaixo.Checked

        ' Creation is considered only when at least one of the four values or the tolerance is
        ' non-zero. With all five at zero the grid is loaded without any existence check. The new
        ' article uses the codes from the focused rows of the material-type, quality and format
        ' grids.
        If (D1 <> 0 OrElse D2 <> 0 OrElse D3 <> 0 OrElse D4 <> 0 OrElse Tolerancia <> 0) AndAlso Not Class_SolretorArtigo.ExisteArtigoMaterial(CodArtigo, D1, D2, D3, D4, Tolerancia, Cima, Baixo) Then

            'criar artigo no ERP

            Dim codMatTipo As String = gc_tvTipoMaterial.GetFocusedRowCellValue("Código")
            Dim codMatQual As String = gc_tvQualidade.GetFocusedRowCellValue("Código")
            Dim codFormato As String = gc_tvFormatos.GetFocusedRowCellValue("Código")

            ' If creation fails the grid keeps its previous data source.
            If Not CriarArtigoDimensoes(codMatTipo, codMatQual, codFormato, D1, D2, D3, D4) Then
                Exit Sub
            End If
        End If

        gcArtigosDims.DataSource = Class_SolretorArtigo.GetArtigosPorDimensaoView(CodArtigo, D1, D2, D3, D4, Tolerancia, Cima, Baixo)
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gc_gvArtigosDims.Columns
            ' Columns whose field name starts with D and contains ' Variável', or starts with
            ' 'Nome D', are hidden after binding. BestFitColumns then sizes only what stays
            ' visible.
            If (col.FieldName.StartsWith("D") AndAlso col.FieldName.Contains(" Variável")) OrElse
            col.FieldName.StartsWith("Nome D") Then
                col.Visible = False
            End If
        Next
        gc_gvArtigosDims.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Menu handler whose DXMenuItem.Tag holds the row handle of the cut line in gc_gvCorte. It
    ''' asks for a limit date, creates the requisition and stores its number on the line, all in one
    ''' transaction.
    ''' </summary>
    Private Sub RequisitarLinhaCorte(sender As Object, e As EventArgs)
        Dim menuitem As DXMenuItem = CType(sender, DXMenuItem)
        Dim linha As Integer = CInt(menuitem.Tag)

        ' DefaultButton2 makes No the default, so pressing Enter does not create a requisition.
        If MsgBox("Deseja criar uma requisição para esta linha de corte?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CYBEZO") <> MsgBoxResult.Yes Then
            Exit Sub
        End If


        Dim inputArgs As New DevExpress.XtraEditors.XtraInputBoxArgs()

        inputArgs.Caption = "CYBEZO"
        inputArgs.Prompt = "Data Limite para a requisição:"
        inputArgs.DefaultButtonIndex = 0

        ' A DateEdit with larger fonts and a 46-pixel button is used as the input box editor in
        ' place of a text box.
        Dim editor As New DateEdit

        editor.Font = New Font(editor.Font.FontFamily, 24)

        CType(editor.Properties, RepositoryItemButtonEdit).Buttons(0).Width = 46
        editor.Properties.AppearanceDropDown.Font = New Font(editor.Properties.AppearanceDropDown.Font.FontFamily, 30)

        inputArgs.Editor = editor
        inputArgs.Editor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple

        Dim resultado As String
        Dim dataLimite? As Date = Nothing
        Try
            resultado = XtraInputBox.Show(inputArgs).ToString
            dataLimite = CDate(resultado)
            ' The date must be strictly after today. Today's date is rejected and tomorrow's is
            ' accepted. Any exception while reading or converting the reply ends up in the same
            ' message and exit.
            If Not dataLimite.HasValue OrElse Date.Compare(dataLimite.Value, Date.Today) <= 0 Then
                Throw New System.Exception
            End If
        Catch ex As Exception
            MsgBox("Selecione uma data válida", MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        Dim codCorte As String = gc_gvCorte.GetRowCellValue(linha, "Código")
        Dim idComp As Integer = gc_gvCorte.GetRowCellValue(linha, "ID Componente")
        Dim idDetComp As Integer = gc_gvCorte.GetRowCellValue(linha, "ID")
        Dim qtd As Decimal = gc_gvCorte.GetRowCellValue(linha, "Qtd.")
        Dim D1 As Decimal = gc_gvCorte.GetRowCellValue(linha, "D1")
        Dim D2 As Decimal = gc_gvCorte.GetRowCellValue(linha, "D2")
        Dim D3 As Decimal = gc_gvCorte.GetRowCellValue(linha, "D3")
        Dim D4 As Decimal = gc_gvCorte.GetRowCellValue(linha, "D4")

        ' The transaction is opened only after the date is accepted, so cancelling earlier leaves
        ' the database untouched.
        Dim currentConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim currentCommand As New SqlCommand
        currentConnection.Open()
        currentCommand.Connection = currentConnection
        Dim currentTransacao As SqlTransaction = currentConnection.BeginTransaction
        currentCommand.Transaction = currentTransacao
        Try
            Dim codComponente As String = Class_SolretorComponente.GetCodigo(idComp, Nothing, Nothing)
            Dim dimensoes As List(Of Class_SolretorArtigo.Dimensao) = GetDimensoesCalculadasGrelhaCorte(D1, D2, D3, D4, codCorte, currentConnection, currentTransacao)
            ' The component code goes in as CodArtigo and the cut code as CodComponente. The
            ' requisition line therefore asks for the cut article, with the component as its
            ' parent.
            Dim requisicao As String = CriarRequisicao(codComponente, codCorte, qtd, dimensoes, dataLimite, currentConnection, currentTransacao)
            ' CriarRequisicao has already shown its own message, so an exception with an empty
            ' message forces the rollback while the check in the Catch block skips a second
            ' message box.
            If String.IsNullOrWhiteSpace(requisicao) Then
                Throw New Exception("")
            End If
            ' Saves the requisition number and limit date on the detail line inside the same
            ' transaction. If this fails, the new requisition is rolled back too.
            If Not Class_SolretorComponente.Detalhe.Corte.SetDocRequisicao(idDetComp, requisicao, dataLimite.Value, currentConnection, currentTransacao) Then
                Throw New Exception("Ocorreu um erro ao atribuir número de requisição à linha")
            End If
            currentTransacao.Commit()
        Catch ex As Exception
            currentTransacao.Rollback()
            If Not String.IsNullOrWhiteSpace(ex.Message) Then
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "CYBEZO")
            End If
        End Try
        ' Reloads the cut grid after either commit or rollback, without the transaction, so it
        ' shows the committed state.
        CarregarGrelhaCorte(idComp, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Menu handler that deletes the cut line whose row handle is in the item's Tag. It can also
    ''' delete the line's requisition, releases any reservation on its SSCC, and deletes the parent
    ''' component once it has no details left, all in one transaction.
    ''' </summary>
    Private Sub EliminarLinhaCorte(sender As Object, e As EventArgs)
        Dim menuitem As DXMenuItem = CType(sender, DXMenuItem)
        Dim linha As Integer = CInt(menuitem.Tag)

        If MsgBox("Deseja eliminar esta linha de corte?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CYBEZO") <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        Dim idComp As Integer = gc_gvCorte.GetRowCellValue(linha, "ID Componente")
        Dim idDetComp As Integer = gc_gvCorte.GetRowCellValue(linha, "ID")
        Dim codComp As String = gc_tvArtigos.GetFocusedRowCellValue("CodArtigo")
        Dim codCorte As String = gc_gvCorte.GetRowCellValue(linha, "Código")
        ' DBNull cells become empty strings, so a blank SSCC or requisition number means there is
        ' nothing to undo.
        Dim sscc As String = If(IsDBNull(gc_gvCorte.GetRowCellValue(linha, "SSCC")), "", gc_gvCorte.GetRowCellValue(linha, "SSCC"))
        Dim numRequisicao As String = If(IsDBNull(gc_gvCorte.GetRowCellValue(linha, "Doc. Requisição")), "", gc_gvCorte.GetRowCellValue(linha, "Doc. Requisição"))

        Dim anularRequisicao As Boolean = False

        ' The question is asked only when the line has a requisition. Answering No deletes the
        ' line but keeps the requisition.
        If Not String.IsNullOrWhiteSpace(numRequisicao) AndAlso MsgBox("Deseja anular a requisição criada para esta linha?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then
            anularRequisicao = True
        End If

        Dim currentConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim currentCommand As New SqlCommand
        currentConnection.Open()
        currentCommand.Connection = currentConnection
        Dim currentTransacao As SqlTransaction = currentConnection.BeginTransaction
        currentCommand.Transaction = currentTransacao
        Try
            Dim solretorDetCorte As New Class_SolretorComponente.Detalhe
            solretorDetCorte.Id = idDetComp
            ' Later steps run only when the detail line was deleted. Otherwise its own message is
            ' raised and everything rolls back.
            If solretorDetCorte.elimina(currentConnection, currentTransacao) Then
                If anularRequisicao Then
                    Dim novaRequisicao As New Class_SolretorRequisicao
                    novaRequisicao.Numero_Str = numRequisicao
                    If Not novaRequisicao.elimina(currentConnection, currentTransacao) Then
                        Throw New Exception(novaRequisicao.message)
                    End If
                End If
                If Not String.IsNullOrWhiteSpace(sscc) Then
                    Dim qtdReservada As Decimal = 0
                    Dim numUsado As Integer = Class_SolretorArtigo.Dimensao.GetNumDimStock(codCorte, currentConnection, currentTransacao)
                    ' Only columns D1 to D4 exist on the cut line, so any other stock dimension
                    ' number aborts the whole deletion.
                    If numUsado >= 1 AndAlso numUsado <= 4 Then
                        ' The amount released is the value in the stock dimension's column times
                        ' the line's pieces. For example, with dimension 2, D2 = 1.2 and 3 pieces,
                        ' 3.6 is released before any conversion.
                        qtdReservada = gc_gvCorte.GetRowCellValue(linha, "D" & numUsado) * gc_gvCorte.GetRowCellValue(linha, "Qtd.")
                    Else
                        Throw New Exception("Componente sem dimensão de stock definida")
                    End If
                    ' The released quantity is converted from the stock dimension's unit to the
                    ' unit of the focused row in gc_gvArtigosStock when the two differ.
                    Dim unA As String = Class_SolretorArtigo.Dimensao.GetUnidadeDimStock(codCorte, currentConnection, currentTransacao)
                    Dim unB As String = gc_gvArtigosStock.GetFocusedRowCellValue("Un.")
                    If unA <> unB Then
                        qtdReservada = Class_Erp_Unidade.Conversao.Converter(unA, unB, qtdReservada, currentConnection, currentTransacao)
                    End If
                    ' A negative increment lowers the SSCC's reserved quantity by the amount the
                    ' line held.
                    If Not Class_SolretorSSCC.IncrementarQtdReservada(sscc, -qtdReservada, currentConnection, currentTransacao) Then
                        Throw New Exception
                    Else
                        CarregarGrelhaStocks(codCorte, currentConnection, currentTransacao)
                    End If
                End If
                Dim solretorComp As New Class_SolretorComponente
                solretorComp.Id = idComp
                ' The component itself is deleted only after its last detail line is gone.
                If Not solretorComp.HasDetalhes(currentConnection, currentTransacao) Then
                    If Not solretorComp.elimina(currentConnection, currentTransacao) Then
                        Throw New Exception(solretorComp.message)
                    End If
                End If
                ' Grids are reloaded with the open transaction so they show the uncommitted
                ' deletions.
                CarregarGrelhaCorte(idComp, currentConnection, currentTransacao)
                CarregarGrelhaCorteGeral(codComp, currentConnection, currentTransacao)
            Else
                Throw New System.Exception(solretorDetCorte.message)
            End If

            currentTransacao.Commit()
        Catch ex As Exception
            currentTransacao.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "CYBEZO")
        End Try
    End Sub

#End Region

#Region " EVENTOS TABCONTROL "

    ''' <summary>
    ''' Tab headers are hidden, so pages change only through code such as the back and next buttons.
    ''' </summary>
    Private Sub FormProduto2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        XtraTabControl1.ShowTabHeader = DefaultBoolean.[False]
    End Sub

    ''' <summary>
    ''' Articles are loaded first. Each cached view is filled just before its matching load call,
    ''' the same pairing the refresh buttons use.
    ''' </summary>
    Private Sub FormProduto2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CarregarArtigos(Nothing, Nothing)

        MATERIAIS = Class_SolretorMaterial.GetViewSimples
        TIPOS_MATERIAL = Class_SolretorMaterial.Tipo.GetView("")
        CarregarTiposMaterial()
        FORMATOS = Class_SolretorFormato.GetViewSimples
        CarregarFormatos()
    End Sub

#End Region

#Region " EVENTOS GERAIS "

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared Popup handler for the numeric editors. It disables buttons in the popup window by
    ''' their position in its control collection.
    ''' </summary>
    Private Sub TXTs_NUMBER_Popup(sender As Object, e As EventArgs) Handles txtPessoas.Popup, txtTempoPeca.Popup, txtTempoSetup.Popup, txtQtdMinRent.Popup, txtCusto.Popup, txtD1.Popup, txtD4.Popup, txtD3.Popup, txtD2.Popup, txtD4_Corte.Popup, txtQtdPecas.Popup, txtD3_Corte.Popup, txtD2_Corte.Popup, txtD1_Corte.Popup, txtTolerancia.Popup

#Disable Warning IDE1006 ' Estilos de Nomenclatura
        Dim usercontrols As Control.ControlCollection = CType(sender, DevExpress.Utils.Win.IPopupControl).PopupWindow.Controls
#Enable Warning IDE1006 ' Estilos de Nomenclatura

#Disable Warning IDE1006 ' Estilos de Nomenclatura
        ' Fixed positions of the buttons to disable. txtQtdPecas also disables position 17.
        Dim array As New List(Of Integer)(New Integer() {2, 3, 4, 5, 13, 22, 23, 24})
#Enable Warning IDE1006 ' Estilos de Nomenclatura

        If sender Is txtQtdPecas Then
            array.Add(17)
        End If

        With usercontrols
            For i As Integer = 0 To .Count - 1

                ' Every control in the popup window is cast to SimpleButton, so a control of any
                ' other type would make the cast throw.
                Dim ctrl As SimpleButton = CType(usercontrols(i), SimpleButton)

                If array.Contains(i) Then
                    ctrl.Enabled = False
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' The page title comes from the page's Tag. The back button and the component label are hidden
    ''' on the first page, and the next button is hidden on tnpCorte.
    ''' </summary>
    Private Sub XtraTabControl1_SelectedPageChanged(sender As Object, e As TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged
        Dim tab As XtraTabPage = XtraTabControl1.SelectedTabPage
        If tab Is Nothing Then
            lblTituloTab.Text = ""
        Else
            lblTituloTab.Text = tab.Tag
        End If

        btnAnterior.Visible = (XtraTabControl1.SelectedTabPageIndex <> 0)
        btnProximo.Visible = (XtraTabControl1.SelectedTabPage IsNot tnpCorte)
        lblComponente.Visible = (XtraTabControl1.SelectedTabPageIndex <> 0)
    End Sub

    ''' <summary>
    ''' Advancing stops on tnpCorte. On tnpMaterial it also needs a component name in lblComponente,
    ''' which CarregarGrelhaDimensoes later reads as the article code.
    ''' </summary>
    Private Sub btnProximo_Click(sender As Object, e As EventArgs) Handles btnProximo.Click
        If XtraTabControl1.SelectedTabPage Is tnpCorte Then
            btnProximo.Visible = False
            Exit Sub
        ElseIf XtraTabControl1.SelectedTabPage Is tnpMaterial Then
            If String.IsNullOrWhiteSpace(lblComponente.Text) Then
                Exit Sub
            End If
        End If
        XtraTabControl1.SelectedTabPageIndex += 1
    End Sub

    ''' <summary>
    ''' On the first page the button hides itself rather than moving to a negative index.
    ''' </summary>
    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        If XtraTabControl1.SelectedTabPageIndex = 0 Then
            btnAnterior.Visible = False
            Exit Sub
        End If
        XtraTabControl1.SelectedTabPageIndex -= 1
    End Sub

#End Region

#Region " EVENTOS GRELHAS "

    ''' <summary>
    ''' A negative handle means no operation is focused, so the operation panels are disabled and
    ''' equipment is reloaded.
    ''' </summary>
    Private Sub gc_tvOperacoes_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gc_tvOperacoes.FocusedRowChanged
        If e.FocusedRowHandle < 0 Then
            pnlNavegacao.Enabled = False
            lblNomeOperacao.Text = String.Empty
            pnlDadosOperacao.Enabled = False
            tabPaneOperacao.Enabled = False
            pnlBotoesOperacao.Enabled = False
            CarregarEquipamentos()
        Else
            ' The navigation panel is usable only for operations whose Existente value is true.
            pnlNavegacao.Enabled = CBool(gc_tvOperacoes.GetFocusedRowCellValue("Existente"))
            pnlDadosOperacao.Enabled = True
            tabPaneOperacao.Enabled = True
            pnlBotoesOperacao.Enabled = True
            LimparDados(False)
            CarregarDadosOperacao()

            ' The general cut grid is reloaded for the focused article, without a transaction.
            Dim codArtigo As String = gc_tvArtigos.GetFocusedRowCellValue("CodArtigo")
            CarregarGrelhaCorteGeral(codArtigo, Nothing, Nothing)

        End If
    End Sub

    ''' <summary>
    ''' Changing the material type clears the focused format and the cut tab. The quality grid is
    ''' emptied when no type is focused, because qualities are loaded for the focused type.
    ''' </summary>
    Private Sub gc_tvTipoMaterial_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gc_tvTipoMaterial.FocusedRowChanged
        gc_tvFormatos.FocusInvalidRow()
        AtualizarNomeComponente()

        LimparTabCorte()

        If e.FocusedRowHandle < 0 Then
            gcQualidade.DataSource = Nothing
        Else
            CarregarQualidades()
        End If
    End Sub

    Private Sub gc_tvQualidade_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gc_tvQualidade.FocusedRowChanged
        AtualizarNomeComponente()
        LimparTabCorte()
    End Sub

    Private Sub gc_tvFormatos_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gc_tvFormatos.FocusedRowChanged
        AtualizarNomeComponente()
        LimparTabCorte()
        AtualizarNomesDimensoes()
    End Sub

    ''' <summary>
    ''' A negative handle clears all data. Otherwise the article's data is loaded, then its
    ''' operations.
    ''' </summary>
    Private Sub gc_tvArtigos_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gc_tvArtigos.FocusedRowChanged
        If e.FocusedRowHandle < 0 Then
            LimparDados(True)
        Else
            CarregarDadosArtigo()
            CarregarOperacoes()
        End If
    End Sub

    ''' <summary>
    ''' Tiles of operations whose Existente value is true are LightSteelBlue and the rest are white.
    ''' Negative handles are skipped.
    ''' </summary>
    Private Sub gc_tvOperacoes_ItemCustomize(sender As Object, e As DevExpress.XtraGrid.Views.Tile.TileViewItemCustomizeEventArgs) Handles gc_tvOperacoes.ItemCustomize
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        Dim existente As Boolean = CBool(gc_tvOperacoes.GetRowCellValue(e.RowHandle, "Existente"))
        If existente Then
            e.Item.AppearanceItem.Normal.BackColor = Color.LightSteelBlue
        Else
            e.Item.AppearanceItem.Normal.BackColor = Color.White
        End If
    End Sub

#End Region

#Region " EVENTOS PAINEL ARTIGO"

    Private Sub gbTipoMat_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles gbTipoMat.CustomButtonClick
        MATERIAIS = Class_SolretorMaterial.GetViewSimples
        CarregarTiposMaterial()
    End Sub

    ''' <summary>
    ''' After TIPOS_MATERIAL is refreshed, qualities are reloaded only when a material type is
    ''' focused, matching the focus handler's rule.
    ''' </summary>
    Private Sub gbQualidade_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles gbQualidade.CustomButtonClick
        TIPOS_MATERIAL = Class_SolretorMaterial.Tipo.GetView("")
        If gc_tvTipoMaterial.FocusedRowHandle >= 0 Then
            CarregarQualidades()
        End If
    End Sub

    Private Sub gbFormato_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles gbFormato.CustomButtonClick
        FORMATOS = Class_SolretorFormato.GetViewSimples
        CarregarFormatos()
    End Sub

#End Region

#Region " EVENTOS PAINEL OPERACAO "

    Private Sub btnGravarOperacao_Click(sender As Object, e As EventArgs) Handles btnGravarOperacao.Click
        GravarOperacao()
    End Sub

    ''' <summary>
    ''' Moves to the next page only when GravarOperacao reports success.
    ''' </summary>
    Private Sub btnAdicionarMaterial_Click(sender As Object, e As EventArgs) Handles btnAdicionarMaterial.Click
        If GravarOperacao() Then
            XtraTabControl1.SelectedTabPageIndex += 1
        End If
    End Sub

#End Region

#Region " EVENTOS PAINEL MATERIAL "

#End Region

#Region " EVENTOS CORTE "

    ''' <summary>
    ''' Marking the operation as external zeroes and locks the people and time editors. Unchecking
    ''' unlocks them but does not restore the earlier values.
    ''' </summary>
    Private Sub chkExterna_CheckedChanged(sender As Object, e As EventArgs) Handles chkExterna.CheckedChanged
        If chkExterna.Checked Then
            txtPessoas.Value = 0
            txtPessoas.Enabled = False
            txtTempoPeca.Value = 0
            txtTempoPeca.Enabled = False
            txtTempoSetup.Value = 0
            txtTempoSetup.Enabled = False
        Else
            txtPessoas.Enabled = True
            txtTempoPeca.Enabled = True
            txtTempoSetup.Enabled = True
        End If
    End Sub

    Private Sub txtObsOperacao_DoubleClick(sender As Object, e As EventArgs) Handles txtObsOperacao.DoubleClick
        Class_SolretorGlobais.callTeclado(sender, False)
    End Sub

#End Region

End Class
