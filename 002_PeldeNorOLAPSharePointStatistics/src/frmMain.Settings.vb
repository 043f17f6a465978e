Imports Microsoft.Win32

' The part of frmMain that keeps the grid's and the chart's export settings in the registry:
' SaveSettingsToRegistry writes them at closing under the value names that
' ReadSettingsFromRegistry reads back through ReadGridSettings and ReadChartSettings.
Partial Public Class frmMain

    Private Shared ReadOnly strExportViews() As String = {"CellCaptionView", "CellDataTotalView", "CellDataView", "CellGroupView", "CellMemberTotalView", "CellMemberView"}

    ''' <summary>
    ''' Stores the export settings of the grid under GridSettings and those of the chart under
    ''' ChartSettings. A setting that cannot be read or written is skipped.
    ''' </summary>
    Private Sub SaveSettingsToRegistry()
        On Error Resume Next
        SaveExportSettings(TolapGrid1.OLAPExport, AddressOf WriteGridSettings)
        SaveExportSettings(TolapChart1.OLAPExport, AddressOf WriteChartSettings)
        Err.Clear()
    End Sub

    Private Sub SaveExportSettings(ByVal oExport As Object, ByVal subWrite As Action(Of String, String))
        On Error Resume Next
        subWrite("Skin", CInt(oExport.Skin))
        With oExport.Options
            subWrite("Author", "" & .Author)
            subWrite("Title", "" & .Title)
            subWrite("PageOrientation", CInt(.PageOrientation))
            subWrite("PageBreakeMode", CInt(.PageBreakeMode))
            subWrite("PrintColCaptions", CBool(.PrintColCaptions))
            subWrite("PrintRowCaptions", CBool(.PrintRowCaptions))
            subWrite("Unit", CInt(.Unit))
        End With
        For Each strView As String In strExportViews
            Dim oView As Object = CallByName(oExport.Options, strView, CallType.Get)
            subWrite(strView & ".AlignLine", CInt(oView.AlignLine))
            subWrite(strView & ".AlignText", CInt(oView.AlignText))
            subWrite(strView & ".Background", oView.Background.ToArgb())
            subWrite(strView & ".BorderColor", oView.BorderColor.ToArgb())
            ' ReadSettingsFromRegistry reads the caption font as "CellCaptionView.font".
            subWrite(strView & If(strView = "CellCaptionView", ".font", ".Font"), FontToString(oView.Font))
            subWrite(strView & ".ForeColor", oView.ForeColor.ToArgb())
        Next
        Err.Clear()
    End Sub

    Private Function ReadGridSettings(ByVal strFieldName As String) As String
        Return mRegistry.ReadFromRegistry(RegistryHive.CurrentUser, "Software\PeldeNor\OSS\GridSettings", strFieldName)
    End Function

    Private Function ReadChartSettings(ByVal strFieldName As String) As String
        Return mRegistry.ReadFromRegistry(RegistryHive.CurrentUser, "Software\PeldeNor\OSS\ChartSettings", strFieldName)
    End Function

End Class
