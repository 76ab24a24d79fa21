<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormSearch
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPesquisa = New DevExpress.XtraEditors.TextEdit()
        Me.gcSearch = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvSearch = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConfirmar = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.txtPesquisa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pesquisa"
        '
        'txtPesquisa
        '
        Me.txtPesquisa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPesquisa.Location = New System.Drawing.Point(12, 45)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtPesquisa.Properties.Appearance.Options.UseFont = True
        Me.txtPesquisa.Size = New System.Drawing.Size(460, 22)
        Me.txtPesquisa.TabIndex = 1
        '
        'gcSearch
        '
        Me.gcSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcSearch.Location = New System.Drawing.Point(12, 73)
        Me.gcSearch.MainView = Me.gc_gvSearch
        Me.gcSearch.Name = "gcSearch"
        Me.gcSearch.Size = New System.Drawing.Size(460, 300)
        Me.gcSearch.TabIndex = 2
        Me.gcSearch.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvSearch})
        '
        'gc_gvSearch
        '
        Me.gc_gvSearch.GridControl = Me.gcSearch
        Me.gc_gvSearch.Name = "gc_gvSearch"
        Me.gc_gvSearch.OptionsBehavior.Editable = False
        Me.gc_gvSearch.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvSearch.OptionsView.ShowGroupPanel = False
        Me.gc_gvSearch.OptionsView.ShowIndicator = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.Location = New System.Drawing.Point(369, 379)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(103, 33)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Cancelar"
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfirmar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnConfirmar.Appearance.Options.UseFont = True
        Me.btnConfirmar.Location = New System.Drawing.Point(262, 379)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(103, 33)
        Me.btnConfirmar.TabIndex = 3
        Me.btnConfirmar.Text = "Confirmar"
        '
        'FormSearch
        '
        Me.AcceptButton = Me.btnConfirmar
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(484, 421)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.gcSearch)
        Me.Controls.Add(Me.txtPesquisa)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pesquisa"
        CType(Me.txtPesquisa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents txtPesquisa As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gcSearch As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvSearch As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConfirmar As DevExpress.XtraEditors.SimpleButton
End Class
