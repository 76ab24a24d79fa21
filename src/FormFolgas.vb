' Shows the stored days off in a DevExpress scheduler, keeps the user's edits in memory, and
' writes them back through Class_SolretorFolga only when Gravar is pressed. Load sets up the
' labels and a hash custom field, then fills the storage. From then on, storage events record each
' added, changed or deleted appointment in three pending lists, and entries are matched by that
' hash. Gravar empties the lists as each save succeeds. Atualizar and closing both ask for
' confirmation while anything is pending, and the Gravar button is re-evaluated after every
' tracked change.
Imports System.Collections.Generic
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Globalization
Imports System.Threading

Public Class FormFolgas

    ''' <summary>
    ''' Sets pt-PT on the current thread and as the default for new threads before
    ''' InitializeComponent, so the designer-created controls format dates in that culture. Traduzir
    ''' is only stored here; Load uses it to choose between dictionary texts with profile
    ''' permissions and granting every permission.
    ''' </summary>
    Public Sub New(Optional Traduzir As Boolean = False)
        Dim pt_culture As CultureInfo = CultureInfo.CreateSpecificCulture("pt-PT")
        Thread.CurrentThread.CurrentUICulture = pt_culture
        Thread.CurrentThread.CurrentCulture = pt_culture
        CultureInfo.DefaultThreadCurrentCulture = pt_culture
        CultureInfo.DefaultThreadCurrentUICulture = pt_culture


        Me.InitializeComponent()
        Me.TRADUZIR = Traduzir
    End Sub

    ''' <summary>
    ''' Permission flags, filled by CarregarPermissoes or all forced to True on Load when not
    ''' translating.
    ''' </summary>
    Private criar As Boolean = False, alterar As Boolean = False, eliminar As Boolean = False
    Private TRADUZIR As Boolean = False
    ''' <summary>
    ''' Added and altered entries hold the appointment objects themselves. Deletions keep only the
    ''' hash string, because the appointment no longer exists in storage.
    ''' </summary>
    Private lstFolgasAdicionadas As New List(Of Appointment)
    Private lstFolgasAlteradas As New List(Of Appointment)
    Private lstFolgasEliminadas As New List(Of String)

    '-Mensagens
    Private msg_alteracoes_pendentes As String = "Existem alterações não gravadas. Deseja continuar mesmo assim?"

    ''' <summary>
    ''' Looks up texts by form name plus control name. It also loads permissions, so button
    ''' visibility and levels are applied only in translated mode.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim form As String = Me.Name
        Me.Text = Class_SolretorDicionario.UpdateText(form, "Form")

        CarregarPermissoes(form)
        lblTitle.Text = Class_SolretorDicionario.UpdateText(form, lblTitle.Name)
        btnAtualizar.Text = Class_SolretorDicionario.UpdateText(form, btnAtualizar.Name)
        btnGravar.Text = Class_SolretorDicionario.UpdateText(form, btnGravar.Name)
        btnFechar.Text = Class_SolretorDicionario.UpdateText(form, btnFechar.Name)
        msg_alteracoes_pendentes = Class_SolretorDicionario.UpdateText(form, "msg_alteracoes_pendentes")
    End Sub

    ''' <summary>
    ''' For each button, the control's required level is compared with the profile's form level.
    ''' Example: form level 2 and button level 3 hides the button; level 3 or more shows it, and the
    ''' permissions decide whether it is enabled. Fechar has no permission check, only visibility.
    ''' </summary>
    Private Sub CarregarPermissoes(form As String)
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        Dim nivelForm As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        Dim nivelControle As Integer = 9
        nivelControle = Class_SolretorDicionario.GetNivel(form, btnAtualizar.Name)
        If nivelForm < nivelControle Then
            btnAtualizar.Visible = False
        Else
            btnAtualizar.Enabled = criar
        End If
        nivelControle = Class_SolretorDicionario.GetNivel(form, btnGravar.Name)
        If nivelForm < nivelControle Then
            btnGravar.Visible = False
        Else
            ' The initial state depends only on permissions. ControlaBotaoGravar later also
            ' requires pending changes, and it sets only Enabled, so a hidden Gravar stays hidden.
            btnGravar.Enabled = (alterar = True) And (criar = True)
        End If
        nivelControle = Class_SolretorDicionario.GetNivel(form, btnFechar.Name)
        If nivelForm < nivelControle Then
            btnFechar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Label keys are the array indexes 0 to 2, so folga.Label values must use the same numbering.
    ''' Clear runs first, so the list never holds leftovers when the method runs again.
    ''' </summary>
    Private Sub AdicionarTiposFolga()
        Dim tipos() = {"Feriado", "Ponte", "Férias"}
        Dim cores() = {Color.Ivory, Color.Pink, Color.Plum}

        Dim labelStorage As IAppointmentLabelStorage = SchedulerStorage1.Appointments.Labels
        labelStorage.Clear()
        For index As Integer = 0 To tipos.Length - 1
            Dim newLabel As IAppointmentLabel = labelStorage.CreateNewLabel(index, tipos(index))
            newLabel.SetColor(cores(index))
            labelStorage.Add(newLabel)
        Next
    End Sub

    ''' <summary>
    ''' The HASH custom field is the identity used to match scheduler appointments with stored
    ''' records and with the pending lists. It must be mapped before any appointment is loaded.
    ''' </summary>
    Private Sub AdicionarCustomFields()
        Dim cfm As AppointmentCustomFieldMappingCollection = SchedulerStorage1.Appointments.CustomFieldMappings
        cfm.Add(New AppointmentCustomFieldMapping(Class_SolretorFolga.CustomFields.HASH, ""))
        cfm = Nothing
    End Sub

    ''' <summary>
    ''' ByRef is needed because apt is replaced with a newly created appointment. The recurrence XML
    ''' is applied only when it is non-blank, so plain entries stay non-recurring.
    ''' </summary>
    Private Sub FolgaToAppointment(folga As Class_SolretorFolga, ByRef apt As Appointment)
        apt = SchedulerControl1.Storage.CreateAppointment(CType(folga.Tipo, AppointmentType))
        apt.SetId(CType(folga.Id, Object))
        apt.Start = folga.DataInicio
        apt.End = folga.DataFim
        apt.Subject = folga.Assunto
        apt.Location = folga.Localizacao
        apt.Description = folga.Descricao
        apt.StatusKey = folga.Status
        apt.LabelKey = folga.Label
        If Not String.IsNullOrWhiteSpace(folga.RecurrenceInfo) Then
            apt.RecurrenceInfo.FromXml(folga.RecurrenceInfo)
        End If
        apt.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH) = CType(folga.Hash, Object)
    End Sub

    ''' <summary>
    ''' RecurrenceInfo is written only for recurring appointments. If the appointment has no hash, a
    ''' new GUID is used, so the record is never saved without one.
    ''' </summary>
    Private Sub AppointmentToFolga(apt As Appointment, ByRef folga As Class_SolretorFolga)
        folga.Tipo = CType(apt.Type, Integer)
        folga.DataInicio = apt.Start
        folga.DataFim = apt.End
        folga.Assunto = apt.Subject
        folga.Localizacao = apt.Location
        folga.Descricao = apt.Description
        folga.Status = CType(apt.StatusKey, Integer)
        folga.Label = CType(apt.LabelKey, Integer)
        If apt.IsRecurring Then
            folga.RecurrenceInfo = apt.RecurrenceInfo.ToXml()
        End If
        folga.Hash = If(apt.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH), Guid.NewGuid().ToString())
    End Sub

    ''' <summary>
    ''' Copies the editable fields and the hash onto an existing appointment, leaving its type and
    ''' id untouched. AppointmentsChanged uses it to refresh the object queued as an addition.
    ''' </summary>
    Private Sub ClonarAppointment(aptFonte As Appointment, ByRef aptDestino As Appointment)
        aptDestino.Start = aptFonte.Start
        aptDestino.End = aptFonte.End
        aptDestino.Subject = aptFonte.Subject
        aptDestino.Location = aptFonte.Location
        aptDestino.Description = aptFonte.Description
        aptDestino.StatusKey = aptFonte.StatusKey
        aptDestino.LabelKey = aptFonte.LabelKey
        aptDestino.RecurrenceInfo.FromXml(aptFonte.RecurrenceInfo.ToXml())

        aptDestino.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH) = aptFonte.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH)
    End Sub

    ''' <summary>
    ''' The adds run inside BeginUpdate/EndUpdate as one batch. Each add still passes through
    ''' AppointmentInserting, which keeps the stored hash, and through AppointmentsInserted, whose
    ''' existe() check stops loaded records from being queued as additions.
    ''' </summary>
    Private Sub CarregarFolgas()
        Dim folgas As List(Of Class_SolretorFolga) = Class_SolretorFolga.getFolgas(-1)

        SchedulerStorage1.BeginUpdate()

        For Each fg As Class_SolretorFolga In folgas
            Dim cc As Appointment
            FolgaToAppointment(fg, cc)
            SchedulerStorage1.Appointments.Add(cc)
        Next

        SchedulerStorage1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns True when nothing is pending or the user answers Yes; No is the default button. In
    ''' both True cases the pending lists are cleared, so the caller proceeds as if no edits had
    ''' been made.
    ''' </summary>
    Private Function VerificarAlteracoesPendentes() As Boolean
        If AlteracoesPendentes() Then
            Dim result As MsgBoxResult = XtraMessageBox.Show(Me.LookAndFeel, msg_alteracoes_pendentes, "CYBEZO", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

            If result <> MsgBoxResult.Yes Then
                Return False
            End If
        End If

        lstFolgasAdicionadas = New List(Of Appointment)
        lstFolgasAlteradas = New List(Of Appointment)
        lstFolgasEliminadas = New List(Of String)

        Return True
    End Function

    Private Function AlteracoesPendentes() As Boolean
        Return ((lstFolgasAdicionadas.Count > 0) OrElse (lstFolgasAlteradas.Count > 0)) OrElse (lstFolgasEliminadas.Count > 0)
    End Function

    ''' <summary>
    ''' Gravar is on only while changes are pending and the profile has the alterar and criar permissions.
    ''' </summary>
    Private Sub ControlaBotaoGravar()
        btnGravar.Enabled = AlteracoesPendentes() AndAlso alterar AndAlso criar
    End Sub

    ''' <summary>
    ''' Labels and the hash mapping must exist before CarregarFolgas, otherwise loaded label keys
    ''' and hashes would have nothing to bind to.
    ''' </summary>
    Private Sub FormHorarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If TRADUZIR Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        AdicionarTiposFolga()
        AdicionarCustomFields()
        CarregarFolgas()
    End Sub

    ''' <summary>
    ''' Saves in a fixed order: deletions, then changes, then additions. Each For Each walks a
    ''' copy of its list and removes each entry once it is saved, so an entry that fails stays
    ''' pending.
    ''' </summary>
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click

        For Each hash As String In lstFolgasEliminadas.ToArray()
            Dim oFolga As New Class_SolretorFolga
            oFolga.Hash = hash
            If oFolga.elimina() Then lstFolgasEliminadas.Remove(hash)
        Next

        For Each apt As Appointment In lstFolgasAlteradas.ToArray()
            Dim oFolga As New Class_SolretorFolga
            AppointmentToFolga(apt, oFolga)
            If oFolga.grava() Then lstFolgasAlteradas.Remove(apt)
        Next

        For Each apt As Appointment In lstFolgasAdicionadas.ToArray()
            Dim oFolga As New Class_SolretorFolga
            AppointmentToFolga(apt, oFolga)
            If oFolga.grava() Then lstFolgasAdicionadas.Remove(apt)
        Next

        ' If any save failed, its entry is still in a list, so Gravar stays enabled for a retry.
        ControlaBotaoGravar()
    End Sub

    ''' <summary>
    ''' The confirmation resets the pending lists before the storage is cleared and reloaded, so
    ''' discarded edits are not re-applied.
    ''' </summary>
    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        If Not VerificarAlteracoesPendentes() Then
            Exit Sub
        End If

        SchedulerStorage1.BeginUpdate()
        SchedulerStorage1.Appointments.Clear()
        SchedulerStorage1.EndUpdate()

        CarregarFolgas()
        ControlaBotaoGravar()
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Objects that are not appointments are rejected. Any appointment without a hash gets a GUID
    ''' here, before the Inserted, Changed and Deleted handlers try to match it by hash; loaded
    ''' appointments keep their stored hash.
    ''' </summary>
    Private Sub SchedulerStorage1_AppointmentInserting(sender As Object, e As PersistentObjectCancelEventArgs) Handles SchedulerStorage1.AppointmentInserting
        Dim apt As Appointment = TryCast(e.Object, Appointment)
        If apt Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        If (apt.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH) Is Nothing) Then
            apt.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH) = Guid.NewGuid().ToString()
        End If
    End Sub

    Private Sub SchedulerStorage1_AppointmentsInserted(sender As Object, e As PersistentObjectsEventArgs) Handles SchedulerStorage1.AppointmentsInserted
        If e.Objects.Count <> 1 Then ' Apenas é suportada a inserção de uma folga de cada vez -- Não deverá suceder sem interação direta com a grid -- Quando sucede é durante a leitura e suporta uma inserção de cada vez
            Exit Sub
        End If

        ' Queues the appointment only when its hash is not already stored. This is what separates
        ' a user's new entry from the records added during loading.
        Dim apt As Appointment = TryCast(e.Objects(0), Appointment)

        Dim oFolga As New Class_SolretorFolga
        oFolga.Hash = apt.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH)
        If Not oFolga.existe() Then   'Só adiciona se não existir
            lstFolgasAdicionadas.Add(apt)
        End If

        ControlaBotaoGravar()
    End Sub

    ''' <summary>
    ''' A deleted appointment that is still a pending addition just leaves that list, so adding and
    ''' then deleting before saving leaves nothing to save. Otherwise, any pending change for that
    ''' hash is dropped and the hash is queued for deletion.
    ''' </summary>
    Private Sub SchedulerStorage1_AppointmentsDeleted(sender As Object, e As PersistentObjectsEventArgs) Handles SchedulerStorage1.AppointmentsDeleted
        For index As Integer = 0 To e.Objects.Count - 1
            Dim apt As Appointment = TryCast(e.Objects(index), Appointment)

            Dim hash As String = apt.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH)
            Dim aptHash As Appointment = lstFolgasAdicionadas.Find(Function(x) x.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH).Equals(hash))
            If aptHash IsNot Nothing Then
                lstFolgasAdicionadas.Remove(aptHash)
            Else
                lstFolgasAlteradas.RemoveAll(Function(x) x.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH).Equals(hash))
                lstFolgasEliminadas.Add(hash)
            End If
        Next

        ControlaBotaoGravar()
    End Sub

    ''' <summary>
    ''' An edit to a pending addition is copied onto the queued object, so the later save writes the
    ''' latest values and no separate change is recorded. Edits to stored appointments are queued in
    ''' lstFolgasAlteradas.
    ''' </summary>
    Private Sub SchedulerStorage1_AppointmentsChanged(sender As Object, e As PersistentObjectsEventArgs) Handles SchedulerStorage1.AppointmentsChanged
        For index As Integer = 0 To e.Objects.Count - 1
            Dim apt As Appointment = TryCast(e.Objects(index), Appointment)

            Dim hash As String = apt.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH)
            Dim aptHash As Appointment = lstFolgasAdicionadas.Find(Function(x) x.CustomFields.Item(Class_SolretorFolga.CustomFields.HASH).Equals(hash))
            If aptHash IsNot Nothing Then
                ClonarAppointment(apt, aptHash)
            Else
                lstFolgasAlteradas.Add(apt)
            End If
        Next

        ControlaBotaoGravar()
    End Sub

    ''' <summary>
    ''' Closing is cancelled if the user declines to discard pending changes. Otherwise the pending
    ''' lists are cleared and the form is disposed.
    ''' </summary>
    Private Sub FormFolgas_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not VerificarAlteracoesPendentes() Then
            e.Cancel = True
            Exit Sub
        End If

        Me.Dispose()
    End Sub
End Class
