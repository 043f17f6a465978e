Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim TSettings1 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d1 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings2 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d2 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings3 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d3 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings4 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d4 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings5 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d5 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings6 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d6 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings7 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d7 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings8 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d8 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings9 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d9 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings10 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d10 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings11 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d11 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TLines3d12 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TDockPanelDocSettings1 As RadarSoft.Common.TDockPanelDocSettings = New RadarSoft.Common.TDockPanelDocSettings
        Dim TLines3d13 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TDockPanelDocSettings2 As RadarSoft.Common.TDockPanelDocSettings = New RadarSoft.Common.TDockPanelDocSettings
        Dim TLines3d14 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings12 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d15 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TSettings13 As RadarSoft.Common.TSettings = New RadarSoft.Common.TSettings
        Dim TLines3d16 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Dim TLines3d17 As RadarSoft.Common.TLines3D = New RadarSoft.Common.TLines3D
        Me.ilReports = New System.Windows.Forms.ImageList(Me.components)
        Me.TolapCube1 = New RadarSoft.WinForms.Desktop.TOLAPCube
        Me.tcOLAP = New System.Windows.Forms.TabControl
        Me.tabGrid = New System.Windows.Forms.TabPage
        Me.TolapGrid1 = New RadarSoft.WinForms.Grid.TOLAPGrid
        Me.tabChart = New System.Windows.Forms.TabPage
        Me.TolapChart1 = New RadarSoft.WinForms.GridChart.TOLAPChart
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadOfflineCubeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.LoadReportViewFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveOLAPViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveOLAPViewAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveCubeUncompressedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GenerateOfflineCubeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseCubeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EmptyChartGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SynchronizeChartGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsOLAP = New System.Windows.Forms.ToolStrip
        Me.tsOpenSchema = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsOpenView = New System.Windows.Forms.ToolStripButton
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsSaveView = New System.Windows.Forms.ToolStripButton
        Me.sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsResetChartGrid = New System.Windows.Forms.ToolStripButton
        Me.sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsSyncChartGrid = New System.Windows.Forms.ToolStripButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.sb = New System.Windows.Forms.StatusStrip
        Me.sbBar1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.sbBar2 = New System.Windows.Forms.ToolStripStatusLabel
        CType(Me.TolapCube1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcOLAP.SuspendLayout()
        Me.tabGrid.SuspendLayout()
        CType(Me.TolapGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabChart.SuspendLayout()
        CType(Me.TolapChart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.tsOLAP.SuspendLayout()
        Me.sb.SuspendLayout()
        Me.SuspendLayout()
        '
        'ilReports
        '
        Me.ilReports.ImageStream = CType(resources.GetObject("ilReports.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilReports.TransparentColor = System.Drawing.Color.Transparent
        Me.ilReports.Images.SetKeyName(0, "folder")
        Me.ilReports.Images.SetKeyName(1, "report")
        Me.ilReports.Images.SetKeyName(2, "userFolder")
        Me.ilReports.Images.SetKeyName(3, "userReport")
        Me.ilReports.Images.SetKeyName(4, "Grid")
        Me.ilReports.Images.SetKeyName(5, "Chart")
        '
        'TolapCube1
        '
        Me.TolapCube1.DataSet = Nothing
        Me.TolapCube1.FactTableName = ""
        '
        'tcOLAP
        '
        Me.tcOLAP.Controls.Add(Me.tabGrid)
        Me.tcOLAP.Controls.Add(Me.tabChart)
        Me.tcOLAP.ImageList = Me.ilReports
        Me.tcOLAP.Location = New System.Drawing.Point(0, 50)
        Me.tcOLAP.Margin = New System.Windows.Forms.Padding(1)
        Me.tcOLAP.Name = "tcOLAP"
        Me.tcOLAP.SelectedIndex = 0
        Me.tcOLAP.Size = New System.Drawing.Size(859, 506)
        Me.tcOLAP.TabIndex = 1
        '
        'tabGrid
        '
        Me.tabGrid.Controls.Add(Me.TolapGrid1)
        Me.tabGrid.ImageKey = "Grid"
        Me.tabGrid.Location = New System.Drawing.Point(4, 23)
        Me.tabGrid.Name = "tabGrid"
        Me.tabGrid.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGrid.Size = New System.Drawing.Size(851, 479)
        Me.tabGrid.TabIndex = 0
        Me.tabGrid.Text = "Grid"
        Me.tabGrid.UseVisualStyleBackColor = True
        '
        'TolapGrid1
        '
        Me.TolapGrid1.AllowEndUserDocking = True
        Me.TolapGrid1.AllowEndUserSplitting = True
        Me.TolapGrid1.DeserializeDockContent = Nothing
        Me.TolapGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TolapGrid1.Location = New System.Drawing.Point(3, 3)
        Me.TolapGrid1.Name = "TolapGrid1"
        TSettings1.Background = System.Drawing.SystemColors.Control
        TSettings1.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings1.Decreases = New System.Windows.Forms.Padding(0)
        TSettings1.FillType = RadarSoft.Common.TFillType.Solid
        TSettings1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings1.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings1.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings1.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings1.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings1.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings1.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings1.Lines3D = TLines3d1
        TSettings1.Outer = System.Drawing.Color.Transparent
        TSettings1.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings1.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings1.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings1.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings1.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings1.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings1.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.AdditionalButtonHide = TSettings1
        TSettings2.Background = System.Drawing.SystemColors.Control
        TSettings2.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings2.Decreases = New System.Windows.Forms.Padding(0)
        TSettings2.FillType = RadarSoft.Common.TFillType.Solid
        TSettings2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings2.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings2.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings2.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings2.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings2.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings2.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings2.Lines3D = TLines3d2
        TSettings2.Outer = System.Drawing.Color.Transparent
        TSettings2.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings2.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings2.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings2.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings2.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings2.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings2.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.AdditionalButtonShow = TSettings2
        TSettings3.Background = System.Drawing.SystemColors.Control
        TSettings3.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings3.Decreases = New System.Windows.Forms.Padding(0)
        TSettings3.FillType = RadarSoft.Common.TFillType.Solid
        TSettings3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings3.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings3.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings3.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings3.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings3.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings3.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings3.Lines3D = TLines3d3
        TSettings3.Outer = System.Drawing.Color.Transparent
        TSettings3.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings3.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings3.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings3.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings3.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings3.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings3.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.Control = TSettings3
        TSettings4.Background = System.Drawing.SystemColors.Control
        TSettings4.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings4.Decreases = New System.Windows.Forms.Padding(0)
        TSettings4.FillType = RadarSoft.Common.TFillType.Solid
        TSettings4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings4.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings4.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings4.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings4.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings4.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings4.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings4.Lines3D = TLines3d4
        TSettings4.Outer = System.Drawing.Color.Transparent
        TSettings4.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings4.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings4.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings4.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings4.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings4.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings4.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.MenuToolButton = TSettings4
        TSettings5.Background = System.Drawing.SystemColors.Control
        TSettings5.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings5.Decreases = New System.Windows.Forms.Padding(0)
        TSettings5.FillType = RadarSoft.Common.TFillType.Solid
        TSettings5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings5.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings5.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings5.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings5.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings5.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings5.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings5.Lines3D = TLines3d5
        TSettings5.Outer = System.Drawing.Color.Transparent
        TSettings5.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings5.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings5.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings5.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings5.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings5.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings5.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.MenuToolDropDown = TSettings5
        TSettings6.Background = System.Drawing.SystemColors.Control
        TSettings6.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings6.Decreases = New System.Windows.Forms.Padding(0)
        TSettings6.FillType = RadarSoft.Common.TFillType.Solid
        TSettings6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings6.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings6.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings6.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings6.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings6.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings6.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings6.Lines3D = TLines3d6
        TSettings6.Outer = System.Drawing.Color.Transparent
        TSettings6.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings6.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings6.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings6.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings6.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings6.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings6.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.MenuToolItem = TSettings6
        TSettings7.Background = System.Drawing.SystemColors.Control
        TSettings7.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings7.Decreases = New System.Windows.Forms.Padding(0)
        TSettings7.FillType = RadarSoft.Common.TFillType.Solid
        TSettings7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings7.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings7.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings7.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings7.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings7.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings7.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings7.Lines3D = TLines3d7
        TSettings7.Outer = System.Drawing.Color.Transparent
        TSettings7.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings7.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings7.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings7.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings7.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings7.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings7.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.MenuToolItemForImage = TSettings7
        TSettings8.Background = System.Drawing.SystemColors.Control
        TSettings8.BorderColor = System.Drawing.Color.DarkGray
        TSettings8.Decreases = New System.Windows.Forms.Padding(0)
        TSettings8.FillType = RadarSoft.Common.TFillType.Gradient_VerticalMiddle
        TSettings8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TSettings8.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings8.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Gray, System.Drawing.Color.Transparent}
        TSettings8.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings8.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings8.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings8.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings8.Lines3D = TLines3d8
        TSettings8.Outer = System.Drawing.Color.Transparent
        TSettings8.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings8.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings8.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings8.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings8.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings8.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings8.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.MenuToolItemUnavailable = TSettings8
        TSettings9.Background = System.Drawing.SystemColors.Control
        TSettings9.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings9.Decreases = New System.Windows.Forms.Padding(0)
        TSettings9.FillType = RadarSoft.Common.TFillType.Solid
        TSettings9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings9.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings9.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings9.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings9.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings9.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings9.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings9.Lines3D = TLines3d9
        TSettings9.Outer = System.Drawing.Color.Transparent
        TSettings9.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings9.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings9.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings9.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings9.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings9.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings9.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.MenuToolStrip = TSettings9
        TSettings10.Background = System.Drawing.SystemColors.Control
        TSettings10.BorderColor = System.Drawing.SystemColors.ActiveBorder
        TSettings10.Decreases = New System.Windows.Forms.Padding(0)
        TSettings10.FillType = RadarSoft.Common.TFillType.Solid
        TSettings10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings10.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings10.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        TSettings10.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings10.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings10.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings10.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings10.Lines3D = TLines3d10
        TSettings10.Outer = System.Drawing.Color.Transparent
        TSettings10.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings10.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings10.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings10.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings10.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings10.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings10.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.TrackBar = TSettings10
        TSettings11.Background = System.Drawing.SystemColors.Control
        TSettings11.BorderColor = System.Drawing.Color.DarkBlue
        TSettings11.Decreases = New System.Windows.Forms.Padding(0)
        TSettings11.FillType = RadarSoft.Common.TFillType.Gradient_VerticalMiddle
        TSettings11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings11.ForeColor = System.Drawing.SystemColors.WindowText
        TSettings11.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.LightBlue, System.Drawing.Color.DarkBlue}
        TSettings11.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings11.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings11.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings11.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings11.Lines3D = TLines3d11
        TSettings11.Outer = System.Drawing.Color.Transparent
        TSettings11.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings11.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings11.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings11.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings11.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings11.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings11.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPControlSettings.TrackBarSlider = TSettings11
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Background = System.Drawing.Color.Transparent
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.BorderColor = System.Drawing.Color.Transparent
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Decreases = New System.Windows.Forms.Padding(0)
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.FillType = RadarSoft.Common.TFillType.Solid
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.ForeColor = System.Drawing.Color.Transparent
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Gradient.Positions = New Single() {0.0!, 1.0!}
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Lines3D = TLines3d12
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Outer = System.Drawing.Color.Transparent
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Shadow.Offset = New System.Drawing.Point(0, 0)
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.Shadow.Positions = New Single() {0.0!, 1.0!}
        Me.TolapGrid1.OLAPControlSettings.ViewToolItemUnderMouse.TextGap = New System.Windows.Forms.Padding(2)
        TDockPanelDocSettings1.AlignLine = System.Drawing.StringAlignment.Center
        TDockPanelDocSettings1.AlignText = System.Drawing.StringAlignment.Center
        TDockPanelDocSettings1.AllowHyphernation = False
        TDockPanelDocSettings1.Background = System.Drawing.Color.FromArgb(255, 255, 255)
        TDockPanelDocSettings1.BorderColor = System.Drawing.Color.FromArgb(158, 182, 206)
        TDockPanelDocSettings1.Decreases = New System.Windows.Forms.Padding(2, 4, 2, 0)
        TDockPanelDocSettings1.FillType = RadarSoft.Common.TFillType.Gradient_VerticalMiddle
        TDockPanelDocSettings1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TDockPanelDocSettings1.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
        TDockPanelDocSettings1.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(249, 252, 253), System.Drawing.Color.FromArgb(211, 220, 233)}
        TDockPanelDocSettings1.Gradient.Positions = New Single() {0.0!, 1.0!}
        TDockPanelDocSettings1.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        TDockPanelDocSettings1.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TDockPanelDocSettings1.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TDockPanelDocSettings1.Lines3D = TLines3d13
        TDockPanelDocSettings1.Outer = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        TDockPanelDocSettings1.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        TDockPanelDocSettings1.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TDockPanelDocSettings1.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TDockPanelDocSettings1.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TDockPanelDocSettings1.Shadow.Offset = New System.Drawing.Point(0, 0)
        TDockPanelDocSettings1.Shadow.Positions = New Single() {0.0!, 1.0!}
        TDockPanelDocSettings1.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPDockSettings.DocActive = TDockPanelDocSettings1
        TDockPanelDocSettings2.AlignLine = System.Drawing.StringAlignment.Center
        TDockPanelDocSettings2.AlignText = System.Drawing.StringAlignment.Center
        TDockPanelDocSettings2.AllowHyphernation = False
        TDockPanelDocSettings2.Background = System.Drawing.Color.FromArgb(255, 255, 255)
        TDockPanelDocSettings2.BorderColor = System.Drawing.Color.FromArgb(158, 182, 206)
        TDockPanelDocSettings2.Decreases = New System.Windows.Forms.Padding(2, 4, 2, 0)
        TDockPanelDocSettings2.FillType = RadarSoft.Common.TFillType.Gradient_VerticalMiddle
        TDockPanelDocSettings2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TDockPanelDocSettings2.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
        TDockPanelDocSettings2.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(249, 252, 253), System.Drawing.Color.FromArgb(211, 220, 233)}
        TDockPanelDocSettings2.Gradient.Positions = New Single() {0.0!, 1.0!}
        TDockPanelDocSettings2.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        TDockPanelDocSettings2.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TDockPanelDocSettings2.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TDockPanelDocSettings2.Lines3D = TLines3d14
        TDockPanelDocSettings2.Outer = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        TDockPanelDocSettings2.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        TDockPanelDocSettings2.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TDockPanelDocSettings2.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TDockPanelDocSettings2.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TDockPanelDocSettings2.Shadow.Offset = New System.Drawing.Point(0, 0)
        TDockPanelDocSettings2.Shadow.Positions = New Single() {0.0!, 1.0!}
        TDockPanelDocSettings2.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPDockSettings.DocInactive = TDockPanelDocSettings2
        TSettings12.Background = System.Drawing.Color.FromArgb(255, 255, 255)
        TSettings12.BorderColor = System.Drawing.Color.FromArgb(158, 182, 206)
        TSettings12.Decreases = New System.Windows.Forms.Padding(0)
        TSettings12.FillType = RadarSoft.Common.TFillType.Gradient_VerticalMiddle
        TSettings12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings12.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
        TSettings12.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(249, 252, 253), System.Drawing.Color.FromArgb(211, 220, 233)}
        TSettings12.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings12.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        TSettings12.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings12.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings12.Lines3D = TLines3d15
        TSettings12.Outer = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        TSettings12.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        TSettings12.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings12.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings12.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings12.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings12.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings12.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPDockSettings.FloatWindow = TSettings12
        TSettings13.Background = System.Drawing.Color.FromArgb(211, 220, 233)
        TSettings13.BorderColor = System.Drawing.Color.FromArgb(158, 182, 206)
        TSettings13.Decreases = New System.Windows.Forms.Padding(0)
        TSettings13.FillType = RadarSoft.Common.TFillType.Solid
        TSettings13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        TSettings13.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
        TSettings13.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(249, 252, 253), System.Drawing.Color.FromArgb(211, 220, 233)}
        TSettings13.Gradient.Positions = New Single() {0.0!, 1.0!}
        TSettings13.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        TSettings13.InnerLight.Offset = New System.Drawing.Point(0, 0)
        TSettings13.InnerLight.Positions = New Single() {0.0!, 1.0!}
        TSettings13.Lines3D = TLines3d16
        TSettings13.Outer = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        TSettings13.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        TSettings13.OutingLight.Offset = New System.Drawing.Point(0, 0)
        TSettings13.OutingLight.Positions = New Single() {0.0!, 1.0!}
        TSettings13.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        TSettings13.Shadow.Offset = New System.Drawing.Point(0, 0)
        TSettings13.Shadow.Positions = New Single() {0.0!, 1.0!}
        TSettings13.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.OLAPDockSettings.MainBack = TSettings13
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Background = System.Drawing.Color.FromArgb(236, 233, 216)
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.BorderColor = System.Drawing.Color.FromArgb(212, 208, 200)
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Decreases = New System.Windows.Forms.Padding(0)
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.FillType = RadarSoft.Common.TFillType.Solid
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Gradient.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 255, 255, 255), System.Drawing.Color.FromArgb(0, 255, 255, 255)}
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Gradient.Positions = New Single() {0.0!, 1.0!}
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.InnerLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Lines3D = TLines3d17
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Outer = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.OutingLight.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0)}
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Shadow.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Shadow.Offset = New System.Drawing.Point(0, 0)
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.Shadow.Positions = New Single() {0.0!, 1.0!}
        Me.TolapGrid1.OLAPDockSettings.MouseOverView.TextGap = New System.Windows.Forms.Padding(2)
        Me.InitializeGridDockAndExport()
        Me.InitializeGridAppearance()
        Me.InitializeChartSettings()
        Me.InitializeChartControlAndDock()
        Me.InitializeChartExport()
        Me.InitializeChartAppearance()
        Me.InitializeMenuAndToolbar()

    End Sub

End Class
