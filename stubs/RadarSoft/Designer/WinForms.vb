' Stand-in for RadarSoft's library (not the real product): the settings objects of the grid and the
' chart that frmMain's designer sets (grid, pivot, toolbar, docking and export settings). Plain
' holders of what is set; only the members that the designer and the export settings code use.
Imports System.Drawing
Imports RadarSoft.Common

Namespace RadarSoft.WinForms

    Public Enum TAutoSizeCellsMode
        None
    End Enum

    ''' <summary>What a grid or chart shares with the designer: its pivot appearance and grid settings.</summary>
    Public Interface TOLAPControlGeneral(Of TPivotAppearance, TGridSettings, TControlSettings)
        ReadOnly Property OLAPPivotAppearance As TPivotAppearance
        ReadOnly Property OLAPGridSettings As TGridSettings
    End Interface

    Public Class TOLAPGridBaseSettings
        Inherits TSettingsBackAndBorder
        Public Property AllowSelectionInfo As Boolean
        Public Property AllowSelectionInfoAverage As Boolean
        Public Property AllowSelectionInfoCount As Boolean
        Public Property AllowSelectionInfoMaximum As Boolean
        Public Property AllowSelectionInfoMinimum As Boolean
        Public Property AllowSelectionInfoSum As Boolean
        Public Property ButtonFiltered As Image
        Public Property ButtonFilteredFocused As Image
        Public Property ButtonNotFiltered As Image
        Public Property ButtonNotFilteredFocused As Image
        Public Property CellData As TSettings
        Public Property CellDataTotal As TSettings
        Public Property CellGroupSettings As TSettings
        Public Property CellLevel As TSettings
        Public Property CellMember As TSettings
        Public Property CellMemberTotal As TSettings
        Public Property Collapsed As Image
        Public Property DragColor As Color
        Public Property DrillingHotKeys As Keys
        Public Property FocusedBoundColor As Color
        Public Property FormatStringSelectionInfo As String
        Public Property LineColor As Color
        Public Property MouseOver As TSettingsSelect
        Public Property MouseOverCellLevel As TSettingsSelect
        Public Property MouseOverCellMember As TSettingsSelect
        Public Property NextHier As Image
        Public Property NextLevel As Image
        Public Property ParentChild As Image
        Public Property SelectedColor As Color
        Public Property SmoothScroll As Boolean
        Public Property ViewUnderMouseData As TSettingsSelect
    End Class

    Public Class TOLAPPivotAppearance
        Public Property PivotHierarchyItem As TSettings
        Public Property PivotList As TSettings
        Public Property PivotMeasureItem As TSettings
        Public Property PivotMeasurePosition As TSettings
        Public Property ShowDragDropTarget As Boolean
        Public Property TreeQuickSearch As Boolean
        Public Property ViewDestinationDrag As New TSettingsSelect
        Public Property ViewNearMouse As New TSettingsSelect
        Public Property ViewSeriesUnderMouse As New TSettingsSelect
    End Class

    ''' <summary>The toolbar and its menus.</summary>
    Public Class TOLAPControlSettings
        Public Property AdditionalButtonHide As TSettings
        Public Property AdditionalButtonShow As TSettings
        Public Property Control As TSettings
        Public Property MenuToolButton As TSettings
        Public Property MenuToolDropDown As TSettings
        Public Property MenuToolItem As TSettings
        Public Property MenuToolItemForImage As TSettings
        Public Property MenuToolItemUnavailable As TSettings
        Public Property MenuToolStrip As TSettings
        Public Property TrackBar As TSettings
        Public Property TrackBarSlider As TSettings
        Public Property ViewToolItemUnderMouse As New TSettingsSelect
    End Class

    ''' <summary>The docking panels (toolbox, structure tree) around the grid or chart.</summary>
    Public Class TOLAPDockSettings
        Public Property DocActive As TDockPanelDocSettings
        Public Property DocInactive As TDockPanelDocSettings
        Public Property FloatWindow As TSettings
        Public Property MainBack As TSettings
        Public Property MouseOverView As New TSettings
        Public Property PaneCaptionActive As TDockPanelCaptionSettings
        Public Property PaneCaptionInactive As TDockPanelCaptionSettings
        Public Property PaneStrip As TDockPanelStripSettings
        Public Property Splitter As TSettings
        Public Property TabActive As TDockPanelTabSettings
        Public Property TabInactive As TDockPanelTabSettings
        Public Property ToolButton As TDockPanelHideButtonSettings
    End Class

    ''' <summary>Export and print settings; frmMain keeps them in the registry between runs.</summary>
    Public Class TOLAPExport
        Public Property Encoding As System.Text.Encoding
        Public Property Options As New TOLAPExportOptions
        Public Property OptionsPDF As New TOLAPExportOptionsPDF
        Public Property OptionsXLS As New TOLAPExportOptionsXLS
        Public Property Skin As TSkinType
    End Class

    Public Class TOLAPExportOptions
        Public Property Author As String
        Public Property Title As String
        Public Property PageOrientation As Integer
        Public Property PageBreakeMode As Integer
        Public Property PagePadding As Padding
        Public Property PrintColCaptions As Boolean
        Public Property PrintRowCaptions As Boolean
        Public Property Unit As Integer
        Public Property CellCaptionView As New TTextFormat
        Public Property CellDataTotalView As New TTextFormat
        Public Property CellDataView As New TTextFormat
        Public Property CellGroupView As New TTextFormat
        Public Property CellMemberTotalView As New TTextFormat
        Public Property CellMemberView As New TTextFormat
        Public Property ModificatorContainer As New TSettings
        Public Property ModificatorCustom As New TSettings
        Public Property ModificatorHierarchy As New TSettings
        Public Property ModificatorItem As New TSettings
        Public Property ModificatorMeasure As New TSettings
        Public Property ModificatorSeparator As New TSettings
    End Class

    Public Class TOLAPExportOptionsPDF
        Public Property DateFormat As New TTextFormat
        Public Property Header As New TTextFormat
        Public Property PageNumber As New TTextFormat
    End Class

    Public Class TOLAPExportOptionsXLS
        Public Property NumberFormat As String
        Public Property PercentFormat As String
    End Class

End Namespace

Namespace RadarSoft.WinForms.GridChart

    Public Class TOLAPPivotAppearanceChart
        Inherits TOLAPPivotAppearance
        Public Property ModificatorContainer As TSettings
        Public Property ModificatorContainers As TSettings
        Public Property ModificatorCustom As TSettings
        Public Property ModificatorItem As TSettings
        Public Property PivotMeasure As TSettings
        Public Property PivotMeasureGroup As TSettings
        Public Property PivotMeasureGroupCreator As TSettings
    End Class

    Public Class TOLAPGridSettingsChart
        Inherits TOLAPGridBaseSettings
        Public Property AutoSizeCellsMode As TAutoSizeCellsMode
    End Class

    Public Class TOLAPControlSettingsChart
        Inherits TOLAPControlSettings
        Public Property ZoomFrame As TSettings
        Public Property ZoomLabel As TSettings
        Public Property ZoomMarker As TSettings
        Public Property ZoomMin As TSettings
        Public Property ZoomNormal As TSettings
        Public Property ZoomPanel As TSettings
        Public Property ZoomSpace As TSettings
    End Class

End Namespace
