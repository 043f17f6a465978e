' Stand-in for RadarSoft's library (not the real product): the chart's appearance members that
' frmMain's designer sets, plain holders of what is set. The chart's working part is in other files.
Imports RadarSoft.Common
Imports RadarSoft.CommonChart

Namespace RadarSoft.WinForms.GridChart

    Partial Public Class TOLAPChart
        Implements TOLAPControlGeneral(Of TOLAPPivotAppearanceChart, TOLAPGridSettingsChart, TOLAPControlSettingsChart)

        Public Property AllowEndUserDocking As Boolean
        Public Property AllowEndUserSplitting As Boolean
        Public Property CurrencyFormatString As String
        Public Property DeserializeDockContent As Object
        Public Property EmptyCellString As String
        Public Property Skin As TSkinType
        Public Property OLAPChartSettings As New TChartSettings
        Public Property OLAPControlSettings As New TOLAPControlSettingsChart
        Public Property OLAPDockSettings As New TOLAPDockSettings
        Public Property OLAPExport As New TOLAPExport
        Public ReadOnly Property OLAPGridSettings As New TOLAPGridSettingsChart Implements TOLAPControlGeneral(Of TOLAPPivotAppearanceChart, TOLAPGridSettingsChart, TOLAPControlSettingsChart).OLAPGridSettings
        Public ReadOnly Property OLAPPivotAppearance As New TOLAPPivotAppearanceChart Implements TOLAPControlGeneral(Of TOLAPPivotAppearanceChart, TOLAPGridSettingsChart, TOLAPControlSettingsChart).OLAPPivotAppearance

    End Class

End Namespace
