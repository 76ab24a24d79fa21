' Fills the map form's filter, permission and filter-value areas from BackgroundWorkers, and
' validates edits made in its grids. Each worker's DoWork loads data off the UI thread into form
' fields. Its RunWorkerCompleted then binds that data on the UI thread and turns each row's
' Selecionado flag into a grid selection. bwFiltros builds the filter controls, while bwFiltros2
' parses a saved WHERE clause into the values those controls receive. Because the two workers
' finish in either order, resultadoFiltros2Pendente holds bwFiltros2's result until the controls
' exist. Changing the family, map name or view calls CarregarDadosMapa and/or
' CarregarGrelhaFiltros.
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DevExpress.XtraTreeList
Imports DevExpress.LookAndFeel
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports System.ComponentModel
Imports DevExpress.Utils.Extensions

Partial Public Class FormMapas
    Inherits DevExpress.XtraEditors.XtraForm

#Region " ****** GRIDCONTROL FILTROS ****** "

    Private Sub bwGridFiltros_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwGridFiltros.RunWorkerCompleted
        gcFiltros.DataSource = GridFiltros

        gc_gvFiltros.Columns("Selecionado").Visible = False
        gc_gvFiltros.Columns("Coluna").Caption = "Coluna"
        gc_gvFiltros.Columns("Tipo").Caption = "Tipo"
        gc_gvFiltros.Columns("Filtro").Caption = "Descrição"
        ' Coluna and Tipo are read-only, while Filtro, shown as Descrição, stays editable and is
        ' checked for uniqueness in gc_gvFiltros_ValidatingEditor.
        gc_gvFiltros.Columns("Coluna").OptionsColumn.AllowEdit = False
        gc_gvFiltros.Columns("Tipo").OptionsColumn.AllowEdit = False


        ' Selection mirrors the hidden Selecionado flag: flagged rows are selected and all others
        ' are unselected explicitly, so no selection from an earlier load survives.
        For rowHandle As Integer = 0 To gc_gvFiltros.RowCount - 1
            Dim selecionado As Boolean = gc_gvFiltros.GetRowCellValue(rowHandle, "Selecionado")
            If selecionado Then
                gc_gvFiltros.SelectRow(rowHandle)
            Else
                gc_gvFiltros.UnselectRow(rowHandle)
            End If
        Next

        gc_gvFiltros.BestFitColumns()
        tabGridFiltros.SelectedTabPage = tnpGridFiltros

    End Sub

#End Region

#Region " ****** GRIDCONTROL PERMISSOES ****** "

    ''' <summary>
    ''' Runs on a worker thread with the map id as e.Argument; the result goes into Permissoes for
    ''' the completed handler to bind on the UI thread.
    ''' </summary>
    Private Sub bwGridPermissoes_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwGridPermissoes.DoWork
        Dim mapaId As Integer = e.Argument
        Permissoes = Class_SolretorMapa.Permissao.GetView(mapaId)
    End Sub

    Private Sub bwGridPermissoes_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwGridPermissoes.RunWorkerCompleted
        gcPerfis.DataSource = Permissoes

        ' Columns are rebuilt from the new data source before Selecionado and ID are hidden, so
        ' the lookups by name find columns that match the current data.
        gc_gvPerfis.PopulateColumns()

        gc_gvPerfis.Columns("Selecionado").Visible = False
        gc_gvPerfis.Columns("ID").Visible = False

        For rowHandle As Integer = 0 To gc_gvPerfis.RowCount - 1
            Dim selecionado As Boolean = gc_gvPerfis.GetRowCellValue(rowHandle, "Selecionado")
            If selecionado Then
                gc_gvPerfis.SelectRow(rowHandle)
            Else
                gc_gvPerfis.UnselectRow(rowHandle)
            End If
        Next

        gc_gvPerfis.BestFitColumns()
        tabPermissoes.SelectedTabPage = tnpPermissoes
    End Sub

#End Region

