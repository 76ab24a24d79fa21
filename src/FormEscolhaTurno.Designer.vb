<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormEscolhaTurno
    Inherits DevExpress.XtraEditors.XtraForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim TableColumnDefinition1 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition3 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement2 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement3 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement4 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement5 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEscolhaTurno))
        Me.gcTurnos = New DevExpress.XtraGrid.GridControl()
        Me.gc_tvTurnos = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConfirmar = New DevExpress.XtraEditors.SimpleButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.gcTurnos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_tvTurnos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcTurnos
        '
        Me.gcTurnos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gcTurnos.Location = New System.Drawing.Point(12, 40)
        Me.gcTurnos.MainView = Me.gc_tvTurnos
        Me.gcTurnos.Name = "gcTurnos"
        Me.gcTurnos.Size = New System.Drawing.Size(380, 339)
        Me.gcTurnos.TabIndex = 10
        Me.gcTurnos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvTurnos})
        '
        'gc_tvTurnos
        '
        Me.gc_tvTurnos.Appearance.EmptySpace.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.Appearance.EmptySpace.Options.UseFont = True
        Me.gc_tvTurnos.Appearance.GroupText.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.Appearance.GroupText.Options.UseFont = True
        Me.gc_tvTurnos.Appearance.ItemFocused.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.Appearance.ItemFocused.Options.UseFont = True
        Me.gc_tvTurnos.Appearance.ItemHovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.Appearance.ItemHovered.Options.UseFont = True
        Me.gc_tvTurnos.Appearance.ItemNormal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.Appearance.ItemNormal.Options.UseFont = True
        Me.gc_tvTurnos.Appearance.ItemPressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.Appearance.ItemPressed.Options.UseFont = True
        Me.gc_tvTurnos.Appearance.ItemSelected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.Appearance.ItemSelected.Options.UseFont = True
        Me.gc_tvTurnos.AppearancePrint.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.AppearancePrint.FilterPanel.Options.UseFont = True
        Me.gc_tvTurnos.AppearancePrint.Item.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvTurnos.AppearancePrint.Item.Options.UseFont = True
        Me.gc_tvTurnos.GridControl = Me.gcTurnos
        Me.gc_tvTurnos.Name = "gc_tvTurnos"
        Me.gc_tvTurnos.OptionsTiles.HorizontalContentAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gc_tvTurnos.OptionsTiles.ItemSize = New System.Drawing.Size(160, 100)
        Me.gc_tvTurnos.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.gc_tvTurnos.OptionsTiles.RowCount = 0
        TableColumnDefinition1.Length.Value = 112.0R
        Me.gc_tvTurnos.TileColumns.Add(TableColumnDefinition1)
        TableRowDefinition1.Length.Value = 22.0R
        TableRowDefinition2.Length.Value = 22.0R
        TableRowDefinition3.Length.Value = 22.0R
        Me.gc_tvTurnos.TileRows.Add(TableRowDefinition1)
        Me.gc_tvTurnos.TileRows.Add(TableRowDefinition2)
        Me.gc_tvTurnos.TileRows.Add(TableRowDefinition3)
        TileViewItemElement1.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement1.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement1.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement1.Appearance.Normal.Options.UseFont = True
        TileViewItemElement1.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement1.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement1.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement1.Appearance.Selected.Options.UseFont = True
        TileViewItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement1.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement1.Name = "Codigo"
        TileViewItemElement1.Text = "Código"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement2.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement2.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement2.Appearance.Normal.Options.UseFont = True
        TileViewItemElement2.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement2.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement2.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement2.Appearance.Selected.Options.UseFont = True
        TileViewItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement2.Name = "Descricao"
        TileViewItemElement2.RowIndex = 1
        TileViewItemElement2.Text = "Descrição"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement3.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Top
        TileViewItemElement3.AnchorElementIndex = 3
        TileViewItemElement3.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement3.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement3.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement3.Appearance.Normal.Options.UseFont = True
        TileViewItemElement3.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement3.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement3.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement3.Appearance.Selected.Options.UseFont = True
        TileViewItemElement3.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement3.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement3.Name = "Inicio"
        TileViewItemElement3.RowIndex = 2
        TileViewItemElement3.Text = "Início"
        TileViewItemElement3.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement4.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement4.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement4.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement4.Appearance.Normal.Options.UseFont = True
        TileViewItemElement4.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement4.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement4.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement4.Appearance.Selected.Options.UseFont = True
        TileViewItemElement4.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement4.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement4.Name = "A"
        TileViewItemElement4.RowIndex = 2
        TileViewItemElement4.Text = "a"
        TileViewItemElement4.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement5.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Right
        TileViewItemElement5.AnchorElementIndex = 3
        TileViewItemElement5.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement5.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement5.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement5.Appearance.Normal.Options.UseFont = True
        TileViewItemElement5.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement5.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement5.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement5.Appearance.Selected.Options.UseFont = True
        TileViewItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement5.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement5.Name = "Fim"
        TileViewItemElement5.RowIndex = 2
        TileViewItemElement5.Text = "Fim"
        TileViewItemElement5.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvTurnos.TileTemplate.Add(TileViewItemElement1)
        Me.gc_tvTurnos.TileTemplate.Add(TileViewItemElement2)
        Me.gc_tvTurnos.TileTemplate.Add(TileViewItemElement3)
        Me.gc_tvTurnos.TileTemplate.Add(TileViewItemElement4)
        Me.gc_tvTurnos.TileTemplate.Add(TileViewItemElement5)
        '
        'bwDicionario
        '
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.ImageOptions.Image = CType(resources.GetObject("btnCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(289, 385)
        Me.btnCancelar.LookAndFeel.SkinName = "The Bezier"
        Me.btnCancelar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(103, 33)
        Me.btnCancelar.TabIndex = 12
        Me.btnCancelar.Text = "Cancelar"
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnConfirmar.Appearance.Options.UseFont = True
        Me.btnConfirmar.ImageOptions.Image = CType(resources.GetObject("btnConfirmar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnConfirmar.Location = New System.Drawing.Point(182, 385)
        Me.btnConfirmar.LookAndFeel.SkinName = "The Bezier"
        Me.btnConfirmar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnConfirmar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(103, 33)
        Me.btnConfirmar.TabIndex = 11
        Me.btnConfirmar.Text = "Confirmar"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button2.Location = New System.Drawing.Point(380, 12)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(11)
        Me.Button2.Size = New System.Drawing.Size(13, 13)
        Me.Button2.TabIndex = 84
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 25)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "Escolha de Turno"
        '
        'FormEscolhaTurno
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(401, 427)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.gcTurnos)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.LookAndFeel.TouchUIMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEscolhaTurno"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ACESSO"
        CType(Me.gcTurnos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvTurnos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gcTurnos As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_tvTurnos As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConfirmar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button2 As Button
    Friend WithEvents Label1 As Label
End Class
