' Lets a user pick a form and a language, then view and edit each field's access level and
' translated text for that form in a grid, and save both to the dictionary tables. On Load the
' form localizes its own captions and messages, fills the forms grid, and loads the language list
' into both cbLinguas and the idiomas field. Focusing a form row or changing the language rebuilds
' the translations grid through carregaGrelhaTraducoes. Saving walks every translations row, sends
' one batched SQL script of upserts for levels and non-empty translations, then reloads the grid
' and refreshes the global dictionaries.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient

Public Class FormSolretor3PermissoesForms

    ''' <summary>
    ''' Localized texts filled by AtualizaFormTexts; they stay empty until the form's Load handler
    ''' has run.
    ''' </summary>
    Dim col_form As String = String.Empty
    Dim col_campo As String = String.Empty
    Dim col_text As String = String.Empty
    Dim col_nivel As String = String.Empty
    Dim col_traducao As String = String.Empty
    Dim col_tam As String = String.Empty

    ''' <summary>
    ''' Messages shown by btnGravar_Click and the grid validation; msg_tam is expected to contain a
    ''' [TAM] placeholder that is replaced with the allowed length.
    ''' </summary>
    Dim msg_form As String = String.Empty
    Dim msg_lingua As String = String.Empty
    Dim msg_tam As String = String.Empty
    ''' <summary>
    ''' Filled by carregaIdiomas; findAbrevIdioma scans it, so it is Nothing until Load has run.
    ''' </summary>
    Private idiomas As List(Of idioma)

#Region "ATUALIZA FORM TEXTS"
    ''' <summary>
    ''' The language label and combo are shown only when the profile's level for this form is at
    ''' least the object's level, e.g. profile level 3 and object level 5 hides them, while equal
    ''' levels show them.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim nomeForm As String = Me.Name

        Me.Text = Class_SolretorDicionario.UpdateText(nomeForm, "Form")

        Dim validaNivel As Integer = 9
        validaNivel = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, nomeForm)

        Dim nivelObjecto As Integer = 9

        'lblLingua
        lblLingua.Text = Class_SolretorDicionario.UpdateText(nomeForm, lblLingua.Name)

        nivelObjecto = Class_SolretorDicionario.GetNivel(nomeForm, lblLingua.Name)
        If (validaNivel < nivelObjecto) Then
            lblLingua.Visible = False
            cbLinguas.Visible = False
        Else
            lblLingua.Visible = True
            cbLinguas.Visible = True
        End If


        'Tool Tips
        ToolTip1.SetToolTip(Me.btnGravar, Class_SolretorDicionario.UpdateText(nomeForm, "tt_" & btnGravar.Name))
        ToolTip1.SetToolTip(Me.btnSair, Class_SolretorDicionario.UpdateText(nomeForm, "tt_" & btnSair.Name))

        'CAIXAS DE DIALOGO
        col_form = Class_SolretorDicionario.UpdateText(nomeForm, "col_form")
        col_campo = Class_SolretorDicionario.UpdateText(nomeForm, "col_campo")
        col_text = Class_SolretorDicionario.UpdateText(nomeForm, "col_text")
        col_nivel = Class_SolretorDicionario.UpdateText(nomeForm, "col_nivel")
        col_traducao = Class_SolretorDicionario.UpdateText(nomeForm, "col_traducao")
        col_tam = Class_SolretorDicionario.UpdateText(nomeForm, "col_tam")

        msg_form = Class_SolretorDicionario.UpdateText(nomeForm, "msg_form")
        msg_lingua = Class_SolretorDicionario.UpdateText(nomeForm, "msg_lingua")
        msg_tam = Class_SolretorDicionario.UpdateText(nomeForm, "msg_tam")

    End Sub
#End Region

#Region "LOAD FORMULARIO"

    'Carrega tudo nos comandos certos
    Private Sub FormSolretor3PermissoesForms_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Texts come first so the msg_ fields are set before any handler can show them.
        AtualizaFormTexts()

        carregaForms()
        carregaIdiomas()


    End Sub


#End Region


    Private Sub carregaForms()

        gcFormularios.DataSource = Class_SolretorFormulario.GetView()

        ' The Form column is hidden but still read through GetFocusedRowCellValue("Form") as the
        ' key of the selected form.
        gc_gvFormularios.Columns("Form").Visible = False

    End Sub

    Private Sub carregaIdiomas()
        Dim idi As New idioma
        ' The combo items are added in list order using nome, so a selected name maps back to its
        ' language through findAbrevIdioma.
        idiomas = idi.find

        cbLinguas.Items.Clear()

        For Each i In idiomas
            cbLinguas.Items.Add(i.nome)
        Next

    End Sub

    ''' <summary>
    ''' Linear search by display name where the first match wins; it returns String.Empty when
    ''' nothing matches, for example when the combo text is empty.
    ''' </summary>
    Private Function findAbrevIdioma(ByVal nome As String) As String
        Dim abrev = String.Empty

        For Each i In idiomas
            If i.nome = nome Then
                abrev = i.abreviatura
                Exit For
            End If
        Next

        Return abrev
    End Function


    ''' <summary>
    ''' Without a focused form row there is nothing to reload; otherwise the grid is rebuilt for the
    ''' newly chosen language.
    ''' </summary>
    Private Sub cbLinguas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLinguas.SelectedIndexChanged

        If gc_gvFormularios.FocusedRowHandle < 0 Then
            Return
        End If

        Dim form As String = gc_gvFormularios.GetFocusedRowCellValue("Form")

        carregaGrelhaTraducoes(form)


    End Sub

    ''' <summary>
    ''' Binds the translations view, locks the key columns, sets captions, applies permissions and
    ''' then fills col_nivel and col_traducao by matching each row's hash against the stored levels
    ''' and the chosen language's dictionary.
    ''' </summary>
    Private Sub carregaGrelhaTraducoes(ByVal form As String)

        gcTraducoes.DataSource = Class_SolretorDicionario.GetTraducoesView(form)


        gc_gvTraducoes.Columns("col_campo").OptionsColumn.AllowEdit = False
        gc_gvTraducoes.Columns("col_text").OptionsColumn.AllowEdit = False
        gc_gvTraducoes.Columns("col_tam").OptionsColumn.AllowEdit = False

        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gc_gvTraducoes.Columns
            ' Name is set to FieldName so the caption lookup uses the field name as its dictionary
            ' key.
            col.Name = col.FieldName
            col.Caption = Class_SolretorDicionario.UpdateText(Me.Name, col.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(form, gc_gvTraducoes)
        ' This runs after the permissions call, so col_hash ends up hidden whatever that call set.
        gc_gvTraducoes.Columns("col_hash").Visible = False

        Dim dicionarioGen As New Class_SolretorDicionario
        ' The abbreviation comes from the combo text, so an unmatched or empty language name asks
        ' for the empty abbreviation.
        Dim traducoes As Dictionary(Of String, Class_SolretorDicionario) = dicionarioGen.GetDicionario(findAbrevIdioma(cbLinguas.Text))
        Dim niveis As Dictionary(Of String, Integer) = Class_SolretorDicionario.GetNiveis(form)

        ' Each row is matched by hash, and a row with no matching level keeps the value it was
        ' bound with.
        For row As Integer = 0 To gc_gvTraducoes.RowCount - 1
            Dim hash As String = gc_gvTraducoes.GetRowCellValue(row, "col_hash")
            For Each nivel In niveis
                If nivel.Key = hash Then
                    gc_gvTraducoes.SetRowCellValue(row, "col_nivel", nivel.Value)
                    Exit For
                End If
            Next

            Try
                For Each trad In traducoes
                    ' The match uses the entry's hash property, not the dictionary key.
                    If trad.Value.hash = hash Then
                        gc_gvTraducoes.SetRowCellValue(row, "col_traducao", trad.Value.texto)
                        Exit For

                    End If
                Next

            Catch ex As Exception

            End Try

        Next

        ' This second pass runs after the fills so the row whose campo is "Form" always shows
        ' level 1, overriding any stored level.
        For row As Integer = 0 To gc_gvTraducoes.RowCount - 1
            Dim campo As String = gc_gvTraducoes.GetRowCellValue(row, "col_campo")
            If campo = "Form" Then
                gc_gvTraducoes.SetRowCellValue(row, "col_nivel", 1)
            End If
        Next


        ' Sorting is applied last because the loops above address rows by index.
        gc_gvTraducoes.Columns("col_campo").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending

    End Sub

    ''' <summary>
    ''' Both a valid row and a chosen language are needed; otherwise the grid is left as it is.
    ''' </summary>
    Private Sub gc_gvFormularios_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles gc_gvFormularios.RowCellClick

        If e.RowHandle < 0 OrElse String.IsNullOrWhiteSpace(cbLinguas.Text) Then
            Return
        End If

        Dim form As String = gc_gvFormularios.GetFocusedRowCellValue("Form")

        carregaGrelhaTraducoes(form)

    End Sub

    ''' <summary>
    ''' Validates the selection, collects levels and translations from the grid, writes them in one
    ''' command, then reloads the grid and the global dictionaries.
    ''' </summary>
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click

        If gc_gvFormularios.FocusedRowHandle < 0 Then
            MsgBox(msg_form, MsgBoxStyle.OkOnly, "CYBEZO")
            Return
        End If

        If String.IsNullOrWhiteSpace(cbLinguas.Text) Then
            MsgBox(msg_lingua, MsgBoxStyle.OkOnly, "CYBEZO")
            Return
        End If

        ' Keyed by hash, so Add raises an error if two grid rows share a hash.
        Dim niveis As New Dictionary(Of String, Integer)
        Dim traducoes As New List(Of Class_SolretorDicionario)
        Dim lingua As String = findAbrevIdioma(cbLinguas.Text)

        For row As Integer = 0 To gc_gvTraducoes.RowCount - 1

            Dim rw = gc_gvTraducoes.GetDataRow(row)

            Dim hash As String = rw("col_hash")
            ' A cell that cannot be converted, or that falls outside 0..9, is stored as 9, e.g. 12
            ' becomes 9 and -1 becomes 9.
            Dim nivel As Integer = 9

            Try
                nivel = rw("col_nivel")
                If nivel < 0 OrElse nivel > 9 Then
                    nivel = 9
                End If
            Catch ex As Exception

            End Try

            ' Every row's level is saved, even when its translation is empty.
            niveis.Add(hash, nivel)

            Dim tr As New Class_SolretorDicionario
            tr.hash = hash
            tr.nomeForm = gc_gvFormularios.GetFocusedRowCellValue("Form")
            tr.nomeCampo = rw("col_campo")
            tr.texto = rw("col_traducao")
            tr.lingua = lingua

            ' Rows with an empty translation are not written, so any stored text for that hash and
            ' language is left untouched.
            If tr.texto = "" Then
                Continue For
            End If

            traducoes.Add(tr)

        Next


        ' One connection and one command carry every statement as a single text.
        Dim cons As New SqlConnection(conexaolog)
        Dim cmd As New SqlCommand

        Try

            cons.Open()
            cmd.Connection = cons

            Dim sqlCmd As String = String.Empty
            ' idx keeps the parameter names unique per row, e.g. the first level uses @nh0/@nv0
            ' and the second @nh1/@nv1, while @user and @lingua are shared by all statements.
            Dim idx As Integer = 0

            cmd.Parameters.AddWithValue("@user", GlobalUtilizador & "")

            ' Each level is an upsert by strHash: an existing row gets the new intNivel plus the
            ' change date and user, and a missing one is inserted with the registration date and
            ' user.
            For Each nivel In niveis
                sqlCmd = sqlCmd & "IF EXISTS(SELECT intID FROM USR_SOLRETOR3_DicionarioNiveis WHERE strHash = @nh" & idx & ") " & _
                                "UPDATE USR_SOLRETOR3_DicionarioNiveis " &
                                "SET intNivel = @nv" & idx & ", " &
                                "dtmDataAlteracao = GETDATE(), " &
                                "strUserAlteracao = @user " &
                                "WHERE strHash = @nh" & idx & " " &
                                "ELSE " &
                                "INSERT INTO USR_SOLRETOR3_DicionarioNiveis (strHash, intNivel, dtmDataRegisto, strUserRegisto) " &
                                "VALUES (@nh" & idx & ", @nv" & idx & ", GETDATE(), @user) " & vbCrLf
                cmd.Parameters.AddWithValue("@nh" & idx, nivel.Key)
                cmd.Parameters.AddWithValue("@nv" & idx, nivel.Value)
                idx += 1
            Next

            Dim traducao As Class_SolretorDicionario

            cmd.Parameters.AddWithValue("@lingua", lingua & "")
            ' Resetting idx is harmless because the translation parameters use different prefixes
            ' (@th, @tf, @tc, @tt).
            idx = 0

            ' A translation row is matched by strHash and strLingua. When it exists, its strForm,
            ' strCampo, strLingua and strTexto are all overwritten.
            For Each traducao In traducoes
                sqlCmd = sqlCmd & "IF EXISTS(SELECT intId FROM USR_SOLRETOR3_Dicionario WHERE strHash = @th" & idx & " AND strLingua = @lingua) " &
                                "UPDATE USR_SOLRETOR3_Dicionario " &
                                "SET strForm = @tf" & idx & ", " &
                                "strCampo = @tc" & idx & ", " &
                                "strLingua = @lingua, " &
                                "strTexto = @tt" & idx & " " &
                                "WHERE strHash = @th" & idx & " AND strLingua = @lingua " &
                                "ELSE " &
                                "INSERT USR_SOLRETOR3_Dicionario " &
                                "(strHash, strForm, strCampo, strLingua, strTexto) " &
                                "VALUES(@th" & idx & ", @tf" & idx & ", @tc" & idx & ", @lingua, @tt" & idx & ") " & vbCrLf
                ' Appending "" turns a Nothing value into an empty string before it is bound.
                cmd.Parameters.AddWithValue("@th" & idx, traducao.hash & "")
                cmd.Parameters.AddWithValue("@tf" & idx, traducao.nomeForm & "")
                cmd.Parameters.AddWithValue("@tc" & idx, traducao.nomeCampo & "")
                cmd.Parameters.AddWithValue("@tt" & idx, traducao.texto & "")
                idx += 1
            Next

            cmd.CommandText = sqlCmd
            cmd.ExecuteNonQuery()


        Catch ex As Exception
            ' After an error is shown the method still goes on to reload the grid and refresh the
            ' globals.
            MsgBox("ERROR: " & ex.Message, MsgBoxStyle.Critical, "CYBEZO")
        Finally
            cons.Close()
            cmd = Nothing
            cons = Nothing
        End Try

        'atualizar
        Dim form As String = gc_gvFormularios.GetFocusedRowCellValue("Form")
        carregaGrelhaTraducoes(form)


        'atualizar as traduções do sistema
        Dim di As New Class_SolretorDicionario
        ' The global dictionaries are reloaded for the user's language so other forms pick up the
        ' saved texts.
        Class_SolretorGlobais.dic = di.GetDicionario(GlobalUtilizadorLingua)
        Class_SolretorGlobais.dic_base = di.GetDicionarioBase

    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()

    End Sub

    Private Sub FormSolretor3PermissoesForms_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is disposed as it closes, so a closed instance cannot be shown again.
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' The "Form" row cannot be edited in any column, which keeps its forced level of 1.
    ''' </summary>
    Private Sub gc_gvTraducoes_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles gc_gvTraducoes.ShowingEditor

        Dim row As Integer = gc_gvTraducoes.FocusedRowHandle
        If row < 0 Then Return

        Dim campo As String = gc_gvTraducoes.GetRowCellValue(row, "col_campo")

        If campo = "Form" Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' A translation longer than col_tam is rejected, e.g. with tam 20 a 25-character text fails
    ''' with [TAM] replaced by 20; a level outside 0..9 is replaced with 9.
    ''' </summary>
    Private Sub gc_gvTraducoes_ValidatingEditor(sender As Object, e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles gc_gvTraducoes.ValidatingEditor
        Dim row As Integer = gc_gvTraducoes.FocusedRowHandle
        If row < 0 Then Return

        If gc_gvTraducoes.FocusedColumn Is gc_gvTraducoes.Columns("col_traducao") Then
            Dim tam As Integer = gc_gvTraducoes.GetRowCellValue(row, "col_tam")

            If e.Value.ToString.Length > tam Then
                e.ErrorText = msg_tam.Replace("[TAM]", tam)
                e.Valid = False
            End If
            Return
        End If

        If gc_gvTraducoes.FocusedColumn Is gc_gvTraducoes.Columns("col_nivel") Then
            Dim nivel As Integer = 9
            Try
                ' A non-numeric entry throws on conversion, and the catch leaves e.Value as the
                ' user typed it.
                nivel = e.Value

                If nivel < 0 Or nivel > 9 Then
                    e.Value = 9
                End If

            Catch ex As Exception

            End Try

            Return

        End If

        If gc_gvTraducoes.FocusedColumn Is gc_gvTraducoes.Columns("col_traducao") Then
            Dim vlr As String = e.Value
            While vlr.StartsWith(" ")
                vlr = vlr.Remove(0, 1)
            End While

            vlr = vlr.Replace("'", """")
            e.Value = vlr
            Return
        End If


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Language record holding an id, an abbreviation and a display name, as read from the
    ''' languages table.
    ''' </summary>
    Public Class idioma


        Private intId As Integer
        Private strAbrev As String
        Private strNome As String

        Public Sub New()

        End Sub

        Public Property id As Integer
            Get
                Return intId
            End Get
            Set(ByVal Value As Integer)
                intId = Value
            End Set
        End Property

        Public Property abreviatura As String
            Get
                Return strAbrev
            End Get
            Set(ByVal Value As String)
                strAbrev = Value
            End Set
        End Property

        Public Property nome As String
            Get
                Return strNome
            End Get
            Set(ByVal Value As String)
                strNome = Value
            End Set
        End Property

        ''' <summary>
        ''' Reads every row of the languages table; a row whose values fail to convert, such as a
        ''' null column, is skipped, and a failure to connect or query returns whatever was
        ''' collected so far, possibly an empty list.
        ''' </summary>
        Public Function find() As List(Of idioma)

            Dim idiomas As New List(Of idioma)

            Dim conLog As New SqlConnection(conexaolog)
            Dim cmdLog As New SqlCommand
            Dim daLog As SqlDataReader

            Try

                conLog.Open()
                cmdLog.Connection = conLog

                cmdLog.CommandText = "SELECT intId, strAbreviatura, strLingua, bitLinguaBase FROM USR_SOLRETOR3_Idiomas"

                daLog = cmdLog.ExecuteReader

                While daLog.Read

                    Try

                        Dim idio As New idioma

                        idio.id = daLog("intId")
                        idio.abreviatura = daLog("strAbreviatura")
                        idio.nome = daLog("strLingua")

                        idiomas.Add(idio)

                    Catch ex As Exception

                    End Try


                End While

                daLog.Close()

            Catch ex As Exception
            Finally
                conLog.Close()
                daLog = Nothing
                cmdLog = Nothing
                conLog = Nothing
            End Try

            Return idiomas

        End Function


    End Class


End Class
