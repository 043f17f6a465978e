' Restores the print and export settings of the OLAP grid and chart controls from stored values,
' and wires toolbar and menu clicks to form methods defined elsewhere in frmMain.
' ReadSettingsFromRegistry reads the grid settings through ReadGridSettings and the chart settings
' through ReadChartSettings, so the two controls keep independent copies of the same set of keys.
' The click handlers hold no logic of their own and simply pass control to the form's file, reset
' and synchronise routines. The standard designer Dispose override releases the form's component
' container.
#Region "Imports"

Imports RadarSoft.WinForms.Grid
Imports RadarSoft.Common
Imports RadarSoft.WinForms
Imports RadarSoft.WinForms.GridChart

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "Load methods"


    ''' <summary>
    ''' Copies each stored export setting onto TolapGrid1 and then onto TolapChart1, converting the
    ''' stored text to the type each property expects. Numbers go through CInt, flags through CBool,
    ''' colours through CInt and then Color.FromArgb, and fonts through GetFontFromString.
    ''' </summary>
    Private Sub ReadSettingsFromRegistry()
        ' With Resume Next in force, a failed read or conversion skips only the statement it
        ' occurs in. That property keeps its previous value and loading carries on with the next
        ' line, so one bad entry never stops the rest from loading.
        On Error Resume Next

        ' Only the grid key under HKEY_CURRENT_USER is checked here. When it is missing,
        ' SaveSettingsToRegistry runs before any read, and the existence of a separate chart key
        ' is never tested.
        If Not mRegistry.KeyExists(Microsoft.Win32.RegistryHive.CurrentUser, "Software\PeldeNor\OSS\GridSettings") Then
            SaveSettingsToRegistry()
        End If

        With TolapGrid1

            ' Enumeration-like options such as Skin, PageOrientation, PageBreakeMode and Unit are
            ' kept as integers and converted back with CInt. Text that is not numeric raises an
            ' error, which is skipped, so the property keeps its old value.
            .OLAPExport.Skin = CInt(ReadGridSettings("Skin"))

            ' Author and Title are plain strings, so they are assigned with no conversion.
            .OLAPExport.Options.Author = ReadGridSettings("Author")
            .OLAPExport.Options.Title = ReadGridSettings("Title")


            .OLAPExport.Options.PageOrientation = CInt(ReadGridSettings("PageOrientation"))
            .OLAPExport.Options.PageBreakeMode = CInt(ReadGridSettings("PageBreakeMode"))

            ' CBool accepts text such as "True" and "False" or numeric text, where "0" gives False
            ' and any other number gives True. Any other text raises an error and is skipped.
            .OLAPExport.Options.PrintColCaptions = CBool(ReadGridSettings("PrintColCaptions"))
            .OLAPExport.Options.PrintRowCaptions = CBool(ReadGridSettings("PrintRowCaptions"))

            .OLAPExport.Options.Unit = CInt(ReadGridSettings("Unit"))

            ' Six cell views follow: caption, data total, data, group, member total and member.
            ' Each reads the same six properties, using keys of the form "ViewName.Property", and
            ' the chart block below repeats the same key list.
            .OLAPExport.Options.CellCaptionView.AlignLine = CInt(ReadGridSettings("CellCaptionView.AlignLine"))
            .OLAPExport.Options.CellCaptionView.AlignText = CInt(ReadGridSettings("CellCaptionView.AlignText"))
            ' Colours are stored as one signed 32-bit ARGB integer. For example, opaque red is
            ' &HFFFF0000, which is stored as -65536; CInt gives back -65536, and Color.FromArgb
            ' unpacks it to A=255, R=255, G=0, B=0.
            .OLAPExport.Options.CellCaptionView.Background = Color.FromArgb(CInt(ReadGridSettings("CellCaptionView.Background")))
            .OLAPExport.Options.CellCaptionView.BorderColor = Color.FromArgb(CInt(ReadGridSettings("CellCaptionView.BorderColor")))
            ' GetFontFromString turns the stored font text into a Font object. If it throws, the
            ' view keeps the font it already had.
            .OLAPExport.Options.CellCaptionView.Font = GetFontFromString(ReadGridSettings("CellCaptionView.font"))
            .OLAPExport.Options.CellCaptionView.ForeColor = Color.FromArgb(CInt(ReadGridSettings("CellCaptionView.ForeColor")))

            .OLAPExport.Options.CellDataTotalView.AlignLine = CInt(ReadGridSettings("CellDataTotalView.AlignLine"))
            .OLAPExport.Options.CellDataTotalView.AlignText = CInt(ReadGridSettings("CellDataTotalView.AlignText"))
            .OLAPExport.Options.CellDataTotalView.Background = Color.FromArgb(CInt(ReadGridSettings("CellDataTotalView.Background")))
            .OLAPExport.Options.CellDataTotalView.BorderColor = Color.FromArgb(CInt(ReadGridSettings("CellDataTotalView.BorderColor")))
            .OLAPExport.Options.CellDataTotalView.Font = GetFontFromString(ReadGridSettings("CellDataTotalView.Font"))
            .OLAPExport.Options.CellDataTotalView.ForeColor = Color.FromArgb(CInt(ReadGridSettings("CellDataTotalView.ForeColor")))

            .OLAPExport.Options.CellDataView.AlignLine = CInt(ReadGridSettings("CellDataView.AlignLine"))
            .OLAPExport.Options.CellDataView.AlignText = CInt(ReadGridSettings("CellDataView.AlignText"))
            .OLAPExport.Options.CellDataView.Background = Color.FromArgb(CInt(ReadGridSettings("CellDataView.Background")))
            .OLAPExport.Options.CellDataView.BorderColor = Color.FromArgb(CInt(ReadGridSettings("CellDataView.BorderColor")))
            .OLAPExport.Options.CellDataView.Font = GetFontFromString(ReadGridSettings("CellDataView.Font"))
            .OLAPExport.Options.CellDataView.ForeColor = Color.FromArgb(CInt(ReadGridSettings("CellDataView.ForeColor")))

            .OLAPExport.Options.CellGroupView.AlignLine = CInt(ReadGridSettings("CellGroupView.AlignLine"))
            .OLAPExport.Options.CellGroupView.AlignText = CInt(ReadGridSettings("CellGroupView.AlignText"))
            .OLAPExport.Options.CellGroupView.Background = Color.FromArgb(CInt(ReadGridSettings("CellGroupView.Background")))
            .OLAPExport.Options.CellGroupView.BorderColor = Color.FromArgb(CInt(ReadGridSettings("CellGroupView.BorderColor")))
            .OLAPExport.Options.CellGroupView.Font = GetFontFromString(ReadGridSettings("CellGroupView.Font"))
            .OLAPExport.Options.CellGroupView.ForeColor = Color.FromArgb(CInt(ReadGridSettings("CellGroupView.ForeColor")))

            .OLAPExport.Options.CellMemberTotalView.AlignLine = CInt(ReadGridSettings("CellMemberTotalView.AlignLine"))
            .OLAPExport.Options.CellMemberTotalView.AlignText = CInt(ReadGridSettings("CellMemberTotalView.AlignText"))
            .OLAPExport.Options.CellMemberTotalView.Background = Color.FromArgb(CInt(ReadGridSettings("CellMemberTotalView.Background")))
            .OLAPExport.Options.CellMemberTotalView.BorderColor = Color.FromArgb(CInt(ReadGridSettings("CellMemberTotalView.BorderColor")))
            .OLAPExport.Options.CellMemberTotalView.Font = GetFontFromString(ReadGridSettings("CellMemberTotalView.Font"))
            .OLAPExport.Options.CellMemberTotalView.ForeColor = Color.FromArgb(CInt(ReadGridSettings("CellMemberTotalView.ForeColor")))

            .OLAPExport.Options.CellMemberView.AlignLine = CInt(ReadGridSettings("CellMemberView.AlignLine"))
            .OLAPExport.Options.CellMemberView.AlignText = CInt(ReadGridSettings("CellMemberView.AlignText"))
            .OLAPExport.Options.CellMemberView.Background = Color.FromArgb(CInt(ReadGridSettings("CellMemberView.Background")))
            .OLAPExport.Options.CellMemberView.BorderColor = Color.FromArgb(CInt(ReadGridSettings("CellMemberView.BorderColor")))
            .OLAPExport.Options.CellMemberView.Font = GetFontFromString(ReadGridSettings("CellMemberView.Font"))
            .OLAPExport.Options.CellMemberView.ForeColor = Color.FromArgb(CInt(ReadGridSettings("CellMemberView.ForeColor")))


        End With

        ' Same layout and key names as the grid block, but read through ReadChartSettings. The
        ' chart's export options can therefore differ from the grid's, and a failure in one block
        ' does not affect the other.
        With TolapChart1
            .OLAPExport.Skin = CInt(ReadChartSettings("Skin"))

            .OLAPExport.Options.Author = ReadChartSettings("Author")
            .OLAPExport.Options.Title = ReadChartSettings("Title")

            .OLAPExport.Options.PageOrientation = CInt(ReadChartSettings("PageOrientation"))
            .OLAPExport.Options.PageBreakeMode = CInt(ReadChartSettings("PageBreakeMode"))

            .OLAPExport.Options.PrintColCaptions = CBool(ReadChartSettings("PrintColCaptions"))
            .OLAPExport.Options.PrintRowCaptions = CBool(ReadChartSettings("PrintRowCaptions"))

            .OLAPExport.Options.Unit = CInt(ReadChartSettings("Unit"))

            .OLAPExport.Options.CellCaptionView.AlignLine = CInt(ReadChartSettings("CellCaptionView.AlignLine"))
            .OLAPExport.Options.CellCaptionView.AlignText = CInt(ReadChartSettings("CellCaptionView.AlignText"))
            .OLAPExport.Options.CellCaptionView.Background = Color.FromArgb(CInt(ReadChartSettings("CellCaptionView.Background")))
            .OLAPExport.Options.CellCaptionView.BorderColor = Color.FromArgb(CInt(ReadChartSettings("CellCaptionView.BorderColor")))
            .OLAPExport.Options.CellCaptionView.Font = GetFontFromString(ReadChartSettings("CellCaptionView.font"))
            .OLAPExport.Options.CellCaptionView.ForeColor = Color.FromArgb(CInt(ReadChartSettings("CellCaptionView.ForeColor")))

            .OLAPExport.Options.CellDataTotalView.AlignLine = CInt(ReadChartSettings("CellDataTotalView.AlignLine"))
            .OLAPExport.Options.CellDataTotalView.AlignText = CInt(ReadChartSettings("CellDataTotalView.AlignText"))
            .OLAPExport.Options.CellDataTotalView.Background = Color.FromArgb(CInt(ReadChartSettings("CellDataTotalView.Background")))
            .OLAPExport.Options.CellDataTotalView.BorderColor = Color.FromArgb(CInt(ReadChartSettings("CellDataTotalView.BorderColor")))
            .OLAPExport.Options.CellDataTotalView.Font = GetFontFromString(ReadChartSettings("CellDataTotalView.Font"))
            .OLAPExport.Options.CellDataTotalView.ForeColor = Color.FromArgb(CInt(ReadChartSettings("CellDataTotalView.ForeColor")))

            .OLAPExport.Options.CellDataView.AlignLine = CInt(ReadChartSettings("CellDataView.AlignLine"))
            .OLAPExport.Options.CellDataView.AlignText = CInt(ReadChartSettings("CellDataView.AlignText"))
            .OLAPExport.Options.CellDataView.Background = Color.FromArgb(CInt(ReadChartSettings("CellDataView.Background")))
            .OLAPExport.Options.CellDataView.BorderColor = Color.FromArgb(CInt(ReadChartSettings("CellDataView.BorderColor")))
            .OLAPExport.Options.CellDataView.Font = GetFontFromString(ReadChartSettings("CellDataView.Font"))
            .OLAPExport.Options.CellDataView.ForeColor = Color.FromArgb(CInt(ReadChartSettings("CellDataView.ForeColor")))

            .OLAPExport.Options.CellGroupView.AlignLine = CInt(ReadChartSettings("CellGroupView.AlignLine"))
            .OLAPExport.Options.CellGroupView.AlignText = CInt(ReadChartSettings("CellGroupView.AlignText"))
            .OLAPExport.Options.CellGroupView.Background = Color.FromArgb(CInt(ReadChartSettings("CellGroupView.Background")))
            .OLAPExport.Options.CellGroupView.BorderColor = Color.FromArgb(CInt(ReadChartSettings("CellGroupView.BorderColor")))
            .OLAPExport.Options.CellGroupView.Font = GetFontFromString(ReadChartSettings("CellGroupView.Font"))
            .OLAPExport.Options.CellGroupView.ForeColor = Color.FromArgb(CInt(ReadChartSettings("CellGroupView.ForeColor")))

            .OLAPExport.Options.CellMemberTotalView.AlignLine = CInt(ReadChartSettings("CellMemberTotalView.AlignLine"))
            .OLAPExport.Options.CellMemberTotalView.AlignText = CInt(ReadChartSettings("CellMemberTotalView.AlignText"))
            .OLAPExport.Options.CellMemberTotalView.Background = Color.FromArgb(CInt(ReadChartSettings("CellMemberTotalView.Background")))
            .OLAPExport.Options.CellMemberTotalView.BorderColor = Color.FromArgb(CInt(ReadChartSettings("CellMemberTotalView.BorderColor")))
            .OLAPExport.Options.CellMemberTotalView.Font = GetFontFromString(ReadChartSettings("CellMemberTotalView.Font"))
            .OLAPExport.Options.CellMemberTotalView.ForeColor = Color.FromArgb(CInt(ReadChartSettings("CellMemberTotalView.ForeColor")))

            .OLAPExport.Options.CellMemberView.AlignLine = CInt(ReadChartSettings("CellMemberView.AlignLine"))
            .OLAPExport.Options.CellMemberView.AlignText = CInt(ReadChartSettings("CellMemberView.AlignText"))
            .OLAPExport.Options.CellMemberView.Background = Color.FromArgb(CInt(ReadChartSettings("CellMemberView.Background")))
            .OLAPExport.Options.CellMemberView.BorderColor = Color.FromArgb(CInt(ReadChartSettings("CellMemberView.BorderColor")))
            .OLAPExport.Options.CellMemberView.Font = GetFontFromString(ReadChartSettings("CellMemberView.Font"))
            .OLAPExport.Options.CellMemberView.ForeColor = Color.FromArgb(CInt(ReadChartSettings("CellMemberView.ForeColor")))

        End With

        ' Resets the Err object, so an error swallowed on the last failing line is not left for
        ' code that checks Err after this call returns.
        Err.Clear()
    End Sub

#End Region

#Region "Lots of toolbar buttons"
    'load schema
    Private Sub tsOpenSchema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOpenSchema.Click

        ' The schema button does nothing itself and hands the work to ShowOpenOfflineCubeFile,
        ' passing an empty path argument.
        ShowOpenOfflineCubeFile("")
    End Sub
    'load grid view config file
    Private Sub tsOpenView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOpenView.Click

        ' Opening a saved grid view is done entirely by ShowOpenReportViewFromFile, which takes no
        ' arguments.
        ShowOpenReportViewFromFile()
    End Sub
    'save grid view into file
    Private Sub tsSaveView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSaveView.Click
        ' The toolbar save button passes an empty path, whereas the menu item below passes
        ' strCurrentActiveViewPath. That argument is the only difference between the two ways of
        ' saving.
        SaveOLAPViewFile("")

    End Sub

    ''' <summary>
    ''' The reset button calls EmptyGridChartReset and passes no state of its own.
    ''' </summary>
    Private Sub tsResetChartGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsResetChartGrid.Click

        EmptyGridChartReset()

    End Sub

    ''' <summary>
    ''' The sync button calls SynchronizeView, so changing how grid and chart are kept in step is
    ''' done there rather than here.
    ''' </summary>
    Private Sub tsSyncChartGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSyncChartGrid.Click

        SynchronizeView()
    End Sub

    ''' <summary>
    ''' The menu save routes through the same SaveOLAPViewFile as the toolbar button.
    ''' </summary>
    Private Sub SaveOLAPViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveOLAPViewToolStripMenuItem.Click

        ' Passes the form field that holds the path of the view currently in use, so the save can
        ' target that file.
        SaveOLAPViewFile(strCurrentActiveViewPath)

    End Sub


#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form.Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose call, when disposing is
            ' True, and only if the designer created a components container. On the finalizer
            ' path, disposing is False and these objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Always reached, so the base class can free its window handle and its other resources
            ' whatever happened above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
