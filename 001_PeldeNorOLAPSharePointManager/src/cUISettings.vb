' décrit les éléments de l'interface
Public Class cUISettings
#Region "Paramètres Ecran Principal"

    ''' <summary>
    ''' Read from and written to the MainForm registry section under the key Width; the default
    ''' passed when reading is 895, and for Height it is 600.
    ''' </summary>
    Public MainForm_Width As Integer
    Public MainForm_Height As Integer
    ''' <summary>
    ''' Stored as an integer under WindowState, and the default passed when reading is 0.
    ''' </summary>
    Public MainForm_WindowState As Integer
    ''' <summary>
    ''' The default passed when reading is 190.
    ''' </summary>
    Public MainForm_Splitter As Integer

    ''' <summary>
    ''' Column widths; the read defaults are 120, 85, 125 and 110 in declaration order, and
    ''' SaveMainFormUIValues writes those same values in place of any width that is 0.
    ''' </summary>
    Public MainForm_Col_FieldName As Integer
    Public MainForm_Col_DataType As Integer
    Public MainForm_Col_IncludeInStatistics As Integer
    Public MainForm_Col_Function As Integer

#End Region

    ''' <summary>
    ''' Each setting is converted with CInt under On Error Resume Next, so a stored value that
    ''' cannot be converted leaves that field at its previous value and the remaining settings are
    ''' still read.
    ''' </summary>
    Public Sub ReadMainFormUIValues()
10:     On Error Resume Next


        ' Dimensions de l'Ecran Principal
20:     MainForm_WindowState = CInt(ReadSettingFromRegistry("MainForm", "WindowState", CStr(0)))

30:     MainForm_Width = CInt(ReadSettingFromRegistry("MainForm", "Width", "895"))
40:     MainForm_Height = CInt(ReadSettingFromRegistry("MainForm", "Height", "600"))

50:     MainForm_Splitter = CInt(ReadSettingFromRegistry("MainForm", "Splitter", "190"))


60:     MainForm_Col_FieldName = CInt(ReadSettingFromRegistry("MainForm", "Col_FieldName", "120"))

90:     MainForm_Col_DataType = CInt(ReadSettingFromRegistry("MainForm", "Col_DataType", "85"))
100:    MainForm_Col_IncludeInStatistics = CInt(ReadSettingFromRegistry("MainForm", "Col_IncludeInStatistics", "125"))
110:    MainForm_Col_Function = CInt(ReadSettingFromRegistry("MainForm", "Col_Function", "110"))


130:    Err.Clear()
    End Sub

    ''' <summary>
    ''' Window size, state and splitter are written as they are, including 0. Only the column widths
    ''' are replaced with defaults, and those defaults are also assigned back to the fields. Any
    ''' failing write is skipped.
    ''' </summary>
    Public Sub SaveMainFormUIValues()
10:     On Error Resume Next

        ' Dimensions de l'Ecran principal
20:     WriteSettingToRegistry("MainForm", "Width", CStr(MainForm_Width))
30:     WriteSettingToRegistry("MainForm", "Height", CStr(MainForm_Height))
40:     WriteSettingToRegistry("MainForm", "WindowState", CStr(MainForm_WindowState))

50:     WriteSettingToRegistry("MainForm", "Splitter", CStr(MainForm_Splitter))

60:     If MainForm_Col_FieldName = 0 Then MainForm_Col_FieldName = 120

70:     If MainForm_Col_DataType = 0 Then MainForm_Col_DataType = 85
80:     If MainForm_Col_IncludeInStatistics = 0 Then MainForm_Col_IncludeInStatistics = 125
90:     If MainForm_Col_Function = 0 Then MainForm_Col_Function = 110

100:    WriteSettingToRegistry("MainForm", "Col_FieldName", CStr(MainForm_Col_FieldName))
110:    WriteSettingToRegistry("MainForm", "Col_DataType", CStr(MainForm_Col_DataType))
120:    WriteSettingToRegistry("MainForm", "Col_IncludeInStatistics", CStr(MainForm_Col_IncludeInStatistics))
130:    WriteSettingToRegistry("MainForm", "Col_Function", CStr(MainForm_Col_Function))
140:    Err.Clear()

    End Sub

End Class
