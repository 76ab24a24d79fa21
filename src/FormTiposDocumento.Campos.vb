' Copies one row of GridView1 into the form's edit controls, or clears those controls.
' PreencheTextBoxs reads each column of the row in its own Try block, so a cell that cannot be
' read or converted only falls back to a default for that field. Only the id column can abort the
' load. After reading, it writes the values to the text boxes, the rgDisponibilidade radio group,
' the lookup editors, the spin editors and the check boxes. LimpaTextBoxs resets that same set of
' controls to the same defaults (blank, Nothing, False, 2) and moves the grid off any data row, so
' the two methods must be kept in step when a field is added.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns

Partial Public Class FormTiposDocumento
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variaveis"


#End Region

#Region "Controlos"
#End Region

#Region "Métodos"

    ''' <summary>
    ''' linha is a row handle of GridView1. All cells are read first and the controls are written
    ''' only afterwards. So if the id read fails and the method returns, the form still holds
    ''' whatever it showed before.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)


        ' The id is taken from the displayed text and converted with CInt. An empty or non-numeric
        ' display text throws, and that is treated as an unreadable row.
        Dim get_id As Integer?
        Try
            get_id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            get_id = Nothing
            ' The method exits before any control is assigned, so a half-filled form never results
            ' from a bad id.
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        ' Text fields use GetRowCellDisplayText, so they receive the value as the grid formats it,
        ' not the raw cell value.
        Dim get_abreviatura As String
        Try
            get_abreviatura = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_abreviatura"))
        Catch ex As Exception
            get_abreviatura = String.Empty
        End Try

        Dim get_descricao As String
        Try
            get_descricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao"))
        Catch ex As Exception
            get_descricao = String.Empty
        End Try

        ' Flag columns use the raw cell value instead. CBool on a DBNull cell throws, and the
        ' Catch turns that into False, the same as an unchecked flag.
        Dim get_encomendas As Boolean
        Try
            get_encomendas = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_encomendas")))
        Catch ex As Exception
            get_encomendas = False
        End Try

        Dim get_compras As Boolean
        Try
            get_compras = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_compras")))
        Catch ex As Exception
            get_compras = False
        End Try

        Dim get_vendas As Boolean
        Try
            get_vendas = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_vendas")))
        Catch ex As Exception
            get_vendas = False
        End Try

        Dim get_fabrico As Boolean
        Try
            get_fabrico = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_fabrico")))
        Catch ex As Exception
            get_fabrico = False
        End Try

        Dim get_montagem As Boolean
        Try
            get_montagem = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_montagem")))
        Catch ex As Exception
            get_montagem = False
        End Try

        Dim get_requisicoes As Boolean
        Try
            get_requisicoes = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_requisicoes")))
        Catch ex As Exception
            get_requisicoes = False
        End Try

        Dim get_pedidos_cotacao As Boolean
        Try
            get_pedidos_cotacao = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_pedidos_cotacao")))
        Catch ex As Exception
            get_pedidos_cotacao = False
        End Try

        ' From here the declaration already holds False and the Catch is empty, which gives the
        ' same result as the explicit assignments used for the earlier flags.
        Dim get_permite_criacao_of As Boolean = False
        Try
            get_permite_criacao_of = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_permite_criacao_of")))
        Catch ex As Exception
        End Try

        Dim get_default_ofom_dep As Boolean = False
        Try
            get_default_ofom_dep = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_default_ofom_dep")))
        Catch ex As Exception
        End Try

        Dim get_default_ofom_indep As Boolean = False
        Try
            get_default_ofom_indep = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_default_ofom_indep")))
        Catch ex As Exception
        End Try

        Dim get_disp_plan_fabrico As Boolean = False
        Try
            get_disp_plan_fabrico = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_disp_plan_fabrico")))
        Catch ex As Exception
        End Try

        Dim get_permite_gravar_erp_sem_conferir As Boolean = False
        Try
            get_permite_gravar_erp_sem_conferir = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_permite_gravar_erp_sem_conferir")))
        Catch ex As Exception
        End Try

        ' State ids are kept as display-text strings here. They are turned into integers only
        ' later, and only if they are numeric.
        Dim get_id_estado_inicial As String
        Try
            get_id_estado_inicial = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_inicial"))
        Catch ex As Exception
            get_id_estado_inicial = String.Empty
        End Try

        Dim get_id_estado_cancelado As String
        Try
            get_id_estado_cancelado = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_cancelado"))
        Catch ex As Exception
            get_id_estado_cancelado = String.Empty
        End Try

        Dim get_id_estado_fechado As String
        Try
            get_id_estado_fechado = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_fechado"))
        Catch ex As Exception
            get_id_estado_fechado = String.Empty
        End Try

        Dim get_id_estado_recepcao_parcial As String
        Try
            get_id_estado_recepcao_parcial = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_rec_parc"))
        Catch ex As Exception
            get_id_estado_recepcao_parcial = String.Empty
        End Try

        Dim get_id_estado_recepcao_total As String
        Try
            get_id_estado_recepcao_total = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_rec_tot"))
        Catch ex As Exception
            get_id_estado_recepcao_total = String.Empty
        End Try

        ' These state strings start as String.Empty, so an empty Catch leaves them empty. Later
        ' that makes IsNumeric false and the editor ends up as Nothing.
        Dim get_id_estado_expedicao_parcial As String = String.Empty
        Try
            get_id_estado_expedicao_parcial = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_exp_parc"))
        Catch ex As Exception
        End Try

        Dim get_id_estado_expedicao_total As String = String.Empty
        Try
            get_id_estado_expedicao_total = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_exp_tot"))
        Catch ex As Exception
        End Try

        Dim get_id_estado_planeado As String = String.Empty
        Try
            get_id_estado_planeado = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_planeado"))
        Catch ex As Exception
        End Try

        Dim get_id_estado_em_producao As String = String.Empty
        Try
            get_id_estado_em_producao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_producao"))
        Catch ex As Exception
        End Try

        ' The col_id_estado_prod_int column feeds glueEstadoInterrompido further down.
        Dim get_id_estado_interopera As String = String.Empty
        Try
            get_id_estado_interopera = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_estado_prod_int"))
        Catch ex As Exception
        End Try

        Dim get_default As Boolean
        ' Like the other flag columns, a cell that cannot convert counts as False.
        Try
            get_default = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_default")))
        Catch ex As Exception
            get_default = False
        End Try

        Dim get_id_entidade As String
        Try
            get_id_entidade = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id_entidade"))
        Catch ex As Exception
            get_id_entidade = String.Empty
        End Try

        ' The four numeric settings are nullable. A cell whose display text does not convert with
        ' CInt, such as an empty one, leaves Nothing, which is replaced by 2 when the spin editors
        ' are set.
        Dim get_cd_valor_linha As Integer?
        Try
            get_cd_valor_linha = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_cd_valor_linha")))
        Catch ex As Exception
            get_cd_valor_linha = Nothing
        End Try

        Dim get_cd_valor_total As Integer?
        Try
            get_cd_valor_total = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_cd_valor_total")))
        Catch ex As Exception
            get_cd_valor_total = Nothing
        End Try

        Dim get_cd_qtd As Integer?
        Try
            get_cd_qtd = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_cd_qtd")))
        Catch ex As Exception
            get_cd_qtd = Nothing
        End Try

        Dim get_cd_perc As Integer?
        Try
            get_cd_perc = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_cd_perc")))
        Catch ex As Exception
            get_cd_perc = Nothing
        End Try

        ' get_id always holds a value at this point, because a failed conversion exits right after
        ' its message.
        txtId.Text = CStr(get_id.Value)
        txtAbreviatura.Text = get_abreviatura
        txtDescricao.Text = get_descricao

        ' Only the first true flag is used, checked in this fixed order. Example: encomendas and
        ' vendas both true gives 1. If no flag is true, EditValue is set to Nothing.
        If (get_encomendas = True) Then
            rgDisponibilidade.EditValue = 1
        ElseIf (get_compras = True) Then
            rgDisponibilidade.EditValue = 2
        ElseIf (get_vendas = True) Then
            rgDisponibilidade.EditValue = 3
        ElseIf (get_fabrico = True) Then
            rgDisponibilidade.EditValue = 4
        ElseIf (get_montagem = True) Then
            rgDisponibilidade.EditValue = 5
        ElseIf (get_requisicoes = True) Then
            rgDisponibilidade.EditValue = 6
        ElseIf (get_pedidos_cotacao = True) Then
            rgDisponibilidade.EditValue = 7
        Else
            rgDisponibilidade.EditValue = Nothing
        End If

        ' CObj gives both branches of If the type Object. Without it, If would infer Integer and
        ' Nothing would become 0 instead of an empty value. Example: "12" sets EditValue to 12,
        ' while "" or "abc" sets it to Nothing.
        glueEstadoInicial.EditValue = If(IsNumeric(get_id_estado_inicial), CObj(CInt(get_id_estado_inicial)), Nothing)
        ' After assigning the id, the editor's displayed text is checked. If the editor shows
        ' nothing for that id, EditValue is cleared, so an id that displays blank is not kept. The
        ' same two steps repeat for each state editor below.
        If (String.IsNullOrWhiteSpace(glueEstadoInicial.Text)) Then glueEstadoInicial.EditValue = Nothing

        glueEstadoCancelado.EditValue = If(IsNumeric(get_id_estado_cancelado), CObj(CInt(get_id_estado_cancelado)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoCancelado.Text)) Then glueEstadoCancelado.EditValue = Nothing

        glueEstadoFechado.EditValue = If(IsNumeric(get_id_estado_fechado), CObj(CInt(get_id_estado_fechado)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoFechado.Text)) Then glueEstadoFechado.EditValue = Nothing

        glueEstadoRecParc.EditValue = If(IsNumeric(get_id_estado_recepcao_parcial), CObj(CInt(get_id_estado_recepcao_parcial)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoRecParc.Text)) Then glueEstadoRecParc.EditValue = Nothing

        glueEstadoRecTot.EditValue = If(IsNumeric(get_id_estado_recepcao_total), CObj(CInt(get_id_estado_recepcao_total)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoRecTot.Text)) Then glueEstadoRecTot.EditValue = Nothing

        glueEstadoExpParc.EditValue = If(IsNumeric(get_id_estado_expedicao_parcial), CObj(CInt(get_id_estado_expedicao_parcial)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoExpParc.Text)) Then glueEstadoExpParc.EditValue = Nothing

        glueEstadoExpTot.EditValue = If(IsNumeric(get_id_estado_expedicao_total), CObj(CInt(get_id_estado_expedicao_total)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoExpTot.Text)) Then glueEstadoExpTot.EditValue = Nothing

        glueEstadoPlaneado.EditValue = If(IsNumeric(get_id_estado_planeado), CObj(CInt(get_id_estado_planeado)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoPlaneado.Text)) Then glueEstadoPlaneado.EditValue = Nothing

        glueEstadoEmProducao.EditValue = If(IsNumeric(get_id_estado_em_producao), CObj(CInt(get_id_estado_em_producao)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoEmProducao.Text)) Then glueEstadoEmProducao.EditValue = Nothing

        glueEstadoInterrompido.EditValue = If(IsNumeric(get_id_estado_interopera), CObj(CInt(get_id_estado_interopera)), Nothing)
        If (String.IsNullOrWhiteSpace(glueEstadoInterrompido.Text)) Then glueEstadoInterrompido.EditValue = Nothing

        ' The entity id is assigned as the display string without a numeric check, unlike the
        ' state editors. An empty cell therefore gives an empty string, not Nothing.
        glueEntidade.EditValue = get_id_entidade

        chkDefault.Checked = get_default

        ' If with a nullable first operand returns its value, or 2 when it is Nothing. Example: a
        ' cell showing "4" gives 4, and a blank cell gives 2. This is the same 2 that
        ' LimpaTextBoxs uses.
        seCDValorLinha.Value = If(get_cd_valor_linha, 2)
        seCDValorTotal.Value = If(get_cd_valor_total, 2)
        seCDQtd.Value = If(get_cd_qtd, 2)
        seCDPerc.Value = If(get_cd_perc, 2)

        ' Each of these flags drives its own check box, whereas the availability flags above
        ' collapse into a single radio group value.
        chkPermiteCriacaoOF.Checked = get_permite_criacao_of
        chkDefaultIndepOFOM.Checked = get_default_ofom_indep
        chkDefaultDepOFOM.Checked = get_default_ofom_dep
        chkDispPlanFabrico.Checked = get_disp_plan_fabrico
        chkPermiteGravarERPSemConferir.Checked = get_permite_gravar_erp_sem_conferir

    End Sub

    ''' <summary>
    ''' Restores every control that PreencheTextBoxs fills to the value that method falls back to on
    ''' an unreadable cell: empty text, Nothing, False, or 2 for the spin editors.
    ''' </summary>
    Private Sub LimpaTextBoxs()
        txtId.Text = ""
        txtAbreviatura.Text = ""
        txtDescricao.Text = ""
        rgDisponibilidade.EditValue = Nothing
        glueEstadoInicial.EditValue = Nothing
        glueEstadoCancelado.EditValue = Nothing
        glueEstadoFechado.EditValue = Nothing
        glueEstadoRecParc.EditValue = Nothing
        glueEstadoRecTot.EditValue = Nothing
        glueEstadoExpParc.EditValue = Nothing
        glueEstadoExpTot.EditValue = Nothing
        glueEstadoPlaneado.EditValue = Nothing
        glueEstadoEmProducao.EditValue = Nothing
        glueEstadoInterrompido.EditValue = Nothing
        seCDValorLinha.Value = 2
        seCDValorTotal.Value = 2
        seCDQtd.Value = 2
        seCDPerc.Value = 2
        chkDefault.Checked = False
        glueEntidade.EditValue = Nothing
        chkDefaultIndepOFOM.Checked = False
        chkDefaultDepOFOM.Checked = False
        chkDispPlanFabrico.Checked = False
        chkPermiteCriacaoOF.Checked = False
        chkPermiteGravarERPSemConferir.Checked = False
        ' Focusing the invalid row leaves no data row focused in the grid, so the grid does not
        ' point at a record the cleared form no longer shows.
        GridView1.FocusInvalidRow()
    End Sub


#End Region

End Class
