' Shows unit conversions in a grid and, when built with insertions allowed, lets the user add and
' edit them and then save every row. On load it shows a progress panel, starts a background worker
' that fills ListaUnidades, and binds the grid to the conversion view on the UI thread meanwhile.
' The unit list feeds a lookup editor created for the two unit columns. Row and editor validation
' reject missing, identical or repeated unit pairs and unreadable factors before btnGravar passes
' the rows to grava one by one.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class FormConversaoUnidades
    ''' <summary>
    ''' Filled on the worker thread and read when a unit cell enters edit mode; an edit opened
    ''' before loading ends sees the initial empty list.
    ''' </summary>
    Private ListaUnidades As New List(Of Class_Erp_Unidade)
    ''' <summary>
    ''' Set only by the constructor; when False, Load hides the save button and makes the grid
    ''' read-only.
    ''' </summary>
    Private PermiteInsercoes As Boolean = False
    Private glueUnidade_placeholder As String = "Selecione uma unidade..."

    Private Sub CarregarUnidades()
        'popular a lista com as unidades
        ListaUnidades = Class_Erp_Unidade.GetLista(Nothing, Nothing)
    End Sub

    Private Sub CarregarConversoes()
        ' BestFitColumns runs after binding so column widths fit the loaded rows.
        GridControl1.DataSource = Class_Erp_Unidade.Conversao.GetView(Nothing, Nothing)
        GridView1.BestFitColumns()
    End Sub

    Public Sub New(permiteInsercoes As Boolean)
        InitializeComponent()

        Me.PermiteInsercoes = permiteInsercoes
    End Sub

    Private Sub FormConversaoUnidades_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not Me.PermiteInsercoes Then
            btnGravar.Visible = False
            GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
            GridView1.OptionsBehavior.Editable = False
            GridView1.OptionsView.NewItemRowPosition = NewItemRowPosition.None
        End If

        ' The panel is hidden in RunWorkerCompleted, which also runs when loading throws.
        ProgressPanel1.Show()

        BackgroundWorker1.RunWorkerAsync()

        ' Conversions load on the UI thread while units load in the background, so the grid can
        ' fill before the lookup list is ready.
        CarregarConversoes()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Only UserState is used by the ProgressChanged handler, as the panel caption; the
        ' percentage is ignored.
        BackgroundWorker1.ReportProgress(60, "A carregar unidades...")
        CarregarUnidades()

        BackgroundWorker1.ReportProgress(100, String.Empty)
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ProgressPanel1.Caption = e.UserState
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ProgressPanel1.Hide()

        ' An exception from CarregarUnidades arrives here through e.Error; the form stays open
        ' with ListaUnidades unchanged.
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, vbCritical + vbOKOnly, "CYBEZO")
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub GridView1_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles GridView1.InitNewRow
        ' FormatNumber returns a string, so the new row's factor starts as text such as "0.000"
        ' until the editor converts it to Decimal.
        GridView1.SetRowCellValue(e.RowHandle, "ID", 0)
        GridView1.SetRowCellValue(e.RowHandle, "Fator", FormatNumber(0, 3))
        GridView1.SetRowCellValue(e.RowHandle, "Eliminado", False)
    End Sub

    Private Sub GridView1_CustomRowCellEditForEditing(sender As Object, e As CustomRowCellEditEventArgs) Handles GridView1.CustomRowCellEditForEditing
        ' A fresh lookup editor is built on each edit so it always binds the current
        ' ListaUnidades.
        If e.Column Is GridView1.Columns("Unidade 1") OrElse e.Column Is GridView1.Columns("Unidade 2") Then
            Dim glueUnidade As New RepositoryItemGridLookUpEdit
            glueUnidade.DataSource = ListaUnidades
            glueUnidade.ValueMember = "codigo"
            glueUnidade.DisplayMember = "codigo"
            glueUnidade.NullText = glueUnidade_placeholder
            glueUnidade.ShowFooter = False
            glueUnidade.View.OptionsView.ShowIndicator = False
            glueUnidade.BestFitMode = BestFitMode.BestFitResizePopup
            glueUnidade.View.OptionsView.ColumnAutoWidth = False
            glueUnidade.View.OptionsView.EnableAppearanceEvenRow = True
            glueUnidade.View.OptionsView.ShowAutoFilterRow = True

            ' PopulateViewColumns creates one column per field of the unit type; only codigo and
            ' nome stay visible.
            glueUnidade.PopulateViewColumns()
            For Each aColumn As GridColumn In glueUnidade.View.Columns
                If aColumn.FieldName = "codigo" Then
                    aColumn.Caption = "Código"
                ElseIf aColumn.FieldName = "nome" Then
                    aColumn.Caption = "Descrição"
                Else
                    aColumn.Visible = False
                End If
            Next

            e.RepositoryItem = glueUnidade
        End If
    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        ' Rows are saved in grid order and saving stops at the first failure, leaving earlier rows
        ' already passed to grava; the form closes only when every row succeeds.
        For i = 0 To GridView1.RowCount - 1
            Dim conversao As New Class_Erp_Unidade.Conversao
            conversao.Id = GridView1.GetRowCellValue(i, "ID")
            conversao.Unidade1 = GridView1.GetRowCellValue(i, "Unidade 1")
            conversao.Unidade2 = GridView1.GetRowCellValue(i, "Unidade 2")
            conversao.Fator = GridView1.GetRowCellValue(i, "Fator")
            conversao.Eliminado = GridView1.GetRowCellValue(i, "Eliminado")

            If Not conversao.grava(Nothing, Nothing) Then
                MsgBox(conversao.message, vbCritical + vbOKOnly, "CYBEZO")
                Exit Sub
            End If
        Next

        Me.Close()
    End Sub

    Private Sub GridView1_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles GridView1.CustomDrawCell
        ' Negative handles belong to special rows such as the new-item row, which keep default
        ' drawing.
        If e.RowHandle < 0 Then
            Exit Sub
        End If

        ' The Igual column has no data to show, so a literal "=" is drawn and Handled suppresses
        ' default painting.
        If e.Column Is GridView1.Columns("Igual") Then
            e.DisplayText = "="
            e.Appearance.DrawString(e.Cache, e.DisplayText, e.Bounds)
            e.Handled = True
        End If
    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        ' Eliminated rows stay in the grid but are greyed and struck through.
        Dim eliminado = CBool(GridView1.GetRowCellValue(e.RowHandle, "Eliminado"))

        If eliminado Then
            e.Appearance.ForeColor = Color.LightGray
            e.Appearance.FontStyleDelta = FontStyle.Strikeout
        End If
    End Sub

    Private Sub GridView1_ValidateRow(sender As Object, e As ValidateRowEventArgs) Handles GridView1.ValidateRow
        ' DBNull becomes an empty string so the whitespace test below reports the unit as missing.
        Dim unidade1 As String = If(IsDBNull(e.Row("Unidade 1")), "", e.Row("Unidade 1"))
        Dim unidade2 As String = If(IsDBNull(e.Row("Unidade 2")), "", e.Row("Unidade 2"))

        If String.IsNullOrWhiteSpace(unidade1) OrElse String.IsNullOrWhiteSpace(unidade2) Then
            e.ErrorText = "Unidades em falta."
            e.Valid = False

            Exit Sub
        End If

        If unidade1 = unidade2 Then
            e.ErrorText = "A Unidade 1 tem de ser diferente da Unidade 2."
            e.Valid = False

            Exit Sub
        End If

        ' Every other row is compared in both directions, so a new kg to g row clashes with an
        ' existing g to kg row; rows marked Eliminado are compared too, and a match keeps the
        ' error even if later rows differ.
        For i = 0 To GridView1.RowCount - 1
            If i = e.RowHandle Then Continue For

            Dim u1 As String = GridView1.GetRowCellValue(i, "Unidade 1")
            Dim u2 As String = GridView1.GetRowCellValue(i, "Unidade 2")

            Dim conversaoJaExiste = (unidade1 = u1 AndAlso unidade2 = u2) OrElse (unidade1 = u2 AndAlso unidade2 = u1)

            If conversaoJaExiste Then
                e.ErrorText = "A conversão entre as unidade selecionadas já está definida."
                e.Valid = False
            End If
        Next
    End Sub

    Private Sub GridView1_ValidatingEditor(sender As Object, e As BaseContainerValidateEditorEventArgs) Handles GridView1.ValidatingEditor
        Dim view As ColumnView = CType(sender, ColumnView)

        ' In the edit form the column comes from the event arguments; in inline editing it is the
        ' focused column.
        Dim column As GridColumn = TryCast(e, EditFormValidateEditorEventArgs)?.Column

        If column Is Nothing Then column = view.FocusedColumn

        ' Starts valid, so only the Fator column can be rejected here.
        e.Valid = True

        If column Is view.Columns("Fator") Then
            Dim fator As Decimal = 0

            Try
                ' Both "." and "," are replaced with the separator from
                ' Class_SolretorGlobais.SeparadorDecimal, so "2,5" and "2.5" are read the same way. A
                ' value with both, such as "1.000,5", ends up with two separators, fails the
                ' conversion and is rejected.
                fator = CType(e.Value.ToString().Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal), Decimal)

                ' Storing the parsed Decimal replaces the typed text, so the grid holds a number
                ' rather than a string.
                e.Value = fator
            Catch ex As Exception
                e.ErrorText = "Valor não válido."
                e.Valid = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without saving, the same as btnCancelar.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
