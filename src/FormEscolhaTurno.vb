' Lets the user pick a shift from a tile list and returns its code to the caller. On load the form
' translates its texts, hides buttons the user's profile level doesn't allow, fetches the warning
' text on a background worker and binds the shift list. Confirm needs a focused tile: it stores
' that tile's "Codigo" in TURNO_SELECIONADO and closes with OK. Each tile whose time window
' contains the current time of day is painted light green.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Public Class FormEscolhaTurno

    ''' <summary>
    ''' Set only by a successful Confirm, so callers should read it only after DialogResult.OK.
    ''' </summary>
    Public TURNO_SELECIONADO As String = String.Empty

#Region " Parâmetros Permissões "
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False
#End Region

#Region "Parâmetros Dicionario"
    ''' <summary>
    ''' Filled by bwDicionario_DoWork, not by atualizaFormTexts.
    ''' </summary>
    Dim msg_selec_turno As String = String.Empty

#End Region

#Region "Métodos Diversos"

    Private Sub atualizaFormTexts()
        Dim form As String = Me.Name

        Me.Text = Class_SolretorDicionario.UpdateText(form, "Form")
        carregarPermissoes(form)

        btnCancelar.Text = Class_SolretorDicionario.UpdateText(form, btnCancelar.Name)
        btnConfirmar.Text = Class_SolretorDicionario.UpdateText(form, btnConfirmar.Name)

    End Sub

    Private Sub carregarPermissoes(ByVal form As String)

        'buscar permissões
        Call Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        '***************************************
        Dim nivelForm As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        Dim nivel As Integer = 9

        '***************************************
        nivel = Class_SolretorDicionario.GetNivel(form, btnCancelar.Name)
        ' A button is hidden when the profile's form level is below the level the button requires,
        ' e.g. nivelForm 2 against a required 5 hides it.
        If nivelForm < nivel Then btnCancelar.Visible = False
        nivel = Class_SolretorDicionario.GetNivel(form, btnConfirmar.Name)
        If nivelForm < nivel Then btnConfirmar.Visible = False

    End Sub

    Private Sub carregarTurnos()
        'listar turnos
        Dim lista As List(Of Class_SolretorTurno) = Class_SolretorTurno.GetLista(False)

        gcTurnos.DataSource = lista

        'Coluna
        TryCast(gc_tvTurnos.TileTemplate.Item(0), DevExpress.XtraGrid.Views.Tile.TileViewItemElement).Column = gc_tvTurnos.Columns("Codigo")
        TryCast(gc_tvTurnos.TileTemplate.Item(1), DevExpress.XtraGrid.Views.Tile.TileViewItemElement).Column = gc_tvTurnos.Columns("Descricao")
        TryCast(gc_tvTurnos.TileTemplate.Item(2), DevExpress.XtraGrid.Views.Tile.TileViewItemElement).Column = gc_tvTurnos.Columns("Inicio")
        TryCast(gc_tvTurnos.TileTemplate.Item(4), DevExpress.XtraGrid.Views.Tile.TileViewItemElement).Column = gc_tvTurnos.Columns("Fim")

        'Focar na linha inválida
        gc_tvTurnos.FocusInvalidRow()

    End Sub


#End Region

    Private Sub FormEscolhaTurno_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call atualizaFormTexts()
        bwDicionario.RunWorkerAsync()

        carregarTurnos()

    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click

        ' After loading, focus sits on the invalid row, so the user must pick a tile before
        ' Confirm succeeds.
        If gc_tvTurnos.FocusedRowHandle = GridControl.InvalidRowHandle Then

            XtraMessageBox.Show(Me.LookAndFeel, msg_selec_turno, "CYBEZO", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Exit Sub
        Else
            ' The returned value is the "Codigo" cell of the focused tile, converted to String.
            TURNO_SELECIONADO = CType(gc_tvTurnos.GetFocusedRowCellValue("Codigo"), String)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub gc_tvTurnos_ItemCustomize(sender As Object, e As DevExpress.XtraGrid.Views.Tile.TileViewItemCustomizeEventArgs) Handles gc_tvTurnos.ItemCustomize

        Dim inicio As TimeSpan = CType(gc_tvTurnos.GetRowCellValue(e.RowHandle, "Inicio"), TimeSpan)
        Dim fim As TimeSpan = CType(gc_tvTurnos.GetRowCellValue(e.RowHandle, "Fim"), TimeSpan)

        Dim tsAgora As TimeSpan = Date.Now.TimeOfDay

        ' Putting all three times on the same base date makes the tick comparisons depend only on
        ' time of day.
        Dim dtInicio As Date = (New Date(1, 1, 1)).Add(inicio)
        Dim dtFim As Date = (New Date(1, 1, 1)).Add(fim)
        Dim dtAgora As Date = (New Date(1, 1, 1)).Add(Date.Now.TimeOfDay)

        ' An end earlier than the start is a shift that crosses midnight, e.g. 22:00–06:00. At
        ' 23:00 now is past both bounds and at 03:00 it is before both, so the tile is green. At
        ' 12:00 neither holds, so it is not.
        If dtFim.Ticks < dtInicio.Ticks Then

            If (dtAgora.Ticks >= dtInicio.Ticks And dtAgora.Ticks >= dtFim.Ticks) Or
                (dtAgora.Ticks <= dtInicio.Ticks And dtAgora.Ticks <= dtFim.Ticks) Then

                e.Item.AppearanceItem.Normal.BackColor = Color.LightGreen
            End If

            ' Stops the same-day test below from running for overnight shifts.
            Exit Sub
        End If

        ' Same-day shift with inclusive bounds: for 08:00–16:00, the tile is still green at
        ' exactly 16:00.
        If dtAgora.Ticks >= dtInicio.Ticks And dtAgora.Ticks <= dtFim.Ticks Then

            e.Item.AppearanceItem.Normal.BackColor = Color.LightGreen

        End If

    End Sub
    ''' <summary>
    ''' Runs on the worker thread. It only reads the form name and writes msg_selec_turno.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim form As String = Me.Name

        msg_selec_turno = Class_SolretorDicionario.UpdateText(form, "msg_selec_turno")

    End Sub
End Class
