' Stand-in for the ProgBarPlus progress bar control: a plain bar that draws Value between Min and Max.
' The designer's styling properties (blend, hatch, corners, cylon, focal points) are kept but not drawn.
Imports System.Drawing.Drawing2D

Namespace ZenneRix

    Public Class ProgBarPlus
        Inherits Control

        Public Enum eBarStyle
            Solid
            LinearGradient
        End Enum

        Public Enum eBarType
            Bar
            SLIDER
        End Enum

        Private mValue As Integer
        Private mMin As Integer
        Private mMax As Integer = 100

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Value As Integer
            Get
                Return mValue
            End Get
            Set(value As Integer)
                mValue = value
                Invalidate()
            End Set
        End Property

        Public Property Min As Integer
            Get
                Return mMin
            End Get
            Set(value As Integer)
                mMin = value
                Invalidate()
            End Set
        End Property

        Public Property Max As Integer
            Get
                Return mMax
            End Get
            Set(value As Integer)
                mMax = value
                Invalidate()
            End Set
        End Property

        Public Property BarColorBlend As cBlendItems
        Public Property BarColorSolid As Color = Color.MediumBlue
        Public Property BarColorSolidB As Color = Color.White
        Public Property BarLengthValue As Short
        Public Property BarPadding As Padding
        Public Property BarStyleFill As eBarStyle
        Public Property BarStyleHatch As HatchStyle
        Public Property BarStyleLinear As LinearGradientMode
        Public Property BarStyleTexture As Image
        Public Property BarType As eBarType
        Public Property BorderWidth As Short
        Public ReadOnly Property Corners As New cCorners
        Public Property CylonInterval As Short
        Public Property CylonMove As Single
        Public Property CylonRun As Boolean
        Public Property FocalPoints As cFocalPoints
        Public Property ShapeTextFont As Font

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(BarColorSolidB)
            If mMax <= mMin Then Return
            Dim fraction As Double = Math.Max(0, Math.Min(1, (mValue - mMin) / CDbl(mMax - mMin)))
            Dim width As Integer = CInt(ClientSize.Width * fraction)
            If width <= 0 OrElse ClientSize.Height <= 0 Then Return
            Dim rect As New Rectangle(0, 0, width, ClientSize.Height)
            If BarStyleFill = eBarStyle.LinearGradient AndAlso BarColorBlend IsNot Nothing AndAlso BarColorBlend.iColor IsNot Nothing AndAlso BarColorBlend.iColor.Length > 1 Then
                Using brush As New LinearGradientBrush(rect, BarColorBlend.iColor(0), BarColorBlend.iColor(BarColorBlend.iColor.Length - 1), BarStyleLinear)
                    e.Graphics.FillRectangle(brush, rect)
                End Using
            Else
                Using brush As New SolidBrush(BarColorSolid)
                    e.Graphics.FillRectangle(brush, rect)
                End Using
            End If
        End Sub

    End Class

    Public Class cBlendItems
        Public Property iColor As Color()
        Public Property iPoint As Single()
    End Class

    Public Class cFocalPoints
        Public Property CenterPoint As PointF
        Public Property FocusScales As PointF
    End Class

    Public Class cCorners
        Public Property All As Short
        Public Property LowerLeft As Short
        Public Property LowerRight As Short
        Public Property UpperLeft As Short
        Public Property UpperRight As Short
    End Class

End Namespace
