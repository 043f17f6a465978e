' Stand-in for RadarSoft's library (not the real product): the grid's appearance members that
' frmMain's designer sets, plain holders of what is set. The grid's working part is in other files.
Imports RadarSoft.Common

Namespace RadarSoft.WinForms.Grid

    Partial Public Class TOLAPGrid

        Public Property AllowEndUserDocking As Boolean
        Public Property AllowEndUserSplitting As Boolean
        Public Property DeserializeDockContent As Object
        Public Property Skin As TSkinType
        Public Property OLAPControlSettings As New TOLAPControlSettings
        Public Property OLAPDockSettings As New TOLAPDockSettings
        Public Property OLAPExport As New TOLAPExport
        Public Property OLAPGridSettings As New TOLAPGridBaseSettings
        Public Property OLAPPivotAppearance As New TOLAPPivotAppearance

    End Class

End Namespace
