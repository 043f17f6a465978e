Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeMenuAndToolbar()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim TLines3D1 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D()
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.Lines3D = TLines3D1
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.Shadow.Offset = New System.Drawing.Point(0, 0)
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.Shadow.Positions = New Single() {0.0!, 1.0!}
        Me.TolapChart1.OLAPPivotAppearance.ViewSeriesUnderMouse.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.ShowToolbox = False
        Me.TolapChart1.Size = New System.Drawing.Size(845, 473)
        Me.TolapChart1.Skin = CType(0, RadarSoft.Common.TSkinType)
        Me.TolapChart1.TabIndex = 0
        Me.TolapChart1.Text = "TolapChart1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ViewsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(924, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadOfflineCubeToolStripMenuItem, Me.ToolStripSeparator1, Me.LoadReportViewFromFileToolStripMenuItem, Me.ToolStripMenuItem1, Me.SaveOLAPViewToolStripMenuItem, Me.SaveOLAPViewAsToolStripMenuItem, Me.ToolStripMenuItem3, Me.SaveCubeUncompressedToolStripMenuItem, Me.GenerateOfflineCubeToolStripMenuItem, Me.ToolStripMenuItem2, Me.CloseCubeToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.OptionsToolStripMenuItem.Text = "File"
        '
        'LoadOfflineCubeToolStripMenuItem
        '
        Me.LoadOfflineCubeToolStripMenuItem.Image = CType(resources.GetObject("LoadOfflineCubeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LoadOfflineCubeToolStripMenuItem.Name = "LoadOfflineCubeToolStripMenuItem"
        Me.LoadOfflineCubeToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.LoadOfflineCubeToolStripMenuItem.Text = "Open Offline Cube"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(269, 6)
        '
        'LoadReportViewFromFileToolStripMenuItem
        '
        Me.LoadReportViewFromFileToolStripMenuItem.Image = CType(resources.GetObject("LoadReportViewFromFileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LoadReportViewFromFileToolStripMenuItem.Name = "LoadReportViewFromFileToolStripMenuItem"
        Me.LoadReportViewFromFileToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.LoadReportViewFromFileToolStripMenuItem.Text = "Open Report View"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(269, 6)
        '
        'SaveOLAPViewToolStripMenuItem
        '
        Me.SaveOLAPViewToolStripMenuItem.Name = "SaveOLAPViewToolStripMenuItem"
        Me.SaveOLAPViewToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.SaveOLAPViewToolStripMenuItem.Text = "Save Report View"
        '
        'SaveOLAPViewAsToolStripMenuItem
        '
        Me.SaveOLAPViewAsToolStripMenuItem.Image = CType(resources.GetObject("SaveOLAPViewAsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveOLAPViewAsToolStripMenuItem.Name = "SaveOLAPViewAsToolStripMenuItem"
        Me.SaveOLAPViewAsToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.SaveOLAPViewAsToolStripMenuItem.Text = "Save Report View As..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(269, 6)
        '
        'SaveCubeUncompressedToolStripMenuItem
        '
        Me.SaveCubeUncompressedToolStripMenuItem.Name = "SaveCubeUncompressedToolStripMenuItem"
        Me.SaveCubeUncompressedToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.SaveCubeUncompressedToolStripMenuItem.Text = "Save to Offline Cube (Uncompressed)"
        '
        'GenerateOfflineCubeToolStripMenuItem
        '
        Me.GenerateOfflineCubeToolStripMenuItem.Name = "GenerateOfflineCubeToolStripMenuItem"
        Me.GenerateOfflineCubeToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.GenerateOfflineCubeToolStripMenuItem.Text = "Save to Offline Cube (Compressed)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(269, 6)
        '
        'CloseCubeToolStripMenuItem
        '
        Me.CloseCubeToolStripMenuItem.Name = "CloseCubeToolStripMenuItem"
        Me.CloseCubeToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.CloseCubeToolStripMenuItem.Text = "Close Cube"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ViewsToolStripMenuItem
        '
        Me.ViewsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmptyChartGridToolStripMenuItem, Me.SynchronizeChartGridToolStripMenuItem})
        Me.ViewsToolStripMenuItem.Name = "ViewsToolStripMenuItem"
        Me.ViewsToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.ViewsToolStripMenuItem.Text = "Views"
        '
        'EmptyChartGridToolStripMenuItem
        '
        Me.EmptyChartGridToolStripMenuItem.Image = CType(resources.GetObject("EmptyChartGridToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EmptyChartGridToolStripMenuItem.Name = "EmptyChartGridToolStripMenuItem"
        Me.EmptyChartGridToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.EmptyChartGridToolStripMenuItem.Text = "Reset Chart/Grid"
        '
        'SynchronizeChartGridToolStripMenuItem
        '
        Me.SynchronizeChartGridToolStripMenuItem.Image = CType(resources.GetObject("SynchronizeChartGridToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SynchronizeChartGridToolStripMenuItem.Name = "SynchronizeChartGridToolStripMenuItem"
        Me.SynchronizeChartGridToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.SynchronizeChartGridToolStripMenuItem.Text = "Synchronize Chart/Grid"
        '
        'tsOLAP
        '
        Me.tsOLAP.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsOpenSchema, Me.ToolStripSeparator2, Me.tsOpenView, Me.sep1, Me.tsSaveView, Me.sep2, Me.tsResetChartGrid, Me.sep3, Me.tsSyncChartGrid})
        Me.tsOLAP.Location = New System.Drawing.Point(0, 24)
        Me.tsOLAP.Name = "tsOLAP"
        Me.tsOLAP.Size = New System.Drawing.Size(924, 25)
        Me.tsOLAP.TabIndex = 4
        '
        'tsOpenSchema
        '
        Me.tsOpenSchema.Image = CType(resources.GetObject("tsOpenSchema.Image"), System.Drawing.Image)
        Me.tsOpenSchema.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOpenSchema.Name = "tsOpenSchema"
        Me.tsOpenSchema.Size = New System.Drawing.Size(135, 22)
        Me.tsOpenSchema.Text = "Open Offline Cube..."
        Me.tsOpenSchema.ToolTipText = "Open Offline Cube..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsOpenView
        '
        Me.tsOpenView.Image = CType(resources.GetObject("tsOpenView.Image"), System.Drawing.Image)
        Me.tsOpenView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOpenView.Name = "tsOpenView"
        Me.tsOpenView.Size = New System.Drawing.Size(93, 22)
        Me.tsOpenView.Text = "Open View..."
        Me.tsOpenView.ToolTipText = "Open View..."
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(6, 25)
        '
        'tsSaveView
        '
        Me.tsSaveView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsSaveView.Image = CType(resources.GetObject("tsSaveView.Image"), System.Drawing.Image)
        Me.tsSaveView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSaveView.Name = "tsSaveView"
        Me.tsSaveView.Size = New System.Drawing.Size(23, 22)
        Me.tsSaveView.Text = "Save Current View"
        '
        'sep2
        '
        Me.sep2.Name = "sep2"
        Me.sep2.Size = New System.Drawing.Size(6, 25)
        '
        'tsResetChartGrid
        '
        Me.tsResetChartGrid.Image = CType(resources.GetObject("tsResetChartGrid.Image"), System.Drawing.Image)
        Me.tsResetChartGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsResetChartGrid.Name = "tsResetChartGrid"
        Me.tsResetChartGrid.Size = New System.Drawing.Size(114, 22)
        Me.tsResetChartGrid.Text = "Reset Chart/Grid"
        '
        'sep3
        '
        Me.sep3.Name = "sep3"
        Me.sep3.Size = New System.Drawing.Size(6, 25)
        '
        'tsSyncChartGrid
        '
        Me.tsSyncChartGrid.Image = CType(resources.GetObject("tsSyncChartGrid.Image"), System.Drawing.Image)
        Me.tsSyncChartGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSyncChartGrid.Name = "tsSyncChartGrid"
        Me.tsSyncChartGrid.Size = New System.Drawing.Size(111, 22)
        Me.tsSyncChartGrid.Text = "Sync Chart/Grid"
        '
        'sb
        '
        Me.sb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbBar1, Me.sbBar2})
        Me.sb.Location = New System.Drawing.Point(0, 617)
        Me.sb.Name = "sb"
        Me.sb.Size = New System.Drawing.Size(924, 22)
        Me.sb.TabIndex = 5
        Me.sb.Text = "StatusStrip1"
        '
        'sbBar1
        '
        Me.sbBar1.Name = "sbBar1"
        Me.sbBar1.Size = New System.Drawing.Size(92, 17)
        Me.sbBar1.Text = "Outlook Folder :"
        '
        'sbBar2
        '
        Me.sbBar2.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.sbBar2.Image = CType(resources.GetObject("sbBar2.Image"), System.Drawing.Image)
        Me.sbBar2.Name = "sbBar2"
        Me.sbBar2.Size = New System.Drawing.Size(817, 17)
        Me.sbBar2.Spring = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 639)
        Me.Controls.Add(Me.sb)
        Me.Controls.Add(Me.tsOLAP)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.tcOLAP)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "PeldeNor OLAP Statistics for SharePoint"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TolapCube1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcOLAP.ResumeLayout(False)
        Me.tabGrid.ResumeLayout(False)
        CType(Me.TolapGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabChart.ResumeLayout(False)
        CType(Me.TolapChart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsOLAP.ResumeLayout(False)
        Me.tsOLAP.PerformLayout()
        Me.sb.ResumeLayout(False)
        Me.sb.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
