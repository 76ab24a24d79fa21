''' <summary>
''' Maintains a list of cavity records shown in a DevExpress grid, with a side panel for creating a
''' new record or changing the inactive flag of an existing one. Load can translate captions and
''' apply per-profile permissions and visibility levels, then clears the panel and fills the grid; a
''' background worker then replaces the validation messages with translated ones. Focusing a grid
''' row looks up the record by its code into the shared cavidade object and copies it into the
''' boxes. Saving validates those boxes, writes them back into cavidade and calls grava. Leaving a
''' row is allowed only after a mouse press inside a row cell, except for the jump to the initial
''' code.
''' </summary>
Public Class FormCavidades
#Region "Variaveis"

    ''' <summary>
    ''' Permission flags read by sbGravar and by the button states; they are all set True on load
    ''' when no translation is requested, otherwise CarregarPermissoes passes them to
    ''' GetFormPermissions.
    ''' </summary>
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False

    ''' <summary>
    ''' When True the form maximizes in Shown, and only the second constructor can set it False;
    ''' codigo_inicial, if not blank, is the code of the row to focus the first time the grid
    ''' receives data.
    ''' </summary>
    Dim abrir_form_maximizado As Boolean = True
    Dim codigo_inicial As String = String.Empty
    Dim TRADUZIR As Boolean = False

    ''' <summary>
    ''' Record being edited: PreencheTextBoxs refills it with Find, LimpaTextBoxs replaces it with a
    ''' new instance, and sbGravar compares its id with txtId before saving.
    ''' </summary>
    Private cavidade As New Class_SolretorCavidade

    ''' <summary>
    ''' Default message texts; when TRADUZIR is True, bwDicionario replaces them on a background
    ''' thread, so a save attempted before that finishes shows these defaults.
    ''' </summary>
    Private msg_sem_perm_criar As String = "Sem permissão para criar"
    Private msg_sem_perm_alterar As String = "Sem permissão para editar"
    Private msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Private msg_cod_n_valido As String = "Código não válido"
    Private msg_num_total_cav_n_valido As String = "Número total de cavidades não válido"
    Private msg_num_cav_utilizadas_n_valido As String = "Número de cavidades utilizadas não válido"
    Private msg_incoerencia_dados As String = "Incoerência nos dados"

#End Region

#Region "Construtores"

    Public Sub New(Optional Traduzir As Boolean = False)

        ' Chamada necessária para o designer.
        InitializeComponent()

        ' Adicione os inicializadores após a chamada InitializeComponent().
        Me.TRADUZIR = Traduzir

    End Sub

    ''' <summary>
    ''' Chains to the first constructor so InitializeComponent runs before the opening options are
    ''' stored.
    ''' </summary>
    Public Sub New(maximizado As Boolean, codigo_inicial As String, Optional Traduzir As Boolean = False)

        Me.New(Traduzir)

        Me.abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial

    End Sub

#End Region

