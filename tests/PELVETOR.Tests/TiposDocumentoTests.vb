''' <summary>Tipos de documento e os seus estados: FormTiposDocumento, FormEstadosDocumento e FormEstadosDocumentosDuplicar,
''' abertos como o arranque os abre (Traduzir = True) ou como o ecrã que os chama.</summary>
Public Class TiposDocumentoTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so Arranque.Iniciar runs before
    ''' every Fact and not just once for the class.
    ''' </summary>
    Public Sub New()
        Arranque.Iniciar()
    End Sub

    ''' <summary>
    ''' Works like a user on the screen: it opens a new line, fills the code, description, entity
    ''' and availability, then saves while Responder answers every message box with Ok. The tests
    ''' expect an empty list when the save is accepted, and otherwise compare the list to the form's
    ''' message texts.
    ''' </summary>
    Private Shared Function NovoTipo(ecra As FormTiposDocumento, codigo As String, entidade As Integer, disponibilidade As Integer) As List(Of String)
        ecra.sbNovalinha.PerformClick()
        ecra.txtAbreviatura.Text = codigo
        ecra.txtDescricao.Text = "Tipo " & codigo
        ecra.glueEntidade.EditValue = entidade
        ecra.rgDisponibilidade.EditValue = disponibilidade
        Return Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick())
    End Function

    ''' <summary>
    ''' Same pattern as NovoTipo for a state row. The order is written as text through CStr, because
    ''' the form reads it from a text box.
    ''' </summary>
    Private Shared Function NovoEstado(ecra As FormEstadosDocumento, descricao As String, ordem As Integer) As List(Of String)
        ecra.sbNovaLinha.PerformClick()
        ecra.txtDescricao.Text = descricao
        ecra.txtOrdem.Text = CStr(ordem)
        Return Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick())
    End Function

    ''' <summary>
    ''' Looks up a state's id by type and description, with both values joined straight into the
    ''' SQL. Callers pass only the literals written in these tests.
    ''' </summary>
    Private Shared Function IdEstado(tipo As String, descricao As String) As Integer
        Return CInt(Escalar("SELECT intId FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = '" & tipo & "' AND strEstado = '" & descricao & "'"))
    End Function

    <Fact>
    Public Sub TiposDocumento_CriarComEstadosEditarEliminar()
        Using ecra As New FormTiposDocumento(True)
            Abrir(ecra)
            ' TDA gets entity 2 and availability 1; TDB gets entity 1 and availability 2. The next
            ' asserts show that availability 2 sets bitDispCompras.
            Assert.Empty(NovoTipo(ecra, "TDA", 2, 1))
            Assert.Empty(NovoTipo(ecra, "TDB", 1, 2))
            Assert.Equal(2, CInt(Escalar("SELECT intEntidade FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDA'")))
            Assert.True(CBool(Escalar("SELECT bitDispCompras FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDB'")))
            ' sem estado escolhido fica NULL, não o id 0
            Assert.IsType(Of DBNull)(Escalar("SELECT intIdEstadoInicial FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDB'"))

            ' Os estados do tipo, no ecrã que o link abre
            Focar(ecra, "col_abreviatura", "TDA")
            ' Calls the private link handler by name, with the initial-state label as sender.
            ' Single on the next line needs the states screen to be open once the call returns.
            Chamar(ecra, "lblEstados_LinkClicked", ecra.lblEstadoInicial, Nothing)
            Dim estados = Application.OpenForms.OfType(Of FormEstadosDocumento)().Single()
            ' The states screen opens with the focused type, TDA, already selected.
            Assert.Equal("TDA", estados.glueTiposDocumentos.EditValue)
            Assert.Empty(NovoEstado(estados, "Aberto", 1))
            Assert.Empty(NovoEstado(estados, "Fechado", 2))
            ' Closes the states screen before going back to the types grid, so no second
            ' FormEstadosDocumento is left open.
            estados.Close()

            ' Selects TDA again after the states screen closes, then links its new states and sets
            ' 3 decimal places for the line value.
            Focar(ecra, "col_abreviatura", "TDA")
            ecra.glueEstadoInicial.EditValue = IdEstado("TDA", "Aberto")
            ecra.glueEstadoFechado.EditValue = IdEstado("TDA", "Fechado")
            ecra.seCDValorLinha.Value = 3
            ' Saving an existing row is answered with Yes. New rows are answered with Ok.
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            Assert.Equal(IdEstado("TDA", "Aberto"), CInt(Escalar("SELECT intIdEstadoInicial FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDA'")))
            Assert.Equal(3, CInt(Escalar("SELECT intCasasDecimaisValorLinha FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDA'")))

            ' Reaberto e gravado sem mexer nos estados: as ligações ficam (ids inteiros nos lookups de chave inteira)
            Focar(ecra, "col_abreviatura", "TDA")
            ' After the reload the lookup must hold an Integer id, not another type, and it must
            ' show the description "Fechado".
            Assert.IsType(Of Integer)(ecra.glueEstadoFechado.EditValue)
            Assert.Equal("Fechado", ecra.glueEstadoFechado.Text)
            ecra.txtDescricao.Text = "Encomendas TDA"
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            Assert.Equal(IdEstado("TDA", "Fechado"), CInt(Escalar("SELECT intIdEstadoFechado FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDA'")))
            Assert.Equal("Encomendas TDA", Escalar("SELECT strDescricao FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDA'"))

            ' uma linha nova depois de ver TDA não leva as casas decimais de TDA
            Assert.Empty(NovoTipo(ecra, "TDD", 1, 3))
            ' TDD is created after TDA, which had 3, yet it is saved with 2. So a new line resets
            ' the decimal places instead of keeping those of the last row shown.
            Assert.Equal(2, CInt(Escalar("SELECT intCasasDecimaisValorLinha FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDD'")))

            Focar(ecra, "col_abreviatura", "TDB")
            ' Deleting is soft: the row stays in the table with bitEliminado set, and the next
            ' assert checks that it also leaves the grid.
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDB'")))
            Assert.True(ecra.GridView1.LocateByValue("col_abreviatura", "TDB") < 0)
        End Using
    End Sub

    <Fact>
    Public Sub TiposDocumento_CodigoVazioRepetidoOuComDocumentos_Recusado()
        Using ecra As New FormTiposDocumento(True)
            Abrir(ecra)
            ' An empty code gives exactly one message, the form's invalid-code text, and nothing
            ' is saved.
            Assert.Equal({CStr(Campo(ecra, "msg_cod_n_valido"))}, NovoTipo(ecra, "", 1, 2))
            Assert.Empty(NovoTipo(ecra, "TDC", 1, 2))
            ' The repeated code gives one message that contains the form's duplicate-code text.
            ' Contains is used because the message can hold more than that text.
            Assert.Contains(CStr(Campo(ecra, "msg_exist_item_c_mesmo_codigo")), NovoTipo(ecra, "TDC", 2, 1).Single())
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDC'")))

            ' Com documentos (entradas de compra) não se muda a abreviatura
            Escalar("INSERT INTO Mov_EntradasFornecedor_Cab (strHash, strTipoDoc, strAno, intNumero) VALUES ('TDC1', 'TDC', '2024', 1)")
            ' The purchase entry inserted above now uses TDC, so changing its abbreviation has to
            ' be refused.
            Focar(ecra, "col_abreviatura", "TDC")
            ecra.txtAbreviatura.Text = "TDC2"
            Dim msgs = Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            ' Only the last message is checked, because a save confirmation can appear before the
            ' refusal.
            Assert.Equal(CStr(Campo(ecra, "msg_n_possivel_alterar")), msgs.Last())
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_TiposDocumentos WHERE strAbreviatura = 'TDC2'")))
        End Using
    End Sub

    <Fact>
    Public Sub EstadosDocumento_CriarEditarEliminar_RepetidoOuEmUsoRecusado()
        ' The type is inserted directly in SQL, so the test starts with no states for it.
        Escalar("INSERT INTO Tbl_TiposDocumentos (strAbreviatura, strDescricao, bitDispVendas, intEntidade) VALUES ('TDE', 'Vendas TDE', 1, 2)")
        Using ecra As New FormEstadosDocumento(True)
            Abrir(ecra)
            ecra.glueTiposDocumentos.EditValue = "TDE"
            Assert.Empty(NovoEstado(ecra, "Novo", 1))
            Assert.Empty(NovoEstado(ecra, "Expedido", 2))
            Assert.Empty(NovoEstado(ecra, "Errado", 3))
            ' This duplicate text is written here as a literal, while the other checks read the
            ' message from the form's field.
            Assert.Contains("Código já existente", NovoEstado(ecra, "Novo", 4).Single())
            Assert.Equal({CStr(Campo(ecra, "msg_estado_n_valido"))}, NovoEstado(ecra, "", 5))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = 'TDE' AND strEstado = 'Novo'")))

            Focar(ecra, "col_descricao", "Expedido")
            ecra.txtDescricao.Text = "Expedida"
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            ' Renaming the state keeps its order of 2.
            Assert.Equal(2, CInt(Escalar("SELECT intOrdem FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = 'TDE' AND strEstado = 'Expedida'")))

            Focar(ecra, "col_descricao", "Errado")
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = 'TDE' AND strEstado = 'Errado'")))
            Assert.True(ecra.GridView1.LocateByValue("col_descricao", "Errado") < 0)

            ' Estado inicial de um tipo: em uso, não se elimina
            Escalar("UPDATE Tbl_TiposDocumentos SET intIdEstadoInicial = " & IdEstado("TDE", "Novo") & " WHERE strAbreviatura = 'TDE'")
            Focar(ecra, "col_descricao", "Novo")
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            ' The delete was confirmed with Yes, yet the state stays active because a type uses it
            ' as its initial state.
            Assert.False(CBool(Escalar("SELECT bitEliminado FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = 'TDE' AND strEstado = 'Novo'")))

            ' No histórico de uma requisição: em uso, não se elimina
            Escalar("INSERT INTO Mov_RequisicoesPedidoCotacao_Estados (strNumDoc, intIdEstado) VALUES ('RTDE1', " & IdEstado("TDE", "Expedida") & ")")
            Focar(ecra, "col_descricao", "Expedida")
            Responder(MsgBoxResult.Yes, Sub() ecra.sbEliminar.PerformClick())
            ' Likewise, the state is kept because a requisition history row points to its id.
            Assert.False(CBool(Escalar("SELECT bitEliminado FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = 'TDE' AND strEstado = 'Expedida'")))
        End Using
    End Sub

    <Fact>
    Public Sub EstadosDuplicar_CopiaEstados_MesmaDescricaoAtualizada()
        Escalar("INSERT INTO Tbl_TiposDocumentos (strAbreviatura, strDescricao, bitDispFabrico, intEntidade) VALUES ('TDF', 'Fabrico F', 1, 2)")
        Escalar("INSERT INTO Tbl_TiposDocumentos (strAbreviatura, strDescricao, bitDispFabrico, intEntidade) VALUES ('TDG', 'Fabrico G', 1, 2)")
        ' TDF has Planeada with order 1 and Concluida with order 2. TDG already has Concluida, but
        ' with order 9, so the copy meets a description that already exists.
        For Each e In {({"TDF", "Planeada", "1"}), ({"TDF", "Concluida", "2"}), ({"TDG", "Concluida", "9"})}
            ' Creates the states through the class, without the screen. On failure, the assert
            ' shows the class's message.
            Dim estado As New Class_SolretorTiposDocumentos_Estados With {.Tipo_Documento = e(0), .Descricao = e(1), .Ordem = CInt(e(2)), .Registo_user = "ADMN"}
            Assert.True(estado.grava(), estado.message)
        Next
        ' The id is kept so the test can check later that the copy updated this row and did not
        ' replace it.
        Dim concluidaG = IdEstado("TDG", "Concluida")

        Using ecra As New FormEstadosDocumento(True)
            Abrir(ecra)
            ecra.glueTiposDocumentos.EditValue = "TDF"
            Dim dup As FormEstadosDocumentosDuplicar = Nothing
            ' Drives the duplicate dialog from inside the timer tick. The test relies on the
            ' button click not returning until this dialog has closed.
            Dim duplicar = Sub()
                            dup = Application.OpenForms.OfType(Of FormEstadosDocumentosDuplicar)().Single()
                            ' Waits for the dialog's private background worker to finish loading.
                            ' DoEvents keeps messages flowing so the worker's completion can run.
                            Dim bw = CType(Campo(dup, "bwDicionario"), ComponentModel.BackgroundWorker)
                            Do While bw.IsBusy
                                Application.DoEvents()
                            Loop
                            ' Sem novo código: recusado, fica aberto
                            Assert.Single(Responder(MsgBoxResult.Ok, Sub() dup.btnConfirmar.PerformClick()))
                            ' With no target type chosen, confirming gives one message and the
                            ' dialog stays open.
                            Assert.True(dup.Visible)
                            dup.glueTiposDocumentos.EditValue = "TDG"
                            dup.btnConfirmar.PerformClick()
                        End Sub
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       ' The timer stops before duplicar runs, so ticks handled
                                       ' during the DoEvents loop can't start it a second time.
                                       If Application.OpenForms.OfType(Of FormEstadosDocumentosDuplicar)().Any() Then t.Stop() : duplicar()
                                   End Sub
                t.Start()
                ecra.btnDuplicarEstados.PerformClick()
            End Using
            ' The dialog ends with OK, and the next line checks that the calling screen switched
            ' to the target type.
            Assert.Equal(DialogResult.OK, dup.result)
            Assert.Equal("TDG", ecra.glueTiposDocumentos.EditValue)
        End Using
        ' Only 2 active states exist for TDG: Planeada was copied, and the existing Concluida was
        ' reused, not added again.
        Assert.Equal(2, CInt(Escalar("SELECT COUNT(*) FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = 'TDG' AND bitEliminado = 0")))
        Assert.Equal(concluidaG, IdEstado("TDG", "Concluida"))
        ' The existing Concluida took TDF's order of 2, replacing its old order of 9, while
        ' keeping the same id.
        Assert.Equal(2, CInt(Escalar("SELECT intOrdem FROM Tbl_TiposDocumentos_Estados WHERE intId = " & concluidaG)))
        Assert.Equal(1, CInt(Escalar("SELECT intOrdem FROM Tbl_TiposDocumentos_Estados WHERE strTipoDoc = 'TDG' AND strEstado = 'Planeada'")))
    End Sub

End Class