#Region " ****** FILTROS ****** "

    ''' <summary>
    ''' Does, in one call on the UI thread, the same parsing and applying that bwFiltros2 splits
    ''' between its DoWork and completed handlers: the date column, the date range and the
    ''' per-column values go into the filter editors.
    ''' </summary>
    Private Sub CarregarFiltrosView(filtrosAplicados As String)

        If String.IsNullOrWhiteSpace(filtrosAplicados) Then Exit Sub

        Dim list As New List(Of Object)()

        ' Everything after this point assumes the clause starts with the date column name, then "
        ' BETWEEN '", a 19-character timestamp, and optionally " AND '" plus a second one. The brackets
        ' come off, as the editors are named by the plain column names.
        filtrosAplicados = filtrosAplicados.Replace(" WHERE ", "").Replace("[", "").Replace("]", "")
        If Not filtrosAplicados.Contains(" BETWEEN ") Then Exit Sub

        ' The column name is the text before the first space.
        Dim i As Integer = filtrosAplicados.IndexOf(" ")
        Dim nomeColuna As String = filtrosAplicados.Substring(0, i)
        list.Add(nomeColuna)

        i = filtrosAplicados.IndexOf("BETWEEN")
        ' "BETWEEN" plus a space and the opening quote is 9 characters, so the first timestamp
        ' starts at i + 9.
        Dim dataInicio As String = filtrosAplicados.Substring(i + 9, 19)
        list.Add(dataInicio)

        Dim dataFim As String = "GETDATE()"

        If Not filtrosAplicados.Contains("GETDATE()") Then
            ' The first timestamp ends at i + 28, and "' AND '" adds 7 characters, so the second
            ' starts at i + 35; its closing quote is at i + 54, so i + 55 points just past it.
            dataFim = filtrosAplicados.Substring(i + 35, 19)
            list.Add(dataFim)
            i = i + 55

        Else
            ' With GETDATE() as the upper bound no end date is kept, and the end editor later
            ' receives Nothing.
            list.Add(Nothing)
            i = i + 45

        End If

        Dim ii As Integer = i
        ' If a ")" comes before i, such as the one closing GETDATE() at i + 42, the rest is cut
        ' from it; IndexOf returning -1 also makes i negative, and then the saved offset ii is
        ' used.
        Dim fIdx As Integer = filtrosAplicados.IndexOf(")")

        If fIdx < i Then
            i = fIdx
        End If

        If i < 0 Then
            filtrosAplicados = filtrosAplicados.Substring(ii)
        Else
            filtrosAplicados = filtrosAplicados.Substring(i)
        End If

        Dim pares As New Dictionary(Of String, String)


        ' Example: the rest ") AND strA = 'x' AND strB = 'y'" loses its first token and every "AND
        ' ", leaving "strA = 'x' strB = 'y'". Each pass takes the key up to the first space and
        ' the value between the next two quotes, then skips the quote and the space. On the last
        ' pair, i + 2 passes the final quote k, so the cut starts at k + 1 and leaves an empty
        ' string, which ends the loop.
        If filtrosAplicados.Contains("AND") Then


            i = filtrosAplicados.IndexOf(" ")
            filtrosAplicados = filtrosAplicados.Substring(i + 1)
            filtrosAplicados = filtrosAplicados.Replace("AND ", "")

            While Not String.IsNullOrWhiteSpace(filtrosAplicados)

                i = filtrosAplicados.IndexOf(" ")

                Dim chave As String = filtrosAplicados.Substring(0, i)

                filtrosAplicados = filtrosAplicados.Substring(i)

                i = filtrosAplicados.IndexOf("'")
                filtrosAplicados = filtrosAplicados.Substring(i + 1)

                i = filtrosAplicados.IndexOf("'")
                Dim valor As String = filtrosAplicados.Substring(0, i)

                Dim k As Integer = filtrosAplicados.LastIndexOf("'")

                filtrosAplicados = filtrosAplicados.Substring(If(i + 2 > k, k + 1, i + 2))

                ' Dictionary.Add throws if the same column appears twice in the clause.
                pares.Add(chave, valor)
            End While

            list.Add(pares)

        End If

        ' There are four entries only when column conditions followed the dates; otherwise every
        ' TextEdit in lcFiltros is cleared and the date editors keep their values.
        If list IsNot Nothing AndAlso list.Count = 4 Then

            Dim nomeColuna2 As String = list(0)
            Dim dataInicio2 As String = list(1)
            Dim dataFim2 As String = list(2)
            Dim pares2 As Dictionary(Of String, String) = list(3)

            glueColunaData.EditValue = nomeColuna2
            dtpDataInicio.EditValue = dataInicio2
            dtpDataFim.EditValue = dataFim2

            ' Editors are matched by control Name against the keys, so only controls named after a
            ' condition's column get text; the others keep theirs.
            For j As Integer = 0 To Me.lcFiltros.Controls.Count - 1
                Dim controlName As String = Me.lcFiltros.Controls(j).Name

                If pares2.ContainsKey(controlName) Then
                    Me.lcFiltros.Controls(j).Text = pares2(controlName)
                End If

            Next

        Else
            For j As Integer = 0 To Me.lcFiltros.Controls.Count - 1

                Dim txtbox As DevExpress.XtraEditors.TextEdit = TryCast(Me.lcFiltros.Controls(j), DevExpress.XtraEditors.TextEdit)

                If Not txtbox Is Nothing Then
                    txtbox.EditValue = ""
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Holds bwFiltros2's completed arguments when they arrive while bwFiltros is still running; it
    ''' is cleared once they are replayed.
    ''' </summary>
    Private resultadoFiltros2Pendente As RunWorkerCompletedEventArgs

    ''' <summary>
    ''' Runs on a worker thread; both lists are stored in form fields that the completed handler
    ''' reads on the UI thread.
    ''' </summary>
    Private Sub bwFiltros_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwFiltros.DoWork
        Dim mapaId As Integer = e.Argument
        Filtros = Class_SolretorMapa.Filtro.getFiltros(mapaId)
        FiltrosData = Class_SolretorMapa.Filtro.getFiltrosDate(mapaId)
    End Sub

    Private Sub bwFiltros_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwFiltros.RunWorkerCompleted

        ' ValueMember is the column name, so the name parsed from the clause can be assigned
        ' directly as EditValue.
        Me.glueColunaData.Properties.DataSource = FiltrosData
        Me.glueColunaData.Properties.ValueMember = "strNomeColuna"
        Me.glueColunaData.Properties.DisplayMember = "strNomeFiltro"

        ' Each loaded filter is passed to adicionarFiltros with its column type, display name,
        ' column name and mandatory flag.
        For Each filtro In Filtros
            adicionarFiltros(filtro.TipoColuna, filtro.NomeFiltro, filtro.NomeColuna, filtro.Obrigatorio)
        Next

        ' bwFiltros2 finished first. Its values are applied now that the filter controls exist.
        If resultadoFiltros2Pendente IsNot Nothing Then
            Dim pendente As RunWorkerCompletedEventArgs = resultadoFiltros2Pendente
            resultadoFiltros2Pendente = Nothing
            ' The field is cleared before the replay so it runs once. During its own completed
            ' event bwFiltros no longer reports IsBusy, so the replayed handler passes its busy
            ' check.
            bwFiltros2_RunWorkerCompleted(Me.bwFiltros2, pendente)
        End If

        ' The tab is switched here only if bwFiltros2 is idle; otherwise bwFiltros2's completed
        ' handler does it.
        If Not Me.bwFiltros2.IsBusy Then
            Me.tabFiltros.SelectedTabPage = Me.tnpFiltros
        End If
    End Sub

    ''' <summary>
    ''' Parses the clause given as e.Argument on a worker thread and returns the list through
    ''' e.Result without touching controls. Unlike CarregarFiltrosView, square brackets are not
    ''' removed, so names keep any brackets the clause has.
    ''' </summary>
    Private Sub bwFiltros2_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwFiltros2.DoWork

        Dim filtrosAplicados As String = e.Argument

        ' Returning early leaves e.Result as Nothing, which the completed handler treats as no
        ' values, so it clears the text editors.
        If String.IsNullOrWhiteSpace(filtrosAplicados) Then Return

        Dim list As New List(Of Object)()

        filtrosAplicados = filtrosAplicados.Replace(" WHERE ", "")

        If Not filtrosAplicados.Contains(" BETWEEN ") Then Return

        Dim i As Integer = filtrosAplicados.IndexOf(" ")
        Dim nomeColuna As String = filtrosAplicados.Substring(0, i)
        list.Add(nomeColuna)

        i = filtrosAplicados.IndexOf("BETWEEN")
        Dim dataInicio As String = filtrosAplicados.Substring(i + 9, 19)
        list.Add(dataInicio)

        Dim dataFim As String = "GETDATE()"

        If Not filtrosAplicados.Contains("GETDATE()") Then
            dataFim = filtrosAplicados.Substring(i + 35, 19)
            list.Add(dataFim)
            i = i + 55

        Else
            list.Add(Nothing)
            i = i + 45

        End If

        Dim ii As Integer = i
        Dim fIdx As Integer = filtrosAplicados.IndexOf(")")

        If fIdx < i Then
            i = fIdx
        End If

        If i < 0 Then
            filtrosAplicados = filtrosAplicados.Substring(ii)
        Else
            filtrosAplicados = filtrosAplicados.Substring(i)
        End If

        Dim pares As New Dictionary(Of String, String)


        If filtrosAplicados.Contains("AND") Then


            i = filtrosAplicados.IndexOf(" ")
            filtrosAplicados = filtrosAplicados.Substring(i + 1)
            filtrosAplicados = filtrosAplicados.Replace("AND ", "")

            While Not String.IsNullOrWhiteSpace(filtrosAplicados)

                i = filtrosAplicados.IndexOf(" ")

                Dim chave As String = filtrosAplicados.Substring(0, i)

                filtrosAplicados = filtrosAplicados.Substring(i)

                i = filtrosAplicados.IndexOf("'")
                filtrosAplicados = filtrosAplicados.Substring(i + 1)

                i = filtrosAplicados.IndexOf("'")
                Dim valor As String = filtrosAplicados.Substring(0, i)

                Dim k As Integer = filtrosAplicados.LastIndexOf("'")

                filtrosAplicados = filtrosAplicados.Substring(If(i + 2 > k, k + 1, i + 2))

                pares.Add(chave, valor)
            End While

            list.Add(pares)

        End If

        ' The list holds the column name, the start, the end (or Nothing) and, only when
        ' conditions followed, the key/value dictionary.
        e.Result = list
    End Sub

    Private Sub bwFiltros2_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwFiltros2.RunWorkerCompleted

        ' The filter controls are created by bwFiltros, so the values wait until it has finished.
        If Me.bwFiltros.IsBusy Then
            resultadoFiltros2Pendente = e
            Return
        End If

        Dim ls As List(Of Object) = e.Result

        If ls IsNot Nothing AndAlso ls.Count = 4 Then

            Dim nomeColuna2 As String = ls(0)
            Dim dataInicio2 As String = ls(1)
            Dim dataFim2 As String = ls(2)
            Dim pares2 As Dictionary(Of String, String) = ls(3)

            glueColunaData.EditValue = nomeColuna2
            dtpDataInicio.EditValue = dataInicio2
            dtpDataFim.EditValue = dataFim2

            For j As Integer = 0 To Me.lcFiltros.Controls.Count - 1
                Dim controlName As String = Me.lcFiltros.Controls(j).Name

                If pares2.ContainsKey(controlName) Then
                    Me.lcFiltros.Controls(j).Text = pares2(controlName)
                End If

            Next

        Else
            For j As Integer = 0 To Me.lcFiltros.Controls.Count - 1

                Dim txtbox As DevExpress.XtraEditors.TextEdit = TryCast(Me.lcFiltros.Controls(j), DevExpress.XtraEditors.TextEdit)

                If Not txtbox Is Nothing Then
                    txtbox.EditValue = ""
                End If

            Next
        End If

        ' The handler of whichever worker finishes last switches the tab.
        If Not Me.bwFiltros.IsBusy Then
            Me.tabFiltros.SelectedTabPage = Me.tnpFiltros
        End If
    End Sub