#Region "FormLoad"

    Private Sub FormCavidades_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Without translation no permission lookup is made, so every action is allowed.
        If TRADUZIR Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True

        End If

        ' Clearing runs after CarregarPermissoes, and its DesbloquearControlos call sets
        ' sbGravar.Enabled again.
        LimpaTextBoxs()
        CarregarGrelha()

    End Sub

    Private Sub FormCavidades_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If abrir_form_maximizado Then
            WindowState = FormWindowState.Maximized
        End If

    End Sub

    Private Sub FormCavidades_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dispose()

    End Sub

    Private Sub AtualizaFormTexts()

        ' The form Name is the first dictionary key for every caption, and each control's own Name
        ' is the second.
        Dim senderName As String = Name

        Text = Class_SolretorDicionario.UpdateText(senderName, "Form")
        CarregarPermissoes(senderName)
        lblTitle.Text = Class_SolretorDicionario.UpdateText(senderName, lblTitle.Name)
        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(senderName, sbAtualizar.Name)
        sbNovaLinha.Text = Class_SolretorDicionario.UpdateText(senderName, sbNovaLinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(senderName, sbGravar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(senderName, sbFechar.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(senderName, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(senderName, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(senderName, lblCodigo.Name)
        lblTotal.Text = Class_SolretorDicionario.UpdateText(senderName, lblTotal.Name)
        lblUtilizado.Text = Class_SolretorDicionario.UpdateText(senderName, lblUtilizado.Name)
        lblInativo.Text = Class_SolretorDicionario.UpdateText(senderName, lblInativo.Name)

        ' Message texts load asynchronously; see bwDicionario_DoWork.
        bwDicionario.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Compares the profile's level for this form with the level each control requires and hides
    ''' the control when the user's level is lower. Example: user level 3 against a required level 5
    ''' for sbNovaLinha hides it, while level 5 or more keeps it visible and enabled only if criar
    ''' is True.
    ''' </summary>
    Private Sub CarregarPermissoes(form As String)

        Dim nivelUser As Integer
        Dim nivel As Integer
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        nivelUser = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        nivel = 9
        nivel = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        ' Hiding the title also hides the whole split container scc.
        If nivelUser < nivel Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivelUser < nivel Then
            ' If the info group is above the user's level, only the grid panel stays and the
            ' per-field checks are skipped.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            nivel = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivelUser < nivel Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivelUser < nivel Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblUtilizado.Name)
            If nivelUser < nivel Then
                lblUtilizado.Visible = False
                txtUtilizado.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblTotal.Name)
            If nivelUser < nivel Then
                lblTotal.Visible = False
                txtTotal.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, chkInativo.Name)
            If nivelUser < nivel Then
                chkInativo.Visible = False
            End If
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, sbNovaLinha.Name)
        If nivelUser < nivel Then
            sbNovaLinha.Visible = False
        Else
            sbNovaLinha.Enabled = criar
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If nivelUser < nivel Then
            sbGravar.Visible = False
        Else
            ' Here saving needs both create and edit rights.
            sbGravar.Enabled = (alterar AndAlso criar)
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If nivelUser < nivel Then
            sbAtualizar.Visible = False
        End If


    End Sub

#End Region

#Region "TextBoxs"

    Private Sub BloquearControlos()

        txtCodigo.Enabled = False
        txtTotal.Enabled = False
        txtUtilizado.Enabled = False
        chkInativo.Enabled = False
        sbGravar.Enabled = False

    End Sub

    ''' <summary>
    ''' For a new record (empty or zero id) the total and used counts are editable, and for an
    ''' existing one they are locked, so only the inactive flag can change; the save button follows
    ''' alterar OrElse criar.
    ''' </summary>
    Private Sub DesbloquearControlos()

        If String.IsNullOrEmpty(txtId.Text) Or CInt(txtId.Text) = 0 Then
            txtTotal.Enabled = True
            txtUtilizado.Enabled = True
        Else
            txtTotal.Enabled = False
            txtUtilizado.Enabled = False
        End If
        chkInativo.Enabled = True
        sbGravar.Enabled = alterar OrElse criar

    End Sub

    Private Sub PreencheTextBoxs(linha As Integer)

        Dim codigo As String
        Try
            ' The code column's display text is the lookup key; if it cannot be read, an empty
            ' code is passed to Find.
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        cavidade.Find(codigo, Nothing, Nothing)

        txtId.Text = cavidade.id
        txtCodigo.Text = cavidade.codigo
        txtTotal.Text = cavidade.total
        txtUtilizado.Text = cavidade.utilizado
        chkInativo.Checked = cavidade.inativo

        DesbloquearControlos()

    End Sub

    Private Sub LimpaTextBoxs()

        ' The fresh object's id is what sbGravar later expects txtId to match for a new record.
        cavidade = New Class_SolretorCavidade

        txtId.Text = cavidade.id
        txtCodigo.Text = cavidade.codigo
        txtTotal.Text = String.Empty
        txtUtilizado.Text = String.Empty
        chkInativo.Checked = cavidade.inativo

        DesbloquearControlos()

        ' Removes focus from any grid row so the panel does not pair with a stale selection.
        GridView1.FocusInvalidRow()

    End Sub

    Private Sub txtTotal_EditValueChanged(sender As Object, e As EventArgs) Handles txtTotal.EditValueChanged, txtUtilizado.EditValueChanged

        AtualizarCodigo()

    End Sub

    ''' <summary>
    ''' The code is derived as used/total, e.g. Utilizado 4 and Total 8 give 4/8; it is rebuilt on
    ''' every edit of either box.
    ''' </summary>
    Private Sub AtualizarCodigo()

        txtCodigo.Text = txtUtilizado.Text.Trim() + "/" + txtTotal.Text.Trim()

    End Sub

#End Region

#Region "Botões"

    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click

        AtualizarGrelha()
        LimpaTextBoxs()

    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovaLinha.Click

        LimpaTextBoxs()
        txtUtilizado.Focus()

    End Sub

    ''' <summary>
    ''' Validates the panel, then creates or updates through cavidade.grava. An empty or zero txtId
    ''' means a new record (registo True, id 0); otherwise the focused row handle is kept so focus
    ''' can return to it after the reload.
    ''' </summary>
    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click

        Dim sucesso As Boolean = False

        Dim registo As Boolean

        Dim id_int As Integer?
        id_int = Nothing

        Dim posicao As Integer

        If String.IsNullOrEmpty(txtId.Text) Or CInt(txtId.Text) = 0 Then
            registo = True
            id_int = 0
        Else
            registo = False
            id_int = CInt(txtId.Text)

            posicao = GridView1.FocusedRowHandle
        End If

        ' Each branch needs its own right: creating needs criar, updating needs alterar.
        If registo And criar = False Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        ElseIf registo = False And alterar = False Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        Dim cod As String
        Try
            cod = txtCodigo.Text
            If cod = "" Then Throw New Exception

        Catch ex As Exception

            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub

        End Try

        Dim total As Integer
        Try
            ' Assigning the text to an Integer converts it implicitly; text such as abc throws
            ' into the Catch, and 0 is rejected too, so 8 passes while 0 shows the error.
            total = txtTotal.Text
            If total = 0 Then Throw New Exception

        Catch ex As Exception

            MsgBox(msg_num_total_cav_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtTotal.Focus()
            Exit Sub

        End Try

        Dim utilizado As Integer
        Try
            utilizado = txtUtilizado.Text
            If utilizado = 0 Then Throw New Exception

        Catch ex As Exception

            MsgBox(msg_num_cav_utilizadas_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtUtilizado.Focus()
            Exit Sub

        End Try

        Dim inativo As Boolean
        Try
            inativo = chkInativo.Checked

        Catch ex As Exception
        End Try

        ' Checks that the panel and cavidade agree: for a new record id_int is 0, so this passes
        ' only when cavidade also holds id 0, and for an edit it must equal the id Find loaded.
        If id_int <> cavidade.id Then
            MsgBox(msg_incoerencia_dados, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        cavidade.id = id_int
        cavidade.codigo = cod
        cavidade.total = total
        cavidade.utilizado = utilizado
        cavidade.inativo = inativo

        ' Both user fields take the current user on every save.
        cavidade.registo_user = GlobalUtilizador
        cavidade.inativo_user = GlobalUtilizador

        sucesso = cavidade.grava(Nothing, Nothing)
        If sucesso Then
            ' After the reload a new record focuses the last visible row, while an edit restores
            ' the old handle, which points to the same record only if the reloaded order is
            ' unchanged.
            AtualizarGrelha()
            LimpaTextBoxs()
            If registo Then
                GridView1.MoveLastVisible()
            Else
                GridView1.FocusedRowHandle = posicao
            End If
        Else
            MsgBox(cavidade.message, MsgBoxStyle.Critical, "CYBEZO")
            ' The grid is reloaded on failure as well, so it shows the current data.
            AtualizarGrelha()
        End If

    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click

        Me.Close()

    End Sub

#End Region

#Region "GridView"

    ''' <summary>
    ''' Column Name is set to FieldName so that the caption lookup and the permissions call key
    ''' columns by field; the filter hides inactive rows by default.
    ''' </summary>
    Private Sub CarregarGrelha()

        GridControl1.DataSource = Class_SolretorCavidade.GetView(Nothing, Nothing)

        ' Tradução das colunas
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            col.Name = col.FieldName
            col.Caption = Class_SolretorDicionario.UpdateText(MyBase.Name, col.Name)
        Next
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(MyBase.Name, GridView1)

        GridView1.ActiveFilterString = "[col_inativo] = false"

        GridView1.BestFitColumns()

        ' Atualiza informações para que não seja necessário fechar a form
        GridView1.RefreshData()

    End Sub

    Private Sub AtualizarGrelha()

        ' Recarrega
        GridControl1.DataSource = Nothing
        CarregarGrelha()

    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        ' Negative handles are not data rows, so they are skipped; inactive rows shown once the
        ' user clears the filter are drawn grey and struck out, and HighPriority lets this style
        ' win over other row appearances.
        If e.RowHandle >= 0 Then
            Try
                Dim inativo As Boolean = GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_inativo"))

                If inativo Then
                    ' Cinzento e risco
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    e.HighPriority = True
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gate for BeforeLeaveRow: True only when the last mouse press in the grid hit a row cell, so
    ''' keyboard moves or clicks elsewhere cannot leave the focused row.
    ''' </summary>
    Dim podeMudarSelecao As Boolean = False

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Dim hitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        hitInfo = GridView1.CalcHitInfo(e.Location)
        If hitInfo.InRowCell Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        If e.FocusedRowHandle >= 0 Then
            selectRow(e.FocusedRowHandle)
        End If
    End Sub

    Private Sub selectRow(lin As Integer)
        PreencheTextBoxs(lin)
    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            Dim linha As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)
            If GridView1.IsValidRowHandle(linha) Then
                ' The gate is opened only for this programmatic move and then restored, and
                ' codigo_inicial is cleared so later reloads do not jump back.
                Dim podiaMudar As Boolean = podeMudarSelecao
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = linha
                podeMudarSelecao = podiaMudar
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

#End Region

#Region "BackgroundWorker"

    ''' <summary>
    ''' Runs on the worker thread and only reassigns string fields, touching no controls.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork

        Dim senderName As String = Name

        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(senderName, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(senderName, "msg_sem_perm_alterar")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(senderName, "msg_cod_n_valido")
        msg_num_total_cav_n_valido = Class_SolretorDicionario.UpdateText(senderName, "msg_num_total_cav_n_valido")
        msg_num_cav_utilizadas_n_valido = Class_SolretorDicionario.UpdateText(senderName, "msg_num_cav_utilizadas_n_valido")
        msg_incoerencia_dados = Class_SolretorDicionario.UpdateText(senderName, "msg_incoerencia_dados")

    End Sub

#End Region

    Private Sub TXTs_NUM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotal.KeyPress, txtUtilizado.KeyPress
        ' validaTextBoxsNumeric decides whether the key is discarded; True marks it handled so it
        ' does not reach the box.
        e.Handled = validaTextBoxsNumeric(sender, e)
    End Sub
End Class
