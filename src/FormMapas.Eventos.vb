' Drives the map screen: a tree of families (level 0), maps (level 1) and saved views (level 2),
' the grid that shows a map's data, and the grids for identifier columns and filters. Tree events
' read the family, map and view names from the focused node and pass them to the loaders, the save
' and delete actions, and the context menus. Slow loads run in BackgroundWorkers that fill shared
' fields (TreeMapas, TreeVistas, Mapa, ColunasIdent, GridFiltros). Their RunWorkerCompleted
' handlers then bind those fields on the UI thread. A view stores the grid layout as a string,
' written from a stream when saved and turned back into a stream when applied.
Imports System.ComponentModel
Imports System.Text
Imports PELVETOR.Class_SolretorMapa
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class FormMapas
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click

        If tlMapas.FocusedNode.Level = 0 Then
            MsgBox("Selecione um mapa")
            Return
        End If

        Dim Familia As String = String.Empty
        Dim NomeMapa As String = String.Empty

        ' A map node holds its family in col_familia and its own name in col_mapa. A view node
        ' holds the map name in col_familia, so the family comes from its parent. For view "V1"
        ' under map "M1" of family "F", this gives Familia = "F" and NomeMapa = "M1".
        If tlMapas.FocusedNode.Level = 1 Then
            Familia = tlMapas.FocusedNode("col_familia")
            NomeMapa = tlMapas.FocusedNode("col_mapa")
        ElseIf tlMapas.FocusedNode.Level = 2 Then
            Familia = tlMapas.FocusedNode.ParentNode("col_familia")
            NomeMapa = tlMapas.FocusedNode("col_familia")
        End If

        Dim ii As XtraInputBoxArgs = New XtraInputBoxArgs()
        ii.Caption = "Guardar Vista"
        ii.Prompt = "Vista a guardar"
        ii.DefaultButtonIndex = 0

        ' The lookup lists the map's existing views, and AcceptEditorTextAsNewValue lets the user
        ' type a name that is not in the list. The user can therefore overwrite an existing view
        ' or create a new one through the same box.
        Dim gl As GridLookUpEdit = New GridLookUpEdit()
        gl.Properties.BestFitMode = BestFitMode.BestFitResizePopup
        gl.Properties.ShowFooter = False
        gl.Properties.View.OptionsCustomization.AllowColumnMoving = False
        gl.Properties.View.OptionsCustomization.AllowFilter = False
        gl.Properties.View.OptionsView.EnableAppearanceEvenRow = True
        gl.Properties.View.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        gl.Properties.View.OptionsView.ShowFooter = False
        gl.Properties.View.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Default
        gl.Properties.View.OptionsView.ShowGroupPanel = False
        gl.Properties.View.OptionsView.ShowIndicator = False
        gl.Properties.View.OptionsBehavior.Editable = True
        gl.BorderStyle = BorderStyles.Simple
        gl.Properties.TextEditStyle = TextEditStyles.Standard
        gl.Properties.ReadOnly = False
        gl.Properties.AcceptEditorTextAsNewValue = DevExpress.Utils.DefaultBoolean.True
        gl.Properties.DataSource = Vista.getViewByMapa(Familia, NomeMapa)
        gl.Properties.DisplayMember = "col_nome_vista"
        gl.Properties.ValueMember = "col_nome_vista"
        gl.CausesValidation = False
        ii.Editor = gl
        ii.DefaultResponse = gl.EditValue
        gl.Properties.View.BestFitColumns()

        Dim nomeVista As Object = XtraInputBox.Show(ii)

        ' An empty or cancelled input box stops here, so no view is stored without a name.
        If String.IsNullOrWhiteSpace(nomeVista) Then
            MsgBox("Selecione uma vista.")
            Return
        End If

        Dim newVista As New Vista
        newVista.Familia = Familia
        newVista.NomeMapa = NomeMapa
        newVista.NomeVista = nomeVista
        ' FiltroAplicado is the WHERE suffix recorded by the last successful btnAplicarFiltros
        ' click, or the one loaded with the focused node. It is saved with the view so it can be
        ' restored later.
        newVista.FiltroAplicado = FiltroAplicado

        Dim ms As New IO.MemoryStream
        gc_gvMapa.SaveLayoutToStream(ms)
        ' SaveLayoutToStream leaves the position at the end of the stream. Without rewinding,
        ' ReadToEnd would return an empty layout.
        ms.Seek(0, IO.SeekOrigin.Begin)
        Dim sr As New IO.StreamReader(ms)
        newVista.StreamSettings = sr.ReadToEnd

        If Not newVista.grava Then
            MsgBox("ERROR: " & newVista.message, vbOKOnly + vbCritical, "CYBEZO")
        Else
            ' The tree is reloaded so the new or overwritten view appears under its map.
            carregarMapas()
        End If

    End Sub

    Private Sub tlMapas_AfterFocusNode(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tlMapas.AfterFocusNode

        Dim iLevel As Integer = e.Node.Level
        Dim Familia As String = String.Empty
        Dim NomeMapa As String = String.Empty

        ' A family row has no family of its own and carries its name in col_mapa. At level 0
        ' NomeMapa stays empty and FiltroAplicado keeps its previous value.
        If iLevel = 0 Then
            Familia = tlMapas.FocusedNode("col_mapa")
        ElseIf iLevel = 1 Then
            Familia = tlMapas.FocusedNode("col_familia")
            NomeMapa = tlMapas.FocusedNode("col_mapa")
            FiltroAplicado = If(IsDBNull(tlMapas.FocusedNode("col_filtro_aplicado")), String.Empty, tlMapas.FocusedNode("col_filtro_aplicado"))
        ElseIf iLevel = 2 Then
            Familia = tlMapas.FocusedNode.ParentNode("col_familia")
            NomeMapa = tlMapas.FocusedNode("col_familia")
            FiltroAplicado = If(IsDBNull(tlMapas.FocusedNode("col_filtro_aplicado")), String.Empty, tlMapas.FocusedNode("col_filtro_aplicado"))
        End If

        ' The previous map is cleared before the fields are filled, so nothing from the old
        ' selection stays on screen.
        LimparMapa()

        glueFamilia.EditValue = Familia
        txtNomeMapa.EditValue = NomeMapa
        ' View nodes carry their map's col_id, so the id shown is always a map id.
        txtIdMapa.Text = tlMapas.FocusedNode("col_id")

        ' Families have no filters, so filters are loaded only for maps and views.
        If iLevel > 0 Then
            CarregarFiltros(Familia, NomeMapa)
            CarregarFiltrosView(FiltroAplicado)
        End If

    End Sub

    Private Sub AplicarLayoutMapa(Layout As String)
        ' This reverses the save in btnGravar_Click: the layout string becomes UTF-8 bytes,
        ' matching the StreamReader's default encoding, and is fed back to the grid view as a
        ' stream.
        Dim byteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(Layout)
        Dim stream As New IO.MemoryStream(byteArray)
        Me.gc_gvMapa.RestoreLayoutFromStream(stream)
    End Sub

    Private Sub tlMapas_PopupMenuShowing(sender As Object, e As DevExpress.XtraTreeList.PopupMenuShowingEventArgs) Handles tlMapas.PopupMenuShowing

        If Not TypeOf e.Menu Is DevExpress.XtraTreeList.Menu.TreeListNodeMenu Then
            Return
        End If

        Dim menu As DevExpress.XtraTreeList.Menu.TreeListNodeMenu =
            TryCast(e.Menu, DevExpress.XtraTreeList.Menu.TreeListNodeMenu)
        ' Focusing the node under the mouse makes later code, such as the delete handler and
        ' AfterFocusNode, act on the node that was right-clicked.
        tlMapas.FocusedNode = menu.Node

        Dim iLevel As Integer = tlMapas.FocusedNode.Level

        Dim Familia As String = String.Empty
        Dim Mapa As String = String.Empty
        Dim Vista As String = String.Empty

        If iLevel = 0 Then
            Familia = tlMapas.FocusedNode("col_mapa")
        ElseIf iLevel = 1 Then
            Familia = tlMapas.FocusedNode("col_familia")
            Mapa = tlMapas.FocusedNode("col_mapa")
        ElseIf iLevel = 2 Then
            Familia = tlMapas.FocusedNode.ParentNode("col_familia")
            Mapa = tlMapas.FocusedNode("col_familia")
            Vista = tlMapas.FocusedNode("col_mapa")
        End If

        ' The caption is the node's path, for example "F > M1 > V1" for a view, "F > M1" for a map
        ' and "F" for a family. The same string is stored in the menu item's Tag.
        Dim hdrCaption = Familia & If(Not String.IsNullOrWhiteSpace(Mapa), " > " & Mapa &
            If(Not String.IsNullOrWhiteSpace(Vista), " > " & Vista, ""), "")

        Dim hdr As New DXMenuHeaderItem
        hdr.Caption = hdrCaption
        menu.Items.Add(hdr)

        '
        'Delete Node
        '
        Dim delItem As New DXMenuItem("Eliminar", AddressOf tlMapas_Eliminar)
        delItem.Tag = hdrCaption
        delItem.BeginGroup = True
        menu.Items.Add(delItem)
    End Sub

    Private Sub tlMapas_Eliminar(sender As Object, e As EventArgs)
        ' The path built in tlMapas_PopupMenuShowing is split back into its parts. "F > M1" yields
        ' Familia "F" and NomeMapa "M1", and indexing part 2 throws, which leaves NomeVista empty.
        Dim nodeName As String = sender.tag
        Dim Familia = Split(nodeName, " > ")(0)
        Dim NomeMapa = String.Empty
        Dim NomeVista = String.Empty

        Try
            ' A path without a second or third part leaves NomeMapa or NomeVista empty.
            NomeMapa = Split(nodeName, " > ")(1)
            NomeVista = Split(nodeName, " > ")(2)
        Catch ex As Exception

        End Try

        If XtraMessageBox.Show(Me.LookAndFeel, "Pretende eliminar '" & nodeName & "'?", "CYBEZO", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            If Not String.IsNullOrWhiteSpace(NomeVista) Then
                ' A view node deletes that view of the current user.
                Dim sqlConn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
                Dim sqlComm As New SqlClient.SqlCommand
                Try
                    sqlConn.Open()
                    sqlComm.Connection = sqlConn
                    sqlComm.CommandText = "DELETE FROM Tbl_Mapas_Vistas WHERE strFamiliaMapa = @Familia AND strNomeMapa = @NomeMapa AND strDescricao = @NomeVista AND strUser = @User"
                    sqlComm.Parameters.Add("@Familia", SqlDbType.NVarChar).Value = Familia
                    sqlComm.Parameters.Add("@NomeMapa", SqlDbType.NVarChar).Value = NomeMapa
                    sqlComm.Parameters.Add("@NomeVista", SqlDbType.NVarChar).Value = NomeVista
                    sqlComm.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                    sqlComm.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("ERROR: " & ex.Message, MsgBoxStyle.Critical, "CYBEZO")
                Finally
                    ' The connection is closed in Finally, so a failed DELETE does not leave it
                    ' open.
                    sqlConn.Close()
                    sqlComm = Nothing
                    sqlConn = Nothing
                End Try
            Else
                ' A map node names that map of the family; a family node names all its maps and,
                ' last, its own row (no family, named after it). Every map is listed, whatever
                ' the profile.
                Dim mapas As New List(Of Class_SolretorMapa)
                Dim mapaFamilia As Class_SolretorMapa = Nothing
                ' A row whose col_familia equals the family is a map of it, taken when no map was
                ' named or when it is the named map. A row with no family whose col_mapa equals
                ' the family is the family row itself, taken only when deleting a whole family.
                For Each r As DataRow In GetView(Nothing).Rows
                    If Not IsDBNull(r("col_familia")) AndAlso r("col_familia") = Familia AndAlso (String.IsNullOrWhiteSpace(NomeMapa) OrElse r("col_mapa") = NomeMapa) Then
                        mapas.Add(New Class_SolretorMapa With {.Id = r("col_id"), .Familia = Familia, .Nome = r("col_mapa")})
                    ElseIf IsDBNull(r("col_familia")) AndAlso r("col_mapa") = Familia AndAlso String.IsNullOrWhiteSpace(NomeMapa) Then
                        mapaFamilia = New Class_SolretorMapa With {.Id = r("col_id"), .Nome = Familia}
                    End If
                Next
                ' The family row is appended after all its maps, so it is the last to be deleted.
                If mapaFamilia IsNot Nothing Then mapas.Add(mapaFamilia)

                For Each mapaEliminar In mapas
                    If Not mapaEliminar.elimina Then
                        MsgBox("ERROR: " & mapaEliminar.message, MsgBoxStyle.Critical, "CYBEZO")
                        ' Deletion stops at the first failure, and the rows after it in the list
                        ' stay in place.
                        Exit For
                    End If
                Next
            End If

            ' The tree is reloaded so the deleted node leaves it.
            carregarMapas()

        End If

    End Sub

    Private Sub chkMostrarTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrarTodos.CheckedChanged
        ' The tree is rebuilt because bwTreeMapas_DoWork passes this box's state to
        ' Vista.getVistas when it loads the views.
        carregarMapas()
    End Sub

    Private Sub tlMapas_NodeCellStyle(sender As Object, e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles tlMapas.NodeCellStyle

        Dim node As TreeListNode = e.Node
        Dim level As Integer = node.Level

        If level = 0 Then
            e.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        ElseIf level = 1 Then
            e.Appearance.BackColor = Color.PeachPuff
        ElseIf level = 2 Then
            ' Among views, only those whose col_user is the current user are shaded. Other users'
            ' views are shown in the default colours.
            If node("col_user") = Class_SolretorGlobais.GlobalUtilizador Then
                e.Appearance.BackColor = Color.Beige
            End If
        End If

    End Sub

    Private Sub btnAplicarFiltros_Click(sender As Object, e As EventArgs) Handles btnAplicarFiltros.Click

        Dim ViewQuery As String = String.Empty

        If tlMapas.FocusedNode IsNot Nothing Then
            ' Views have no query of their own and use their parent map's col_query. A family
            ' node, or no node at all, stops here.
            If tlMapas.FocusedNode.Level = 2 Then
                ViewQuery = tlMapas.FocusedNode.ParentNode("col_query")
            ElseIf tlMapas.FocusedNode.Level = 1 Then
                ViewQuery = tlMapas.FocusedNode("col_query")
            Else
                MsgBox("Selecione um mapa ou vista.", vbOKOnly + vbExclamation, "CYBEZO")
                Return
            End If
        Else
            MsgBox("Selecione um mapa ou vista.", vbOKOnly + vbExclamation, "CYBEZO")
            Return
        End If

        ' aplicarFiltros returns a suffix that is appended to the map's query, or the text "ERRO".
        ' The query is only run when the result is not "ERRO".
        Dim WhereEFiltro As String = aplicarFiltros()
        ' col_layout of a map node holds the map's layout, and of a view node the layout that view
        ' saved, so the grid opens in the chosen view's arrangement.
        Dim Layout As String = tlMapas.FocusedNode.GetValue("col_layout")

        ViewQuery &= WhereEFiltro

        If WhereEFiltro <> "ERRO" Then
            'carrega query
            CarregarMapa(ViewQuery, Layout)
            ' The suffix is remembered only after a successful load, so btnGravar saves the filter
            ' that actually produced the grid.
            FiltroAplicado = WhereEFiltro
        Else 'houve erro
            If String.IsNullOrWhiteSpace(WhereEFiltro) Then
                ' filtro vazio
                CarregarMapa("", Layout)
            Else

            End If
        End If

    End Sub

    Private Sub glueColunaData_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles glueColunaData.ButtonClick

        ' Button index 0 closes the popup and clears the chosen date column.
        If e.Button.Index = 0 Then 'limpar escolha
            sender.ClosePopup()
            sender.EditValue = Nothing
        End If

    End Sub

    Private Sub gc_gvColunasIdentificadoras_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles gc_gvColunasIdentificadoras.PopupMenuShowing
        ' The header and delete item are added only to the menu for a data row.
        If Not e.MenuType = GridMenuType.Row Then Return
        Dim fml As String = String.Empty
        Dim label As String = String.Empty

        label = gc_gvColunasIdentificadoras.GetFocusedRowCellValue("Formulário")
        fml = gc_gvColunasIdentificadoras.GetFocusedRowCellValue("Coluna")

        Dim Header As New DXMenuHeaderItem
        Header.Caption = fml & " | " & label
        ' The lambda calls EliminarColunaIdentificadora when the item is clicked, which acts on
        ' the focused row of the identifier-column grid.
        Dim itemEliminar As New DXMenuItem("Eliminar Linha", Sub() EliminarColunaIdentificadora())
        itemEliminar.BeginGroup = True

        e.Menu.Items.Add(Header)
        e.Menu.Items.Add(itemEliminar)

    End Sub

    Private Sub gc_gvMapa_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles gc_gvMapa.PopupMenuShowing
        If Not e.MenuType = GridMenuType.Row Then Return

        Dim fml As String = String.Empty
        Dim label As String = String.Empty

        ' One item is added per identifier-column row. A "Produto" form gets "Carregar Artigo" and
        ' every other form gets "Carregar Documento". The form name goes in Tag for MenuContext.
        For Each r As DataRow In ColunasIdent.Rows

            fml = r("Formulário")

            If fml = "Produto" Then
                label = "Carregar Artigo"
            Else
                label = "Carregar Documento"
            End If

            Dim docItem As New DXMenuItem(label, AddressOf MenuContext)
            docItem.Tag = fml
            ' When the grid already put items in the menu, a separator divides them from the items
            ' added here.
            docItem.BeginGroup = If(e.Menu.Items.Count > 0, True, False)
            e.Menu.Items.Add(docItem)
        Next

    End Sub

    Private Sub CarregarDadosMapa(Familia As String, NomeMapa As String)

        Dim solretorMapa As New Class_SolretorMapa
        solretorMapa.Familia = Familia
        solretorMapa.Nome = NomeMapa
        ' Only the object name is kept, for example "SELECT * FROM vw_Vendas" becomes "vw_Vendas".
        ' An empty result clears glueViews below instead of selecting a blank entry.
        solretorMapa.View = solretorMapa.GetView.Replace("SELECT * FROM ", "")

        glueViews.EditValue = If(String.IsNullOrWhiteSpace(solretorMapa.View), Nothing, solretorMapa.View)

        Dim id As Integer = 0
        ' id starts at 0, and txtIdMapa receives whatever id holds after GetId.
        GetId(id, solretorMapa.Familia, solretorMapa.Nome)
        txtIdMapa.EditValue = id

        If tlMapas.FocusedNode IsNot Nothing Then
            ' Identifier columns and filters belong to maps. For a family node, or when nothing is
            ' focused, empty names are passed so both grids load for no map.
            If Not tlMapas.FocusedNode.Level = 0 Then
                CarregarColunasIdentificadoras(solretorMapa.Familia, solretorMapa.Nome)
                CarregarFiltros(solretorMapa.Familia, solretorMapa.Nome)
            Else
                CarregarColunasIdentificadoras(String.Empty, String.Empty)
                CarregarFiltros(String.Empty, String.Empty)
            End If
        Else
            CarregarColunasIdentificadoras(String.Empty, String.Empty)
            CarregarFiltros(String.Empty, String.Empty)
        End If

        ' Profiles are loaded for the id just written to txtIdMapa, so that id must be numeric
        ' text.
        CarregarPerfis(CInt(txtIdMapa.Text))
    End Sub

    Private Sub gc_gvColunasIdentificadoras_CustomRowCellEditForEditing(sender As Object, e As CustomRowCellEditEventArgs) Handles gc_gvColunasIdentificadoras.CustomRowCellEditForEditing

        ' A new lookup is built each time a cell editor opens, so the column list always follows
        ' the view currently selected in glueViews.
        If e.Column Is gc_gvColunasIdentificadoras.Columns("Coluna") Then

            Dim View As String = glueViews.EditValue

            'Tabela
            Dim GLUE_Colunas = New RepositoryItemGridLookUpEdit()
            GLUE_Colunas.DataSource = GetColunasTabela(View)
            GLUE_Colunas.DisplayMember = "Coluna"
            GLUE_Colunas.ValueMember = "Coluna"
            GLUE_Colunas.NullText = "Selecione uma coluna..."
            GLUE_Colunas.BestFitMode = BestFitMode.BestFitResizePopup
            GLUE_Colunas.UseCtrlScroll = True
            GLUE_Colunas.ShowFooter = False
            GLUE_Colunas.View.OptionsView.ShowFooter = False
            GLUE_Colunas.View.OptionsView.ShowIndicator = False
            GLUE_Colunas.View.OptionsView.EnableAppearanceEvenRow = True
            GLUE_Colunas.View.OptionsView.ShowAutoFilterRow = True

            AddHandler GLUE_Colunas.Popup, AddressOf GLUES_Popup
            e.RepositoryItem = GLUE_Colunas

        ElseIf e.Column Is gc_gvColunasIdentificadoras.Columns("Formulário") Then

            ' The form column accepts only these three fixed names, and "Produto" is the name
            ' gc_gvMapa_PopupMenuShowing checks for.
            Dim dtForms = New DataTable
            dtForms.Columns.Add("Código")
            Dim nr = dtForms.NewRow
            nr("Código") = "Encomendas a Forncedor"
            dtForms.Rows.Add(nr)
            nr = dtForms.NewRow
            nr("Código") = "Encomendas de Cliente"
            dtForms.Rows.Add(nr)
            nr = dtForms.NewRow
            nr("Código") = "Produto"
            dtForms.Rows.Add(nr)

            Dim GLUE_Forms = New RepositoryItemGridLookUpEdit()
            GLUE_Forms.DataSource = dtForms
            GLUE_Forms.DisplayMember = "Código"
            GLUE_Forms.ValueMember = "Código"
            GLUE_Forms.NullText = "Selecione um formulário..."
            GLUE_Forms.BestFitMode = BestFitMode.BestFitResizePopup
            GLUE_Forms.UseCtrlScroll = True
            GLUE_Forms.ShowFooter = False
            GLUE_Forms.View.OptionsView.ShowFooter = False
            GLUE_Forms.View.OptionsView.ShowIndicator = False
            GLUE_Forms.View.OptionsView.EnableAppearanceEvenRow = True
            GLUE_Forms.View.OptionsView.ShowAutoFilterRow = True

            AddHandler GLUE_Forms.Popup, AddressOf GLUES_Popup
            e.RepositoryItem = GLUE_Forms

        End If

    End Sub

    Private Sub GLUES_Popup(sender As Object, e As EventArgs)

        Dim glueMapa As DevExpress.XtraEditors.GridLookUpEdit = sender

        Dim gv As GridView = glueMapa.Properties.PopupView

        ' Focusing the auto-filter row on the display column and opening its editor lets the user
        ' type to filter as soon as the list opens.
        gv.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        gv.FocusedColumn = gv.Columns(glueMapa.Properties.DisplayMember)
        gv.ShowEditor()

    End Sub

    Private Sub bwGridMapa_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwGridMapa.DoWork

        ' The argument is a list in the order view name, then layout.
        Dim Args As List(Of String) = e.Argument
        Dim View As String = Args(0)
        Dim Layout As String = Args(1)

        ' The grid data is fetched off the UI thread into the shared Mapa field. With no view,
        ' Mapa keeps its previous contents.
        If Not String.IsNullOrWhiteSpace(View) Then Mapa = GetMapaView(View)

        ' The layout is passed through Result so the completed handler can apply it on the UI
        ' thread.
        e.Result = Layout

    End Sub

    Private Sub bwGridMapa_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwGridMapa.RunWorkerCompleted
        gcMapa.DataSource = Mapa
        For Each col As GridColumn In gc_gvMapa.Columns
            ' Each column gets a name equal to its field name, so the names written into saved
            ' layouts and read back from them stay the same between loads.
            col.Name = col.FieldName
        Next

        gc_gvMapa.BestFitColumns()

        'Filtro
        AtualizarCaminho()

        Dim Layout As String = e.Result

        ' The layout is applied after BestFitColumns, so saved widths and arrangement take
        ' precedence over the automatic fit.
        If Not String.IsNullOrWhiteSpace(Layout) Then AplicarLayoutMapa(Layout)

        ppGridMapas.Hide()

    End Sub

    Private Sub bwTreeMapas_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwTreeMapas.DoWork

        ' Maps are loaded for the current profile, and views for the current user, or for all
        ' users when chkMostrarTodos is checked.
        TreeMapas = GetView(Class_SolretorGlobais.GlobalIdPerfil)
        TreeVistas = Vista.getVistas(Class_SolretorGlobais.GlobalUtilizador, chkMostrarTodos.Checked)

    End Sub

    Private Sub bwTreeMapas_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwTreeMapas.RunWorkerCompleted

        'Popular Treelist
        tlMapas.BeginUpdate()
        tlMapas.DataSource = TreeMapas
        ' Rows with no family become roots, and each map row hangs under the family row whose
        ' col_mapa matches its col_familia.
        tlMapas.RootValue = Nothing
        tlMapas.ParentFieldName = "col_familia"
        tlMapas.KeyFieldName = "col_mapa"

        tlMapas.Columns("col_familia").Visible = False
        tlMapas.Columns("col_query").Visible = False
        tlMapas.Columns("col_vista").Visible = False
        tlMapas.Columns("col_layout").Visible = False
        tlMapas.Columns("col_user").Visible = False
        tlMapas.Columns("col_col_identificadora").Visible = False
        tlMapas.Columns("col_formulario").Visible = False
        tlMapas.Columns("col_filtro_aplicado").Visible = False
        tlMapas.Columns("col_id").Visible = False

        tlMapas.BestFitColumns()
        tlMapas.EndUpdate()
        ' ForceInitialize builds the nodes now, so FindNode below can locate the maps.
        tlMapas.ForceInitialize()

        'vistas
        For Each vst In TreeVistas
            ' A view whose map is not in the tree, for example a map outside the profile, is
            ' skipped.
            Dim node As TreeListNode = tlMapas.FindNode(Function(o) o("col_mapa") = vst.NomeMapa)
            If node Is Nothing Then
                Continue For
            End If
            ' The values go into the columns in order. The map name fills the parent-field slot
            ' and the view name the key slot, and the layout, user and applied filter fill their
            ' slots. The map's col_id is copied, matching how the level-2 reads above expect a
            ' view node.
            node.Nodes.Add(vst.NomeMapa, vst.NomeVista, "", "", vst.StreamSettings, vst.User, "", "", vst.FiltroAplicado, node("col_id"))
        Next

        'expandir
        tlMapas.ExpandAll()

        ppTreeMapas.Hide()

    End Sub

    Private Sub bwGridColunasIdent_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwGridColunasIdent.DoWork

        Dim idMapa As Integer = e.Argument
        ' The identifier columns of the map are loaded into the shared ColunasIdent field, which
        ' gc_gvMapa_PopupMenuShowing also reads to build its items.
        ColunasIdent = ColunaIdentificadora.GetColunasIdentificadorasView(idMapa)

    End Sub

    Private Sub bwGridColunasIdent_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwGridColunasIdent.RunWorkerCompleted

        gcColunasIdentificadoras.DataSource = ColunasIdent
        gc_gvColunasIdentificadoras.BestFitColumns()

        ' The identifier-column tab is brought forward once its grid is bound.
        tabColunasIdentificadoras.SelectedTabPage = tnpColunasIdent

    End Sub

    Private Sub bwGridFiltros_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwGridFiltros.DoWork

        ' The worker runs off the UI thread, so both control values are read through Invoke on the
        ' form's thread.
        Dim View As String = Me.Invoke(New Func(Of Object)(Function() glueViews.EditValue))
        Dim idMapa As Integer = Me.Invoke(New Func(Of Object)(Function() txtIdMapa.Text))

        ' The result is left in the shared GridFiltros field for whatever binds it later.
        GridFiltros = GetFiltrosView(View, idMapa)

    End Sub

End Class
