Partial Class FormProduto2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProduto2))
        Dim TableRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement8 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Me.lblPDF.Name = "lblPDF"
        Me.lblPDF.Size = New System.Drawing.Size(24, 17)
        Me.lblPDF.TabIndex = 16
        Me.lblPDF.Text = "PDF"
        '
        'picPDF
        '
        Me.picPDF.Location = New System.Drawing.Point(7, 739)
        Me.picPDF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picPDF.Name = "picPDF"
        Me.picPDF.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.picPDF.Properties.Appearance.Options.UseFont = True
        Me.picPDF.Properties.NullText = "Sem PDF"
        Me.picPDF.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.picPDF.Size = New System.Drawing.Size(109, 109)
        Me.picPDF.TabIndex = 15
        '
        'gcOperacoes
        '
        Me.gcOperacoes.Dock = System.Windows.Forms.DockStyle.Left
        Me.gcOperacoes.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gcOperacoes.Location = New System.Drawing.Point(25, 0)
        Me.gcOperacoes.MainView = Me.gc_tvOperacoes
        Me.gcOperacoes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gcOperacoes.Name = "gcOperacoes"
        Me.gcOperacoes.Size = New System.Drawing.Size(192, 937)
        Me.gcOperacoes.TabIndex = 1
        Me.gcOperacoes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvOperacoes})
        '
        'gc_tvOperacoes
        '
        Me.gc_tvOperacoes.Appearance.ItemFocused.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvOperacoes.Appearance.ItemFocused.Options.UseForeColor = True
        Me.gc_tvOperacoes.Appearance.ItemHovered.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvOperacoes.Appearance.ItemHovered.Options.UseForeColor = True
        Me.gc_tvOperacoes.DetailHeight = 431
        Me.gc_tvOperacoes.GridControl = Me.gcOperacoes
        Me.gc_tvOperacoes.Name = "gc_tvOperacoes"
        Me.gc_tvOperacoes.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.gc_tvOperacoes.OptionsTiles.IndentBetweenGroups = 0
        Me.gc_tvOperacoes.OptionsTiles.IndentBetweenItems = 0
        Me.gc_tvOperacoes.OptionsTiles.ItemSize = New System.Drawing.Size(150, 50)
        Me.gc_tvOperacoes.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.Kanban
        Me.gc_tvOperacoes.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.gc_tvOperacoes.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.gc_tvOperacoes.OptionsTiles.RowCount = 0
        TableRowDefinition2.Length.Value = 15.0R
        Me.gc_tvOperacoes.TileRows.Add(TableRowDefinition2)
        TileViewItemElement8.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement8.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement8.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement8.Appearance.Normal.Options.UseFont = True
        TileViewItemElement8.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement8.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement8.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement8.Appearance.Selected.Options.UseFont = True
        TileViewItemElement8.Name = "Codigo"
        TileViewItemElement8.Text = "Código"
        TileViewItemElement8.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvOperacoes.TileTemplate.Add(TileViewItemElement8)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'FormProduto2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1268, 937)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.gcOperacoes)
        Me.Controls.Add(Me.hideContainerLeft)
        Me.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormProduto2"
        Me.Text = "Produto"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerLeft.ResumeLayout(False)
        Me.DockPanel1.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.gcArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        Me.pnlBotoesOperacao.ResumeLayout(False)
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tnpOperacao.ResumeLayout(False)
        CType(Me.tabPaneOperacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPaneOperacao.ResumeLayout(False)
        Me.tnpObs.ResumeLayout(False)
        CType(Me.txtObsOperacao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tnpEquipamentos.ResumeLayout(False)
        Me.tnpEquipamentos.PerformLayout()
        CType(Me.gcEquipamentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvEquipamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.pnlDadosOperacao.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        CType(Me.glueMoldes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevMoldes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.txtQtdMinRent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.txtTempoPeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.txtPessoas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.chkExterna.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.txtTempoSetup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        CType(Me.txtCusto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tnpMaterial.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        CType(Me.gbTipoMat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTipoMat.ResumeLayout(False)
        CType(Me.gcTipoMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvTipoMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbFormato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFormato.ResumeLayout(False)
        CType(Me.gcFormatos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvFormatos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbQualidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbQualidade.ResumeLayout(False)
        CType(Me.gcQualidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvQualidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tnpCorte.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.SplitContainerControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl4.ResumeLayout(False)
        CType(Me.gbArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbArtigos.ResumeLayout(False)
        CType(Me.gcArtigosDims, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvArtigosDims, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStock.ResumeLayout(False)
        CType(Me.gcArtigosStock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvArtigosStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        CType(Me.txtTolerancia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtD4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtD3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtD2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtD1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcCorte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvCorte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        CType(Me.rgStock.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQtdPecas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDataLimite.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDataLimite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtD1_Corte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtD2_Corte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtD4_Corte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtD3_Corte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRep.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNavegacao.ResumeLayout(False)
        Me.pnlNavegacao.PerformLayout()
        CType(Me.gbCorteGeral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCorteGeral.ResumeLayout(False)
        CType(Me.gcCorteGeral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvCorteGeral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbSubPosicoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSubPosicoes.ResumeLayout(False)
        CType(Me.gcSubPosicoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvSubPosicoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbDadosEncomenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDadosEncomenda.ResumeLayout(False)
        Me.tlpCabEncomenda.ResumeLayout(False)
        Me.tlpCabEncomenda.PerformLayout()
        Me.tlpDadosPeca.ResumeLayout(False)
        Me.tlpDadosPeca.PerformLayout()
        CType(Me.pic2D.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPDF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcOperacoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvOperacoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
