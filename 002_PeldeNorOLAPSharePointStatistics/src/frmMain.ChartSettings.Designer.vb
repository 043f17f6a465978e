Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports RadarSoft
Imports RadarSoft.WinForms
Imports RadarSoft.WinForms.Grid
Imports RadarSoft.WinForms.GridChart
Imports RadarSoft.Common
Imports RadarSoft.CommonChart

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    '''<summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeChartSettings()
        Dim LinesGrid1 As New RadarSoft.Common.TLines3D
        Dim LinesGrid2 As New RadarSoft.Common.TLines3D
        Dim setSettingDirectedArbitrary1 As New RadarSoft.CommonChart.TSettingDirectedArbitrary
        Dim setSettingDirectedArbitrary2 As New RadarSoft.CommonChart.TSettingDirectedArbitrary
        Dim GradientColor1 As New RadarSoft.Common.TGradientColor
        Dim settingLine1 As New RadarSoft.CommonChart.TSettingLine
        Dim settingLine2 As New RadarSoft.CommonChart.TSettingLine
        Dim chartSettingLayer1 As New RadarSoft.CommonChart.TChartSettingLayer
        Dim chartSettingAllBars1 As New RadarSoft.CommonChart.TChartSettingAllBars
        Dim GradientColorMarginal1 As New RadarSoft.Common.TGradientColorMarginal
        Dim settingLine3 As New RadarSoft.CommonChart.TSettingLine
        Dim settingLine4 As New RadarSoft.CommonChart.TSettingLine
        Dim GradientColor2 As New RadarSoft.Common.TGradientColor
        Dim ChartSettingModifiers1 As New RadarSoft.CommonChart.TChartSettingModifiers
        Dim GradientColor3 As New RadarSoft.Common.TGradientColor
        Dim GradientColorMarginal2 As New RadarSoft.Common.TGradientColorMarginal
        Dim settingSelection1 As New RadarSoft.CommonChart.TSettingSelection
        Dim GradientColor4 As New RadarSoft.Common.TGradientColor
        Dim GradientColorMarginal3 As New RadarSoft.Common.TGradientColorMarginal
        Dim settingSelection2 As New RadarSoft.CommonChart.TSettingSelection
        Dim GradientColor5 As New RadarSoft.Common.TGradientColor
        Dim GradientColorMarginal4 As New RadarSoft.Common.TGradientColorMarginal
        Dim settingSelection3 As New RadarSoft.CommonChart.TSettingSelection
        Dim GradientColor6 As New RadarSoft.Common.TGradientColor
        Dim GradientColorMarginal5 As New RadarSoft.Common.TGradientColorMarginal
        Dim chartSettingSeries1 As New RadarSoft.CommonChart.TChartSettingSeries
        Dim Settings1 As New RadarSoft.Common.TSettings
        Dim LinesChart1 As New RadarSoft.Common.TLines3D
        Dim Settings2 As New RadarSoft.Common.TSettings
        Dim LinesChart2 As New RadarSoft.Common.TLines3D
        Dim Settings3 As New RadarSoft.Common.TSettings
        Dim LinesChart3 As New RadarSoft.Common.TLines3D
        Dim Settings4 As New RadarSoft.Common.TSettings
        Dim LinesChart4 As New RadarSoft.Common.TLines3D
        Dim Settings5 As New RadarSoft.Common.TSettings
        Dim LinesChart5 As New RadarSoft.Common.TLines3D
        Dim Settings6 As New RadarSoft.Common.TSettings
        Dim LinesChart6 As New RadarSoft.Common.TLines3D
        Dim Settings7 As New RadarSoft.Common.TSettings
        Dim LinesChart7 As New RadarSoft.Common.TLines3D
        Dim Settings8 As New RadarSoft.Common.TSettings
        Dim LinesChart8 As New RadarSoft.Common.TLines3D
        Dim Settings9 As New RadarSoft.Common.TSettings
        Dim LinesChart9 As New RadarSoft.Common.TLines3D
        Dim Settings10 As New RadarSoft.Common.TSettings
        Dim LinesChart10 As New RadarSoft.Common.TLines3D
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).Lines3D = LinesGrid1
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).OutingLight, RadarSoft.Common.TGradientColor).Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).OutingLight.Offset = New System.Drawing.Point(0, 0)
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).OutingLight, RadarSoft.Common.TGradientColor).Positions = New Single() {0.0!, 1.0!}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).Radiuses.LeftBottom = 7
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).Radiuses.RightBottom = 7
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettingsSelect).SelectMode = RadarSoft.Common.TSelectMode.Item
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).Shadow, RadarSoft.Common.TGradientColor).Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).Shadow.Offset = New System.Drawing.Point(0, 0)
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).Shadow, RadarSoft.Common.TGradientColor).Positions = New Single() {0.0!, 1.0!}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewNearMouse, RadarSoft.Common.TSettings).TextGap = New System.Windows.Forms.Padding(2)
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Background = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(124, Byte), Integer))
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Decreases = New System.Windows.Forms.Padding(3, 3, 3, 0)
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).FillType = RadarSoft.Common.TFillType.Gradient
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Gradient, RadarSoft.Common.TGradientColor).Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(244, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(202, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(151, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(193, Byte), Integer))}
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Gradient, RadarSoft.Common.TGradientColor).Positions = New Single() {0.0!, 0.4316239!, 0.4337607!, 1.0!}
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).InnerLight, RadarSoft.Common.TGradientColor).Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).InnerLight.Offset = New System.Drawing.Point(0, 0)
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).InnerLight, RadarSoft.Common.TGradientColor).Positions = New Single() {0.0!, 1.0!}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Lines3D = LinesGrid2
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).OutingLight, RadarSoft.Common.TGradientColor).Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).OutingLight.Offset = New System.Drawing.Point(0, 0)
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).OutingLight, RadarSoft.Common.TGradientColor).Positions = New Single() {0.0!, 1.0!}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettingsSelect).SelectMode = RadarSoft.Common.TSelectMode.Item
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Shadow, RadarSoft.Common.TGradientColor).Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Shadow.Offset = New System.Drawing.Point(0, 0)
        CType(CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).Shadow, RadarSoft.Common.TGradientColor).Positions = New Single() {0.0!, 1.0!}
        CType(Me.TolapGrid1.OLAPPivotAppearance.ViewSeriesUnderMouse, RadarSoft.Common.TSettings).TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapGrid1.Size = New System.Drawing.Size(845, 473)
        Me.TolapGrid1.Skin = RadarSoft.Common.TSkinType.None
        Me.TolapGrid1.TabIndex = 0
        Me.TolapGrid1.Text = "TolapGrid1"
        '
        'tabChart
        '
        Me.tabChart.Controls.Add(Me.TolapChart1)
        Me.tabChart.ImageKey = "Chart"
        Me.tabChart.Location = New System.Drawing.Point(4, 23)
        Me.tabChart.Margin = New System.Windows.Forms.Padding(2)
        Me.tabChart.Name = "tabChart"
        Me.tabChart.Padding = New System.Windows.Forms.Padding(3)
        Me.tabChart.Size = New System.Drawing.Size(851, 479)
        Me.tabChart.TabIndex = 1
        Me.tabChart.Text = "Chart"
        Me.tabChart.UseVisualStyleBackColor = True
        '
        'TolapChart1
        '
        Me.TolapChart1.AllowEndUserDocking = True
        Me.TolapChart1.AllowEndUserSplitting = True
        Me.TolapChart1.CurrencyFormatString = Nothing
        Me.TolapChart1.DeserializeDockContent = Nothing
        Me.TolapChart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TolapChart1.EmptyCellString = Nothing
        Me.TolapChart1.Location = New System.Drawing.Point(3, 3)
        Me.TolapChart1.Name = "TolapChart1"
        CType(Me.TolapChart1.OLAPChartSettings.AxisX, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.Color.White
        CType(Me.TolapChart1.OLAPChartSettings.AxisX, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.Transparent
        setSettingDirectedArbitrary1.AlignLine = System.Drawing.StringAlignment.Center
        setSettingDirectedArbitrary1.AlignText = System.Drawing.StringAlignment.Center
        setSettingDirectedArbitrary1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        setSettingDirectedArbitrary1.TextAngle = 90
        Me.TolapChart1.OLAPChartSettings.AxisX.Label = setSettingDirectedArbitrary1
        Me.TolapChart1.OLAPChartSettings.AxisX.TitleShow = RadarSoft.Common.TShowMode.Show
        CType(Me.TolapChart1.OLAPChartSettings.AxisY, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.Color.White
        CType(Me.TolapChart1.OLAPChartSettings.AxisY, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.Transparent
        setSettingDirectedArbitrary2.AlignLine = System.Drawing.StringAlignment.Center
        setSettingDirectedArbitrary2.AlignText = System.Drawing.StringAlignment.Center
        setSettingDirectedArbitrary2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        setSettingDirectedArbitrary2.TextAngle = 0
        Me.TolapChart1.OLAPChartSettings.AxisY.Label = setSettingDirectedArbitrary2
        Me.TolapChart1.OLAPChartSettings.AxisY.TitleShow = RadarSoft.Common.TShowMode.Show
        CType(Me.TolapChart1.OLAPChartSettings, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.SystemColors.Control
        CType(Me.TolapChart1.OLAPChartSettings, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.Black
        CType(Me.TolapChart1.OLAPChartSettings.Chart, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.Color.White
        CType(Me.TolapChart1.OLAPChartSettings.Chart, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.Black
        Me.TolapChart1.OLAPChartSettings.Chart.FillType = RadarSoft.Common.TFillType.Solid
        GradientColor1.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColor1.Positions = New Single() {0.0!, 1.0!}
        Me.TolapChart1.OLAPChartSettings.Chart.Gradient = GradientColor1
        settingLine1.Color = System.Drawing.Color.LightGray
        settingLine1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        settingLine1.Show = True
        Me.TolapChart1.OLAPChartSettings.Chart.HatchHorizontal = settingLine1
        settingLine2.Color = System.Drawing.Color.LightGray
        settingLine2.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        settingLine2.Show = True
        Me.TolapChart1.OLAPChartSettings.Chart.HatchVertical = settingLine2
        Me.TolapChart1.OLAPChartSettings.Chart.InterlaceColor = System.Drawing.Color.LightBlue
        chartSettingAllBars1.ColumnWidth = 90
        chartSettingAllBars1.LeftMargin = 5
        chartSettingAllBars1.Margin = 10
        chartSettingAllBars1.RightMargin = 5
        chartSettingLayer1.AllBars = chartSettingAllBars1
        chartSettingLayer1.ChartView = RadarSoft.CommonChart.TChartView.None
        Me.TolapChart1.OLAPChartSettings.Chart.LayerSettings = chartSettingLayer1
        Me.TolapChart1.OLAPChartSettings.Chart.PaletteType = RadarSoft.CommonChart.TPaletteKind.Flat
        GradientColorMarginal1.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColorMarginal1.Offset = New System.Drawing.Point(0, 0)
        GradientColorMarginal1.Positions = New Single() {0.0!, 1.0!}
        Me.TolapChart1.OLAPChartSettings.Chart.Shadow = GradientColorMarginal1
        Me.TolapChart1.OLAPChartSettings.Chart.ShowShadow = True
        settingLine3.Color = System.Drawing.Color.LightGray
        settingLine3.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        settingLine3.Show = True
        Me.TolapChart1.OLAPChartSettings.Chart.ZeroLine = settingLine3
        settingLine4.Color = System.Drawing.Color.Gray
        settingLine4.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        settingLine4.Show = True
        Me.TolapChart1.OLAPChartSettings.CrossAppearance = settingLine4
        Me.TolapChart1.OLAPChartSettings.FillType = RadarSoft.Common.TFillType.Solid
        GradientColor2.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColor2.Positions = New Single() {0.0!, 1.0!}
        Me.TolapChart1.OLAPChartSettings.Gradient = GradientColor2
        ChartSettingModifiers1.CountRange = 5
        ChartSettingModifiers1.Max = CType(1.3!, Single)
        ChartSettingModifiers1.Min = CType(0.3!, Single)
        Me.TolapChart1.OLAPChartSettings.ModifiersSettings = ChartSettingModifiers1
        CType(Me.TolapChart1.OLAPChartSettings.Selection, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(Me.TolapChart1.OLAPChartSettings.Selection, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.Black
        Me.TolapChart1.OLAPChartSettings.Selection.FillType = RadarSoft.Common.TFillType.Solid
        GradientColor3.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColor3.Positions = New Single() {0.0!, 1.0!}
        Me.TolapChart1.OLAPChartSettings.Selection.Gradient = GradientColor3
        GradientColorMarginal2.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColorMarginal2.Offset = New System.Drawing.Point(0, 0)
        GradientColorMarginal2.Positions = New Single() {0.0!, 1.0!}
        Me.TolapChart1.OLAPChartSettings.Selection.OuterGlow = GradientColorMarginal2
        Me.TolapChart1.OLAPChartSettings.Selection.Radiuses.LeftBottom = 2
        Me.TolapChart1.OLAPChartSettings.Selection.Radiuses.LeftTop = 2
        Me.TolapChart1.OLAPChartSettings.Selection.Radiuses.RightBottom = 2
        Me.TolapChart1.OLAPChartSettings.Selection.Radiuses.RightTop = 2
        CType(settingSelection1, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(settingSelection1, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.Black
        settingSelection1.FillType = RadarSoft.Common.TFillType.Solid
        GradientColor4.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColor4.Positions = New Single() {0.0!, 1.0!}
        settingSelection1.Gradient = GradientColor4
        GradientColorMarginal3.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColorMarginal3.Offset = New System.Drawing.Point(0, 0)
        GradientColorMarginal3.Positions = New Single() {0.0!, 1.0!}
        settingSelection1.OuterGlow = GradientColorMarginal3
        settingSelection1.Radiuses.LeftBottom = 2
        settingSelection1.Radiuses.LeftTop = 2
        settingSelection1.Radiuses.RightBottom = 2
        settingSelection1.Radiuses.RightTop = 2
        Me.TolapChart1.OLAPChartSettings.SelectionBars = settingSelection1
        CType(settingSelection2, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.Color.Red
        CType(settingSelection2, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.DarkRed
        settingSelection2.FillType = RadarSoft.Common.TFillType.Solid
        GradientColor5.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColor5.Positions = New Single() {0.0!, 1.0!}
        settingSelection2.Gradient = GradientColor5
        GradientColorMarginal4.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColorMarginal4.Offset = New System.Drawing.Point(0, 0)
        GradientColorMarginal4.Positions = New Single() {0.0!, 1.0!}
        settingSelection2.OuterGlow = GradientColorMarginal4
        settingSelection2.Radiuses.LeftBottom = 2
        settingSelection2.Radiuses.LeftTop = 2
        settingSelection2.Radiuses.RightBottom = 2
        settingSelection2.Radiuses.RightTop = 2
        Me.TolapChart1.OLAPChartSettings.SelectionBubbles = settingSelection2
        CType(settingSelection3, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(settingSelection3, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.Black
        settingSelection3.FillType = RadarSoft.Common.TFillType.Solid
        GradientColor6.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColor6.Positions = New Single() {0.0!, 1.0!}
        settingSelection3.Gradient = GradientColor6
        GradientColorMarginal5.Colors = New Color() {System.Drawing.Color.Black, System.Drawing.Color.Transparent}
        GradientColorMarginal5.Offset = New System.Drawing.Point(0, 0)
        GradientColorMarginal5.Positions = New Single() {0.0!, 1.0!}
        settingSelection3.OuterGlow = GradientColorMarginal5
        settingSelection3.Radiuses.LeftBottom = 2
        settingSelection3.Radiuses.LeftTop = 2
        settingSelection3.Radiuses.RightBottom = 2
        settingSelection3.Radiuses.RightTop = 2
        Me.TolapChart1.OLAPChartSettings.SelectionLines = settingSelection3
        CType(chartSettingSeries1, RadarSoft.Common.TSettingsBackAndBorder).Background = System.Drawing.Color.Red
        CType(chartSettingSeries1.Bars, RadarSoft.CommonChart.TChartSettingElement(Of RadarSoft.CommonChart.TColumnView, RadarSoft.CommonChart.TChartBarsStyles)).Pseudo3d = RadarSoft.CommonChart.TChartBarsStyles.None
        CType(chartSettingSeries1.Bars, RadarSoft.CommonChart.TChartSettingElement(Of RadarSoft.CommonChart.TColumnView, RadarSoft.CommonChart.TChartBarsStyles)).View = RadarSoft.CommonChart.TColumnView.Simple
        CType(chartSettingSeries1, RadarSoft.Common.TSettingsBackAndBorder).BorderColor = System.Drawing.Color.Transparent
        CType(chartSettingSeries1.Lines, RadarSoft.CommonChart.TChartSettingElement(Of RadarSoft.CommonChart.TLinesView, RadarSoft.CommonChart.TChartPseudo3dLines)).Pseudo3d = RadarSoft.CommonChart.TChartPseudo3dLines.None
        chartSettingSeries1.Lines.ShowMarker = True
        CType(chartSettingSeries1.Lines, RadarSoft.CommonChart.TChartSettingElement(Of RadarSoft.CommonChart.TLinesView, RadarSoft.CommonChart.TChartPseudo3dLines)).View = RadarSoft.CommonChart.TLinesView.Simple
        CType(chartSettingSeries1.Points, RadarSoft.CommonChart.TChartSettingElement(Of RadarSoft.Common.TMarkerType, RadarSoft.CommonChart.TChartPseudo3dBubbles)).Pseudo3d = RadarSoft.CommonChart.TChartPseudo3dBubbles.None
        CType(chartSettingSeries1.Points, RadarSoft.CommonChart.TChartSettingElement(Of RadarSoft.Common.TMarkerType, RadarSoft.CommonChart.TChartPseudo3dBubbles)).View = RadarSoft.Common.TMarkerType.Star7
        chartSettingSeries1.Points.Width = 8
        Me.TolapChart1.OLAPChartSettings.Series = chartSettingSeries1
        Settings1.Background = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Settings1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Settings1.Decreases = New System.Windows.Forms.Padding(0)
        Settings1.FillType = RadarSoft.Common.TFillType.Solid
        Settings1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings1.Gradient.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        Settings1.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings1.InnerLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings1.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings1.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings1.Lines3D = LinesChart1
        Settings1.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Settings1.OutingLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings1.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings1.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings1.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings1.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings1.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings1.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.AdditionalButtonHide = Settings1
        Settings2.Background = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Settings2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Settings2.Decreases = New System.Windows.Forms.Padding(0)
        Settings2.FillType = RadarSoft.Common.TFillType.Solid
        Settings2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings2.Gradient.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        Settings2.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings2.InnerLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings2.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings2.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings2.Lines3D = LinesChart2
        Settings2.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Settings2.OutingLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings2.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings2.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings2.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings2.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings2.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings2.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.AdditionalButtonShow = Settings2
        Settings3.Background = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Settings3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Settings3.Decreases = New System.Windows.Forms.Padding(0)
        Settings3.FillType = RadarSoft.Common.TFillType.Solid
        Settings3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings3.Gradient.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        Settings3.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings3.InnerLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings3.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings3.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings3.Lines3D = LinesChart3
        Settings3.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Settings3.OutingLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings3.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings3.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings3.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings3.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings3.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings3.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.Control = Settings3
        Settings4.Background = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings4.Decreases = New System.Windows.Forms.Padding(0)
        Settings4.FillType = RadarSoft.Common.TFillType.Solid
        Settings4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings4.Gradient.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        Settings4.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings4.InnerLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings4.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings4.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings4.Lines3D = LinesChart4
        Settings4.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Settings4.OutingLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings4.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings4.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings4.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings4.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings4.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings4.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.MenuToolButton = Settings4
        Settings5.Background = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Settings5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(117, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(240, Byte), Integer))
        Settings5.Decreases = New System.Windows.Forms.Padding(0)
        Settings5.FillType = RadarSoft.Common.TFillType.Gradient
        Settings5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings5.Gradient.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(241, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))}
        Settings5.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings5.InnerLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings5.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings5.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings5.Lines3D = LinesChart5
        Settings5.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Settings5.OutingLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings5.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings5.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings5.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings5.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings5.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings5.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.MenuToolDropDown = Settings5
        Settings6.Background = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Settings6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Settings6.Decreases = New System.Windows.Forms.Padding(0)
        Settings6.FillType = RadarSoft.Common.TFillType.Solid
        Settings6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings6.Gradient.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        Settings6.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings6.InnerLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings6.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings6.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings6.Lines3D = LinesChart6
        Settings6.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Settings6.OutingLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings6.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings6.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings6.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings6.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings6.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings6.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.MenuToolItem = Settings6
        Settings7.Background = System.Drawing.Color.Transparent
        Settings7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(241, Byte), Integer))
        Settings7.Decreases = New System.Windows.Forms.Padding(0)
        Settings7.FillType = RadarSoft.Common.TFillType.Solid
        Settings7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings7.ForeColor = System.Drawing.Color.Transparent
        Settings7.Gradient.Colors = New Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        Settings7.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings7.InnerLight.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings7.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings7.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings7.Lines3D = LinesChart7
        Settings7.Outer = System.Drawing.Color.Transparent
        Settings7.OutingLight.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings7.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings7.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings7.Shadow.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer)), System.Drawing.Color.Transparent}
        Settings7.Shadow.Offset = New System.Drawing.Point(2, 1)
        Settings7.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings7.Shadow.WidthPixel = 1
        Settings7.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.MenuToolItemForImage = Settings7
        Settings8.Background = System.Drawing.SystemColors.Control
        Settings8.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Settings8.Decreases = New System.Windows.Forms.Padding(0)
        Settings8.FillType = RadarSoft.Common.TFillType.Solid
        Settings8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Settings8.ForeColor = System.Drawing.SystemColors.WindowText
        Settings8.Gradient.Colors = New Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Transparent}
        Settings8.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings8.InnerLight.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings8.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings8.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings8.Lines3D = LinesChart8
        Settings8.Outer = System.Drawing.Color.Transparent
        Settings8.OutingLight.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings8.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings8.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings8.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings8.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings8.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings8.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.MenuToolItemUnavailable = Settings8
        Settings9.Background = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Settings9.BorderColor = System.Drawing.Color.FromArgb(CType(CType(117, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(240, Byte), Integer))
        Settings9.Decreases = New System.Windows.Forms.Padding(0)
        Settings9.FillType = RadarSoft.Common.TFillType.Gradient
        Settings9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings9.Gradient.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(243, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(117, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(240, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(247, Byte), Integer))}
        Settings9.Gradient.Positions = New Single() {0.0!, 0.4786325!, 0.4807692!, 1.0!}
        Settings9.InnerLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings9.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings9.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings9.Lines3D = LinesChart9
        Settings9.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Settings9.OutingLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings9.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings9.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings9.Radiuses.RightBottom = 7
        Settings9.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings9.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings9.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings9.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.MenuToolStrip = Settings9
        Settings10.Background = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Settings10.BorderColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Settings10.Decreases = New System.Windows.Forms.Padding(0)
        Settings10.FillType = RadarSoft.Common.TFillType.Solid
        Settings10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Settings10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Settings10.Gradient.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        Settings10.Gradient.Positions = New Single() {0.0!, 1.0!}
        Settings10.InnerLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings10.InnerLight.Offset = New System.Drawing.Point(0, 0)
        Settings10.InnerLight.Positions = New Single() {0.0!, 1.0!}
        Settings10.Lines3D = LinesChart10
        Settings10.Outer = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Settings10.OutingLight.Colors = New Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        Settings10.OutingLight.Offset = New System.Drawing.Point(0, 0)
        Settings10.OutingLight.Positions = New Single() {0.0!, 1.0!}
        Settings10.Shadow.Colors = New Color() {System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Settings10.Shadow.Offset = New System.Drawing.Point(0, 0)
        Settings10.Shadow.Positions = New Single() {0.0!, 1.0!}
        Settings10.TextGap = New System.Windows.Forms.Padding(2)
        Me.TolapChart1.OLAPControlSettings.TrackBar = Settings10
    End Sub

#End Region

End Class
