Imports DevExpress.Utils.Menu

''' <summary>Máquinas e calendários: FormMaquinas, FormHorarios, FormTurnos, FormExcecoes, FormFolgas e os diálogos
''' FormIntervalo, FormEscolhaTurno e FormPlanearDatas, abertos como o arranque os abre (Traduzir = True).</summary>
Public Class MaquinasTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so Arranque.Iniciar runs before
    ''' every test and not once for the class.
    ''' </summary>
    Public Sub New()
        Arranque.Iniciar()
    End Sub

    ''' <summary>
    ''' Creates a shift through FormTurnos the way a user would: a new line, code and description,
    ''' start and end hours, then save with any message box answered Ok. The returned texts are what
    ''' the tests check. An empty list means the shift was saved, and one entry means it was
    ''' refused; for example, Turno("TT3", 8, 8) gives a single message because start equals end.
    ''' </summary>
    Private Shared Function Turno(codigo As String, inicio As Integer, fim As Integer) As List(Of String)
        Using ecra As New FormTurnos(True)
            Abrir(ecra)
            ecra.btnNovo.PerformClick()
            ecra.txtCodigo.Text = codigo
            ecra.txtDescricao.Text = "Turno " & codigo
            ' Both times are taken from today's date, so only the hour part matters. For inicio =
            ' 8 the value is today at 08:00, which the query with style 108 reads back as
            ' "08:00:00".
            ecra.tInicio.EditValue = Date.Today.AddHours(inicio)
            ecra.tFim.EditValue = Date.Today.AddHours(fim)
            Return Responder(MsgBoxResult.Ok, Sub() ecra.btnGravar.PerformClick())
        End Using
    End Function

    ''' <summary>
    ''' Fills and saves a new machine line on a FormMaquinas that the caller has already opened with
    ''' Abrir. It picks warehouse AMQ and location AMQ.01, so Armazem must run first. The list
    ''' returned holds the messages shown by the save; it is empty on success.
    ''' </summary>
    Private Shared Function Maquina(ecra As FormMaquinas, codigo As String, tipo As Byte) As List(Of String)
        ecra.sbNovalinha.PerformClick()
        ecra.txtCodigo.Text = codigo
        ecra.txtDescricao.Text = "Posto " & codigo
        ecra.glueArmazens.EditValue = "AMQ"
        ecra.glueLocalizacoes.EditValue = "AMQ.01"
        ' tipo is stored as intTipo. The tests use 1 for the MQ/MX machines and 2 for the LQ/LX
        ' ones, and the exception test depends on that split.
        ecra.rgTipo.EditValue = tipo
        ecra.txtTonelagem.Text = "150,5"
        ecra.txtHoraMediaMensal.Text = "160"
        ecra.txtCustoHora.Text = "12.5"
        ecra.txtCustoInicial.Text = "1000"
        Return Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick())
    End Function

    ''' <summary>
    ''' Inserts the AMQ warehouse only when it is missing, so every machine test can call it without
    ''' creating a duplicate row.
    ''' </summary>
    Private Shared Sub Armazem()
        If CInt(Escalar("SELECT COUNT(*) FROM Tbl_Armazens WHERE StrCodigo = 'AMQ'")) = 0 Then
            Escalar("INSERT INTO Tbl_Armazens (StrCodigo, StrDescricao, BitRececao, bitEliminado) VALUES ('AMQ', 'Armazém das máquinas', 0, 0)")
        End If
    End Sub

    ''' <summary>
    ''' Shows the shift rules end to end: a shift whose start equals its end is refused, an edit
    ''' needs confirmation, and deleting a shift that a schedule still uses leaves it active while
    ''' an unused shift is soft-deleted.
    ''' </summary>
    <Fact>
    Public Sub Turnos_CriarEditarEliminar_LigadoAHorarioRecusado()
        Assert.Empty(Turno("TT1", 8, 16))
        Assert.Empty(Turno("TT2", 16, 23))
        Assert.Single(Turno("TT3", 8, 8))
        Assert.Equal("08:00:00", Escalar("SELECT CONVERT(VARCHAR(8), tInicio, 108) FROM Tbl_Turnos WHERE strCodigo = 'TT1'"))
        ' Linking TT1 to a saved schedule HT1 is what makes the later deletion of TT1 fail.
        Dim h As New Class_SolretorHorario With {.Codigo = "HT1", .Descricao = "Horário"}
        h.Turnos.Add(Class_SolretorTurno.GetDados("TT1"))
        Assert.True(h.grava())
        Using ecra As New FormTurnos(True)
            Abrir(ecra)
            Focar(ecra, "col_turnos_codigo", "TT2")
            ecra.txtDescricao.Text = "Tarde"
            ' Saving over an existing shift asks for confirmation, so the answer here is Yes and
            ' not Ok.
            Responder(MsgBoxResult.Yes, Sub() ecra.btnGravar.PerformClick())
            Assert.Equal("Tarde", Escalar("SELECT strDescricao FROM Tbl_Turnos WHERE strCodigo = 'TT2'"))
            Focar(ecra, "col_turnos_codigo", "TT1")
            ' For TT1, which HT1 still uses, two messages come out of the delete and the next line
            ' shows the row stays active.
            Assert.Equal(2, Responder(MsgBoxResult.Yes, Sub() ecra.btnEliminar.PerformClick()).Count)
            Assert.False(CBool(Escalar("SELECT bitEliminado FROM Tbl_Turnos WHERE strCodigo = 'TT1'")))
            Focar(ecra, "col_turnos_codigo", "TT2")
            ' TT2 is used by no schedule, so the same delete marks it with bitEliminado and the
            ' row is not removed.
            Responder(MsgBoxResult.Yes, Sub() ecra.btnEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Turnos WHERE strCodigo = 'TT2'")))
        End Using
    End Sub

    ''' <summary>
    ''' Builds a schedule with two shifts on FormHorarios, removes and reactivates one of them on
    ''' the grid, and checks that only the shift left active is saved. Deleting the schedule then
    ''' only flags it.
    ''' </summary>
    <Fact>
    Public Sub Horarios_PrimeiroHorarioComTurnos_RemoverReativar()
        ' Two consecutive shifts, 06–14 and 14–22, to put on the schedule.
        Turno("TH1", 6, 14) : Turno("TH2", 14, 22)
        Using ecra As New FormHorarios(True)
            Abrir(ecra)
            ' The True passed to the constructor is what sets the form's TRADUZIR flag.
            Assert.True(CBool(Campo(ecra, "TRADUZIR")))
            ecra.btnNovo.PerformClick()
            ecra.txtCodigo.Text = "HH1"
            ecra.txtDescricao.Text = "Dois turnos"
            ' The shift picker and the Adicionar button belong to the shifts tab, so that tab is
            ' selected before adding.
            ecra.tabPane.SelectedPage = ecra.tnpTurnos
            For Each t In {"TH1", "TH2"}
                ecra.glueTurnos.EditValue = t
                ecra.btnAdicionar.PerformClick()
            Next
            Assert.Equal(2, ecra.gc_gvTurnos.DataRowCount)
            ecra.gc_gvTurnos.FocusedRowHandle = ecra.gc_gvTurnos.LocateByValue("col_turnos_codigo", "TH2")
            Chamar(ecra, "EliminarTurno")
            Chamar(ecra, "AtivarTurno")
            Chamar(ecra, "EliminarTurno")
            Assert.Empty(Responder(MsgBoxResult.Ok, Sub() ecra.btnGravar.PerformClick()))
            Assert.Equal("TH1", Escalar("SELECT strCod_Tur FROM Tbl_Horario_Turno WHERE strCod_Hor = 'HH1'"))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Horario_Turno WHERE strCod_Hor = 'HH1'")))
            Focar(ecra, "col_horarios_codigo", "HH1")
            ' Deleting a schedule sets bitEliminado and does not remove the row.
            Responder(MsgBoxResult.Yes, Sub() ecra.btnEliminar.PerformClick())
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Horarios WHERE strCodigo = 'HH1'")))
        End Using
    End Sub

    ''' <summary>
    ''' Covers the machine life cycle: two valid machines, refusals for an empty code, a missing
    ''' type and a duplicate code, an edit, a soft delete, and a reactivation through the
    ''' context-menu handler.
    ''' </summary>
    <Fact>
    Public Sub Maquinas_CriarEditarEliminarReativar_CodigoVazioOuRepetido()
        Armazem()
        Using ecra As New FormMaquinas(True)
            Abrir(ecra)
            Assert.Empty(Maquina(ecra, "MQ1", 1))
            Assert.Empty(Maquina(ecra, "LQ1", 2))
            ' The tonnage typed as "150,5" in Maquina is read back from the database as 150.5.
            Assert.Equal(150.5, CDbl(Escalar("SELECT fltTonelagem FROM Tbl_Maquinas WHERE strCodigo = 'MQ1'")))
            Assert.Equal(2, CInt(Escalar("SELECT intTipo FROM Tbl_Maquinas WHERE strCodigo = 'LQ1'")))
            Assert.Equal("AMQ.01", Escalar("SELECT strLocalizacao FROM Tbl_Maquinas WHERE strCodigo = 'LQ1'"))
            ' An empty code yields exactly one message, the form's msg_cod_n_valido text.
            Assert.Equal({CStr(Campo(ecra, "msg_cod_n_valido"))}, Maquina(ecra, "", 1))
            ' This new line is given a code and description but no type, so saving returns only
            ' msg_selec_tipo.
            ecra.sbNovalinha.PerformClick() : ecra.txtCodigo.Text = "MQ0" : ecra.txtDescricao.Text = "Sem tipo"
            Assert.Equal({CStr(Campo(ecra, "msg_selec_tipo"))}, Responder(MsgBoxResult.Ok, Sub() ecra.sbGravar.PerformClick()))
            ' Saving MQ1 a second time gives one refusal message, and the count on the next line
            ' shows no second row was written.
            Assert.Single(Maquina(ecra, "MQ1", 1))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Maquinas WHERE strCodigo = 'MQ1'")))

            ' Focar selects the grid row whose col_codigo is MQ1. Saving an edit to an existing
            ' machine is confirmed with Yes.
            Focar(ecra, "col_codigo", "MQ1")
            ecra.txtMarca.Text = "Engel"
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            Assert.Equal("Engel", Escalar("SELECT strMarca FROM Tbl_Maquinas WHERE strCodigo = 'MQ1'"))

            Focar(ecra, "col_codigo", "LQ1")
            ' Deleting LQ1 shows no message when answered Ok, and the row is only flagged as
            ' deleted.
            Assert.Empty(Responder(MsgBoxResult.Ok, Sub() ecra.sbEliminar.PerformClick()))
            Assert.True(CBool(Escalar("SELECT bitEliminado FROM Tbl_Maquinas WHERE strCodigo = 'LQ1'")))
            ' The active filter is cleared so that LocateByValue searches every row, including
            ' LQ1, which is now marked deleted.
            ecra.GridView1.ActiveFilterString = ""
            ' ReativarItem is called as the menu handler would call it: the row handle of LQ1
            ' travels in the DXMenuItem's Tag.
            Chamar(ecra, "ReativarItem", New DXMenuItem With {.Tag = ecra.GridView1.LocateByValue("col_codigo", "LQ1")}, EventArgs.Empty)
            Assert.False(CBool(Escalar("SELECT bitEliminado FROM Tbl_Maquinas WHERE strCodigo = 'LQ1'")))
        End Using
    End Sub

    ''' <summary>
    ''' A machine that a non-cancelled manufacturing order refers to can be neither deleted nor
    ''' given a new code.
    ''' </summary>
    <Fact>
    Public Sub Maquinas_EliminarComOrdens_Recusado()
        Armazem()
        Using ecra As New FormMaquinas(True)
            Abrir(ecra)
            Maquina(ecra, "MQ9", 1)
            ' An order header with bitAnulado = 0 that points at MQ9 is what blocks the delete
            ' below.
            Escalar("INSERT INTO Mov_OrdensFabrico_Cab (strMaquina, bitAnulado) VALUES ('MQ9', 0)")
            Focar(ecra, "col_codigo", "MQ9")
            ' The delete produces a single message, and the next line shows the machine stays
            ' active.
            Assert.Single(Responder(MsgBoxResult.Ok, Sub() ecra.sbEliminar.PerformClick()))
            Assert.False(CBool(Escalar("SELECT bitEliminado FROM Tbl_Maquinas WHERE strCodigo = 'MQ9'")))
            ' Nem mudar-lhe o código
            ecra.txtCodigo.Text = "MQ8"
            ' Changing the code of the machine with orders reports msg_tem_planeamento, and the
            ' MQ9 row keeps its code.
            Assert.Contains(Class_SolretorMaquina.Mensagens.msg_tem_planeamento, Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick()))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Maquinas WHERE strCodigo = 'MQ9'")))
        End Using
    End Sub

    ''' <summary>
    ''' Assigns a schedule and an exception to a machine, saves, then removes both and checks that
    ''' the link tables end up empty.
    ''' </summary>
    <Fact>
    Public Sub Maquinas_AtribuirRemoverHorarioEExcecoes()
        Armazem()
        Turno("TM1", 7, 15)
        ' The schedule and the exception are saved through their classes directly, so only the
        ' machine form is driven here.
        Dim h As New Class_SolretorHorario With {.Codigo = "HM1", .Descricao = "Horário máquinas"}
        h.Turnos.Add(Class_SolretorTurno.GetDados("TM1"))
        h.grava()
        ' The exception covers 30 to 32 days from today.
        Dim ex As New Class_SolretorExcecao With {.Codigo = "EM1", .Descricao = "Natal", .DataInicio = Date.Today.AddDays(30), .DataFim = Date.Today.AddDays(32)}
        ex.grava()
        Using ecra As New FormMaquinas(True)
            Abrir(ecra)
            Maquina(ecra, "MQ5", 1)
            Focar(ecra, "col_codigo", "MQ5")
            ecra.tabPane.SelectedPage = ecra.tnpHorarios
            ecra.glueHorarios.EditValue = "HM1"
            ' The schedule starts to apply one week from today.
            ecra.dtmVigencia.EditValue = Date.Today.AddDays(7)
            ecra.btnAddHorario.PerformClick()
            ecra.tabPane.SelectedPage = ecra.tnpExcecoes
            ecra.glueExcecoes.EditValue = "EM1"
            ecra.btnAddExcecao.PerformClick()
            ' A single confirmed save writes both the schedule link and the exception link, as the
            ' two asserts below read back.
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            Assert.Equal("HM1", Escalar("SELECT strCod_Hor FROM Tbl_Maquina_Horario WHERE strCod_Maq = 'MQ5'"))
            Assert.Equal("EM1", Escalar("SELECT strCod_Excecao FROM Tbl_Maquina_Excecao WHERE strCod_Maq = 'MQ5'"))

            Focar(ecra, "col_codigo", "MQ5")
            ' EliminarHorario takes the row in its Tag, here row 0. It asks for confirmation,
            ' which is answered Yes.
            Responder(MsgBoxResult.Yes, Sub() Chamar(ecra, "EliminarHorario", New DXMenuItem With {.Tag = 0}, EventArgs.Empty))
            ecra.gc_gvExcecoes.FocusedRowHandle = 0
            ' Remove, reactivate, remove the focused exception, so the exception is still removed
            ' when the machine is saved.
            Chamar(ecra, "EliminarExcecao")
            Chamar(ecra, "AtivarExcecao")
            Chamar(ecra, "EliminarExcecao")
            Responder(MsgBoxResult.Yes, Sub() ecra.sbGravar.PerformClick())
            ' After the second save neither link table holds a row for MQ5.
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Maquina_Horario WHERE strCod_Maq = 'MQ5'")))
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Maquina_Excecao WHERE strCod_Maq = 'MQ5'")))
        End Using
    End Sub

    ''' <summary>
    ''' Creates, edits and hard-deletes exceptions, saves an item taken from the class's list as an
    ''' update, and assigns an exception to all machines of each kind.
    ''' </summary>
    <Fact>
    Public Sub Excecoes_CriarEditarEliminar_AtribuirATodasAsMaquinas()
        Armazem()
        ' The three machines are created in a form that is disposed before FormExcecoes opens. LX1
        ' is the only one saved with type 2.
        Using maq As New FormMaquinas(True)
            Abrir(maq)
            Maquina(maq, "MX1", 1) : Maquina(maq, "MX2", 1) : Maquina(maq, "LX1", 2)
        End Using
        Using ecra As New FormExcecoes(True)
            Abrir(ecra)
            For Each c In {"EX1", "EX2"}
                ecra.btnNovo.PerformClick()
                ecra.txtCodigo.Text = c
                ecra.txtDescricao.Text = "Paragem " & c
                ecra.dInicio.EditValue = Date.Today.AddDays(10)
                ecra.dFim.EditValue = Date.Today.AddDays(12)
                ' Both exceptions run from 10 to 12 days ahead, and each save shows no message.
                Assert.Empty(Responder(MsgBoxResult.Ok, Sub() ecra.btnGravar.PerformClick()))
            Next
            ' .Date drops the time part that the database column may hold before the comparison.
            Assert.Equal(Date.Today.AddDays(12), CDate(Escalar("SELECT dtmDataFim FROM Tbl_Excecoes WHERE strCodigo = 'EX2'")).Date)
            Focar(ecra, "col_excecoes_codigo", "EX2")
            ecra.txtDescricao.Text = "Inventário"
            Responder(MsgBoxResult.Yes, Sub() ecra.btnGravar.PerformClick())
            Assert.Equal("Inventário", Escalar("SELECT strDescricao FROM Tbl_Excecoes WHERE strCodigo = 'EX2'"))
            Focar(ecra, "col_excecoes_codigo", "EX2")
            Responder(MsgBoxResult.Yes, Sub() ecra.btnEliminar.PerformClick())
            ' Unlike machines and shifts, a deleted exception leaves no row at all.
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Excecoes WHERE strCodigo = 'EX2'")))

            ' Um item da lista grava-se como alteração, não como código repetido
            Dim daLista = Class_SolretorExcecao.GetLista().Find(Function(x) x.Codigo = "EX1")
            daLista.Descricao = "Manutenção"
            ' daLista.message is passed as the assert's text so that a failed save shows its
            ' reason.
            Assert.True(daLista.grava(), daLista.message)
            Assert.Equal("Manutenção", Escalar("SELECT strDescricao FROM Tbl_Excecoes WHERE strCodigo = 'EX1'"))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Excecoes WHERE strCodigo = 'EX1'")))

            ' Uma máquina que já a tem não impede as seguintes
            Escalar("INSERT INTO Tbl_Maquina_Excecao (strCod_Maq, strCod_Excecao) VALUES ('MX1', 'EX1')")
            ' MX1 already has EX1, yet AtribuirMaqs still adds it to MX2. LX1, saved with type 2,
            ' is left out.
            Assert.Empty(Responder(MsgBoxResult.Ok, Sub() Chamar(ecra, "AtribuirMaqs", New DXMenuItem With {.Tag = "EX1"}, EventArgs.Empty)))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Maquina_Excecao WHERE strCod_Excecao = 'EX1' AND strCod_Maq = 'MX2'")))
            Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Maquina_Excecao WHERE strCod_Excecao = 'EX1' AND strCod_Maq = 'LX1'")))
            ' AtribuirMaqsLinhas then gives EX1 to LX1 as well.
            Assert.Empty(Responder(MsgBoxResult.Ok, Sub() Chamar(ecra, "AtribuirMaqsLinhas", New DXMenuItem With {.Tag = "EX1"}, EventArgs.Empty)))
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Maquina_Excecao WHERE strCod_Excecao = 'EX1' AND strCod_Maq = 'LX1'")))
        End Using
    End Sub

    ''' <summary>
    ''' Adds three days off in the scheduler, saves, renames two of them, removes one, saves again,
    ''' and reopens the form to check what was persisted.
    ''' </summary>
    <Fact>
    Public Sub Folgas_AdicionarEditarEliminarGravar_Recarregar()
        Using ecra As New FormFolgas(True)
            ecra.Show()
            Assert.True(CBool(Campo(ecra, "TRADUZIR")))
            Dim ap = ecra.SchedulerStorage1.Appointments
            ' Each pair holds the subject and the label key, written as text and converted with
            ' CInt.
            For Each d In {({"Natal", "0"}), ({"Ponte", "1"}), ({"Férias", "2"})}
                Dim a = ecra.SchedulerStorage1.CreateAppointment(DevExpress.XtraScheduler.AppointmentType.Normal)
                ' ap.Count grows after each Add, so the three one-day appointments start on 20, 21
                ' and 22 December 2030.
                a.Start = New Date(2030, 12, 20 + ap.Count) : a.End = a.Start.AddDays(1)
                a.Subject = d(0) : a.LabelKey = CInt(d(1))
                ap.Add(a)
            Next
            ecra.btnGravar.PerformClick()
            ' The count covers the whole of Tbl_Folgas, so it expects no other rows to be there.
            Assert.Equal(3, CInt(Escalar("SELECT COUNT(*) FROM Tbl_Folgas")))
            ' Edits go through ApplyChanges: a copy is filled with Assign, its subject is changed
            ' and the copy is applied to the original. The same copy object is reused for the
            ' second edit.
            Dim editada = ecra.SchedulerStorage1.CreateAppointment(DevExpress.XtraScheduler.AppointmentType.Normal)
            editada.Assign(ap(0)) : editada.Subject = "Dia de Natal"
            ecra.SchedulerStorage1.ApplyChanges(ap(0), editada)
            editada.Assign(ap(1)) : editada.Subject = "Ponte editada"
            ecra.SchedulerStorage1.ApplyChanges(ap(1), editada)
            ' "Ponte" is edited and then removed, so it must not appear after reloading.
            ap.Remove(ap(1))
            ecra.btnGravar.PerformClick()
            ' The save button is disabled once the changes have been saved.
            Assert.False(ecra.btnGravar.Enabled)
        End Using
        ' A new form reloads the days off from the database. Only "Dia de Natal" and "Férias"
        ' remain, and "Férias" keeps label key 2.
        Using ecra As New FormFolgas(True)
            ecra.Show()
            Dim assuntos = ecra.SchedulerStorage1.Appointments.Select(Function(a) a.Subject).OrderBy(Function(s) s).ToArray()
            Assert.Equal({"Dia de Natal", "Férias"}, assuntos)
            Assert.Equal(2, ecra.SchedulerStorage1.Appointments.First(Function(a) a.Subject = "Férias").LabelKey)
        End Using
    End Sub

    ''' <summary>
    ''' Each small dialog is checked for the value it exposes once it has been confirmed.
    ''' </summary>
    <Fact>
    Public Sub Dialogos_DevolvemOValorComOK()
        ' The range given is 1 to 10. The values 3 and 7 fall inside it and come back through
        ' inicio and fim with DialogResult.OK.
        Using d As New FormIntervalo("Etiquetas", 1, 10)
            d.Show()
            d.txtInicio.EditValue = 3 : d.txtFim.EditValue = 7
            d.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, d.DialogResult)
            Assert.Equal({3, 7}, {d.inicio, d.fim})
        End Using
        Turno("TD1", 9, 17)
        Using d As New FormEscolhaTurno
            Abrir(d)
            ' The grid row is found by its Codigo column, and the code chosen is exposed through
            ' TURNO_SELECIONADO.
            d.gc_tvTurnos.FocusedRowHandle = d.gc_tvTurnos.LocateByValue("Codigo", "TD1")
            d.btnConfirmar.PerformClick()
            Assert.Equal(DialogResult.OK, d.DialogResult)
            Assert.Equal("TD1", d.TURNO_SELECIONADO)
        End Using
        Using d As New FormPlanearDatas(100, 40, 2)
            d.Show()
            d.txtQtdPlaneada.Text = "50"
            ' The Leave handler is called directly because focus never leaves the text box in the
            ' test.
            Chamar(d, "txtQtdPlaneada_Leave", d, EventArgs.Empty)
            d.btnConfirmar.PerformClick()
            Assert.Equal(40D, d.qtdPlaneada)
            Assert.Equal(Date.Today, d.dataPlaneado)
        End Using
        Using d As New FormPlanearDatas(5000, 2000, 2)
            d.Show()
            d.txtQtdPlaneada.Text = "1500"
            Chamar(d, "txtQtdPlaneada_Leave", d, EventArgs.Empty)
            d.btnConfirmar.PerformClick()
            Assert.Equal(1500D, d.qtdPlaneada)
        End Using
    End Sub

End Class
