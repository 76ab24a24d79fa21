' Saves and navigates the molds edit form. Moving the focus in GridView1 loads the focused mold
' into the text boxes, and locks or unlocks the controls by its deleted flag. Leaving a row is
' allowed only when the last mouse press in the grid was a left click on a cell. sbGravar_Click
' checks every field, then uses one transaction for three steps: it inserts or updates the mold,
' brings the robot-hand links in line with gc_gvMaosRobot, and replaces the machine links with the
' machines selected in gc_gvMaquinas. Adding or reactivating robot hands only changes the local
' grid, and nothing reaches the database until the next save.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports PELVETOR.Class_SolretorGlobais
Imports PELVETOR.Language
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraLayout.Utils

Partial Public Class FormMoldes
    Inherits XtraForm

    'Seleção de linha da grelha - Moldes
    Private Sub GridView1_FocusedRowChanged(sender As Object,
                                            e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles do not point at data rows, so nothing is loaded and the lock state
        ' stays as it was.
        If (e.FocusedRowHandle < 0) Then Return

        PreencheTextBoxs(e.FocusedRowHandle)

        Dim eliminado As Boolean = False

        ' If the column is missing or the cell is DBNull, the conversion throws and eliminado
        ' stays False, so the record is treated as active and the controls are unlocked.
        Try
            eliminado = GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns.Item("col_eliminado"))
        Catch ex As Exception
        End Try

        If eliminado = True Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        ' podeMudarSelecao is shared with GridView1_BeforeLeaveRow and records whether this press
        ' may move the focus: a left click on a data cell may, while a right click, or a click on
        ' a header or empty area, may not.
        Dim hi As GridHitInfo = GridView1.CalcHitInfo(e.Location)
        If hi.InRowCell And e.Button = MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' Leaving the current row depends on the last mouse press only, so the flag keeps its
        ' value until the next press in the grid.
        e.Allow = podeMudarSelecao
    End Sub

    'Gravar informação na base de dados (inserir ou atualizar)
    Private Sub sbGravar_Click(sender As Object, e As EventArgs) Handles sbGravar.Click
        ' sair becomes True on any failure after validation; the Finally block commits only while
        ' it is False, and it also gates the grid refresh and toast at the end.
        Dim sair As Boolean = False

        Dim i As Boolean
        Dim id As Integer?

        ' An empty id box means a new mold, so the INSERT branch runs; otherwise the number in it
        ' becomes @ID for the UPDATE.
        If String.IsNullOrEmpty(txtId.Text) Then
            i = True
            id = Nothing
        Else
            i = False
            id = CInt(txtId.Text)
        End If

        ' criar and alterar are the create and change permissions; each branch checks only its own
        ' one.
        If i And Not criar Then
                MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
                Exit Sub
        End If

        If Not i Then
            If Not alterar Then
                MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
                Exit Sub
            End If

            ' The [ID] placeholder is replaced by the record id, so id 15 gives a confirmation
            ' text containing "15"; answering No leaves the form untouched.
            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", CStr(id.Value))

            If MsgBox(msg, MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        'Código do item
        Dim strCode As String
        ' The empty-code check throws into its own Catch so that the message and the focus move
        ' share one path; each check below follows this pattern and stops the save at the first
        ' bad field.
        Try
            strCode = txtCodigo.Text
            If strCode = String.Empty Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        'Descrição do item
        Dim strDesc As String
        Try
            strDesc = txtDescricao.Text
            If strDesc = "" Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        'Nº de Ciclos
        Dim nCiclos As Integer
        ' Negative counts are rejected, but zero is accepted; text that cannot be converted also
        ' lands in the Catch.
        Try
            nCiclos = CInt(txtCiclos.Text)
            If nCiclos < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_num_ciclos_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCiclos.Focus()
            Exit Sub
        End Try

        'Tempo de Ciclo
        Dim nTempoCiclo As Decimal
        Try
            ' Both "." and "," are turned into SeparadorDecimal, so "2.5" and "2,5" are read as
            ' the same number whichever one the user types.
            nTempoCiclo = CDec(txtTempoCiclo.Text.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
            If nTempoCiclo < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_tempo_ciclo_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtTempoCiclo.Focus()
            Exit Sub
        End Try

        'Peso Molde
        Dim nPesoMolde As Decimal
        Try
            nPesoMolde = CDec(txtPesoMolde.Text.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
            If nPesoMolde < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_peso_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtPesoMolde.Focus()
            Exit Sub
        End Try

        'Peso Moldação
        Dim nPesoMoldacao As Decimal
        Try
            ' The value typed is divided by 1000 before it is stored, so 250 is saved as 0.25. The
            ' division goes through Double and then back to Decimal.
            nPesoMoldacao = CDec(CDbl(txtPesoMoldacao.Text.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal)) / 1000)
            If nPesoMoldacao < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_peso_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtPesoMoldacao.Focus()
            Exit Sub
        End Try

        'Peso Jito
        Dim nPesoJito As Decimal
        Try
            nPesoJito = CDec(txtPesoJito.Text.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
            If nPesoJito < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_peso_jito_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtPesoJito.Focus()
            Exit Sub
        End Try

        'Nº Cavidades
        Dim nCavidades As Integer
        Try
            nCavidades = CInt(txtCavidades.Text)
            If nCavidades < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_num_cavidades_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCavidades.Focus()
            Exit Sub
        End Try

        'Layout
        Dim strLayout As String = txtLayout.Text

        'Cliente
        Dim strCliente As String = txtCliente.Text

        'Ref. Cliente
        Dim strRefCliente As String = txtRefCliente.Text

        'Artigo
        Dim strArtigo As String = txtArtigo.Text

        'Mão de Obra
        Dim nMaoObra As Decimal? = Nothing
        ' Labour cost is optional: text that will not convert leaves Nothing, which is stored as
        ' NULL. Negative values are not checked here.
        Try
            nMaoObra = CDec(txtMaoObra.Text.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))

        Catch ex As Exception
        End Try

        'Observações
        Dim strObs As String = txtObservacoes.Text

        'Custo Setup
        Dim nCustoSetup As Decimal? = Nothing
        ' Although nullable, an empty or non-numeric setup cost fails CDec and stops the save, and
        ' negative values are rejected too.
        Try
            nCustoSetup = CDec(txtCustoSetup.Text.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))
            If nCustoSetup < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox("Custo de setup não válido.", MsgBoxStyle.Exclamation, "CYBEZO")
            txtCustoSetup.Focus()
            Exit Sub
        End Try

        'Injetor Rotativo
        Dim nInjetorRot As Boolean = chkInjetorRot.Checked

        'Tempo Montagem
        Dim nTempoMont As Integer? = Nothing
        ' Assembly time must convert to a whole number of zero or more, or the save stops here.
        Try
            nTempoMont = CInt(txtTempoMont.Text)
            If nTempoMont < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox("Tempo de Montagem não válido.", MsgBoxStyle.Exclamation, "CYBEZO")
            txtTempoMont.Focus()
            Exit Sub
        End Try

        'Tempo Desmontagem
        Dim nTempoDesmont As Integer? = Nothing
        ' Only convertibility is checked for disassembly time, so a negative number passes through
        ' to @TempoDesmont.
        Try
            nTempoDesmont = CInt(txtTempoDesmont.Text)
        Catch ex As Exception
            MsgBox("Tempo de Desmontagem não válido.", MsgBoxStyle.Exclamation, "CYBEZO")
            txtTempoDesmont.Focus()
            Exit Sub
        End Try

        'Fornecedor
        Dim strFornecedor = txtFornecedor.Text

        'Ref. Fornecedor
        Dim strRefFornecedor = txtRefFornecedor.Text

        'Centro Datador
        Dim strCentroDatador = txtCentroDatador.Text

        'Marca
        Dim strMarca As String = txtMarca.Text

        'BiInjecao
        Dim nBiInjecao As Boolean = chkBiInjecao.Checked

        'Datador
        Dim nDatador As Boolean = chkDatador.Checked

        'SqlConn
        Dim strCod As String = txtCodigo.Text

        ' One connection, command and transaction are reused for the mold, robot-hand and machine
        ' statements, so a failure in any step rolls back all three together.
        Dim sqlConn As New SqlConnection(conexao)
        Dim sqlComm As New SqlCommand

        sqlConn.Open()
        sqlComm.Connection = sqlConn
        ' The transaction is started before the Try, so the Catch and Finally blocks can always
        ' reach it for rollback or commit.
        Dim sqlTrans = sqlConn.BeginTransaction
        sqlComm.Transaction = sqlTrans
        Try
            ' The insert stamps dtmDataRegisto and strUserRegisto, while the update stamps
            ' dtmDataAlteracao and strUserAlteracao, both with GETDATE() on the server and @User.
            If i Then
                sqlComm.CommandText =
                    "INSERT INTO Tbl_Moldes " &
                    "(strCodigo, " &
                    "strDescricao, " &
                    "fltCiclos, " &
                    "fltTempoCiclo, " &
                    "fltPeso, " &
                    "fltPesoMoldacao, " &
                    "fltPesoJito, " &
                    "intCavidade, " &
                    "strLayout, " &
                    "strCliente, " &
                    "strRefCliente, " &
                    "dtmDataRegisto, " &
                    "strUserRegisto, " &
                    "strCodArtigo, " &
                    "fltMaoObra, " &
                    "strObs, " &
                    "fltCustoSetup, " &
                    "bitInjetorRotativo, " &
                    "intTempoMontagem, " &
                    "intTempoDesmontagem, " &
                    "strFornecedor, " &
                    "strRefFornecedor, " &
                    "strCentroDatador, " &
                    "strMarca, " &
                    "bitBiInjecao, " &
                    "bitDatador) " &
                "VALUES " &
                    "(@Codigo, " &
                    "@Descricao, " &
                    "@Ciclos, " &
                    "@TempoCiclo, " &
                    "@PesoMolde, " &
                    "@PesoMoldacao, " &
                    "@PesoJito, " &
                    "@Cavidades, " &
                    "@Layout, " &
                    "@Cliente, " &
                    "@RefCliente, " &
                    "GETDATE(), " &
                    "@User, " &
                    "@Artigo, " &
                    "@MaoObra, " &
                    "@Obs, " &
                    "@CustoSetup, " &
                    "@InjetorRot, " &
                    "@TempoMont, " &
                    "@TempoDesmont, " &
                    "@Fornecedor, " &
                    "@RefFornecedor, " &
                    "@CentroDatador, " &
                    "@Marca, " &
                    "@BiInjecao, " &
                    "@Datador)"
            Else
                sqlComm.CommandText =
                    "UPDATE Tbl_Moldes " &
                    "SET strCodigo = @Codigo, " &
                        "strDescricao = @Descricao, " &
                        "fltCiclos = @Ciclos, " &
                        "fltTempoCiclo = @TempoCiclo, " &
                        "fltPeso = @PesoMolde, " &
                        "fltPesoMoldacao = @PesoMoldacao, " &
                        "fltPesoJito = @PesoJito, " &
                        "intCavidade = @Cavidades, " &
                        "strLayout = @Layout, " &
                        "strCliente = @Cliente, " &
                        "strRefCliente = @RefCliente, " &
                        "dtmDataAlteracao = GETDATE(), " &
                        "strUserAlteracao = @User, " &
                        "strCodArtigo = @Artigo, " &
                        "fltMaoObra = @MaoObra, " &
                        "strObs = @Obs, " &
                        "fltCustoSetup = @CustoSetup, " &
                        "bitInjetorRotativo = @InjetorRot, " &
                        "intTempoMontagem = @TempoMont, " &
                        "intTempoDesmontagem = @TempoDesmont, " &
                        "strFornecedor = @Fornecedor," &
                        "strRefFornecedor = @RefFornecedor," &
                        "strCentroDatador = @CentroDatador," &
                        "strMarca = @Marca," &
                        "bitBiInjecao = @BiInjecao," &
                        "bitDatador = @Datador " &
                    "WHERE intId = @ID"
            End If

            ' The parameters are the same for both statements, and @ID is added only when an id
            ' exists, which is only the UPDATE case.
            sqlComm.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = strCode
            sqlComm.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = strDesc
            sqlComm.Parameters.Add("@Ciclos", SqlDbType.Int).Value = nCiclos
            sqlComm.Parameters.Add("@TempoCiclo", SqlDbType.Decimal).Value = nTempoCiclo
            sqlComm.Parameters.Add("@PesoMolde", SqlDbType.Decimal).Value = nPesoMolde
            sqlComm.Parameters.Add("@PesoMoldacao", SqlDbType.Decimal).Value = nPesoMoldacao
            sqlComm.Parameters.Add("@PesoJito", SqlDbType.Decimal).Value = nPesoJito
            sqlComm.Parameters.Add("@Cavidades", SqlDbType.Int).Value = nCavidades
            sqlComm.Parameters.Add("@Layout", SqlDbType.NVarChar).Value = strLayout
            sqlComm.Parameters.Add("@Cliente", SqlDbType.NVarChar).Value = strCliente
            sqlComm.Parameters.Add("@RefCliente", SqlDbType.NVarChar).Value = strRefCliente
            sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            sqlComm.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = strArtigo
            ' Nullable values are boxed to the value or to DBNull.Value, so an empty value is sent
            ' as SQL NULL rather than zero.
            sqlComm.Parameters.Add("@MaoObra", SqlDbType.Decimal).Value = If(nMaoObra.HasValue, nMaoObra.Value, DBNull.Value)
            sqlComm.Parameters.Add("@Obs", SqlDbType.NVarChar).Value = strObs
            sqlComm.Parameters.Add("@CustoSetup", SqlDbType.Decimal).Value = If(nCustoSetup.HasValue, nCustoSetup.Value, DBNull.Value)
            sqlComm.Parameters.Add("@InjetorRot", SqlDbType.Bit).Value = nInjetorRot
            sqlComm.Parameters.Add("@TempoMont", SqlDbType.Int).Value = If(nTempoMont.HasValue, nTempoMont.Value, DBNull.Value)
            sqlComm.Parameters.Add("@TempoDesmont", SqlDbType.Int).Value = If(nTempoDesmont.HasValue, nTempoDesmont.Value, DBNull.Value)
            sqlComm.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = strFornecedor
            sqlComm.Parameters.Add("@RefFornecedor", SqlDbType.NVarChar).Value = strRefFornecedor
            sqlComm.Parameters.Add("@CentroDatador", SqlDbType.NVarChar).Value = strCentroDatador
            sqlComm.Parameters.Add("@Marca", SqlDbType.NVarChar).Value = strMarca
            sqlComm.Parameters.Add("@BiInjecao", SqlDbType.Bit).Value = nBiInjecao
            sqlComm.Parameters.Add("@Datador", SqlDbType.Bit).Value = nDatador
            If id.HasValue Then sqlComm.Parameters.Add("@ID", SqlDbType.Int).Value = id.Value

            Try
                ' A failure sets sair and passes on only the message to the outer Catch, which
                ' shows it and rolls back.
                sqlComm.ExecuteNonQuery()
            Catch ex As Exception
                sair = True
                Throw New Exception(ex.Message)
            End Try
            ' The text is cleared but the earlier parameters stay on the command; @Molde is added
            ' once here and used by both the robot-hand and machine batches.
            sqlComm.CommandText = String.Empty
            sqlComm.Parameters.Add("@Molde", SqlDbType.NVarChar).Value = strCod

            '------------- INSERIR Maos Robot
            For pos As Integer = 0 To gc_gvMaosRobot.DataRowCount - 1
                ' Every grid row adds one statement to a single batch, each with its own numbered
                ' parameter; with two rows the batch uses @MaoRobot0 and @MaoRobot1 alongside
                ' @Molde and @User.
                Dim maoRobot As String = gc_gvMaosRobot.GetRowCellDisplayText(pos, "col_mao_robot")
                Dim eliminado As Boolean = gc_gvMaosRobot.GetRowCellValue(pos, "col_eliminado")

                '---------- VERIFICAR SE A LINHA JÁ EXISTIA NA GRELHA, ENTÃO SIGNIFICA QUE FOI ELIMINADA E AGORA PRETENDE-SE FAZER UPDATE E NÃO INSERT
                Dim data_reg As String = gc_gvMaosRobot.GetRowCellDisplayText(pos, "col_data_registo")

                Dim paramMaoRobot As String = "@MaoRobot" & pos
                sqlComm.Parameters.Add(paramMaoRobot, SqlDbType.NVarChar).Value = maoRobot

                ' A blank registration date marks a row added in this session, which gets an
                ' INSERT guarded by IF NOT EXISTS. A row loaded from the database instead gets an
                ' UPDATE of its deleted flag.
                If String.IsNullOrWhiteSpace(gc_gvMaosRobot.GetRowCellDisplayText(pos, "col_data_registo")) Then
                    sqlComm.CommandText &= vbNewLine &
                                            "IF NOT EXISTS " &
                                            "(SELECT * FROM Tbl_Moldes_MaosRobot WHERE strMolde = @Molde AND strMaoRobot = " & paramMaoRobot & ") " &
                                            "INSERT INTO Tbl_Moldes_MaosRobot " &
                                            "(strMolde, " &
                                            "strMaoRobot, " &
                                            "dtmDataRegisto, " &
                                            "strUserRegisto) " &
                                        "VALUES " &
                                            "(@Molde, " & paramMaoRobot & ", GETDATE(), @User)"
                Else
                    ' The WHERE clause matches only rows whose stored flag is the opposite of the
                    ' grid's, so unchanged rows are not written. For example, marking a hand
                    ' deleted sets bitEliminado to 1, with the date and user, only where it was 0.
                    ' Reactivating sets it to 0 and clears both only where it was 1.
                    sqlComm.CommandText &= vbNewLine &
                        "UPDATE Tbl_Moldes_MaosRobot SET " &
                        "bitEliminado = " & If(eliminado, "1", "0") & ", " &
                        "dtmDataEliminado = " & If(eliminado, "GETDATE()", "NULL") & ", " &
                        "strUserEliminado = " & If(eliminado, "@User", "NULL") &
                        " WHERE strMolde = @Molde AND strMaoRobot = " & paramMaoRobot & " AND bitEliminado = " & If(eliminado, "0", "1")
                End If
            Next
            ' With an empty robot-hand grid no statements were added, so the execution is skipped.
            If Not String.IsNullOrEmpty(sqlComm.CommandText) Then
                Try
                    sqlComm.ExecuteNonQuery()
                Catch ex As Exception
                    sair = True
                    Throw New Exception(ex.Message)
                End Try
            End If
            '-----------FIM INSERIR Maos Robot

            '------------- INSERIR Máquinas
            sqlComm.CommandText = "DELETE FROM Tbl_Moldes_Maquina WHERE strMolde = @Molde"
            ' The batch always starts with the DELETE, so the machine links are replaced wholesale
            ' by the rows selected now. With nothing selected, every link for the mold is removed,
            ' and the empty check below is always passed.
            For j As Integer = 0 To gc_gvMaquinas.GetSelectedRows.Length - 1
                ' Each selected row handle yields one machine code with its own numbered
                ' parameter, so three selected rows give @Maquina0 to @Maquina2.
                Dim codMaquina As String = gc_gvMaquinas.GetRowCellValue(gc_gvMaquinas.GetSelectedRows(j), "col_cod_maquina")

                Dim paramMaquina As String = "@Maquina" & j
                sqlComm.Parameters.Add(paramMaquina, SqlDbType.NVarChar).Value = codMaquina

                sqlComm.CommandText &= vbNewLine &
                    "INSERT INTO Tbl_Moldes_Maquina " &
                        "(strMolde, " &
                        "strMaquina, " &
                        "dtmDataRegisto, " &
                        "strUserRegisto) " &
                    "VALUES " &
                        "(@Molde, " & paramMaquina & ", GETDATE(), @User)"
            Next
            If Not String.IsNullOrEmpty(sqlComm.CommandText) Then
                Try
                    sqlComm.ExecuteNonQuery()
                Catch ex As Exception
                    sair = True
                    Throw New Exception(ex.Message)
                End Try
            End If
            '-----------FIM INSERIR Máquinas

        Catch ex As Exception
            ' SQL Server error 2627 is a unique-constraint violation; for it, the raw text is
            ' swapped for the duplicate-code message.
            Dim txt As String = ex.Message

            If TypeOf ex Is SqlException Then
                If CType(ex, SqlException).Number = 2627 Then
                    txt = msg_exist_item_c_mesmo_codigo
                End If
            End If

            MsgBox("ERROR: " & txt & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            ' The rollback happens here, and setting sair stops the commit in Finally and the
            ' post-save refresh.
            sqlTrans.Rollback()
            sair = True
        Finally
            ' The connection is closed on both paths, after the commit or the rollback.
            If Not sair Then sqlTrans.Commit()
            sqlConn.Close()
            sqlComm = Nothing
            sqlTrans = Nothing
            sqlConn = Nothing
        End Try

        If Not sair Then
            ' After a successful save, the grid is reloaded, the saved mold is found by its code,
            ' the boxes are cleared, a toast is shown from the first notification entry with the
            ' code and description, and the focus is finally removed from every row.
            AtualizarGrelha()

            GridView1.FocusedRowHandle = GridView1.LocateByValue("col_codigo", strCode)

            LimpaTextBoxs()

            Dim frm = toast.Notifications.Item(0)
            frm.Header = "Sucesso!"
            frm.Body = "As alterações efetuadas a [" & strCode & "] " & strDesc & " foram gravadas."
            toast.ShowNotification(frm)

            GridView1.FocusInvalidRow()
        End If
    End Sub

    'Eliminar
    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        ' Deletion is handled entirely by MenuContexto_Eliminar, the same routine the context menu
        ' uses.
        MenuContexto_Eliminar()
    End Sub

    'Validar se o que está escrito no textBox é um número
    Private Sub txtCustoSetup_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCustoSetup.KeyPress
        ' validaTextBoxsDecimais decides per key; True marks the key as handled, so it is not
        ' added to the text.
        e.Handled = validaTextBoxsDecimais(sender, e)
    End Sub

    '---------------- MÃO DE OBRA DO ROBOT
    Private Sub sbAdicionar_Click(sender As Object, e As EventArgs) Handles sbAdicionar.Click
        ' Without a chosen hand, the button does nothing.
        If String.IsNullOrWhiteSpace(glueMaosRobot.EditValue) Then Exit Sub

        ' A hand already in the grid is never added twice. If it is marked deleted, the user may
        ' reactivate it, which clears its flags only in the grid; the save's UPDATE branch later
        ' writes this, because the row keeps its registration date. If it is active, a warning is
        ' shown instead.
        For i As Integer = 0 To gc_gvMaosRobot.DataRowCount - 1
            If gc_gvMaosRobot.GetRowCellDisplayText(i, "col_mao_robot").Equals(glueMaosRobot.EditValue) Then
                If Not String.IsNullOrWhiteSpace(gc_gvMaosRobot.GetRowCellDisplayText(i, "col_user_eliminado")) Then
                    If MsgBox(msg_maoRobot_inativa_ativar, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then
                        gc_gvMaosRobot.SetRowCellValue(i, "col_eliminado", False)
                        gc_gvMaosRobot.SetRowCellValue(i, "col_data_eliminado", "")
                        gc_gvMaosRobot.SetRowCellValue(i, "col_user_eliminado", "")
                        gc_gvMaosRobot.RefreshRow(i)
                    End If
                Else
                    Dim msg As String
                    msg = msg_ja_e_maoRobot_molde.Replace("[MAOSROBOT]", glueMaosRobot.EditValue)
                    MsgBox(msg, MsgBoxStyle.Exclamation, "CYBEZO")
                End If

                Exit Sub
            End If
        Next

        ' The grid may have no table yet, for instance for a mold that has no hands, so one is
        ' created before the first row is added.
        If gcMaosRobot.DataSource Is Nothing Then InicializarGridMaosRobot()

        ' Only the hand and a False deleted flag are filled, and the blanks leave the registration
        ' date empty, so sbGravar_Click inserts this row. The selector is then cleared, which also
        ' disables sbAdicionar.
        gcMaosRobot.DataSource.Rows.Add(glueMaosRobot.EditValue, "", "", False, "", "")
        glueMaosRobot.EditValue = Nothing
    End Sub

    Private Sub glueMaosRobot_QueryPopUp(sender As Object, e As CancelEventArgs) Handles glueMaosRobot.QueryPopUp
        ' The lookup list is reloaded every time the popup opens, so it reflects the current data.
        CarregarGluevMaosRobot()
    End Sub

    Private Sub glueMaosRobot_EditValueChanged(sender As Object, e As EventArgs) Handles glueMaosRobot.EditValueChanged
        ' The add button is enabled only while a hand is selected, matching the guard at the top
        ' of sbAdicionar_Click.
        If String.IsNullOrWhiteSpace(glueMaosRobot.EditValue) Then
            sbAdicionar.Enabled = False
        Else
            sbAdicionar.Enabled = True
        End If
    End Sub
End Class
