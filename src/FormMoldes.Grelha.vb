' Manages the grid side of the moulds form. It applies per-profile permissions to tabs, fields and
' buttons, loads the main mould grid, loads the robot-hand lookup and sub-grid, and soft-deletes
' the focused mould. The permission code compares the profile's level for the form with the level
' each control requires, and hides the control when the form level is lower. Deletion starts in
' MenuContexto_Eliminar, which checks the delete right and the focused row. EliminarLinha then
' confirms with the user, flags the record in Tbl_Moldes, shows a toast, locks editing and reloads
' the grid through AtualizarGrelha. The criar, alterar and eliminar flags handed to
' GetFormPermissions are read again by the delete path and by DesbloquearControlos, so permissions
' should be loaded before those run.
Imports System.Data.SqlClient

Partial Public Class FormMoldes
    Inherits DevExpress.XtraEditors.XtraForm

    'permissões
    'MENSAGENS
    'variaveis para multilinguas

    Private Sub CarregarPermissoes(form As String) 'nome do formulario para as permissoes

        ' Fetches the create, alter and delete flags for the current profile and this form name,
        ' then reads the profile's level for the form, which every later check compares against.
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        Dim nivelForm As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        Dim nivelControl As Integer = 9

        nivelControl = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        ' The rule used for every control: it is hidden when the form level is below the control's
        ' required level. For example, form level 3 against control level 5 hides it, while equal
        ' levels keep it shown. Hiding the title also hides scc.
        If nivelForm < nivelControl Then
            lblTitle.Visible = False
            scc.Visible = False
        End If


        'tab geral
        nivelControl = Class_SolretorDicionario.GetNivel(form, tnpGeral.Name)
        ' When the whole General tab is hidden, its field checks are skipped, because none of its
        ' fields can be seen anyway.
        If nivelForm < nivelControl Then
            tnpGeral.PageVisible = False
        Else
            nivelControl = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivelForm < nivelControl Then
                ' On these layout items only ContentVisible is cleared, so the item's content is
                ' hidden rather than the item being removed.
                lblId.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivelForm < nivelControl Then
                lblCodigo.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivelForm < nivelControl Then
                lblDescricao.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblCiclos.Name)
            If nivelForm < nivelControl Then
                lblCiclos.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblTempoCiclo.Name)
            If nivelForm < nivelControl Then
                lblTempoCiclo.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblPesoMoldacao.Name)
            If nivelForm < nivelControl Then
                lblPesoMoldacao.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblCavidades.Name)
            If nivelForm < nivelControl Then
                ' One check hides two things: the lblCavidades item is made fully invisible and
                ' the content of lblCavidades2 is hidden.
                lblCavidades.Visible = False
                lblCavidades2.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblCliente.Name)
            If nivelForm < nivelControl Then
                lblCliente.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblCodArtigo.Name)
            If nivelForm < nivelControl Then
                lblCodArtigo.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblFornecedor.Name)
            If nivelForm < nivelControl Then
                lblFornecedor.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, chkDatador.Name)
            If nivelForm < nivelControl Then
                chkDatador.Visible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblCentroDatador.Name)
            If nivelForm < nivelControl Then
                lblCentroDatador.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblTempoMontagem.Name)
            If nivelForm < nivelControl Then
                lblTempoMontagem.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblTempoDesmontagem.Name)
            If nivelForm < nivelControl Then
                lblTempoDesmontagem.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, chkInjetorRot.Name)
            If nivelForm < nivelControl Then
                chkInjetorRot.Visible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblCustoSetup.Name)
            If nivelForm < nivelControl Then
                lblCustoSetup.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblPesoMolde.Name)
            If nivelForm < nivelControl Then
                lblPesoMolde.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblPesoJito.Name)
            If nivelForm < nivelControl Then
                lblPesoJito.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblLayout.Name)
            If nivelForm < nivelControl Then
                lblLayout.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblRefCliente.Name)
            If nivelForm < nivelControl Then
                lblRefCliente.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblMaoObra.Name)
            If nivelForm < nivelControl Then
                lblMaoObra.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblRefFornecedor.Name)
            If nivelForm < nivelControl Then
                lblRefFornecedor.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, chkBiInjecao.Name)
            If nivelForm < nivelControl Then
                chkBiInjecao.Visible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblMarca.Name)
            If nivelForm < nivelControl Then
                lblMarca.ContentVisible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, lblObs.Name)
            If nivelForm < nivelControl Then
                lblObs.ContentVisible = False
            End If
        End If

        'tab maos robot
        nivelControl = Class_SolretorDicionario.GetNivel(form, tnpMaosRobot.Name)
        If nivelForm < nivelControl Then
            tnpMaosRobot.PageVisible = False
        Else
            nivelControl = Class_SolretorDicionario.GetNivel(form, lblMaoRobot.Name)
            If nivelForm < nivelControl Then
                ' The label and its lookup editor are hidden together, so a user cannot pick a
                ' robot hand without seeing the label.
                lblMaoRobot.Visible = False
                glueMaosRobot.Visible = False
            End If

            nivelControl = Class_SolretorDicionario.GetNivel(form, sbAdicionar.Name)
            If nivelForm < nivelControl Then
                sbAdicionar.Visible = False
            End If
        End If

        'tab artigos
        nivelControl = Class_SolretorDicionario.GetNivel(form, tnpArtigos.Name)
        If nivelForm < nivelControl Then
            tnpArtigos.PageVisible = False
        End If

        'tab maquinas
        nivelControl = Class_SolretorDicionario.GetNivel(form, tnpMaquinas.Name)
        ' This is the last tab check. SelecionarTabDisponivel runs after it, so the choice of
        ' default tab sees the final visibility of every page.
        If nivelForm < nivelControl Then
            tnpMaquinas.PageVisible = False
        End If

        'tab default
        Class_SolretorGlobais.SelecionarTabDisponivel(tabPane)

        'botoes 
        'novo
        nivelControl = Class_SolretorDicionario.GetNivel(form, sbNovalinha.Name)
        If nivelForm < nivelControl Then
            sbNovalinha.Visible = False
        Else
            ' When the button is shown, it is enabled only by the profile's create flag.
            sbNovalinha.Enabled = criar
        End If

        'Gravar
        nivelControl = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If nivelForm < nivelControl Then
            sbGravar.Visible = False
        Else
            ' At load time Save is enabled only when the profile has both alter and create rights.
            sbGravar.Enabled = alterar AndAlso criar
        End If

        'eliminar
        nivelControl = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If nivelForm < nivelControl Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        'atualizar
        nivelControl = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If nivelForm < nivelControl Then
            ' Refresh is only ever hidden by level; no permission flag disables it.
            sbAtualizar.Visible = False
        End If

    End Sub

    Private Sub CarregarGrelha()

        ' The grid view's columns come from the bound view. The code below reads fields named
        ' col_codigo, col_eliminado, col_id and col_descricao from it.
        GridControl1.DataSource = Class_SolretorMolde.GetView()

        'load language
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            ' Each column is renamed to its field name, which is then the key used to look up the
            ' translated caption in the dictionary.
            col.Name = col.FieldName
            col.Caption = Class_SolretorDicionario.UpdateText(Me.Name, col.Name)
        Next

        'definir autofilter como 'contains'
        GridView1.Columns("col_codigo").OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains

        'aplicar permissoes na grelha
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        'carregar registos nao eliminados
        GridView1.ActiveFilterString = "[col_eliminado] = false"
        'ajustar colunas
        GridView1.BestFitColumns()
        'actualizar a grelha
        GridView1.RefreshData()
        'selecionar a primeira linha
        GridControl1.ForceInitialize()
    End Sub

    ''' <summary>
    ''' Rebuilds the lookup's popup columns from scratch, so calling it again does not duplicate
    ''' them.
    ''' </summary>
    Private Sub InicializarGluevMaosRobot()
        gluevMaosRobot.Columns.Clear()
        ' The columns bind to the codigo and descricao properties of the Class_SolretorMaoRobot
        ' items, with captions taken from col_maos_robot_codigo and col_maos_robot_descricao.
        Dim col0 As DevExpress.XtraGrid.Columns.GridColumn = gluevMaosRobot.Columns.AddVisible("codigo", col_maos_robot_codigo)
        col0.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Dim col1 As DevExpress.XtraGrid.Columns.GridColumn = gluevMaosRobot.Columns.AddVisible("descricao", col_maos_robot_descricao)
        col1.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
    End Sub

    Private Sub CarregarGluevMaosRobot()
        Call InicializarGluevMaosRobot()

        ' Robot hands are fetched with GetLista(False) and sorted ascending by codigo using
        ' String.CompareTo, which is culture-aware. If an item on the left of a comparison has a
        ' Nothing codigo, the sort throws and the Catch reports it.
        Dim listaMaosRobot As New List(Of Class_SolretorMaoRobot)
        Try
            'carregar lista
            listaMaosRobot = Class_SolretorMaoRobot.GetLista(False)
            'ordenar lista pelo codigo
            listaMaosRobot.Sort(Function(x, y) x.codigo.CompareTo(y.codigo))
            'carregar dados para o lookup
            glueMaosRobot.Properties.DataSource = New BindingSource(listaMaosRobot, Nothing)
            ' Display and value members are both codigo, so the lookup's edit value is the hand's
            ' code string.
            glueMaosRobot.Properties.DisplayMember = "codigo"
            glueMaosRobot.Properties.ValueMember = "codigo"
            'ajustar colunas
            gluevMaosRobot.BestFitColumns()
        Catch ex As Exception
            ' On any failure the message is shown and the lookup keeps whatever data source it had
            ' before.
            MsgBox(ex.Message, vbCritical, "CYBEZO")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty table whose column names match the SQL aliases in CarregarGridMaosRobot, so
    ''' a later Fill puts rows into these columns.
    ''' </summary>
    Private Sub InicializarGridMaosRobot()
        gcMaosRobot.DataSource = Nothing
        'limpar todas as colunas
        gc_gvMaosRobot.Columns.Clear()
        'criar tabela
        Dim dt As New DataTable
        dt.Columns.Add("col_mao_robot")
        dt.Columns.Add("col_data_registo")
        dt.Columns.Add("col_user_registo")
        ' Only the eliminated flag is typed, as Boolean. The other columns keep DataColumn's
        ' default String type.
        dt.Columns.Add("col_eliminado").DataType = System.Type.GetType("System.Boolean")
        dt.Columns.Add("col_data_eliminado")
        dt.Columns.Add("col_user_eliminado")
        'apontar tabela a grelha
        gcMaosRobot.DataSource = dt

        ' Captions and grid permissions are applied only if binding the table produced view
        ' columns.
        If gc_gvMaosRobot.Columns.Count > 0 Then
            'load language
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gc_gvMaosRobot.Columns
                col.Name = col.FieldName
                col.Caption = Class_SolretorDicionario.UpdateText(Me.Name, col.Name)
            Next

            'aplicar permissoes na grelha
            Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, gc_gvMaosRobot)
            'ajustar colunas
            gc_gvMaosRobot.BestFitColumns()
        End If
    End Sub

    ''' <summary>
    ''' Loads the robot hands linked to the mould whose code is in txtCodigo, into the table created
    ''' by InicializarGridMaosRobot.
    ''' </summary>
    Private Sub CarregarGridMaosRobot()
        Call InicializarGridMaosRobot()

        Dim cmds As String = String.Empty
        Dim dadaadapter As New SqlDataAdapter

        'query
        cmds = "SELECT strMaoRobot AS [col_mao_robot], dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], bitEliminado AS [col_eliminado], dtmDataEliminado AS [col_data_eliminado], strUserEliminado AS [col_user_eliminado] " &
        "FROM Tbl_Moldes_MaosRobot " &
        "WHERE strMolde = @molde"

        Try
            'adapter
            dadaadapter = New SqlDataAdapter(cmds, Class_SolretorGlobais.conexao)
            ' The mould code is passed as a parameter. An empty code matches only rows whose
            ' strMolde is empty.
            dadaadapter.SelectCommand.Parameters.AddWithValue("@molde", txtCodigo.Text)
            'tabela
            dadaadapter.Fill(gcMaosRobot.DataSource)

            'load language
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gc_gvMaosRobot.Columns
                col.Name = col.FieldName
                col.Caption = Class_SolretorDicionario.UpdateText(Me.Name, col.Name)
            Next
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message, vbCritical, "CYBEZO")
        End Try

        'aplicar permissoes na grelha
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, gc_gvMaosRobot)
        'ajustar colunas
        gc_gvMaosRobot.BestFitColumns()
        ' Grid permissions, column fitting and refresh run even when the fill failed, so the grid
        ' still shows the empty table.
        gc_gvMaosRobot.RefreshData()
    End Sub

    ''' <summary>
    ''' Clears the data source before reloading so the grid rebinds to a fresh view, and
    ''' CarregarGrelha reapplies captions, permissions and the non-eliminated filter.
    ''' </summary>
    Private Sub AtualizarGrelha()
        GridControl1.DataSource = Nothing
        Call CarregarGrelha()
    End Sub

    Private Sub MenuContexto_Eliminar()
        'verificar permissao de eliminar
        If eliminar = False Then
            ' A user without delete rights gets a message and nothing is changed.
            MsgBox(msg_sem_perm_eliminar, vbCritical, "CYBEZO")
            Exit Sub
        End If

        Dim linha As Integer
        Try
            ' Negative handles are rejected, such as a group row or no focused data row. The Throw
            ' reuses the Catch's select-a-row message.
            linha = GridView1.FocusedRowHandle
            If linha < 0 Then
                Throw New Exception
            End If
        Catch ex As Exception
            MsgBox(msg_selec_linha, vbCritical, "CYBEZO")
            Exit Sub
        End Try

        EliminarLinha(linha)
    End Sub

    Private Sub EliminarLinha(linha As Integer)
        'obter id do registo
        Dim id As Integer
        Try
            ' The display text is converted implicitly to Integer. Non-numeric text, such as an
            ' empty cell, throws and the deletion stops.
            id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id"))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, vbCritical, "CYBEZO")
            Exit Sub 'sai da rotina
        End Try

        'verificar se o registo já foi eliminado, para não estar a eliminar 2x o mesmo registo
        Dim eliminado As Boolean = False
        Try
            ' If the flag cannot be read, eliminado stays False and the deletion goes on.
            eliminado = GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado"))
        Catch ex As Exception

        End Try

        ' A row already flagged as eliminated is not flagged a second time.
        If eliminado = True Then
            MsgBox(msg_item_ja_eliminado, vbExclamation, "CYBEZO")
            Exit Sub 'sai da rotina
        End If

        'obter codigo do registo
        Dim codigo As String
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            ' When the code cannot be read, an empty code is used in the confirmation and toast
            ' text.
            codigo = String.Empty
        End Try

        'obter descricao do registo
        Dim descricao As String = String.Empty
        Try
            descricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao"))
        Catch ex As Exception

        End Try

        'pedir confirmacao ao utilizador
        Dim resposta As MsgBoxResult
        Dim msg As String
        ' The [CODIGO] placeholder in the translated message is replaced with the record's code.
        msg = msg_eliminar_item.Replace("[CODIGO]", codigo)
        resposta = MsgBox(msg, vbQuestion + vbYesNo, "CYBEZO")
        ' Any answer other than Yes cancels before the database is touched.
        If resposta <> vbYes Then
            Exit Sub
        End If


        'declaração de variáveis
        Dim sqlc As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmds As New SqlCommand
        Dim sucesso As Boolean = True


        'ABRIR LIGAÇÂO E EDITAR REGISTO
        Try
            ' This is a soft delete. The row stays in Tbl_Moldes with its eliminated flag set, the
            ' date from the server's GETDATE(), and the user name.
            sqlc.Open()
            cmds.Connection = sqlc

            'REGISTO
            cmds.CommandText = "UPDATE [Tbl_Moldes] SET " &
         "[bitEliminado] = 1, " &
         "[dtmDataEliminado] = GETDATE(), " &
         "[strUserEliminado] = @user " &
         "WHERE [intId] = " & id
            ' A Nothing global user is stored as an empty string.
            cmds.Parameters.AddWithValue("@user", If(Class_SolretorGlobais.GlobalUtilizador, String.Empty))

            cmds.ExecuteNonQuery()
        Catch ex As Exception
            ' Any failure shows the message and stack trace and marks the operation as failed,
            ' which skips the toast and the control lock.
            MsgBox("ERROR: " & ex.Message & vbNewLine & ex.StackTrace, vbCritical, "CYBEZO")
            sucesso = False
        Finally
            ' The connection is closed whether the update succeeded or not.
            sqlc.Close()
            cmds = Nothing
            sqlc = Nothing
        End Try

        If sucesso = True Then
            ' Reuses the first notification defined on toast, rewriting its header and body on
            ' each deletion.
            With toast.Notifications.Item(0)
                .Header = "Sucesso!"
                .Body = "[" & codigo & "] " & descricao & " eliminado."

                'MOSTRAR TOAST
                toast.ShowNotification(toast.Notifications.Item(0))
            End With

            'bloquea controlos
            BloquearControlos()
        End If

        'atualizar a grelha
        Call AtualizarGrelha()
    End Sub

    Private Sub BloquearControlos()
        ' Locks the editing group and the Save and Delete buttons. The New button is left alone,
        ' so a new record can still be started.
        LayoutControlGroup1.Enabled = False
        sbGravar.Enabled = False
        sbEliminar.Enabled = False
    End Sub

    Private Sub DesbloquearControlos()
        ' The code box is editable only while txtId is empty, that is for a record without an id
        ' yet. Once a record has an id, its code cannot be changed.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text)
        LayoutControlGroup1.Enabled = True

        ' Unlike the load-time rule, Save is enabled here when either the alter or the create
        ' right is granted.
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar
    End Sub
End Class