#End Region

#Region " ****** EVENTS ****** "

    ''' <summary>
    ''' Selecting another view reloads the filter grid.
    ''' </summary>
    Private Sub glueViews_EditValueChanged(sender As Object, e As EventArgs) Handles glueViews.EditValueChanged
        CarregarGrelhaFiltros()
    End Sub

    ''' <summary>
    ''' Shared by the map name and family editors: a change to either reloads the map data for the
    ''' pair first, then the filter grid.
    ''' </summary>
    Private Sub PK_EditValueChanged(sender As Object, e As EventArgs) Handles txtNomeMapa.EditValueChanged, glueFamilia.EditValueChanged
        Dim familia As String = glueFamilia.EditValue
        Dim nomeMapa As String = txtNomeMapa.EditValue

        CarregarDadosMapa(familia, nomeMapa)
        CarregarGrelhaFiltros()

    End Sub

#End Region

#Region " ****** GRIDCONTROL VALIDATEEVENTS ****** "

    ''' <summary>
    ''' Covers both inline and edit-form editing: edit-form arguments carry their column, otherwise
    ''' the focused column is the one being edited.
    ''' </summary>
    Private Sub gc_gvColunasIdentificadoras_ValidatingEditor(ByVal sender As Object, ByVal e As BaseContainerValidateEditorEventArgs) Handles gc_gvColunasIdentificadoras.ValidatingEditor
        Dim view As ColumnView = CType(sender, ColumnView)
        Dim column As GridColumn = TryCast(e, EditFormValidateEditorEventArgs)?.Column

        If column Is Nothing Then column = view.FocusedColumn

        e.Valid = True

        If column Is view.Columns("Coluna") Then
            ' LocateByValue finds a row that already holds the typed value; a match on any row
            ' other than the focused one means the column would be assigned twice, so the edit is
            ' rejected.
            Dim rowHandleByName = view.LocateByValue(column.FieldName, e.Value)

            If view.IsValidRowHandle(rowHandleByName) AndAlso rowHandleByName <> view.FocusedRowHandle Then
                e.ErrorText = "Já existe um formulário atribuído para esta coluna."

                e.Valid = False
            End If
        End If
    End Sub

    Private Sub gc_gvColunasIdentificadoras_ValidateRow(sender As Object, e As ValidateRowEventArgs) Handles gc_gvColunasIdentificadoras.ValidateRow
        ' DBNull cells become empty strings, so null, blank and whitespace-only values all fail
        ' the same check.
        Dim coluna As String = If(IsDBNull(e.Row("Coluna")), "", e.Row("Coluna"))
        Dim formulario As String = If(IsDBNull(e.Row("Formulário")), "", e.Row("Formulário"))

        If String.IsNullOrWhiteSpace(coluna) OrElse String.IsNullOrWhiteSpace(formulario) Then
            e.Valid = False
            e.ErrorText = "Preencha todos os campos."
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Applies the same duplicate check as for the identifying columns, here to the Filtro
    ''' (Descrição) column, so descriptions stay unique.
    ''' </summary>
    Private Sub gc_gvFiltros_ValidatingEditor(ByVal sender As Object, ByVal e As BaseContainerValidateEditorEventArgs) Handles gc_gvFiltros.ValidatingEditor
        Dim view As ColumnView = CType(sender, ColumnView)
        Dim column As GridColumn = TryCast(e, EditFormValidateEditorEventArgs)?.Column

        If column Is Nothing Then column = view.FocusedColumn

        e.Valid = True

        If column Is view.Columns("Filtro") Then
            Dim rowHandleByName = view.LocateByValue(column.FieldName, e.Value)

            If view.IsValidRowHandle(rowHandleByName) AndAlso rowHandleByName <> view.FocusedRowHandle Then
                e.ErrorText = "As descrições devem ser únicas."

                e.Valid = False
            End If
        End If
    End Sub

#End Region

End Class
