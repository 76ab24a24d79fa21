' Stand-in for DevExpress.XtraGrid.Views.Tile (TileView): the rows drawn as tiles from the tile template, focused and clicked with the mouse.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils

Namespace DevExpress.XtraGrid.Views.Tile
    Public Enum TileViewLayoutMode
        [Default]
        List
        Kanban
        Table
    End Enum

    Public Partial Class TileViewOptionsTiles
        Public Property ItemSize As New Size(248, 120)
        Public Property Padding As New Padding(6)
        Public Property GroupTextPadding As New Padding(0)
        Public Property IndentBetweenItems As Integer = 6
        Public Property IndentBetweenGroups As Integer
        Public Property LayoutMode As TileViewLayoutMode
        Public Property Orientation As Orientation = Orientation.Horizontal
        Public Property RowCount As Integer
        Public Property ColumnCount As Integer
        Public Property HorizontalContentAlignment As HorzAlignment
        Public Property VerticalContentAlignment As VertAlignment
        Public Property ShowGroupText As Boolean = True
        Public Property ItemPadding As New Padding(4)
    End Class

    Public Partial Class TileViewItemAppearances
        Public ReadOnly Property Normal As New AppearanceObject
        Public ReadOnly Property Hovered As New AppearanceObject
        Public ReadOnly Property Pressed As New AppearanceObject
        Public ReadOnly Property Selected As New AppearanceObject
        Public ReadOnly Property Focused As New AppearanceObject
    End Class

    Public Partial Class TileViewAppearances
        Public ReadOnly Property EmptySpace As New AppearanceObject
        Public ReadOnly Property GroupText As New AppearanceObject
        Public ReadOnly Property ItemFocused As New AppearanceObject
        Public ReadOnly Property ItemHovered As New AppearanceObject
        Public ReadOnly Property ItemNormal As New AppearanceObject
        Public ReadOnly Property ItemPressed As New AppearanceObject
        Public ReadOnly Property ItemSelected As New AppearanceObject
        Public ReadOnly Property ViewCaption As New AppearanceObject
        Public ReadOnly Property FilterPanel As New AppearanceObject
        Public ReadOnly Property Item As New AppearanceObject
    End Class

    Public Partial Class TileViewItemElement
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Column As GridColumn
        Public Property RowIndex As Integer
        Public Property ColumnIndex As Integer
        Public Property Image As Image
        Public Property TextAlignment As DevExpress.XtraEditors.TileItemContentAlignment
        Public Property AnchorAlignment As AnchorAlignment
        Public Property AnchorElementIndex As Integer = -1
        Public Property AnchorIndent As Integer
        Public Property StretchHorizontal As Boolean
        Public Property StretchVertical As Boolean
        Public Property Width As Integer
        Public Property Height As Integer
        Public Property TextLocation As Point
        Public ReadOnly Property ImageOptions As New DevExpress.XtraEditors.ImageOptions
        Public ReadOnly Property Appearance As New TileViewItemAppearances
    End Class

    Public Partial Class TileViewItem
        Public Sub New(rowHandle As Integer, elements As List(Of TileViewItemElement))
            Me.RowHandle = rowHandle
            Me.Elements = elements
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Elements As List(Of TileViewItemElement)
        Public ReadOnly Property AppearanceItem As New TileViewItemAppearances
        Public Property Checked As Boolean
    End Class

    Public Class TileViewItemCustomizeEventArgs
        Inherits EventArgs
        Public Sub New(item As TileViewItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As TileViewItem
        Public ReadOnly Property RowHandle As Integer
            Get
                Return Item.RowHandle
            End Get
        End Property
    End Class
    Public Delegate Sub TileViewItemCustomizeEventHandler(sender As Object, e As TileViewItemCustomizeEventArgs)

    Public Class TileViewItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As TileViewItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As TileViewItem
    End Class
    Public Delegate Sub TileViewItemClickEventHandler(sender As Object, e As TileViewItemClickEventArgs)

    Public Partial Class TileView
        Inherits ColumnView

        Public ReadOnly Property OptionsTiles As New TileViewOptionsTiles
        Public ReadOnly Property TileTemplate As New List(Of TileViewItemElement)
        Public ReadOnly Property TileColumns As New List(Of Object)
        Public ReadOnly Property TileRows As New List(Of Object)
        Public ReadOnly Property TileSpans As New List(Of Object)
        Public ReadOnly Property Appearance As New TileViewAppearances
        Public ReadOnly Property AppearancePrint As New TileViewAppearances
        Public Property ColumnSet As New TileViewColumns
        Public Property DetailHeight As Integer = 350

        Public Event ItemCustomize As TileViewItemCustomizeEventHandler
        Public Event ItemClick As TileViewItemClickEventHandler
        Public Event ItemDoubleClick As TileViewItemClickEventHandler

        Private WithEvents Painel As PainelTiles

        Friend Class PainelTiles
            Inherits Panel
            Public Sub New()
                DoubleBuffered = True
                AutoScroll = True
                BackColor = SystemColors.Window
            End Sub
        End Class

        Friend Overrides Sub Ligar(gc As GridControl)
            Painel = New PainelTiles With {.Dock = DockStyle.Fill}
            gc.Controls.Add(Painel)
            LigarEventos(Painel, gc)
            MyBase.Ligar(gc)
        End Sub

        Friend Overrides Sub Desligar()
            GridControl?.Controls.Remove(Painel)
            Painel = Nothing
        End Sub

        Protected Overrides Sub MostrarDados(Optional colunas As Boolean = True)
            If Painel Is Nothing Then Return
            ' Tiles here always wrap to the panel's width and scroll downward, and
            ' OptionsTiles.Orientation, RowCount and ColumnCount are never read. The DevExpress
            ' TileView's default horizontal orientation scrolls sideways instead.
            Dim n = Math.Max(1, NumColunas())
            Dim linhas = CInt(Math.Ceiling(RowCount / n))
            Painel.AutoScrollMinSize = New Size(0, linhas * (Tamanho().Height + OptionsTiles.IndentBetweenItems) + OptionsTiles.Padding.Vertical)
            Painel.Invalidate()
        End Sub

        Protected Overrides Function MostrarFoco(rowHandle As Integer) As Boolean
            If Painel Is Nothing Then Return False
            If FocusedRowHandle <> GridControl.InvalidRowHandle AndAlso Not AntesDeSair(FocusedRowHandle) Then Return True
            Focar(rowHandle)
            Painel.Invalidate()
            Return True
        End Function

        Public Overrides Sub LayoutChanged()
            Painel?.Invalidate()
        End Sub

        Public Overrides Sub RefreshRow(rowHandle As Integer)
            Painel?.Invalidate()
        End Sub

        Friend Overrides Sub ColunasMudaram()
            Painel?.Invalidate()
        End Sub

        Private Function Tamanho() As Size
            ' Only Table and List change the tile size here, to the panel's width at ItemSize
            ' height. Kanban lays tiles out as Default does, with no groups by
            ' ColumnSet.GroupColumn, which DevExpress uses to build Kanban columns.
            If OptionsTiles.LayoutMode = TileViewLayoutMode.Table OrElse OptionsTiles.LayoutMode = TileViewLayoutMode.List Then
                Return New Size(Math.Max(50, Painel.ClientSize.Width - OptionsTiles.Padding.Horizontal), OptionsTiles.ItemSize.Height)
            End If
            Return OptionsTiles.ItemSize
        End Function

        Private Function NumColunas() As Integer
            Dim t = Tamanho()
            Return Math.Max(1, (Painel.ClientSize.Width - OptionsTiles.Padding.Horizontal + OptionsTiles.IndentBetweenItems) \ (t.Width + OptionsTiles.IndentBetweenItems))
        End Function

        Private Function Retangulo(indice As Integer) As Rectangle
            Dim t = Tamanho()
            Dim n = NumColunas()
            Dim x = OptionsTiles.Padding.Left + (indice Mod n) * (t.Width + OptionsTiles.IndentBetweenItems)
            Dim y = OptionsTiles.Padding.Top + (indice \ n) * (t.Height + OptionsTiles.IndentBetweenItems)
            Return New Rectangle(x + Painel.AutoScrollPosition.X, y + Painel.AutoScrollPosition.Y, t.Width, t.Height)
        End Function

        Private Sub Painel_Resize(sender As Object, e As EventArgs) Handles Painel.Resize
            MostrarDados(False)
        End Sub

        Private Sub Painel_Paint(sender As Object, e As PaintEventArgs) Handles Painel.Paint
            Dim fonte = If(Appearance.ItemNormal.Font, Painel.Font)
            For i = 0 To RowCount - 1
                Dim r = Retangulo(i)
                If Not r.IntersectsWith(e.ClipRectangle) Then Continue For
                Dim item As New TileViewItem(i, TileTemplate)
                RaiseEvent ItemCustomize(Me, New TileViewItemCustomizeEventArgs(item))
                Dim fundo = item.AppearanceItem.Normal.BackColor
                If fundo.IsEmpty Then fundo = If(Appearance.ItemNormal.BackColor.IsEmpty, Color.FromArgb(240, 240, 245), Appearance.ItemNormal.BackColor)
                Using b As New SolidBrush(fundo)
                    e.Graphics.FillRectangle(b, r)
                End Using
                ' Only Appearance.ItemNormal and the item's Normal appearance are read. A focused
                ' tile gets a fixed highlight border instead of Appearance.ItemFocused, and
                ' hovered, pressed and selected looks are never drawn, unlike DevExpress.
                Dim focado = i = FocusedRowHandle
                Using p As New Pen(If(focado, SystemColors.Highlight, Color.Silver), If(focado, 3, 1))
                    e.Graphics.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
                End Using
                Dim cor = If(item.AppearanceItem.Normal.ForeColor.IsEmpty, Painel.ForeColor, item.AppearanceItem.Normal.ForeColor)
                Dim interior = Rectangle.Inflate(r, -OptionsTiles.ItemPadding.Left, -OptionsTiles.ItemPadding.Top)
                ' The template's elements that share a RowIndex are joined into one text line, and
                ' the lines split the tile's height evenly. Their TextAlignment, anchors,
                ' TextLocation, sizes and stretching are ignored, whereas DevExpress places each
                ' element by them.
                Dim linhas = TileTemplate.GroupBy(Function(el) el.RowIndex).OrderBy(Function(g) g.Key).ToList()
                Dim alturaLinha = Math.Max(fonte.Height + 2, interior.Height \ Math.Max(1, linhas.Count))
                Dim y = interior.Y
                For Each g In linhas
                    Dim partes As New List(Of String)
                    For Each el In g
                        Dim v = If(el.Column Is Nothing, Nothing, GetRowCellValue(i, el.Column))
                        Dim img = If(TryCast(v, Image), el.Image)
                        If img Is Nothing AndAlso TypeOf v Is Byte() Then img = Imagem(CType(v, Byte()))
                        If img IsNot Nothing Then
                            Dim escala = Math.Min(interior.Width / img.Width, alturaLinha * 2 / img.Height)
                            e.Graphics.DrawImage(img, interior.X, y, CSng(img.Width * escala), CSng(img.Height * escala))
                        ElseIf el.Column IsNot Nothing Then
                            partes.Add(TextoCelula(i, el.Column, v))
                        ElseIf el.Text <> "" Then
                            partes.Add(el.Text)
                        End If
                    Next
                    Dim f = If(g.First().Appearance.Normal.Font, fonte)
                    TextRenderer.DrawText(e.Graphics, String.Join("  ", partes), f, New Rectangle(interior.X, y, interior.Width, alturaLinha), cor,
                        TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or If(OptionsTiles.HorizontalContentAlignment = HorzAlignment.Near, TextFormatFlags.Left, TextFormatFlags.HorizontalCenter))
                    y += alturaLinha
                Next
            Next
        End Sub

        Private Shared Function Imagem(b As Byte()) As Image
            Try
                Return Image.FromStream(New IO.MemoryStream(b))
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Public Function CalcHitInfo(p As Point) As ViewInfo.TileViewHitInfo
            Dim hi As New ViewInfo.TileViewHitInfo
            If Painel Is Nothing Then Return hi
            For i = 0 To RowCount - 1
                If Retangulo(i).Contains(p) Then
                    hi.RowHandle = i
                    hi.InItem = True
                End If
            Next
            Return hi
        End Function

        Private Sub Painel_MouseDown(sender As Object, e As MouseEventArgs) Handles Painel.MouseDown
            Painel.Focus()
            Dim hi = CalcHitInfo(e.Location)
            If hi.InItem Then FocusedRowHandle = hi.RowHandle
        End Sub

        Private Sub Painel_MouseClick(sender As Object, e As MouseEventArgs) Handles Painel.MouseClick
            Dim hi = CalcHitInfo(e.Location)
            If hi.InItem AndAlso e.Button = MouseButtons.Left Then RaiseEvent ItemClick(Me, New TileViewItemClickEventArgs(New TileViewItem(hi.RowHandle, TileTemplate)))
        End Sub

        Private Sub Painel_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Painel.MouseDoubleClick
            Dim hi = CalcHitInfo(e.Location)
            If hi.InItem Then RaiseEvent ItemDoubleClick(Me, New TileViewItemClickEventArgs(New TileViewItem(hi.RowHandle, TileTemplate)))
        End Sub
    End Class

    Public Partial Class TileViewColumns
        Public Property GroupColumn As GridColumn
        Public Property BackgroundImageColumn As GridColumn
        Public Property CheckedColumn As GridColumn
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Tile.ViewInfo
    Public Partial Class TileViewHitInfo
        Public Property RowHandle As Integer = DevExpress.XtraGrid.GridControl.InvalidRowHandle
        Public Property InItem As Boolean
    End Class
End Namespace

Namespace DevExpress.XtraEditors.TableLayout
    Public Partial Class TableDefinitionLength
        Public Property Value As Double
    End Class
    Public Partial Class TableColumnDefinition
        Public ReadOnly Property Length As New TableDefinitionLength
    End Class
    Public Partial Class TableRowDefinition
        Public ReadOnly Property Length As New TableDefinitionLength
    End Class
End Namespace
