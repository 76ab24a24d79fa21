' Fills and selects the document-type and state lookups of the requisition form, loads a saved
' requisition into the header, the lines grid and per-line detail tables, and builds new lines
' from a source order position or from the code chosen in glueArtigos. Documentos and Estados are
' cached lists that the selection routines reload once when a default code is not found in them.
' ArtigosRequisitados is the DataTable bound to gcArtigos. DictDetalhes maps each line's "Posição"
' to its detail table and only gets entries for grid rows past its current count, so it is cleared
' before a different document's lines are loaded.
Partial Public Class FormRequisicoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-reads four values keyed by the type code in TxtTipoDoc; CDQtd is passed to every line and
    ''' detail query below, so this should run after the type changes and before lines are loaded.
    ''' </summary>
    Private Sub AtualizarCasasDecimais()
        CDValorLinha = Class_SolretorTiposDocumento.GetCasasDecimaisValorLinha(TxtTipoDoc.Text)
        CDValorTotal = Class_SolretorTiposDocumento.GetCasasDecimaisValorTotal(TxtTipoDoc.Text)
        CDQtd = Class_SolretorTiposDocumento.GetCasasDecimaisQtd(TxtTipoDoc.Text)
        CDPerc = Class_SolretorTiposDocumento.GetCasasDecimaisPerc(TxtTipoDoc.Text)
    End Sub

    ''' <summary>
    ''' The TratarGlue arguments make glueTiposDoc show Descricao and keep Codigo as its edit value,
    ''' which is why SelecionarTipoDoc assigns a code.
    ''' </summary>
    Private Sub CarregarDocumentos()
        'Carrega a var Global com Todos os Documentos para Encomendas a partir de Encomenda a Clientes
        Documentos = Class_SolretorTiposDocumento.GetLista(True, TipoOrigemDocumento.Requisicao, False)

        'Carrega no Glue
        Me.glueTiposDoc.Properties.DataSource = Documentos

        'Mapeamento Colunas e Massagem das Colunas do Glue
        Class_SolretorGlobais.TratarGlue(Me.glueTiposDoc, "Descricao", "Codigo", New Dictionary(Of String, String) From {
                                    {"Codigo", "Código"},
                                    {"Descricao", "Descrição"}
                                    })
    End Sub

    ''' <summary>
    ''' The CLIENTE default is tried first and FORNECEDOR only when it is blank; when both are blank
    ''' the lookup is cleared without touching Documentos.
    ''' </summary>
    Private Sub SelecionarTipoDoc()

        Dim CodDocumentoaSeleccionar As String
        CodDocumentoaSeleccionar = Class_SolretorTiposDocumento.GetDefault(TipoOrigemDocumento.Requisicao, Class_SolretorTiposEntidade.Entidades.CLIENTE, Nothing, Nothing)

        If String.IsNullOrWhiteSpace(CodDocumentoaSeleccionar) Then
            CodDocumentoaSeleccionar = Class_SolretorTiposDocumento.GetDefault(TipoOrigemDocumento.Requisicao, Class_SolretorTiposEntidade.Entidades.FORNECEDOR, Nothing, Nothing)
        End If

        If String.IsNullOrWhiteSpace(CodDocumentoaSeleccionar) Then
            glueTiposDoc.EditValue = Nothing
            Exit Sub
        End If

        ' String.Compare without options is culture-sensitive and case-sensitive, so codes
        ' differing only in case do not match.
        If Documentos.Exists(Function(y) String.Compare(y.Codigo, CodDocumentoaSeleccionar) = 0) Then
            glueTiposDoc.EditValue = CodDocumentoaSeleccionar
            Exit Sub
        End If

        ' Reloads once so a type added since the last load can still be selected; if it is still
        ' absent, the lookup is cleared.
        CarregarDocumentos()

        If Documentos.Exists(Function(y) String.Compare(y.Codigo, CodDocumentoaSeleccionar) = 0) Then
            glueTiposDoc.EditValue = CodDocumentoaSeleccionar
            Exit Sub
        End If

        'Nenhum Documento existente

        glueTiposDoc.EditValue = Nothing

    End Sub

    ''' <summary>
    ''' Estados is replaced with the states of the type in txtTipoDoc; glueEstados shows Descricao
    ''' and stores Id.
    ''' </summary>
    Private Sub CarregarEstados()

        Dim CodTDoc As String = txtTipoDoc.Text

        Estados = Class_SolretorTiposDocumentos_Estados.GetLista(CodTDoc, True)

        'Carrega no Glue
        Me.glueEstados.Properties.DataSource = Estados

        'Mapeamento Colunas e Massagem das Colunas do Glue
        Class_SolretorGlobais.TratarGlue(Me.glueEstados, "Descricao", "Id", New Dictionary(Of String, String) From {
                                                        {"Id", "ID"},
                                                        {"Descricao", "Descrição"}
                                                        })
    End Sub

    ''' <summary>
    ''' Mirrors SelecionarTipoDoc for the type's initial state: blank type or no initial state
    ''' clears the lookup, otherwise the state is selected from the cached list or after one reload.
    ''' </summary>
    Private Sub SelecionarEstado()

        Dim codTDoc As String = txtTipoDoc.Text
        Dim CodEstado As Integer?

        If String.IsNullOrWhiteSpace(codTDoc) Then
            glueEstados.EditValue = Nothing
            Exit Sub
        End If

        '==========================================================================================
        'Verifica se Já existem estados neste Fluxo, caso não exista Adiciona ao documento o Estado Inicial
        '==========================================================================================

        CodEstado = Class_SolretorTiposDocumento.GetEstadoInicial(codTDoc, Nothing, Nothing)

        If Not CodEstado.HasValue Then
            glueEstados.EditValue = Nothing
            Exit Sub
        End If

        'Estado Inicial existe para este documento.
        If Estados.Exists(Function(c) c.Id = CodEstado) Then
            glueEstados.EditValue = CodEstado
            Exit Sub
        End If

        ' Reloads Estados for the current type, covering a list cached for a previous type.
        CarregarEstados()

        If Estados.Exists(Function(c) c.Id = CodEstado) Then
            glueEstados.EditValue = CodEstado
            Exit Sub
        End If

        glueEstados.EditValue = Nothing

    End Sub

    ''' <summary>
    ''' Builds the key of the shown requisition from company, type, the year of dtpDataDoc and the
    ''' last four characters of txtNumeroDoc, e.g. a number ending "0012" gives Numero 12; those
    ''' characters must convert with CInt.
    ''' </summary>
    Private Sub ControlaBotoesNavegacao()

        Dim solretorRequis As New Class_SolretorRequisicao

        solretorRequis.CodEmp = Class_SolretorGlobais.ScrCharEmp
        solretorRequis.TipoDoc = Me.txtTipoDoc.Text
        solretorRequis.Ano = Me.dtpDataDoc.Value.Year
        solretorRequis.Numero = CInt(Strings.Right(Me.txtNumeroDoc.Text, 4))

        ' First and previous are enabled together, as are last and next, so each pair always has
        ' the same state.
        If solretorRequis.HasPreviousDoc() Then
            Me.btnPrimeiro.Enabled = True
            Me.btnAnterior.Enabled = True
        Else
            Me.btnPrimeiro.Enabled = False
            Me.btnAnterior.Enabled = False
        End If

        If solretorRequis.HasNextDoc() Then
            Me.btnUltimo.Enabled = True
            Me.btnSeguinte.Enabled = True
        Else
            Me.btnUltimo.Enabled = False
            Me.btnSeguinte.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Fills the form from the saved requisition in a fixed order: header fields, DocumentoAtivo,
    ''' the deleted flag, lines and details, state history, then navigation buttons. It returns True
    ''' once all steps have run.
    ''' </summary>
    Private Function CarregarDocumento(NumDoc As String) As Boolean

        Dim solretorDocumento As Class_SolretorRequisicao

        solretorDocumento = Class_SolretorRequisicao.GetDados(NumDoc)

        Me.glueTiposDoc.EditValue = solretorDocumento.TipoDoc

        Me.txtNumeroDoc.Text = solretorDocumento.Numero_Str

        Me.dtpDataDoc.Value = solretorDocumento.Data

        'Tratamento Doc Destino
        ArtigosRequisitados = Nothing
        ' ArtigosRequisitados is set to Nothing so CarregarLinhas binds the saved lines instead of
        ' merging into the previous document's table. The lookup value joins number and position,
        ' e.g. "E1" and 2 give "E1.2", or Nothing when the stored number equals the lookup's
        ' NullText.
        Me.glueDocsDestino.EditValue = If(solretorDocumento.NumDocDestino = Me.glueDocsDestino.Properties.NullText,
                                            Nothing,
                                            solretorDocumento.NumDocDestino & "." & solretorDocumento.PosDocDestino)

        Me.txtPosDocDestino.EditValue = solretorDocumento.PosDocDestino

        Me.glueEstados.EditValue = Class_SolretorTiposDocumentos_Estados.GetEstadoDocumentoRequisicao(solretorDocumento.Numero_Str)
        ' txtEstado copies the display text of the state just selected, or is empty when no state
        ' was returned.
        Me.txtEstado.Text = If(String.IsNullOrWhiteSpace(glueEstados.EditValue), String.Empty, Me.glueEstados.Text)

        Me.meHist_Obs.EditValue = Class_SolretorTiposDocumentos_Estados.GetObsEstadoDocumentoRequisicao(solretorDocumento.Numero_Str)
        Me.txtObs.Text = solretorDocumento.Observacoes

        Me.TimeStampCab = solretorDocumento.UpdateStamp

        'Controla Activar e Desactivar Campos e Botões se Estiver Ativo ou Inativo
        DocumentoAtivo()

        Me.chkAnulado.Checked = solretorDocumento.Eliminado

        ' Clearing first makes the detail loop in CarregarLinhas start at row 0 for the new
        ' document.
        DictDetalhes.Clear()
        CarregarLinhas()

        CarregarHistoricoEstados()

        ControlaBotoesNavegacao()

        Return True

    End Function

    ''' <summary>
    ''' Existente True reads the saved lines and details of txtNumeroDoc; False adds the components
    ''' of the destination order position and derives their details from the articles.
    ''' </summary>
    Private Sub CarregarLinhas(Optional ByVal Existente As Boolean = True)
        Dim NumDoc As String = txtNumeroDoc.Text

        Dim linhasSubt As DataTable 'Linhas de Subarticigos a Somar

        Dim qtdPai As Decimal = 0
        Dim docDestino As String
        Dim posDocDestino As Integer

        If Existente Then
            ArtigosRequisitados = Class_SolretorRequisicao.Linha.GetView(NumDoc, Me.CDQtd)
        Else
            docDestino = Me.glueDocsDestino.Text
            ' The position text must convert with CInt; it and the destination text choose the
            ' lines to insert and the parent quantity.
            posDocDestino = CInt(Me.txtPosDocDestino.Text)
            TrataInsercaoAutomaticaLinhas(docDestino, posDocDestino)
            ' qtdPai multiplies each detail quantity below.
            qtdPai = Class_SolretorEncomendaCliente.Linha.GetQtd(docDestino, posDocDestino, Me.CDQtd)
        End If

        Me.gcArtigos.DataSource = ArtigosRequisitados

        TrataLinhasInseridas()

        'Carregar Detalhes
        For l As Integer = DictDetalhes.Count To Me.gc_gvArtigos.RowCount - 1
            ' The loop runs from DictDetalhes.Count, so only rows beyond those already holding
            ' details are read, e.g. with 3 entries and 5 rows only rows 3 and 4.
            Dim rowPosicao As Integer = CInt(Me.gc_gvArtigos.GetRowCellValue(l, "Posição"))
            Dim artigoEnc As String = CStr(Me.gc_gvArtigos.GetRowCellValue(l, "Artigo Encomendado"))
            Dim codArtigoOriginal As String = CStr(Me.gc_gvArtigos.GetRowCellValue(l, "Código"))

            If Existente Then
                linhasSubt = Class_SolretorRequisicao.Linha.Detalhe.GetView(NumDoc, rowPosicao, Me.CDQtd)
            Else
                linhasSubt = Class_SolretorArtigo.Dimensao.GetDetalhes(artigoEnc, codArtigoOriginal, Me.CDQtd)
                ' A "Linha" column is placed at ordinal 1 and numbered from 1; "Qtd." is scaled by
                ' the parent quantity, e.g. 2 per unit with qtdPai 5 becomes 10.
                linhasSubt.Columns.Add("Linha", GetType(Integer)).SetOrdinal(1)
                For r As Integer = 0 To linhasSubt.Rows.Count() - 1
                    linhasSubt.Rows(r).Item("Linha") = (r + 1)
                    linhasSubt.Rows(r).Item("Qtd.") *= qtdPai
                Next
            End If

            ' Dictionary.Add throws if two grid rows carry the same "Posição".
            Me.DictDetalhes.Add(rowPosicao, linhasSubt)
        Next

        ' Only saved documents load details into their grid through CarregarDetalhes.
        If Existente Then
            CarregarDetalhes()
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the unsaved branch of CarregarLinhas, but the components come from the code in
    ''' glueArtigos and detail quantities are not scaled.
    ''' </summary>
    Private Sub CarregarLinhasByArtigo()

        TrataInsercaoAutomaticaLinhas()

        Me.gcArtigos.DataSource = ArtigosRequisitados

        TrataLinhasInseridas()

        'Carregar Detalhes
        For l As Integer = DictDetalhes.Count To Me.gc_gvArtigos.RowCount - 1
            Dim rowPosicao As Integer = CInt(Me.gc_gvArtigos.GetRowCellValue(l, "Posição"))

            Dim artigoEnc As String = CStr(Me.gc_gvArtigos.GetRowCellValue(l, "Artigo Encomendado"))
            Dim codArtigoOriginal As String = CStr(Me.gc_gvArtigos.GetRowCellValue(l, "Código"))

            Dim linhasSubt As DataTable = Class_SolretorArtigo.Dimensao.GetDetalhes(artigoEnc, codArtigoOriginal, Me.CDQtd)
            linhasSubt.Columns.Add("Linha", GetType(Integer)).SetOrdinal(1)
            For r As Integer = 0 To linhasSubt.Rows.Count() - 1
                linhasSubt.Rows(r).Item("Linha") = (r + 1)
            Next

            DictDetalhes.Add(rowPosicao, linhasSubt)
        Next

    End Sub

    ''' <summary>
    ''' Prepara a Grelha das Linhas para Inserção, já sendo possivel adicionar linhas automaticamente
    ''' ao selecionar um Documento de Origem. (NumEnc e PosicaoDoc &lt;&gt; Nothing)
    ''' </summary>
    Private Sub TrataInsercaoAutomaticaLinhas(Optional ByVal NumEnc As String = "", Optional ByVal PosicaoDoc As Integer = 0)

        Dim codPai As String = glueArtigos.EditValue
        Dim linhasComponentesPai As DataTable

        ' Supplying NumEnc selects the order-position query; otherwise the query by the code in
        ' glueArtigos is used.
        Dim AddManual As Boolean = Not String.IsNullOrWhiteSpace(NumEnc)

        ' On the first insertion the query result becomes the grid table itself, starting at
        ' position 0, and DictDetalhes is cleared so positions and detail tables start together.
        If ArtigosRequisitados Is Nothing Then
            'Cria um Datatable vazio do Mesmo Tipo, especifico da inserção Automatica, para que o Merge das linhas não inclua colunas  a Mais (que estão nos selects de inserção automatica)
            'Invalida por Segurança Linha e detalhes carregados
            ArtigosRequisitados = If(AddManual,
                                   Class_SolretorEncomendaCliente.GetLinhaComponentesView(NumEnc, PosicaoDoc, 0, CDQtd),
                                   Class_SolretorEncomendaCliente.GetLinhaComponentesByCodPaiView(codPai, 0, CDQtd))
            DictDetalhes.Clear()
        Else
            'Insere apenas os Componentes já não inseridos
            linhasComponentesPai = If(AddManual,
                                      Class_SolretorEncomendaCliente.GetLinhaComponentesView(NumEnc, PosicaoDoc, GetNovaPosicao() - 1, CDQtd),
                                      Class_SolretorEncomendaCliente.GetLinhaComponentesByCodPaiView(codPai, GetNovaPosicao() - 1, CDQtd))

            ' Incoming rows that match an existing line on article ordered, code, order number and
            ' order position are dropped; a DBNull position compares as an empty string.
            For Each RowExistente As DataRow In ArtigosRequisitados.Rows

                ' Iterating backwards keeps RemoveAt from shifting rows not yet checked.
                For n As Integer = linhasComponentesPai.Rows.Count - 1 To 0 Step -1

                    Dim rowPai As DataRow = linhasComponentesPai.Rows(n)

                    If (RowExistente("Artigo Encomendado") = rowPai("Artigo Encomendado")) AndAlso
                  (RowExistente("Código") = rowPai("Código")) AndAlso
                  (RowExistente("Nº Encomenda") = rowPai("Nº Encomenda")) AndAlso
                  (If(IsDBNull(RowExistente("Pos. Enc.")), "", RowExistente("Pos. Enc."))) = If(IsDBNull(rowPai("Pos. Enc.")), "", rowPai("Pos. Enc.")) Then
                        'linha já existente e selecionada que não é inserida na grelha
                        linhasComponentesPai.Rows.RemoveAt(n)
                    End If

                Next

            Next

            ' MissingSchemaAction.Ignore drops any incoming column that the grid table lacks, and
            ' preserveChanges True keeps current values in rows both tables share.
            ArtigosRequisitados.Merge(linhasComponentesPai, True, System.Data.MissingSchemaAction.Ignore)

        End If

    End Sub

    ''' <summary>
    ''' Hides the source-order columns and "Eliminado" from the edit form, hides "Eliminado" from
    ''' the grid, fits the column widths and leaves no valid row focused.
    ''' </summary>
    Private Sub TrataLinhasInseridas()

        'Esconde as colunas previstas desde da data
        Me.gc_gvArtigos.Columns("Artigo Encomendado").OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False
        Me.gc_gvArtigos.Columns("Pedido Cotação").OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False
        Me.gc_gvArtigos.Columns("Nº Encomenda").OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False
        Me.gc_gvArtigos.Columns("Pos. Enc.").OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False
        Me.gc_gvArtigos.Columns("Descrição").OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False
        Me.gc_gvArtigos.Columns("Eliminado").Visible = False
        Me.gc_gvArtigos.Columns("Eliminado").OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.False

        Me.gc_gvArtigos.BestFitColumns()
        Me.gc_gvArtigos.FocusInvalidRow()

    End Sub


End Class
