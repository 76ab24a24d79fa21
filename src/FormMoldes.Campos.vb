' Keeps the mould form's detail editors and sub-grids in step with the main grid, GridView1.
' Choosing a row copies its cells into the editors, then reloads the robot-hand, produced-article
' and permitted-machine grids for the mould in GridView1's focused row. Clearing, refreshing and
' starting a new row all go through LimpaTextBoxs, which also reloads the machine grid. Robot
' hands are soft-deleted: saved rows get a database flag with user and server time, while unsaved
' rows are only removed from the grid. Rows flagged in col_eliminado are drawn grey and struck
' through, cannot be edited, and get a disabled delete menu item.
Imports PELVETOR.Class_SolretorDicionario
Imports PELVETOR.Class_SolretorGlobais
Imports PELVETOR.Class_SolretorMolde
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FormMoldes
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"

    ''' <summary>
    ''' Copies the cells of grid row linha into the form editors. Only the ID is required: if it
    ''' cannot be read as an integer, a message is shown and the method stops, leaving the defaults
    ''' that LimpaTextBoxs has just set. Every other field falls back to a default when its read or
    ''' conversion throws.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        LimpaTextBoxs()
        Dim colID As Nullable(Of Integer)
        Dim colCodigo As String
        Dim colDescricao As String
        Dim collNumCiclos As Nullable(Of Integer)
        Dim colTempoCiclo As Nullable(Of Decimal)
        Dim colPesoMoldacao As Nullable(Of Decimal)
        Dim colPesoMolde As Nullable(Of Decimal)
        Dim colPesoJito As Nullable(Of Decimal)
        Dim colNumCavidades As Nullable(Of Integer)
        Dim colLayout As String
        Dim colCliente As String
        Dim colRefCliente As String
        Dim colArtigo As String
        Dim colMaoObra As Nullable(Of Decimal)
        Dim colObservacoes As String
        Dim colTempoMontagem As Integer
        Dim colTempoDesmontagem As Integer
        Dim colCustoSetup As Decimal
        Dim colInjetor As Boolean
        Dim colFornecedor As String
        Dim colRefFornecedor As String
        Dim colCentroDatador As String
        Dim colMarca As String
        Dim colBiInjecao As Boolean
        Dim colDatador As Boolean

        'ID
        Try
            ' Display text is converted with CInt, so an empty or non-numeric ID throws here and
            ' ends up in the catch.
            colID = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            colID = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        'codigo
        colCodigo = String.Empty
        Try
            colCodigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
        End Try

        'descricao
        colDescricao = String.Empty
        Try
            colDescricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao"))
        Catch ex As Exception
        End Try

        'num ciclos
        Try
            ' For example, an empty cycles cell makes CInt("") throw. collNumCiclos stays Nothing,
            ' and txtCiclos then shows "" rather than the "0" set by LimpaTextBoxs.
            collNumCiclos = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_ciclos")))
        Catch ex As Exception
            collNumCiclos = Nothing
        End Try

        'tempo ciclo
        colTempoCiclo = Nothing
        Try
            colTempoCiclo = CDec(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_tempo_ciclo")))
        Catch ex As Exception
        End Try

        'peso molde
        colPesoMolde = Nothing
        Try
            colPesoMolde = CDec(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_peso")))
        Catch ex As Exception
        End Try

        'peso moldacao
        colPesoMoldacao = Nothing
        Try
            colPesoMoldacao = CDec(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_peso_moldacao")))
        Catch ex As Exception
        End Try

        'peso jito
        colPesoJito = Nothing
        Try
            colPesoJito = CDec(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_peso_jito")))
        Catch ex As Exception
        End Try

        colNumCavidades = Nothing
        Try
            colNumCavidades = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_cavidades")))
        Catch ex As Exception
        End Try

        colLayout = String.Empty
        Try
            colLayout = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_layout"))
        Catch ex As Exception
        End Try

        colCliente = String.Empty
        Try
            colCliente = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_cliente"))
        Catch ex As Exception
        End Try

        colRefCliente = String.Empty
        Try
            colRefCliente = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_ref_cliente"))
        Catch ex As Exception
        End Try

        colArtigo = String.Empty
        Try
            colArtigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_cod_artigo"))
        Catch ex As Exception
        End Try

        'mao de obra
        colMaoObra = Nothing
        Try
            colMaoObra = CDec(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_mao_obra")))
        Catch ex As Exception
        End Try

        colObservacoes = String.Empty
        Try
            colObservacoes = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_obs"))
        Catch ex As Exception
        End Try

        ' The setup times and cost are not nullable, so a missing or non-numeric value shows as 0,
        ' unlike the nullable fields, which show blank.
        colTempoMontagem = 0
        Try
            colTempoMontagem = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_tempo_montagem")))
        Catch ex As Exception
        End Try

        colTempoDesmontagem = 0
        Try
            colTempoDesmontagem = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_tempo_desmontagem")))
        Catch ex As Exception
        End Try

        colCustoSetup = 0
        Try
            colCustoSetup = CDec(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_custo_setup")))
        Catch ex As Exception
        End Try

        colInjetor = False
        Try
            ' The checkboxes read the raw cell value, not its display text. A DBNull makes CBool
            ' throw, so the box stays unchecked.
            colInjetor = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_injetor")))
        Catch ex As Exception
        End Try

        ' Convert.ToString turns Nothing or DBNull into an empty string, so these four lookups
        ' need no Try block.
        colFornecedor = Convert.ToString(GridView1.GetRowCellValue(linha, GridView1.Columns("col_fornecedor")))
        colRefFornecedor = Convert.ToString(GridView1.GetRowCellValue(linha, GridView1.Columns("col_ref_fornecedor")))
        colCentroDatador = Convert.ToString(GridView1.GetRowCellValue(linha, GridView1.Columns("col_centro_datador")))
        colMarca = Convert.ToString(GridView1.GetRowCellValue(linha, GridView1.Columns("col_marca")))
        colBiInjecao = False
        Try
            colBiInjecao = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_bi_injecao")))
        Catch ex As Exception
        End Try
        colDatador = False
        Try
            colDatador = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_datador")))
        Catch ex As Exception
        End Try

        'atribuicao aos campos do form
        txtId.Text = colID
        txtCodigo.Text = colCodigo
        txtDescricao.Text = colDescricao
        ' A Nothing value writes an empty string. Otherwise the number is converted to text using
        ' the current culture's format.
        txtCiclos.Text = If(collNumCiclos.HasValue, collNumCiclos, "")
        txtTempoCiclo.Text = If(colTempoCiclo.HasValue, colTempoCiclo, "")
        txtPesoMolde.Text = If(colPesoMolde.HasValue, colPesoMolde, "")
        txtPesoMoldacao.Text = If(colPesoMoldacao.HasValue, colPesoMoldacao, "")
        txtPesoJito.Text = If(colPesoJito.HasValue, colPesoJito, "")
        txtCavidades.Text = If(colNumCavidades.HasValue, colNumCavidades, "")
        txtLayout.Text = colLayout
        txtCliente.Text = colCliente
        txtRefCliente.Text = colRefCliente
        txtArtigo.Text = colArtigo
        txtMaoObra.Text = If(colMaoObra.HasValue, colMaoObra, "")
        txtObservacoes.Text = colObservacoes
        txtTempoMont.Text = colTempoMontagem
        txtTempoDesmont.Text = colTempoDesmontagem
        txtCustoSetup.Text = colCustoSetup
        chkInjetorRot.Checked = colInjetor
        txtFornecedor.EditValue = colFornecedor
        txtRefFornecedor.EditValue = colRefFornecedor
        txtCentroDatador.EditValue = colCentroDatador
        txtMarca.EditValue = colMarca
        chkBiInjecao.Checked = colBiInjecao
        chkDatador.Checked = colDatador

        ' These loaders read GridView1's focused row, not linha. Their data matches the fields
        ' above only when linha is the focused row.
        CarregarGridMaosRobot()
        CarregarArtigosProduzidos()
        carregarMaquinasPermitidas()
    End Sub

    ''' <summary>
    ''' Resets every editor to its empty or zero state and clears the robot-hand lookup, data and
    ''' columns. The decimal fields get zero formatted to 8 or 4 places, matching their usual
    ''' precision.
    ''' </summary>
    Private Sub LimpaTextBoxs()
        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""
        txtCiclos.Text = "0"
        txtTempoCiclo.Text = "0"
        txtPesoMolde.Text = FormatNumber(0, 8)
        txtPesoMoldacao.Text = FormatNumber(0, 8)
        txtPesoJito.Text = FormatNumber(0, 8)
        txtCavidades.Text = 0
        txtLayout.Text = ""
        txtCliente.Text = ""
        txtRefCliente.Text = ""
        txtArtigo.Text = ""
        txtMaoObra.Text = FormatNumber(0, 4)
        txtObservacoes.Text = ""
        txtTempoMont.Text = "0"
        txtTempoDesmont.Text = "0"
        txtCustoSetup.Text = "0"
        chkInjetorRot.Checked = False
        txtFornecedor.EditValue = ""
        txtRefFornecedor.EditValue = ""
        txtCentroDatador.EditValue = ""
        txtMarca.EditValue = ""
        chkBiInjecao.Checked = False
        chkDatador.Checked = False
        glueMaosRobot.EditValue = Nothing
        gcMaosRobot.DataSource = Nothing
        gc_gvMaosRobot.Columns.Clear()

        ' Reloads the machine list for whatever row GridView1 has focused right now.
        ' PreencheTextBoxs calls it again after filling the fields, so it runs twice per fill.
        carregarMaquinasPermitidas()
    End Sub

    ''' <summary>
    ''' Entry point of the robot-hand grid's delete action. It requires both the eliminar and
    ''' alterar permissions; lacking either one blocks the delete.
    ''' </summary>
    Private Sub MenuContextoMR_Eliminar()
        If Not eliminar Or Not alterar Then
            MsgBox(msg_sem_perm_alterar_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        Dim linha As Integer

        Try
            linha = gc_gvMaosRobot.FocusedRowHandle
            ' A negative handle covers no focused row, as well as group and new-item rows.
            ' Throwing reuses the catch so all of these get the same "select a row" message.
            If linha < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        EliminarMaoRobot(linha)
    End Sub

    ''' <summary>
    ''' Soft-deletes one robot-hand row after checks and user confirmation. The row is keyed by the
    ''' hand reference in col_mao_robot and the mould code from GridView1.
    ''' </summary>
    Private Sub EliminarMaoRobot(ByVal linha As Integer)
        Dim ref As String

        Try
            ref = gc_gvMaosRobot.GetRowCellDisplayText(linha, "col_mao_robot")
        Catch ex As Exception
            MsgBox(msg_n_det_mao_robot, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        Dim eliminado As Boolean = False

        Try
            ' A DBNull flag makes CBool throw, so the row is then treated as not yet deleted.
            eliminado = CBool(gc_gvMaosRobot.GetRowCellValue(linha, "col_eliminado"))
        Catch ex As Exception
        End Try

        If eliminado Then
            MsgBox(msg_mao_robot_ja_eliminada, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        ' The confirmation text carries a [CODIGO] placeholder, replaced by the hand reference.
        Dim msg As String = msg_eliminar_mao_robot.Replace("[CODIGO]", ref)

        If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then
            Return
        End If

        ' An empty registration date marks a row that was never saved. It is dropped from the grid
        ' only, with no database call.
        If String.IsNullOrWhiteSpace(gc_gvMaosRobot.GetRowCellDisplayText(linha, "col_data_registo")) Then
            gc_gvMaosRobot.DeleteRow(linha)
            Return
        End If

        ' The mould key comes from the focused row of GridView1, the same row the robot-hand grid
        ' was loaded from.
        Dim referencia As String = Convert.ToString(GridView1.GetFocusedRowCellValue("col_codigo"))

        Dim conn As New SqlClient.SqlConnection(conexao)
        Dim cmd As New SqlClient.SqlCommand

        ' houveErro starts True and becomes False when opening the connection or running the
        ' UPDATE throws, or when no row was updated, so the grid row is marked deleted only after
        ' the database accepted the change.
        Dim houveErro As Boolean = True

        Try
            conn.Open()

            cmd.Connection = conn
            cmd.CommandText = "UPDATE [Tbl_Moldes_MaosRobot] SET [bitEliminado] = 1, [dtmDataEliminado] = GETDATE(), [strUserEliminado] = @user WHERE [strMolde] = @molde AND [strMaoRobot] = @mao"
            ' If(x, "") sends an empty string instead of Nothing, since AddWithValue does not map
            ' Nothing to a SQL NULL.
            cmd.Parameters.AddWithValue("@user", If(GlobalUtilizador, ""))
            cmd.Parameters.AddWithValue("@molde", If(referencia, ""))
            cmd.Parameters.AddWithValue("@mao", If(ref, ""))
            ' A zero row count means no matching (mould, hand) pair was found in the table.
            If cmd.ExecuteNonQuery() = 0 Then houveErro = False

        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            houveErro = False
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        If houveErro Then
            ' The grid is updated locally with the client clock. The database row holds the
            ' server's GETDATE() time, so the two timestamps can differ slightly.
            gc_gvMaosRobot.SetRowCellValue(linha, "col_eliminado", True)
            gc_gvMaosRobot.SetRowCellValue(linha, "col_user_eliminado", GlobalUtilizador)
            gc_gvMaosRobot.SetRowCellValue(linha, "col_data_eliminado", Date.Now)
        End If
    End Sub

    ''' <summary>
    ''' Loads the articles made by the focused mould. If the code cannot be read, the grid is
    ''' emptied instead.
    ''' </summary>
    Private Sub CarregarArtigosProduzidos()
        Dim codMolde As String = String.Empty

        Try
            codMolde = GridView1.GetFocusedRowCellValue("col_codigo")
        Catch ex As Exception
            gcArtigos.DataSource = Nothing
            Exit Sub
        End Try

        gcArtigos.DataSource = getViewArtigosProduzidos(codMolde, Me.Name)

        For Each col As GridColumn In gc_gvArtigos.Columns
            ' Each column's name is set to its field name before the caption lookup, because
            ' UpdateText is keyed by form name and column name.
            col.Name = col.FieldName
            col.Caption = UpdateText(Me.Name, col.Name)
        Next

        'permissoes
        atualizaPermissoesGrelhaGridView(Me.Name, gc_gvArtigos)

        ' Column widths are fitted last, after the translated captions are in place.
        gc_gvArtigos.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Loads the machines for the focused mould. Unlike the article loader, a failed code read
    ''' still runs the query, using an empty code.
    ''' </summary>
    Private Sub carregarMaquinasPermitidas()
        Dim codMolde As String = String.Empty

        Try
            codMolde = GridView1.GetFocusedRowCellValue("col_codigo")
        Catch ex As Exception
        End Try

        gcMaquinas.DataSource = getViewMaquinasPermitidas(codMolde)

        For Each col As GridColumn In gc_gvMaquinas.Columns
            col.Name = col.FieldName
            col.Caption = UpdateText(Me.Name, col.Name)
        Next

        ' The view's selection marks the permitted machines: each row whose col_checked is true is
        ' selected.
        For linha = 0 To gc_gvMaquinas.RowCount - 1
            If CBool(gc_gvMaquinas.GetRowCellValue(linha, "col_checked")) Then
                gc_gvMaquinas.SelectRow(linha)
            End If
        Next

        'permissoes
        atualizaPermissoesGrelhaGridView(Me.Name, gc_gvMaquinas)

        ' col_checked is hidden only after the loop above has used it. The selection now carries
        ' that information.
        gc_gvMaquinas.Columns("col_checked").Visible = False
        gc_gvMaquinas.BestFitColumns()
    End Sub

#End Region

#Region "Form events"

    ''' <summary>
    ''' Order matters: translation and permissions come first, then the robot-hand lookup and the
    ''' main grid load. Finally, focus moves to the new-item row so the user can start typing a
    ''' mould code at once.
    ''' </summary>
    Private Sub FormMoldes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'tradução do form para a lingua selecionada
        If _TRADUZIR Then
            AtualizaFormTexts()
        Else
            'Traduçao desativada, dar permissões de alteraçao a todos (para fazer debug)
            criar = True
            ' With translation off, all three permissions are granted, so every action is
            ' available.
            alterar = True
            eliminar = True
        End If

        CarregarGluevMaosRobot()
        CarregarGrelha()

        'coloca o focus automaticamente na textbox codigo para inserir uma nova linha
        GridView1.FocusedRowHandle = GridView.NewItemRowHandle
        GridView1.FocusedColumn = GridView1.Columns("col_codigo")
        ' ShowEditor opens the in-place editor on col_codigo of the new-item row.
        GridView1.ShowEditor()
    End Sub

    ''' <summary>
    ''' Maximising happens on Shown rather than Load, driven by the abrir_form_maximizado setting.
    ''' </summary>
    Private Sub FormMoldes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

#End Region

#Region "Grid events"

    ''' <summary>
    ''' One handler styles both GridView1 and the robot-hand grid, which both expose col_eliminado.
    ''' </summary>
    Private Sub gvs_RowStyle(ByVal sender As DevExpress.XtraGrid.Views.Grid.GridView, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle, gc_gvMaosRobot.RowStyle
        ' Negative handles (group, new-item and filter rows) have no data row to test.
        If e.RowHandle < 0 Then Return

        Try
            If CBool(sender.GetRowCellValue(e.RowHandle, "col_eliminado")) Then
                e.Appearance.ForeColor = System.Drawing.Color.Gray
                ' HighPriority lets this grey struck-through style take precedence over other
                ' appearance settings, such as focused and selected styles. If reading or
                ' converting the flag fails, the default style is kept.
                e.Appearance.FontStyleDelta = System.Drawing.FontStyle.Strikeout
                e.HighPriority = True
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Reloads the main grid, then clears and unlocks the editors, so no stale detail remains from
    ''' the previous row.
    ''' </summary>
    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovalinha.Click
        ' Taking focus off every row leaves the sub-grid loaders, which read GridView1's focused
        ' row, with no mould to load. The form starts blank for a new record.
        GridView1.FocusInvalidRow()

        LimpaTextBoxs()
        DesbloquearControlos()
        SelecionarTabDisponivel(tabPane)
        txtCodigo.Focus()
    End Sub

#End Region

#Region "Menu Contexto"

    ''' <summary>
    ''' Only row menus get extra items: a header showing the mould code and a "delete row" entry.
    ''' </summary>
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        If e.MenuType = GridMenuType.Row Then
            Dim view As GridView = CType(sender, GridView)
            Dim miTitle As New DXMenuHeaderItem() With {
                .Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo"))
            }

            Dim miInsert As New DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar) With {.BeginGroup = True}

            Dim valEliminado = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))
            ' The DBNull check comes first because CBool(DBNull) would throw. An already deleted
            ' row keeps the item but shows it disabled.
            If Not IsDBNull(valEliminado) AndAlso CBool(valEliminado) Then miInsert.Enabled = False

            e.Menu.Items.Add(miTitle)
            e.Menu.Items.Add(miInsert)
        End If
    End Sub

#End Region

#Region "Desabilitar ao editar fluxos eliminados e inativos"

    ''' <summary>
    ''' Cancels in-place editing on deleted rows of the main grid. A DBNull flag counts as not
    ''' deleted, so editing goes ahead.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim view As GridView = CType(sender, GridView)

        Dim valEliminado = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        If IsDBNull(valEliminado) Then Return

        If valEliminado = True Then
            e.Cancel = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

End Class
