' Sets up editing and validation for two DevExpress grid views on the form: an articles view and a
' details view whose new rows take dimension values from the focused article. Lookup editors for
' the code and unit columns are built each time a cell is edited, and the article lookup reloads
' its list on every popup. That list comes from either the stock list or a customer order line.
' Changing an article code refills its description, purchase unit and ordered article. Cell and
' row validation enforce positive quantities, a unit, a limit date that is not in the past and
' matching dimensions. The details handlers read the focused article row, so they depend on which
' article is focused.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FormRequisicoes
    Inherits System.Windows.Forms.Form

#Region "Grids"

#Region "Artigos"

    ''' <summary>
    ''' Builds a new lookup editor every time a code or unit cell goes into edit mode, so each edit
    ''' starts from freshly loaded data. Other columns keep their default editor.
    ''' </summary>
    Private Sub gc_gvArtigos_CustomRowCellEditForEditing(sender As Object, e As CustomRowCellEditEventArgs) Handles gc_gvArtigos.CustomRowCellEditForEditing

        If e.Column Is gc_gvArtigos.Columns("Código") Then
            Dim repoGLArtigo As New RepositoryItemGridLookUpEdit
            With repoGLArtigo
                .DataSource = Class_SolretorArtigo.GetListaView()
                .ValueMember = "Código"
                .DisplayMember = "Descrição"
                .NullText = "Selecione um Artigo..."
                .ShowFooter = False
                .View.OptionsView.ShowIndicator = False
                .BestFitMode = BestFitMode.BestFitResizePopup
                .View.OptionsView.ColumnAutoWidth = False
                .View.OptionsView.EnableAppearanceEvenRow = True
                .View.OptionsView.ShowAutoFilterRow = True
                ' The handler swaps this editor's data source on every popup, so the list set
                ' above serves only until the first popup.
                AddHandler .QueryPopUp, AddressOf glueRepoArtigos_QueryPopup
                .PopulateViewColumns()
            End With
            e.RepositoryItem = repoGLArtigo
        ElseIf e.Column Is gc_gvArtigos.Columns("Un.") Then
            Dim glueUnidades As New RepositoryItemGridLookUpEdit
            With glueUnidades
                .DataSource = Class_Erp_Unidade.GetView(Nothing, Nothing)
                .ValueMember = "Código"
                .DisplayMember = "Descrição"
                .NullText = "Selecione uma Unidade..."
                .ShowFooter = False
                .View.OptionsView.ShowIndicator = False
                .BestFitMode = BestFitMode.BestFitResizePopup
                .View.OptionsView.ColumnAutoWidth = False
                .View.OptionsView.EnableAppearanceEvenRow = True
                .View.OptionsView.ShowAutoFilterRow = True
                .PopulateViewColumns()
            End With
            e.RepositoryItem = glueUnidades
        End If
    End Sub

    ''' <summary>
    ''' Picks the article list from the focused row's order reference. A blank "Nº Encomenda"
    ''' becomes "STOCK", and a DBNull position becomes Nothing.
    ''' </summary>
    Private Sub glueRepoArtigos_QueryPopup(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim glue As GridLookUpEdit = sender

        Dim Doc As String = If(String.IsNullOrWhiteSpace(gc_gvArtigos.GetFocusedRowCellValue("Nº Encomenda")), "STOCK", gc_gvArtigos.GetFocusedRowCellValue("Nº Encomenda"))
        Dim Pos As Int32? = If(IsDBNull(gc_gvArtigos.GetFocusedRowCellValue("Pos. Enc.")), Nothing, gc_gvArtigos.GetFocusedRowCellValue("Pos. Enc."))

        ' The row counts as stock only when the resolved document text equals the destination
        ' lookup's NullText. Otherwise the components of order line Doc/Pos are listed.
        Dim isStock As Boolean = (Doc = glueDocsDestino.Properties.NullText)

        glue.Properties.DataSource = If(isStock, Class_SolretorArtigo.GetListaView(), Class_SolretorEncomendaCliente.GetListaLinhaComponentesView(Doc, Pos))

        ' Order-line lists also show an "Artigo" column. In both cases the description is
        ' displayed and the component is the value.
        If isStock Then
            Class_SolretorGlobais.TratarGlue(glue, "Descrição", "Componente", New Dictionary(Of String, String) From {
                {"Componente", "Componente"},
                {"Descrição", "Descrição"}
            })
        Else
            Class_SolretorGlobais.TratarGlue(glue, "Descrição", "Componente", New Dictionary(Of String, String) From {
                {"Artigo", "Artigo"},
                {"Componente", "Componente"},
                {"Descrição", "Descrição"}
            })
        End If
    End Sub

    Private Sub gc_gvArtigos_EditFormPrepared(sender As Object, e As EditFormPreparedEventArgs) Handles gc_gvArtigos.EditFormPrepared
        ' The position number comes from GetNovaPosicao when the row is created, so the edit form
        ' shows it but does not let it be changed.
        e.BindableControls("Posição").Enabled = False
    End Sub

    Private Sub gc_gvDetalhes_EditFormPrepared(sender As Object, e As EditFormPreparedEventArgs) Handles gc_gvDetalhes.EditFormPrepared
        e.BindableControls("Linha").Enabled = False
    End Sub

    Private Sub gc_gvArtigos_EditFormShowing(sender As Object, e As EditFormShowingEventArgs) Handles gc_gvArtigos.EditFormShowing
        ' Rows marked "Eliminado" cannot be opened in the edit form.
        Dim eliminado As Boolean = gc_gvArtigos.GetRowCellValue(e.RowHandle, "Eliminado")

        e.Allow = Not eliminado
    End Sub

    Private Sub gc_gvDetalhes_EditFormShowing(sender As Object, e As EditFormShowingEventArgs) Handles gc_gvDetalhes.EditFormShowing
        ' Uses the focused article's deleted flag, so no detail line can be edited while its
        ' article is marked deleted.
        Dim eliminado As Boolean = gc_gvArtigos.GetFocusedRowCellValue("Eliminado")

        e.Allow = Not eliminado
    End Sub

    Private Sub gc_gvArtigos_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles gc_gvArtigos.InitNewRow
        ' New article rows start undeleted and inherit the document and position currently
        ' selected in the destination controls.
        gc_gvArtigos.SetRowCellValue(e.RowHandle, "Posição", GetNovaPosicao)
        gc_gvArtigos.SetRowCellValue(e.RowHandle, "Eliminado", False)
        gc_gvArtigos.SetRowCellValue(e.RowHandle, "Nº Encomenda", glueDocsDestino.Text)
        gc_gvArtigos.SetRowCellValue(e.RowHandle, "Pos. Enc.", txtPosDocDestino.EditValue)
    End Sub

    Private Sub gc_gvDetalhes_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles gc_gvDetalhes.InitNewRow
        ' Detail rows get their line number from GetNovaLinha, and their dimension values come
        ' from the focused article's code via GetDimensoes.
        gc_gvDetalhes.SetRowCellValue(e.RowHandle, "Linha", GetNovaLinha())

        Dim CodArtigo As String = gc_gvArtigos.GetFocusedRowCellValue("Código")
        Dim Dimensoes(5) As Decimal

        Class_SolretorArtigo.Dimensao.GetDimensoes(CodArtigo, Dimensoes, CDqtd, Nothing, Nothing)

        Dim u As Int32 = 0
        ' Dimension columns are filled in the order they appear in the Columns collection: the
        ' first one gets Dimensoes(0), the next Dimensoes(1), and so on. Non-dimension columns do
        ' not advance the counter.
        For Each col As GridColumn In gc_gvDetalhes.Columns
            If Not Class_SolretorArtigo.Dimensao.IsColDimensao(col.FieldName) Then Continue For

            gc_gvDetalhes.SetRowCellValue(e.RowHandle, col, Dimensoes(u))
            u += 1
        Next
    End Sub

    Private Sub gc_gvArtigos_ValidatingEditor(sender As Object, e As BaseContainerValidateEditorEventArgs) Handles gc_gvArtigos.ValidatingEditor
        Dim view As ColumnView = sender
        ' In the edit form the event args carry the column. Inline editing falls back to the
        ' focused column.
        Dim col As GridColumn = If(TryCast(e, EditFormValidateEditorEventArgs)?.Column, view.FocusedColumn)

        ' No dimension check is made when the focused row handle is -2147483647.
        Dim EstouNaListagem As Boolean = (gc_gvArtigos.FocusedRowHandle = -2147483647)

        If col.FieldName = "Código" Then
            If EstouNaListagem Then Return

            ' Compares dimensions of the old code, still in the row, against the new code in
            ' e.Value before the change is accepted.
            Dim DadoCodigoAntigo As String = gc_gvArtigos.GetFocusedRowCellValue("Código")
            Dim DadoCodigo As String = e.Value

            Dim Dimensoes(5) As Decimal
            Class_SolretorArtigo.Dimensao.GetDimensoes(DadoCodigo, Dimensoes, 8, Nothing, Nothing)

            Dim Codigos As New List(Of String)
            ' Collects the dimension codes of the new article. A dimension is included only if its
            ' value is above zero and it has a non-blank code. Dimension numbers are 1-based,
            ' hence d + 1.
            For d As Int32 = 0 To Dimensoes.Length - 1
                If Dimensoes(d) <= 0 Then Continue For

                Dim codigo As String = Class_SolretorArtigo.Dimensao.GetCodigoDimensao(DadoCodigo, d + 1, Nothing, Nothing)
                If String.IsNullOrWhiteSpace(codigo) Then Continue For

                Codigos.Add(codigo)
            Next

            Dim CodigosDimensao As New List(Of String)
            For Each col_det As GridColumn In gc_gvDetalhes.Columns
                If Not Class_SolretorArtigo.Dimensao.IsColDimensao(col_det.FieldName) Then Continue For

                ' Takes the second character of the field name as the dimension number. For
                ' example, a name whose first two characters are "D3" yields 3.
                Dim nDim As Int32 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(col_det.FieldName, 2), 1)
                Dim codigo As String = Class_SolretorArtigo.Dimensao.GetCodigoDimensao(DadoCodigoAntigo, nDim, Nothing, Nothing)

                If String.IsNullOrWhiteSpace(codigo) Then Continue For

                CodigosDimensao.Add(codigo)
            Next

            ' The new code is rejected when the old article has dimension codes and the count
            ' differs. For example, old codes {A, B} and new {A} gives 2 against 1, so it fails.
            ' With equal counts, every old code must appear in the new list. An old article with
            ' no dimension codes accepts any new one.
            If CodigosDimensao.Count <> 0 AndAlso CodigosDimensao.Count <> Codigos.Count Then
                e.Valid = False
                e.ErrorText = "Não é possível alterar para um artigo com dimensões diferentes."
            Else
                For Each Codigo As String In CodigosDimensao
                    If Not Codigos.Contains(Codigo) Then
                        e.Valid = False
                        e.ErrorText = "Não é possível alterar para um artigo com dimensões diferentes."
                    End If
                Next
            End If
        ElseIf col.FieldName = "Qtd." Then
            Dim ValorQtd As Decimal = 0

            Try
                ' Both "." and "," are replaced by the system decimal separator before the
                ' implicit Decimal conversion. With "," as separator, "2.5" becomes "2,5" and
                ' gives 2.5. Text that will not convert, and any value of zero or less, is caught
                ' and marked invalid.
                ValorQtd = e.Value.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
                If ValorQtd <= 0 Then Throw New Exception
            Catch ex As Exception
                e.Valid = False
                e.ErrorText = "Quantidade não válida."
            End Try
        ElseIf col.FieldName = "Un." Then
            ' A blank unit is rejected during the edit, not just when the row is saved.
            If String.IsNullOrWhiteSpace(e.Value) Then
                e.Valid = False
                e.ErrorText = "Selecione uma unidade."
            End If
        End If
    End Sub

    Private Sub gc_gvArtigos_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gc_gvArtigos.CellValueChanged
        If e.Column.FieldName <> "Código" Then Return

        ' Uses the same stock rule as the lookup popup, but takes the document from the
        ' destination lookup's text instead of the row.
        Dim doc As String = If(String.IsNullOrWhiteSpace(glueDocsDestino.Text), "STOCK", glueDocsDestino.Text)
        Dim isStock As Boolean = (doc = glueDocsDestino.Properties.NullText)

        Dim descricao As String = String.Empty
        Dim Un As String = String.Empty

        ' Clearing the code blanks the description and unit. Otherwise both are looked up for the
        ' new code, with the unit taken as the article's purchase unit.
        If e.Value Is Nothing OrElse String.IsNullOrWhiteSpace(e.Value) Then
            descricao = String.Empty
        Else
            descricao = Class_SolretorArtigo.GetDescricao(e.Value, Nothing, Nothing)
            Un = Class_SolretorArtigo.GetUnidadeCompra(e.Value, Nothing, Nothing)
        End If

        gc_gvArtigos.SetRowCellValue(e.RowHandle, "Descrição", descricao)
        gc_gvArtigos.SetRowCellValue(e.RowHandle, "Un.", Un)

        ' For stock rows the ordered article is the chosen code itself. For order rows it is the
        ' article of the order line given by the position box.
        If isStock Then
            gc_gvArtigos.SetRowCellValue(e.RowHandle, "Artigo Encomendado", e.Value)
        Else
            Dim Pos As Integer? = CInt(txtPosDocDestino.EditValue)

            Dim artigo_enc As String = Class_SolretorEncomendaCliente.GetArtigo(doc, Pos.Value)
            gc_gvArtigos.SetRowCellValue(e.RowHandle, "Artigo Encomendado", artigo_enc)
        End If
    End Sub

    ''' <summary>
    ''' Checks the whole row on save, stopping at the first failure so only one error text is shown.
    ''' Checks run in order: code, quantity, unit, then limit date.
    ''' </summary>
    Private Sub gc_gvArtigos_ValidateRow(sender As Object, e As ValidateRowEventArgs) Handles gc_gvArtigos.ValidateRow
        'ARTIGO
        If IsDBNull(e.Row("Código")) OrElse String.IsNullOrWhiteSpace(e.Row("Código")) Then
            e.Valid = False
            e.ErrorText = "Artigo não válido."
            Return
        End If

        'QUANTIDADE
        Dim Quantidade As Decimal = 0
        Try
            ' Uses the same separator replacement as editor validation. A null or non-numeric
            ' quantity fails conversion and gets the same message as zero.
            Quantidade = e.Row("Qtd.").ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
            If Quantidade <= 0 Then Throw New Exception
        Catch ex As Exception
            e.Valid = False
            e.ErrorText = "Quantidade deve ser superior a 0."
            Return
        End Try

        'UNIDADE
        If IsDBNull(e.Row("Un.")) OrElse String.IsNullOrWhiteSpace(e.Row("Un.")) Then
            e.Valid = False
            e.ErrorText = "Unidade não válida."
            Return
        End If

        'DATA LIMITE
        If Not IsDBNull(e.Row("Data Limite")) AndAlso Not String.IsNullOrWhiteSpace(e.Row("Data Limite")) Then
            ' A limit date earlier than today fails. Today itself passes because Date.Today has no
            ' time part. For example, yesterday compared with today gives a positive result and is
            ' rejected.
            If Date.Compare(Date.Today, e.Row("Data Limite")) > 0 Then
                e.Valid = False
                e.ErrorText = "Impossível selecionar data anterior ao dia atual."
                Return
            Else
                'Tudo OK
            End If
        Else
            'Está Vazio, tudo OK
        End If
    End Sub

    ''' <summary>
    ''' Detail quantities must be above zero. Dimension columns allow zero but reject negative or
    ''' non-numeric values.
    ''' </summary>
    Private Sub gc_gvDetalhes_ValidatingEditor(sender As Object, e As BaseContainerValidateEditorEventArgs) Handles gc_gvDetalhes.ValidatingEditor
        Dim view As ColumnView = sender
        Dim col As GridColumn = If(TryCast(e, EditFormValidateEditorEventArgs)?.Column, view.FocusedColumn)

        If col.FieldName = "Qtd." Then
            Dim ValorQtd As Decimal = 0

            Try
                ValorQtd = e.Value.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
                If ValorQtd <= 0 Then Throw New Exception
            Catch ex As Exception
                e.Valid = False
                e.ErrorText = "Quantidade não válida."
            End Try
        ElseIf Class_SolretorArtigo.Dimensao.IsColDimensao(col.FieldName) Then
            Dim ValorQtd As Decimal = 0

            Try
                ValorQtd = e.Value.ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
                If ValorQtd < 0 Then Throw New Exception
            Catch ex As Exception
                e.Valid = False
                e.ErrorText = "Valor não válido."
            End Try
        End If
    End Sub

    ''' <summary>
    ''' On save only the detail quantity is checked again. Dimension values rely on the editor check
    ''' alone.
    ''' </summary>
    Private Sub gc_gvDetalhes_ValidateRow(sender As Object, e As ValidateRowEventArgs) Handles gc_gvDetalhes.ValidateRow
        Dim Quantidade As Decimal = 0

        Try
            Quantidade = e.Row("Qtd.").ToString.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
            If Quantidade <= 0 Then Throw New Exception
        Catch ex As Exception
            e.Valid = False
            e.ErrorText = "Quantidade deve ser superior a 0."
            Return
        End Try
    End Sub

#End Region

#End Region

End Class
