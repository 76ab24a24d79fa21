' Saves a document type from the form's editors into Tbl_TiposDocumentos, and also handles the
' delete button, the default label and the state links. The save handler decides between insert
' and update from whether txtId is empty. It then checks permissions, asks for confirmation on
' update, reads and validates each editor, and runs the default and movement checks through
' Class_SolretorTiposDocumento. Only after all of that does it build and run one INSERT or UPDATE
' statement. Any failing check shows a message and leaves before the database is touched. After a
' successful write the grid is reloaded, the editors are cleared and focus moves to the new or
' edited row.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FormTiposDocumento
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs on the save button. Every validation exits early with a message, so the database is
    ''' written only when all checks pass. ErrCode then decides whether the grid refresh at the end
    ''' runs.
    ''' </summary>
    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click

        '################################################
        '# MODULO PARA GRAVAR OU ALTERAR REGISTO DA BASE DE DADOS
        '################################################

        Dim ErrCode As Boolean = False
        ' True when txtId is empty. It drives the permission check, the confirmation, the movement
        ' check, which SQL statement is built and where focus goes after saving.
        Dim Inserir As Boolean
        ' Stays Nothing on insert, so the default checks below receive Nothing for a record that
        ' has no key yet.
        Dim IdTipoDoc As Integer? = Nothing
        Dim CurrentRow As Integer

        'VERIFICA SE E REGISTO NOVO OU ALTERAR
        '*************************************
        If String.IsNullOrEmpty(txtId.Text) Then
            Inserir = True
        Else
            Inserir = False
            ' The id box holds the key of the loaded record. CInt turns it into the key used in
            ' the UPDATE WHERE clause, the confirmation text and the default checks.
            IdTipoDoc = CInt(txtId.Text)
            ' The focused row handle is captured before the save so focus can return to it after
            ' AtualizarGrelha reloads the grid. It is set only on update.
            CurrentRow = GridView1.FocusedRowHandle
        End If

        'VERIFICAR SE TEM PERMISSÕES PARA CRIAR OU ALTERAR DE ACORDO COM A SELEÇÃO
        '**************************************************************************
        If (Inserir = True And criar = False) Then
            ' criar and alterar are the form's permission flags. A missing right stops the save
            ' before any confirmation or validation.
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        ElseIf (Inserir = False And alterar = False) Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        'VERIFICAR SE VAI ALTERAR REGISTO E PEDE CONFIRMAÇÃO
        '***************************************************
        If Inserir = False Then
            'MSG DE VALIDAÇÃO
            Dim msg As String
            ' The [ID] token in the message is replaced by the record key, e.g. key 12 gives a
            ' question naming record 12.
            msg = msg_alterar_linha_ID.Replace("[ID]", CStr(IdTipoDoc))

            ' Any answer other than Yes cancels the update. The empty Yes branch just lets control
            ' continue to validation.
            If MsgBox(msg, MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If

        End If

        'VERIFICA SE ESTÁ TUDO PREENCHIDO
        '********************************
        Dim Abreviatura As String

        'VERIFICA O CÓDIGO
        Try
            Abreviatura = txtAbreviatura.Text
            ' An empty code or a code of only spaces is rejected here, matching the
            ' IsNullOrWhiteSpace test in the SQL below.
            If String.IsNullOrWhiteSpace(Abreviatura) Then
                Throw New System.Exception()
            End If
        Catch ex As Exception
            ' The thrown exception only routes control to this message. Focus goes back to the
            ' code box so the user can correct it.
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtAbreviatura.Focus()
            Exit Sub
        End Try

        'VERIFICAR SE A DESCRICAO ESTA PREENCHIDA
        Dim Descricao As String = String.Empty

        Try
            ' The description is optional. An empty or blank one is later written as NULL instead
            ' of the parameter.
            Descricao = txtDescricao.Text
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO INICIAL SELECIONADO
        Dim glueEstadoInicial_EditValue As Integer? = Nothing

        Try
            ' A value that CInt cannot convert throws and leaves the state as Nothing, which is
            ' written as SQL NULL. A Nothing EditValue is not converted and also stays Nothing. The
            ' same applies to every state lookup below.
            If glueEstadoInicial.EditValue IsNot Nothing Then glueEstadoInicial_EditValue = CInt(glueEstadoInicial.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO CANCELADO SELECIONADO
        Dim glueEstadoCancelado_EditValue As Integer? = Nothing

        Try
            If glueEstadoCancelado.EditValue IsNot Nothing Then glueEstadoCancelado_EditValue = CInt(glueEstadoCancelado.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO FECHADO SELECIONADO
        Dim glueEstadoFechado_EditValue As Integer? = Nothing

        Try
            If glueEstadoFechado.EditValue IsNot Nothing Then glueEstadoFechado_EditValue = CInt(glueEstadoFechado.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO RECECIONADO PARCIALMENTE SELECIONADO
        Dim glueEstadoRececionadoParcialmente_EditValue As Integer? = Nothing

        Try
            If glueEstadoRecParc.EditValue IsNot Nothing Then glueEstadoRececionadoParcialmente_EditValue = CInt(glueEstadoRecParc.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO RECECIONADO TOTALMENTE SELECIONADO
        Dim glueEstadoRececionadoTotalmente_EditValue As Integer? = Nothing

        Try
            If glueEstadoRecTot.EditValue IsNot Nothing Then glueEstadoRececionadoTotalmente_EditValue = CInt(glueEstadoRecTot.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO EXPEDIDO PARCIALMENTE SELECIONADO
        Dim glueEstadoExpedidoParc_EditValue As Integer? = Nothing

        Try
            If glueEstadoExpParc.EditValue IsNot Nothing Then glueEstadoExpedidoParc_EditValue = CInt(glueEstadoExpParc.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO EXPEDIDO TOTALMENTE SELECIONADO
        Dim glueEstadoExpedidoTot_EditValue As Integer? = Nothing

        Try
            If glueEstadoExpTot.EditValue IsNot Nothing Then glueEstadoExpedidoTot_EditValue = CInt(glueEstadoExpTot.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO PLANEADO SELECIONADO
        Dim glueEstadoPlaneado_EditValue As Integer? = Nothing

        Try
            If glueEstadoPlaneado.EditValue IsNot Nothing Then glueEstadoPlaneado_EditValue = CInt(glueEstadoPlaneado.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO EM PRODUCAO SELECIONADO
        Dim glueEstadoEmProducao_EditValue As Integer? = Nothing

        Try
            If glueEstadoEmProducao.EditValue IsNot Nothing Then glueEstadoEmProducao_EditValue = CInt(glueEstadoEmProducao.EditValue)
        Catch ex As Exception
        End Try

        'VERIFICAR SE TEM ESTADO PRODUCAO INTERROMPIDA SELECIONADO
        Dim glueEstadoInterrompido_EditValue As Integer? = Nothing

        Try
            If glueEstadoInterrompido.EditValue IsNot Nothing Then glueEstadoInterrompido_EditValue = CInt(glueEstadoInterrompido.EditValue)
        Catch ex As Exception
        End Try


        'VERIFICA O ENTIDADE
        Dim Entidade As Integer

        Try
            ' Assigning EditValue to an Integer converts it implicitly. A value that cannot
            ' convert throws into the Catch and gets the same message as a negative one. A Nothing
            ' EditValue converts to 0 and passes the check.
            Entidade = glueEntidade.EditValue
            If Entidade < 0 Then
                Throw New System.Exception()
            End If
        Catch ex As Exception
            MsgBox(msg_entidade_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            glueEntidade.Focus()
            Exit Sub
        End Try

        'REGRA 8) CASAS DECIMAIS
        Dim casasValorLinha As Integer = Convert.ToInt32(seCDValorLinha.Value)
        ' Convert.ToInt32 rounds the spin editors' decimal values to the nearest integer, with
        ' halves going to the even number, e.g. 2.5 becomes 2. These counts are concatenated
        ' directly into the SQL text.
        Dim casasValorTotal As Integer = Convert.ToInt32(seCDValorTotal.Value)
        Dim casasQtd As Integer = Convert.ToInt32(seCDQtd.Value)
        Dim casasPerc As Integer = Convert.ToInt32(seCDPerc.Value)

        'REGRA 9) DISPONIBILIDADES
        If String.IsNullOrWhiteSpace(rgDisponibilidade.EditValue) Then
            ' The radio group's EditValue is tested as text, so no selection (Nothing) or a blank
            ' value stops here.
            MsgBox(msg_selec_disponibilidade, MsgBoxStyle.Critical, "CYBEZO")
            rgDisponibilidade.Focus()
            Exit Sub
        End If

        ' Availability code 1 to 7 selects exactly one of the seven bitDisp columns to be written
        ' as 1, e.g. 3 sets bitDispVendas and writes 0 to the other six. It is also compared with
        ' the grid row's current rule further down.
        Dim DispDispo As Integer = rgDisponibilidade.EditValue

        'REGRA) VERIFICA SE É O TIPO DE DOCUMENTO POR DEFEITO (SO PODE EXISTIR 1 POR TIPO DE DOCUMENTO "CLIENTE" OU "FORNECEDOR")
        Dim DefaultDisp As Boolean = chkDefault.Checked
        ' The default flag is checked against existing records only when it is ticked, so
        ' unticking it never blocks the save.
        If DefaultDisp Then
            ' Entity, record key and availability are passed to the lookup, and a True answer
            ' blocks the save. On insert the key is Nothing.
            If Class_SolretorTiposDocumento.HasDefault(Entidade, IdTipoDoc, DispDispo) Then
                MsgBox(msg_exist_tipo_doc_default, MsgBoxStyle.Critical, "CYBEZO")
                chkDefault.Focus()
                Exit Sub
            End If
        End If

        Dim PermiteCriacaoOF As Boolean = chkPermiteCriacaoOF.Checked

        Dim DefaultIndepOFOM As Boolean = chkDefaultIndepOFOM.Checked
        If DefaultIndepOFOM Then
            ' Only the record key is passed here, unlike HasDefault. The dependent check below
            ' shows the same message.
            If Class_SolretorTiposDocumento.HasDefaultOFOMIndependente(IdTipoDoc) Then
                MsgBox(msg_exist_tipo_doc_default_ofom, MsgBoxStyle.Critical, "CYBEZO")
                chkDefaultIndepOFOM.Focus()
                Exit Sub
            End If
        End If

        Dim DefaultDepOFOM As Boolean = chkDefaultDepOFOM.Checked
        If DefaultDepOFOM Then
            If Class_SolretorTiposDocumento.HasDefaultOFOMDependente(IdTipoDoc) Then
                MsgBox(msg_exist_tipo_doc_default_ofom, MsgBoxStyle.Critical, "CYBEZO")
                chkDefaultDepOFOM.Focus()
                Exit Sub
            End If
        End If

        Dim DispPlanFabrico As Boolean = chkDispPlanFabrico.Checked
        Dim PermitirGravarSemConferir As Boolean = chkPermiteGravarERPSemConferir.Checked

        'VALIDAÇÃO PARA NÃO PERMITIR ALTERAR O CÓDIGO SE TIVER MOVIMENTOS
        If Inserir = False Then

            'dados que podiam ser alterados
            Dim CurrentAbreviatura As String = GridView1.GetFocusedRowCellDisplayText("col_abreviatura")
            ' Stays 0 when none of the seven flag columns in the focused row is True, so any
            ' chosen availability then counts as a change.
            Dim CurrentRegra As Integer

            'Passa a regra atual para número inteiro para a verificação
            If CBool(GridView1.GetFocusedRowCellValue("col_encomendas")) = True Then
                ' The ElseIf chain takes the first True column in this order, matching the 1 to 7
                ' numbering used for DispDispo, e.g. a row with only col_compras True gives 2.
                CurrentRegra = 1
            ElseIf CBool(GridView1.GetFocusedRowCellValue("col_compras")) = True Then
                CurrentRegra = 2
            ElseIf CBool(GridView1.GetFocusedRowCellValue("col_vendas")) = True Then
                CurrentRegra = 3
            ElseIf CBool(GridView1.GetFocusedRowCellValue("col_fabrico")) = True Then
                CurrentRegra = 4
            ElseIf CBool(GridView1.GetFocusedRowCellValue("col_montagem")) = True Then
                CurrentRegra = 5
            ElseIf CBool(GridView1.GetFocusedRowCellValue("col_requisicoes")) = True Then
                CurrentRegra = 6
            ElseIf CBool(GridView1.GetFocusedRowCellValue("col_pedidos_cotacao")) = True Then
                CurrentRegra = 7
            End If

            ' The display text of the entity column is converted implicitly to Integer. These
            ' current values are read from the focused grid row, so focus must still be on the row
            ' loaded into the editors.
            Dim CurrentEntidade As Integer = GridView1.GetFocusedRowCellDisplayText("col_id_entidade")

            'APENAS VALIDA SE QUIZER ALTERAR
            If Abreviatura.Equals(CurrentAbreviatura) = False Or DispDispo <> CurrentRegra Or Entidade <> CurrentEntidade Then
                ' The stored code and rule are checked, not the edited ones. If HasDocumentos
                ' reports documents for them, the code, availability and entity cannot change.
                ' Edits that leave all three unchanged skip this check entirely.
                If Class_SolretorTiposDocumento.HasDocumentos(CurrentAbreviatura, CurrentRegra) Then
                    MsgBox(msg_n_possivel_alterar, MsgBoxStyle.Critical, "CYBEZO")
                    Exit Sub
                End If
            End If
        End If

        'INICIO DA GRAVAÇÃO
        '------------------
        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        ' The connection string comes from Class_SolretorGlobais. The connection is created
        ' outside the Try so the Finally block can close it.
        Dim myCommand As New SqlClient.SqlCommand
        Try

            ' Open is inside the Try, so a connection failure is reported by the same handler and
            ' sets ErrCode.
            myConnection.Open()
            myCommand.Connection = myConnection

            'INSERT
            If Inserir = True Then
                'INSERÇÃO DO REGISTO
                myCommand.CommandText =
                "INSERT INTO [Tbl_TiposDocumentos]([strAbreviatura], [strDescricao], " &
                "[bitDispEncomendas], [bitDispCompras], [bitDispVendas], [bitDispFabrico], [bitDispMontagem], [bitDispRequisicoes], [bitDispPedidosCotacao], " &
                "[intIdEstadoInicial], [intIdEstadoCancelado], [intIdEstadoFechado], [intIdEstadoRececionadoParcialmente], [intIdEstadoRececionadoTotalmente], [intIdEstadoExpedidoParc], [intIdEstadoExpedidoTot], [intIdEstadoPlaneado], [intIdEstadoEmProducao], [intIdEstadoProducaoInterrompida], " &
                "[intCasasDecimaisValorLinha], [intCasasDecimaisValorTotal], [intCasasDecimaisQtd], " &
                "[intCasasDecimaisPerc], [bitDefault], [intEntidade], [bitPermiteCriacaoOF], [bitDefaultDepOFOM], [bitDefaultIndepOFOM], [bitDispPlanFabrico], " &
                "bitPermiteGravarERPSemConferir, dtmDataRegisto, strUserRegisto) " &
                "VALUES (" & If(Not String.IsNullOrWhiteSpace(Abreviatura), "@Abreviatura", "NULL") & ", " &
                    If(Not String.IsNullOrWhiteSpace(Descricao), "@Descricao", "NULL") & ", " &
                    If(DispDispo = 1, "1", "0") & ", " &
                    If(DispDispo = 2, "1", "0") & ", " &
                    If(DispDispo = 3, "1", "0") & ", " &
                    If(DispDispo = 4, "1", "0") & ", " &
                    If(DispDispo = 5, "1", "0") & ", " &
                    If(DispDispo = 6, "1", "0") & ", " &
                    If(DispDispo = 7, "1", "0") & ", " &
                    If(glueEstadoInicial_EditValue.HasValue, glueEstadoInicial_EditValue, "NULL") & ", " &
                    If(glueEstadoCancelado_EditValue.HasValue, glueEstadoCancelado_EditValue, "NULL") & ", " &
                    If(glueEstadoFechado_EditValue.HasValue, glueEstadoFechado_EditValue, "NULL") & ", " &
                    If(glueEstadoRececionadoParcialmente_EditValue.HasValue, glueEstadoRececionadoParcialmente_EditValue, "NULL") & ", " &
                    If(glueEstadoRececionadoTotalmente_EditValue.HasValue, glueEstadoRececionadoTotalmente_EditValue, "NULL") & ", " &
                    If(glueEstadoExpedidoParc_EditValue.HasValue, glueEstadoExpedidoParc_EditValue, "NULL") & ", " &
                    If(glueEstadoExpedidoTot_EditValue.HasValue, glueEstadoExpedidoTot_EditValue, "NULL") & ", " &
                    If(glueEstadoPlaneado_EditValue.HasValue, glueEstadoPlaneado_EditValue, "NULL") & ", " &
                    If(glueEstadoEmProducao_EditValue.HasValue, glueEstadoEmProducao_EditValue, "NULL") & ", " &
                    If(glueEstadoInterrompido_EditValue.HasValue, glueEstadoInterrompido_EditValue, "NULL") & ", " &
                    casasValorLinha & ", " &
                    casasValorTotal & ", " &
                    casasQtd & ", " &
                    casasPerc & ", " &
                    If(DefaultDisp = True, "1", "0") & ", " &
                   "'" & Entidade & "', " &
                    If(PermiteCriacaoOF = True, "1", "0") & ", " &
                    If(DefaultDepOFOM = True, "1", "0") & ", " &
                    If(DefaultIndepOFOM = True, "1", "0") & ", " &
                    If(DispPlanFabrico = True, "1", "0") & ", " &
                    If(PermitirGravarSemConferir = True, "1", "0") & ", " &
                    "GETDATE(), " &
                "@Utilizador)"


                ''NOTA: "dtmDataRegisto": É ATUALIZADO EM CODIGO SQL "GETDATE()"
            Else
                'UPDATE
                myCommand.CommandText =
                "UPDATE [Tbl_TiposDocumentos] SET " &
                "strAbreviatura = " & If(Not String.IsNullOrWhiteSpace(Abreviatura), "@Abreviatura", "NULL") & ", " &
                "strDescricao = " & If(Not String.IsNullOrWhiteSpace(Descricao), "@Descricao", "NULL") & ", " &
                "bitDispEncomendas = " & If(DispDispo = 1, "1", "0") & ", " &
                "bitDispCompras = " & If(DispDispo = 2, "1", "0") & ", " &
                "bitDispVendas = " & If(DispDispo = 3, "1", "0") & ", " &
                "bitDispFabrico = " & If(DispDispo = 4, "1", "0") & ", " &
                "bitDispMontagem = " & If(DispDispo = 5, "1", "0") & ", " &
                "bitDispRequisicoes = " & If(DispDispo = 6, "1", "0") & ", " &
                "bitDispPedidosCotacao = " & If(DispDispo = 7, "1", "0") & ", " &
                "intIdEstadoInicial = " & If(glueEstadoInicial_EditValue.HasValue, glueEstadoInicial_EditValue, "NULL") & ", " &
                "intIdEstadoCancelado = " & If(glueEstadoCancelado_EditValue.HasValue, glueEstadoCancelado_EditValue, "NULL") & ", " &
                "intIdEstadoFechado = " & If(glueEstadoFechado_EditValue.HasValue, glueEstadoFechado_EditValue, "NULL") & ", " &
                "intIdEstadoRececionadoParcialmente = " & If(glueEstadoRececionadoParcialmente_EditValue.HasValue, glueEstadoRececionadoParcialmente_EditValue, "NULL") & ", " &
                "intIdEstadoRececionadoTotalmente = " & If(glueEstadoRececionadoTotalmente_EditValue.HasValue, glueEstadoRececionadoTotalmente_EditValue, "NULL") & ", " &
                "intIdEstadoExpedidoParc = " & If(glueEstadoExpedidoParc_EditValue.HasValue, glueEstadoExpedidoParc_EditValue, "NULL") & ", " &
                "intIdEstadoExpedidoTot = " & If(glueEstadoExpedidoTot_EditValue.HasValue, glueEstadoExpedidoTot_EditValue, "NULL") & ", " &
                "intIdEstadoPlaneado = " & If(glueEstadoPlaneado_EditValue.HasValue, glueEstadoPlaneado_EditValue, "NULL") & ", " &
                "intIdEstadoEmProducao = " & If(glueEstadoEmProducao_EditValue.HasValue, glueEstadoEmProducao_EditValue, "NULL") & ", " &
                "intIdEstadoProducaoInterrompida = " & If(glueEstadoInterrompido_EditValue.HasValue, glueEstadoInterrompido_EditValue, "NULL") & ", " &
                "intCasasDecimaisValorLinha = " & casasValorLinha & ", " &
                "intCasasDecimaisValorTotal = " & casasValorTotal & ", " &
                "intCasasDecimaisQtd = " & casasQtd & ", " &
                "intCasasDecimaisPerc = " & casasPerc & ", " &
                "bitDefault = " & If(DefaultDisp = True, "1", "0") & ", " &
                "intEntidade = " & Entidade & ", " &
                "bitPermiteCriacaoOF = " & If(PermiteCriacaoOF = True, "1", "0") & ", " &
                "bitDefaultDepOFOM = " & If(DefaultDepOFOM = True, "1", "0") & ", " &
                "bitDefaultIndepOFOM = " & If(DefaultIndepOFOM = True, "1", "0") & ", " &
                "bitDispPlanFabrico = " & If(DispPlanFabrico = True, "1", "0") & ", " &
                "bitPermiteGravarERPSemConferir = " & If(PermitirGravarSemConferir = True, "1", "0") & ", " &
                "[dtmDataAlteracao] = GETDATE()" & ", " &
                "[strUserAlteracao] = @Utilizador " &
                "WHERE [intId] = " & IdTipoDoc

                ''NOTA: "dtmDataAlteracao" E ATUALIZADO EM CODIGO "GETDATE()"
            End If

            ' Only code, description and user travel as parameters. Every other value is already
            ' concatenated into CommandText, with a state that has no value written as the literal
            ' NULL and otherwise as its number. All three parameters are added for both
            ' statements, even when a blank description made the SQL use NULL and leave the
            ' parameter unreferenced.
            myCommand.Parameters.AddWithValue("@Abreviatura", Abreviatura)
            ' If(Descricao, String.Empty) and the same pattern for the user ensure each parameter
            ' carries a string value even when the source is Nothing.
            myCommand.Parameters.AddWithValue("@Descricao", If(Descricao, String.Empty))
            myCommand.Parameters.AddWithValue("@Utilizador", If(Class_SolretorGlobais.GlobalUtilizador, String.Empty))

            ' Runs the single statement. Insert fills the registration date and user, update fills
            ' the change date and user. The date comes from GETDATE() on the server, and the
            ' UPDATE's WHERE clause limits it to the record with IdTipoDoc.
            myCommand.ExecuteNonQuery()

        Catch exn As Exception
            Dim errorMessage As String = exn.Message

            ' SQL Server error 2627 is a PRIMARY KEY or UNIQUE constraint violation. It is shown
            ' as the duplicate-code message instead of the raw server text, e.g. when saving a
            ' code another record already has.
            If TypeOf exn Is SqlException AndAlso (TryCast(exn, SqlException)).Number = 2627 Then
                errorMessage = msg_exist_item_c_mesmo_codigo
            End If

            ' The stack trace is appended to either message.
            MsgBox("ERROR: " & errorMessage & vbCrLf & exn.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            ' Setting ErrCode skips the grid refresh and the editor clearing, so the user's input
            ' stays on screen after a failed save.
            ErrCode = True
        Finally
            ' Runs after success and failure alike. Closing a connection that never opened does
            ' not throw.
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        If ErrCode = False Then
            'SE CORRER A INSERÇÃO/ALTERAÇÃO SEM ERRO ==>
            AtualizarGrelha()
            ' AtualizarGrelha reloads the grid before focus is moved, so the row handles used
            ' below refer to the reloaded data.
            LimpaTextBoxs()

            'SE FOR INSERÇÃO
            'MOVER PARA O FIM DA GRELHA (ONDE ESTÁ REGISTO INSERIDO)
            'OU VOLTA PARA A LINHA COM O FOCUS, QUE FICA TAMBEM SELECIONADA

            If Inserir = True Then

                ' On insert, focus moves to the last visible row, where the grid is expected to
                ' show the new record.
                GridView1.MoveLastVisible()

            Else

                ' On update, restores the row handle captured before the save, so the edited row
                ' is focused again after the reload.
                GridView1.FocusedRowHandle = CurrentRow

            End If

        End If

    End Sub

    ''' <summary>
    ''' The delete button runs MenuContexto_Eliminar, so the button and that routine share one
    ''' delete path.
    ''' </summary>
    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click

        'CHAMA A FUNÇÃO PARA ELIMINAR
        MenuContexto_Eliminar()

    End Sub

    ''' <summary>
    ''' Clicking the caption toggles the default checkbox, acting the same as clicking the box. The
    ''' HasDefault check still runs at save time.
    ''' </summary>
    Private Sub lblDefault_Click(sender As Object, e As EventArgs) Handles lblDefault.Click

        'INVERTE O VALOR DA CHECKBOX
        chkDefault.Checked = Not chkDefault.Checked

    End Sub

    ''' <summary>
    ''' Each of the ten state links opens the same document-states form, passing the current code
    ''' text. Show is non-modal, so this form stays usable while it is open, and this handler does
    ''' not reload the state lookups afterwards.
    ''' </summary>
    Private Sub lblEstados_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblEstadoRecTot.LinkClicked, lblEstadoRecParc.LinkClicked, lblEstadoInicial.LinkClicked, lblEstadoCancelado.LinkClicked, lblEstadoFechado.LinkClicked, lblEstadoProducaoInterrompida.LinkClicked, lblEstadoEmProducao.LinkClicked, lblEstadoPlaneado.LinkClicked, lblEstadoExpTot.LinkClicked, lblEstadoExpParc.LinkClicked

        'CHAMADA AO FORM PARA CRIAR ESTADOS DE DOCUMENTOS
        Dim NewForm As FormEstadosDocumento = New FormEstadosDocumento(False, txtAbreviatura.Text, String.Empty, False)

        'MOSTRAR FORM POR CIMA DESTE
        NewForm.Show()

    End Sub

End Class
