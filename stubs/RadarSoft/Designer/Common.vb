' Stand-in for RadarSoft's library (not the real product): the appearance settings that frmMain's
' designer sets on the grid, the chart and their docking panels. Plain holders of what is set;
' only the members and enum values that the designer uses.
Imports System.Drawing

Namespace RadarSoft.Common

    Public Enum TFillType
        [Default]
        None
        Solid
        Gradient
        GradientLine
        Gradient_VerticalMiddle
        TwoColor
    End Enum

    Public Enum TSelectMode
        Item
        Cell
        NevBorderLines
    End Enum

    Public Enum TShowMode
        Show
    End Enum

    Public Enum TImagePosition
        Right
        Bottom
    End Enum

    Public Enum TSkinType
        None
    End Enum

    Public Enum TMarkerType
        Star7
    End Enum

    Public Class TLines3D
    End Class

    Public Class TGradientColor
        Public Property Colors As Color()
        Public Property Positions As Single()
    End Class

    Public Class TGradientColorMarginal
        Inherits TGradientColor
        Public Property Offset As Point
        Public Property WidthPixel As Integer
    End Class

    Public Class TRadiuses
        Public Property LeftTop As Integer
        Public Property RightTop As Integer
        Public Property LeftBottom As Integer
        Public Property RightBottom As Integer
    End Class

    Public Class TSettingsBackAndBorder
        Public Property Background As Color
        Public Property BorderColor As Color
    End Class

    Public Class TTextFormat
        Inherits TSettingsBackAndBorder
        Public Property AlignLine As StringAlignment
        Public Property AlignText As StringAlignment
        Public Property Font As Font
        Public Property ForeColor As Color
    End Class

    Public Class TSettings
        Inherits TTextFormat
        Public Property AllowHyphernation As Boolean
        Public Property Decreases As Padding
        Public Property FillType As TFillType
        Public Property Gradient As New TGradientColor
        Public Property ImagePosition As TImagePosition
        Public Property InnerLight As New TGradientColorMarginal
        Public Property Lines3D As New TLines3D
        Public Property Outer As Color
        Public Property OutingLight As New TGradientColorMarginal
        Public Property Radiuses As New TRadiuses
        Public Property Shadow As New TGradientColorMarginal
        Public Property TextGap As Padding
    End Class

    Public Class TSettingsSelect
        Inherits TSettings
        Public Property SelectMode As TSelectMode
    End Class

    Public Class TDockPanelCaptionSettings
        Inherits TSettings
        Public Property LeftPadding As Integer
        Public Property TopPadding As Integer
        Public Property RightPadding As Integer
        Public Property BottomPadding As Integer
    End Class

    Public Class TDockPanelDocSettings
        Inherits TSettings
    End Class

    Public Class TDockPanelStripSettings
        Inherits TSettings
    End Class

    Public Class TDockPanelTabSettings
        Inherits TSettings
    End Class

    Public Class TDockPanelHideButtonSettings
        Inherits TSettings
    End Class

End Namespace
