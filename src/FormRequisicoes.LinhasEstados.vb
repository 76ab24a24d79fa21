' Drives a requisition document screen. It loads the dimension details of the focused article into
' a second grid, locks or unlocks the form for cancelled or active documents, resets the form for
' a new document, saves the header and lines, and handles line removal, state changes and
' navigation between documents. TimeStampCab is shared state: while it is Nothing the document
' counts as new. DictDetalhes holds detail tables keyed by article position, and Gravar reads it
' for every line. After a successful save the timestamp is refreshed before the state change,
' because IsEstadoAlterado refuses new documents.
Imports BEPlatEngine
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Taskbar.Core
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout


Partial Public Class FormRequisicoes
    Inherits Form

    'DX 18

    Private Sub CarregarDetalhes()

        Dim numDoc As String = txtNumeroDoc.Text
        Dim index As Integer = 0
        Dim codArtigo As String = String.Empty
        ' index is the article's "Posição" value, not the row handle, and it is the key into
        ' DictDetalhes. With no focused row, index stays 0 and codArtigo stays empty.
        If (gc_gvArtigos.FocusedRowHandle >= 0) Then index = gc_gvArtigos.GetFocusedRowCellValue("Posição") : codArtigo = gc_gvArtigos.GetFocusedRowCellValue("Código")

        ' The details group box can only be used when the article has a format.
        Dim hasFormato As Boolean = Class_SolretorArtigo.HasFormato(codArtigo)
        gbDetalhes.Enabled = hasFormato

        ' Without a format the grid is unbound and every column is dropped, so no dimension
        ' columns from a previous article remain.
        If Not hasFormato Then
            gcDetalhes.DataSource = Nothing
            gc_gvDetalhes.Columns.Clear()
            Return
        Else
            ' Details are cached per position. PopulateColumns rebuilds the columns from the bound
            ' table, and the loop below then adjusts them.
            If DictDetalhes.ContainsKey(index) Then
                gcDetalhes.DataSource = DictDetalhes(index)
                gc_gvDetalhes.PopulateColumns()
            Else
                gcDetalhes.DataSource = Nothing
                ' The loop runs backwards so that RemoveAt does not shift the indexes of columns
                ' still to be visited. Only dimension columns are removed; other columns stay.
                For i As Integer = gc_gvDetalhes.Columns.Count - 1 To 0 Step -1
                    If Class_SolretorArtigo.Dimensao.IsColDimensao(gc_gvDetalhes.Columns(i).FieldName) Then
                        gc_gvDetalhes.Columns.RemoveAt(i)
                    End If
                Next
                Return
            End If
        End If

        ' Number of the dimension that counts toward stock. Each column key is compared with it
        ' further down.
        Dim Codigo_Dimensao_Stock As Integer = Class_SolretorFormato.Dimensao.GetDimensaoStock(codArtigo, Nothing, Nothing)
        Dim nrDims = Convert.ToInt32(Class_SolretorArtigo.Dimensao.GetNumDimensoes(codArtigo))

        ' An article with zero dimensions gets an empty, column-less grid, just as an article
        ' without a format does.
        If nrDims = 0 Then
            gcDetalhes.DataSource = Nothing
            gc_gvDetalhes.Columns.Clear()
            Return
        End If

        Dim xgCol As DevExpress.XtraGrid.Columns.GridColumn

        For Each xgCol In gc_gvDetalhes.Columns()

            ' "Qtd." and "Linha" are not dimension columns and keep their default setup.
            If xgCol.FieldName = "Qtd." OrElse xgCol.FieldName = "Linha" Then Continue For

            ' Every other field name is read as one leading character followed by the dimension
            ' number, e.g. "D2" gives key 2. A name whose tail is not numeric makes CInt throw.
            Dim key = CInt(xgCol.FieldName.Substring(1))
            ' The format code does not depend on the column, so every iteration fetches the same
            ' value.
            Dim strCodFormato = Class_SolretorArtigo.GetFormato(codArtigo, Nothing, Nothing)

            ' Example: an article with 2 dimensions and a column keyed 3 means that column is
            ' hidden.
            If key > nrDims Then                'todas as dimensoes q superar o num de dims é escondido
                xgCol.Visible = False
            Else
                'nome
                Dim strCodDimensao = Class_SolretorFormato.Dimensao.GetCodigo(strCodFormato, key)
                Dim formula = Class_SolretorFormato.Dimensao.GetFormula(strCodFormato, strCodDimensao)
                ' A dimension with a formula becomes a computed column through UnboundExpression.
                ' It is also kept out of the edit form, so its value cannot be typed in.
                Dim hasFormula = Not String.IsNullOrWhiteSpace(formula)
                Dim isCodDimStock = (Codigo_Dimensao_Stock = key)

                ' The caption combines the key and the dimension name, e.g. "D2 - " followed by
                ' the name of dimension 2.
                xgCol.Caption = "D" & key & " - " & Class_SolretorArtigo.Dimensao.GetNomeDimensao(codArtigo, key)
                If hasFormula Then
                    xgCol.UnboundExpression = formula
                    xgCol.OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False
                End If

                ' ValidarQtdsDetalhes finds the stock column by its "STOCK" tag. The summary is of
                ' Custom type, so its value comes from the view's custom summary calculation
                ' rather than a built-in sum.
                If (isCodDimStock) Then
                    xgCol.Tag = "STOCK"
                    xgCol.Summary.Clear()
                    xgCol.Summary.Add(DevExpress.Data.SummaryItemType.Custom, xgCol.FieldName, "{0}")
                Else
                    ' The tag is reset so that a column that was the stock dimension for an
                    ' earlier article is not picked up again.
                    xgCol.Tag = Nothing
                End If
            End If
        Next

        ' This must run after the tagging above, so the validation sees the current stock column.
        ValidarQtdsDetalhes()

        gc_gvDetalhes.BestFitColumns()
        gc_gvDetalhes.LayoutChanged()

    End Sub

    ''' <summary>
    ''' Locks every editing control and both grids; chkAnulado calls it when the document is marked
    ''' as cancelled.
    ''' </summary>
    Private Sub DocumentoAnulado()
        glueTiposDoc.Enabled = False
        txtNumDocExterno.Enabled = False
        dtpDataDoc.Enabled = False
        glueEstados.Enabled = False
        meHist_Obs.Enabled = False
        btnAlterarEstado.Enabled = False
        gbDocDestino.Enabled = False
        gc_gvArtigos.OptionsBehavior.ReadOnly = True
        gc_gvDetalhes.OptionsBehavior.ReadOnly = True
        txtObs.Enabled = False
        btnGuardar.Enabled = False
        btnAnular.Enabled = False
    End Sub

    ''' <summary>
    ''' Reopens the form. The document type and destination stay editable only for new documents.
    ''' Saving depends on criar for new documents and on alterar for existing ones, and cancelling
    ''' needs both alterar and eliminar.
    ''' </summary>
    Private Sub DocumentoAtivo()
        glueTiposDoc.Enabled = IsNovo()
        txtNumDocExterno.Enabled = True
        dtpDataDoc.Enabled = True
        glueEstados.Enabled = True
        meHist_Obs.Enabled = True
        btnAlterarEstado.Enabled = True
        gbDocDestino.Enabled = IsNovo()
        gc_gvArtigos.OptionsBehavior.ReadOnly = False
        gc_gvDetalhes.OptionsBehavior.ReadOnly = False
        txtObs.Enabled = True
        btnGuardar.Enabled = If(IsNovo(), criar, alterar)
        btnAnular.Enabled = alterar AndAlso eliminar
    End Sub

    ''' <summary>
    ''' A document counts as new until Gravar stores the timestamp read back from the saved header.
    ''' </summary>
    Private Function IsNovo() As Boolean
        Return (TimeStampCab Is Nothing)
    End Function

    Private Sub LimparDocumento()
        ' The timestamp is cleared first so that DocumentoAtivo and the number generation below
        ' treat the form as a new document.
        TimeStampCab = Nothing
        DocumentoAtivo()
        SelecionarTipoDoc()
        ' This provisional number is built from the type code, today's year and the next free
        ' number. Gravar asks for a new number again at save time, using the year of the document
        ' date.
        txtNumeroDoc.Text = txtTipoDoc.Text & "-" & Class_SolretorRequisicao.GetStrNumero(CStr(Date.Today.Year), Class_SolretorRequisicao.GetNumeroNovo(Class_SolretorGlobais.ScrCharEmp, txtTipoDoc.Text, Date.Today.Year, Nothing, Nothing))
        txtNumDocExterno.Text = String.Empty
        txtEstado.Text = String.Empty
        meHist_Obs.EditValue = Nothing
        dtpDataDoc.Value = DateTime.Today
        glueDocsDestino.EditValue = Nothing
        txtPosDocDestino.EditValue = Nothing
        glueArtigos.EditValue = Nothing
        ' A fresh table replaces the old one, and DictDetalhes is cleared because its position
        ' keys would otherwise match lines of the new document.
        ArtigosRequisitados = New DataTable
        gcArtigos.DataSource = ArtigosRequisitados
        DictDetalhes.Clear()
        gcDetalhes.DataSource = Nothing
        gc_gvDetalhes.Columns.Clear()
        txtObs.Text = String.Empty
        gcEstados.DataSource = Nothing

        ControlaBotoesNavegacao()

        CarregarLinhas(True)
    End Sub

    ''' <summary>
    ''' Compares the total of the stock dimension in the details with the quantity on the focused
    ''' article line, and shows a warning on the stock column when they differ.
    ''' </summary>
    Private Sub ValidarQtdsDetalhes()

        'pesquisar a coluna de Stock
        Dim xgColStock As DevExpress.XtraGrid.Columns.GridColumn = Nothing

        For Each xgCol As DevExpress.XtraGrid.Columns.GridColumn In gc_gvDetalhes.Columns
            If xgCol.Tag = "STOCK" Then
                xgColStock = xgCol
                Exit For
            End If
        Next

        ' Without a stock column there is nothing to compare, and any existing column errors are
        ' left as they are.
        If xgColStock Is Nothing Then Return

        Dim codArtigo = CStr(gc_gvArtigos.GetFocusedRowCellValue("Código"))
        Dim qtdDoc = CDec(gc_gvArtigos.GetFocusedRowCellValue("Qtd."))
        ' An empty summary value is treated as a total of 0.
        Dim qtdDetalhes = CDec(If(xgColStock.SummaryItem.SummaryValue, 0))

        Dim unidadeBaseDim As String = Class_SolretorArtigo.Dimensao.GetUnidadeDimStock(codArtigo, Nothing, Nothing)
        Dim unidadeStock As String = Class_SolretorArtigo.GetUnidadeStock(codArtigo, Nothing, Nothing)

        ' Units are compared without regard to case. The detail total is converted into the
        ' article's stock unit only when the two units differ.
        If unidadeStock.ToUpper <> unidadeBaseDim.ToUpper Then
            qtdDetalhes = Class_Erp_Unidade.Conversao.Converter(unidadeBaseDim, unidadeStock, qtdDetalhes, Nothing, Nothing)
        End If

        ' The comparison is exact on decimals, so any remainder after conversion raises the
        ' warning. The format shows up to 25 decimals without trailing zeros.
        If qtdDoc <> qtdDetalhes Then
            gc_gvDetalhes.SetColumnError(xgColStock, "A soma das quantidades (" & qtdDetalhes.ToString("0.#########################") & " " & unidadeStock & ") difere da quantidade definida na linha do artigo.", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Warning)
        Else
            ' ClearColumnErrors removes the errors from every column in the view, not only the
            ' stock column.
            gc_gvDetalhes.ClearColumnErrors()
        End If

    End Sub

    Private Sub Gravar()

        ' Rows flagged as Eliminado still count here, because they stay in the grid and are saved
        ' with the flag set.
        If gc_gvArtigos.RowCount = 0 Then
            MsgBox("Impossível gravar documento de requisição sem artigos requisitados.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            Return
        End If

        Dim obj As New Class_SolretorRequisicao

        With obj
            .CodEmp = Class_SolretorGlobais.ScrCharEmp
            .TipoDoc = txtTipoDoc.Text
            .Ano = dtpDataDoc.Value.Year

            If IsNovo() Then
                ' A new document gets its number only now, for the year of the chosen date.
                .Numero = Class_SolretorRequisicao.GetNumeroNovo(.CodEmp, .TipoDoc, .Ano, Nothing, Nothing)
            Else
                ' For an existing document the number is the last four characters of the displayed
                ' text, e.g. a text ending in "0012" gives 12. The year comes from the date
                ' picker.
                .Numero = CInt(Strings.Right(txtNumeroDoc.Text, 4))
            End If

            .Numero_Str = .TipoDoc & "-" & Class_SolretorRequisicao.GetStrNumero(.Ano, .Numero)
            .Data = dtpDataDoc.Value
            ' With no destination chosen, the picker's NullText is stored; otherwise the "Nº
            ' Encomenda" of the selected row is used.
            .NumDocDestino = If(String.IsNullOrWhiteSpace(CStr(glueDocsDestino.EditValue)), glueDocsDestino.Properties.NullText, glueDocsDestino.GetSelectedDataRow()("Nº Encomenda"))
            ' An empty position editor becomes 0 through CInt.
            .PosDocDestino = CInt(txtPosDocDestino.EditValue)

            .Observacoes = txtObs.Text
            .UpdateStamp = TimeStampCab
            ' Rows are read by visible index, so the view's current filter and sort decide which
            ' lines are sent and in what order.
            For i As Integer = 0 To gc_gvArtigos.RowCount - 1
                Dim ln As New Class_SolretorRequisicao.Linha
                With ln
                    .Posicao = CInt(gc_gvArtigos.GetRowCellValue(i, "Posição"))
                    .CodArtigo = gc_gvArtigos.GetRowCellValue(i, "Código")
                    .DescArtigo = gc_gvArtigos.GetRowCellValue(i, "Descrição")
                    .Qtd = gc_gvArtigos.GetRowCellValue(i, "Qtd.")
                    .Unidade = gc_gvArtigos.GetRowCellValue(i, "Un.")
                    ' DBNull cells are turned into Nothing or an empty string, so the line object
                    ' never receives DBNull.
                    .DataLimite = If(IsDBNull(gc_gvArtigos.GetRowCellValue(i, "Data Limite")), Nothing, gc_gvArtigos.GetRowCellValue(i, "Data Limite"))
                    .NumDocPedidoCotacao = If(IsDBNull(gc_gvArtigos.GetRowCellValue(i, "Pedido Cotação")), "", gc_gvArtigos.GetRowCellValue(i, "Pedido Cotação"))
                    .CodPai = gc_gvArtigos.GetRowCellValue(i, "Artigo Encomendado")
                    .NumEncomenda = If(IsDBNull(gc_gvArtigos.GetRowCellValue(i, "Nº Encomenda")), glueDocsDestino.Properties.NullText, gc_gvArtigos.GetRowCellValue(i, "Nº Encomenda"))
                    .PosEncomenda = If(IsDBNull(gc_gvArtigos.GetRowCellValue(i, "Pos. Enc.")), Nothing, gc_gvArtigos.GetRowCellValue(i, "Pos. Enc."))
                    .Eliminado = gc_gvArtigos.GetRowCellValue(i, "Eliminado")
                    ' Each position must have an entry in DictDetalhes. Otherwise the indexer
                    ' throws KeyNotFoundException before anything is saved.
                    .Detalhes = DictDetalhes(.Posicao)
                End With
                .Linhas.Add(ln)
            Next
            ' When saving fails, only the message is shown; the number and timestamp keep their
            ' earlier values.
            If Not .grava(Nothing, Nothing) Then
                MsgBox(.message, MsgBoxStyle.Exclamation, "CYBEZO")
            Else
                txtNumeroDoc.Text = .Numero_Str

                ' Refreshing the timestamp makes IsNovo false. IsEstadoAlterado needs this,
                ' because it rejects documents that have not been saved.
                TimeStampCab = Class_SolretorRequisicao.GetTimeStamp(.CodEmp, .TipoDoc, .Ano, .Numero, Nothing, Nothing)

                If IsEstadoAlterado() Then
                    ' AlterarEstado checks IsEstadoAlterado again before it applies the change.
                    AlterarEstado()
                End If

                MsgBox("Documento gravado com sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "CYBEZO")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Returns the highest position plus one. Example: positions 1, 2 and 5 give 6, and an empty
    ''' grid gives 1. Rows flagged as deleted are still counted, so their positions are not reused.
    ''' </summary>
    Private Function GetNovaPosicao() As Integer
        Dim last As Integer = 0

        For i As Integer = 0 To gc_gvArtigos.RowCount - 1
            Dim pos = CInt(gc_gvArtigos.GetRowCellValue(i, "Posição"))
            If pos > last Then
                last = pos
            End If
        Next

        Return last + 1
    End Function

    ''' <summary>
    ''' Same rule for detail lines, based on the "Linha" column.
    ''' </summary>
    Private Function GetNovaLinha() As Integer
        Dim lnNova As Integer = 0

        For i As Integer = 0 To gc_gvDetalhes.RowCount - 1
            Dim ln = CInt(gc_gvDetalhes.GetRowCellValue(i, "Linha"))
            If ln > lnNova Then
                lnNova = ln
            End If
        Next

        Return lnNova + 1
    End Function

    Private Sub MenuContexto_CarregarArtigo(sender As Object, e As EventArgs)
        Dim itm = CType(sender, DXMenuItem)
        Dim codArtigo = CStr(itm.Tag)
    End Sub

    ''' <summary>
    ''' The menu item's Tag carries the row handle that the menu was opened on.
    ''' </summary>
    Private Sub MenuContexto_EliminarLinhaArtigos(sender As Object, e As EventArgs)
        Dim itm = CType(sender, DXMenuItem)
        Dim index = CInt(itm.Tag)

        EliminarLinhaArtigos(index)
    End Sub

    Private Sub MenuContexto_EliminarLinhaDetalhe(sender As Object, e As EventArgs)
        Dim itm = CType(sender, DXMenuItem)
        Dim index = CInt(itm.Tag)

        EliminarLinhaDetalhe(index)
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No (DefaultButton2). Unlike article lines, a detail line is
    ''' deleted from the view itself.
    ''' </summary>
    Private Function EliminarLinhaDetalhe(index As Integer) As Boolean
        Dim ln = CInt(gc_gvDetalhes.GetRowCellValue(index, "Linha"))
        If MsgBox("Remover linha " & ln & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CYBEZO") <> MsgBoxResult.Yes Then
            Return False
        End If

        gc_gvDetalhes.DeleteRow(index)
        gc_gvDetalhes.LayoutChanged()

        Return True
    End Function

    ''' <summary>
    ''' Article lines are only flagged as Eliminado, so Gravar still sends them along with the flag.
    ''' </summary>
    Private Function EliminarLinhaArtigos(index As Integer) As Boolean
        Dim pos = CInt(gc_gvArtigos.GetRowCellValue(index, "Posição"))
        If MsgBox("Remover posição " & pos & "?", MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then
            Return False
        End If

        'marcar como eliminado
        gc_gvArtigos.SetRowCellValue(index, "Eliminado", True)
        Return True
    End Function

    Private Sub CarregarDocumentosDestino()
        glueDocsDestino.Properties.DataSource = Class_SolretorEncomendaCliente.GetEncomendasView("")

        Dim columns = New Dictionary(Of String, String) From {
            {"Nº Encomenda", "Nº Encomenda"},
            {"Posição", "Posição"},
            {"Nº Externo", "Nº Externo"},
            {"Data", "Data"},
            {"Inativo", "Inativo"}
            }

        Class_SolretorGlobais.TratarGlue(glueDocsDestino, "Nº Encomenda", "Nº Posição", columns)

        ' The filter applies to the popup view, so only orders with Inativo false can be picked.
        gluevDocsDestino.ActiveFilterString = "[Inativo] = False"
    End Sub

    Private Sub CarregarArtigos()
        glueArtigos.Properties.DataSource = Class_SolretorEncomendaCliente.GetArtigosEncomendasView("")

        Dim columns As New Dictionary(Of String, String) From {
            {"Artigo Encomendado", "Artigo Encomendado"}
            }

        Class_SolretorGlobais.TratarGlue(glueArtigos, "Artigo Encomendado", "Artigo Encomendado", columns)
    End Sub

    ''' <summary>
    ''' A new document triggers a warning message as a side effect and returns False.
    ''' </summary>
    Private Function IsEstadoAlterado() As Boolean
        If IsNovo() Then
            MsgBox("É necessário gravar o documento antes de proceder à alteração do estado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            Return False
        End If

        ' An empty editor makes CInt return 0, and the next line treats 0 as no state selected.
        Dim estadoId As Integer? = CInt(glueEstados.EditValue)
        If estadoId = 0 Then estadoId = Nothing

        If estadoId IsNot Nothing Then
            ' The selected state's display text is compared with txtEstado, which holds the
            ' current state's description.
            If glueEstados.Text = txtEstado.Text Then
                'não alterou o estado
                Return False
            End If

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' On success the history is reloaded and txtEstado is set to the new description. After that a
    ''' repeated call finds no change.
    ''' </summary>
    Private Sub AlterarEstado()
        If Not IsEstadoAlterado() Then Exit Sub
        Dim estadoId As Integer? = CInt(glueEstados.EditValue)
        If estadoId = 0 Then estadoId = Nothing

        Dim histObs As String = meHist_Obs.Text
        Dim numDoc As String = txtNumeroDoc.Text

        If Class_SolretorTiposDocumentos_Estados.AlterarEstadoRequisicao(numDoc, estadoId, histObs, Nothing, Nothing) Then
            CarregarHistoricoEstados()
            txtEstado.Text = If(estadoId.HasValue, Class_SolretorTiposDocumentos_Estados.GetDados(estadoId.Value).Descricao, "")
        End If
    End Sub

    Private Sub CarregarHistoricoEstados()
        Dim numeroDoc As String = txtNumeroDoc.Text

        gcEstados.DataSource = Class_SolretorTiposDocumentos_Estados.GetHistoricoRequisicoesView(numeroDoc)
    End Sub

    ''' <summary>
    ''' If the typed number exists, the document is loaded and remembered as nr_documento_anterior.
    ''' Otherwise the textbox goes back to the last valid number.
    ''' </summary>
    Public Function ValidaNrDocumento() As Boolean
        Dim fl As Boolean = False
        'verificação na base de dados se existe documento...

        'txtNumeroDoc
        Dim num_Completo As String = txtNumeroDoc.Text

        Dim Ok As Boolean = Class_SolretorRequisicao.Existe(num_Completo)
        If Ok = True Then

            Dim emp As String = Class_SolretorGlobais.ScrCharEmp
            Dim ano As String = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(num_Completo, 7), 2)
            Dim serie As String = num_Completo.Split(New Char() {"."c})(0).Replace(ano, "")
            Dim num As Integer = CInt(Microsoft.VisualBasic.Right(num_Completo, 4))

            ' When loading fails, nr_documento_anterior keeps its earlier value.
            Dim docCarregado = CarregarDocumento(num_Completo)
            If Not docCarregado Then Return False

            nr_documento_anterior = txtNumeroDoc.Text

        Else
            txtNumeroDoc.Text = nr_documento_anterior
            fl = False
        End If

        Return fl
    End Function

    ''' <summary>
    ''' LimparDocumento runs before the destination and article lookups are filled.
    ''' </summary>
    Private Sub FormRequisicoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LimparDocumento()
        CarregarDocumentosDestino()
        CarregarArtigos()
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        LimparDocumento()
    End Sub

    ''' <summary>
    ''' Document types are reloaded every time the popup opens, so the list stays current.
    ''' </summary>
    Private Sub glueTiposDoc_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles glueTiposDoc.QueryPopUp
        CarregarDocumentos()
    End Sub

    Private Sub glueTiposDoc_EditValueChanged(sender As Object, e As EventArgs) Handles glueTiposDoc.EditValueChanged
        ' The type code is copied first, then the states for that type are reloaded and one is
        ' selected, and the decimal places are updated.
        txtTipoDoc.Text = If(String.IsNullOrWhiteSpace(CStr(glueTiposDoc.EditValue)), "", glueTiposDoc.EditValue)
        CarregarEstados()
        SelecionarEstado()
        AtualizarCasasDecimais()
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub btnPrimeiro_Click(sender As Object, e As EventArgs) Handles btnPrimeiro.Click
        Dim codEmp As String = Class_SolretorGlobais.ScrCharEmp
        Dim tipoDoc = txtTipoDoc.Text

        Dim strNumeroDoc As String
        ' The first document is looked up by company and type only, with no year.
        strNumeroDoc = Class_SolretorRequisicao.GetFirstDoc(codEmp, tipoDoc)
        CarregarDocumento(strNumeroDoc)
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        Dim codEmp As String = Class_SolretorGlobais.ScrCharEmp
        Dim tipoDoc = txtTipoDoc.Text
        Dim ano = dtpDataDoc.Value.Year
        Dim numero As Integer = 0
        ' A number text without four trailing digits leaves numero at 0.
        Try
            numero = CInt(Strings.Right(txtNumeroDoc.Text, 4))
        Catch ex As Exception
        End Try

        ' The year for navigation comes from the date picker, not from the number text.
        If Class_SolretorRequisicao.HasPreviousDoc(codEmp, tipoDoc, ano, numero) Then
            Dim strNumeroDoc As String
            strNumeroDoc = Class_SolretorRequisicao.GetPreviousDoc(codEmp, tipoDoc, ano, numero)
            CarregarDocumento(strNumeroDoc)
        End If
    End Sub

    Private Sub btnSeguinte_Click(sender As Object, e As EventArgs) Handles btnSeguinte.Click
        Dim codEmp As String = Class_SolretorGlobais.ScrCharEmp
        Dim tipoDoc = txtTipoDoc.Text
        Dim ano = dtpDataDoc.Value.Year
        Dim numero As Integer = 0
        Try
            numero = CInt(Strings.Right(txtNumeroDoc.Text, 4))
        Catch ex As Exception
        End Try

        If Class_SolretorRequisicao.HasNextDoc(codEmp, tipoDoc, ano, numero) Then
            Dim strNumeroDoc As String
            strNumeroDoc = Class_SolretorRequisicao.GetNextDoc(codEmp, tipoDoc, ano, numero)
            CarregarDocumento(strNumeroDoc)
        End If
    End Sub

    Private Sub btnUltimo_Click(sender As Object, e As EventArgs) Handles btnUltimo.Click
        Dim codEmp As String = Class_SolretorGlobais.ScrCharEmp
        Dim tipoDoc = txtTipoDoc.Text

        Dim strNumeroDoc As String
        strNumeroDoc = Class_SolretorRequisicao.GetLastDoc(codEmp, tipoDoc)
        CarregarDocumento(strNumeroDoc)
    End Sub

    Private Sub glueTiposDoc_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles glueTiposDoc.EditValueChanging
        ' Only edits made while the editor has focus are checked; values set from code pass
        ' unchecked. A type code that is not in Documentos cancels the change.
        If Not glueTiposDoc.ContainsFocus Then Exit Sub
        If e.NewValue Is Nothing Then Exit Sub

        Dim newTipoDoc As String = CStr(e.NewValue)

        If Not Documentos.Exists(Function(x) x.Codigo = newTipoDoc) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub glueEstados_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles glueEstados.EditValueChanging
        ' Same check as for document types: a state Id that is not in Estados cancels a change
        ' made by the user.
        If Not glueEstados.ContainsFocus Then Exit Sub
        If e.NewValue Is Nothing Then Exit Sub

        Dim newEstadoId As Integer? = CType(e.NewValue, Integer?)

        If Not Estados.Exists(Function(x) x.Id = newEstadoId) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub chkAnulado_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnulado.CheckedChanged
        If chkAnulado.Checked Then
            DocumentoAnulado()
        Else
            DocumentoAtivo()
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Gravar()
    End Sub

End Class
