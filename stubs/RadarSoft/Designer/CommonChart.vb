' Stand-in for RadarSoft's library (not the real product): the chart's appearance settings that
' frmMain's designer sets. Plain holders of what is set; only the members and enum values that the
' designer uses.
Imports System.Drawing
Imports RadarSoft.Common

Namespace RadarSoft.CommonChart

    Public Enum TPaletteKind
        Flat
    End Enum

    Public Enum TChartView
        None
    End Enum

    Public Enum TColumnView
        Simple
    End Enum

    Public Enum TLinesView
        Simple
    End Enum

    Public Enum TChartBarsStyles
        None
    End Enum

    Public Enum TChartPseudo3dLines
        None
    End Enum

    Public Enum TChartPseudo3dBubbles
        None
    End Enum

    Public Class TSettingLine
        Public Property Color As Color
        Public Property DashStyle As System.Drawing.Drawing2D.DashStyle
        Public Property Show As Boolean
    End Class

    Public Class TSettingDirectedArbitrary
        Inherits TTextFormat
        Public Property TextAngle As Integer
    End Class

    Public Class TSettingSelection
        Inherits TSettingsBackAndBorder
        Public Property FillType As TFillType
        Public Property Gradient As New TGradientColor
        Public Property OuterGlow As New TGradientColorMarginal
        Public Property Radiuses As New TRadiuses
    End Class

    Public Class TChartSettingAllBars
        Public Property ColumnWidth As Integer
        Public Property LeftMargin As Integer
        Public Property Margin As Integer
        Public Property RightMargin As Integer
    End Class

    Public Class TChartSettingLayer
        Public Property AllBars As New TChartSettingAllBars
        Public Property ChartView As TChartView
    End Class

    Public Class TChartSettingModifiers
        Public Property CountRange As Integer
        Public Property Max As Single
        Public Property Min As Single
    End Class

    ''' <summary>How one kind of series (bars, lines, points) is drawn.</summary>
    Public Class TChartSettingElement(Of TView, TPseudo3d)
        Public Property View As TView
        Public Property Pseudo3d As TPseudo3d
        Public Property ShowMarker As Boolean
        Public Property Width As Integer
    End Class

    Public Class TChartSettingSeries
        Inherits TSettingsBackAndBorder
        Public Property Bars As New TChartSettingElement(Of TColumnView, TChartBarsStyles)
        Public Property Lines As New TChartSettingElement(Of TLinesView, TChartPseudo3dLines)
        Public Property Points As New TChartSettingElement(Of TMarkerType, TChartPseudo3dBubbles)
    End Class

    Public Class TChartSettingAxis
        Inherits TSettingsBackAndBorder
        Public Property Label As New TSettingDirectedArbitrary
        Public Property TitleShow As TShowMode
    End Class

    ''' <summary>The plotting area.</summary>
    Public Class TChartSettingArea
        Inherits TSettingsBackAndBorder
        Public Property FillType As TFillType
        Public Property Gradient As New TGradientColor
        Public Property HatchHorizontal As New TSettingLine
        Public Property HatchVertical As New TSettingLine
        Public Property InterlaceColor As Color
        Public Property LayerSettings As New TChartSettingLayer
        Public Property PaletteType As TPaletteKind
        Public Property Shadow As New TGradientColorMarginal
        Public Property ShowShadow As Boolean
        Public Property ZeroLine As New TSettingLine
    End Class

    Public Class TChartSettings
        Inherits TSettingsBackAndBorder
        Public Property AxisX As New TChartSettingAxis
        Public Property AxisY As New TChartSettingAxis
        Public Property Chart As New TChartSettingArea
        Public Property CrossAppearance As New TSettingLine
        Public Property FillType As TFillType
        Public Property Gradient As New TGradientColor
        Public Property ModifiersSettings As New TChartSettingModifiers
        Public Property Selection As New TSettingSelection
        Public Property SelectionBars As New TSettingSelection
        Public Property SelectionBubbles As New TSettingSelection
        Public Property SelectionLines As New TSettingSelection
        Public Property Series As New TChartSettingSeries
    End Class

End Namespace
