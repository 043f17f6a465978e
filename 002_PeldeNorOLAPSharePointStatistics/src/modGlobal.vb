' Shared constants and helpers: separators, the product name, path-string helpers, creation of the
' per-user folders under My Documents, conversion of database values to defaults, and bitness
' checks. Routines with On Error GoTo E0 send failures to subGlobalErrorHandler, together with
' their Erl value and a routine name. GetViewsFolder and GetSettingsFolder build on
' fncClearEndSlash, and fNZ relies on GetNullObject for unusable dates.
Imports RadarSoft.RadarCube.Utils

Module modGlobal

  Public Const COLUMN_SEPARATOR As String = ";"
  Public Const ROW_SEPARATOR As String = vbCrLf

  Public Const STRPRODUCTNAME As String = "PeldeNor OLAP Statistics for Sharepoint"

  Public strCalculatedTAG As String = "CALCULATED"
  Public strCompositeTAG As String = "COMPOSITE"

  ''' <summary>
  ''' Read by GetBitness. It stays False, so GetBitness reports 32-bit, until other code sets it;
  ''' IsCurrentAppRunningIn64Bit only returns its answer and does not set this field.
  ''' </summary>
  Public Bit64App As Boolean = False

  Public Const CONT_GRID_UI_SETTINGS_FILE As String = "GridUISettings.uinterface" 'The file to contain the UI settings of grid
  Public Const CONT_CHART_UI_SETTINGS_FILE As String = "ChartUISettings.uinterface"  'The file to contain the UI settings of chart

  ''' <summary>
  ''' Drops every dot, so "a.b.c" becomes "abc".
  ''' </summary>
  Public Function FilterDotFromFieldName(ByVal strFieldName As String) As String
    FilterDotFromFieldName = Replace(strFieldName, ".", "")
  End Function

  ''' <summary>
  ''' Removes at most one trailing slash or backslash: "C:\Docs\\" becomes "C:\Docs\". An empty path
  ''' passes through unchanged.
  ''' </summary>
  Public Function fncClearEndSlash(strPath As String) As String

    On Error Resume Next
2100:
    If Right(strPath, 1) = "/" Or Right(strPath, 1) = "\" Then
2110:
      fncClearEndSlash = Left(strPath, Len(strPath) - 1)
    Else
2130:
      fncClearEndSlash = strPath
    End If
    Err.Clear()
  End Function

  ''' <summary>
  ''' Scans backwards for the last slash or backslash and returns what follows it: "C:\a\b.txt"
  ''' gives "b.txt", and "C:\a\" gives "". Without any separator nothing is assigned, and the result
  ''' is Nothing.
  ''' </summary>
  Public Function fncGetFileName(ByVal strLocation As String) As String
    Dim intI As Object

    On Error Resume Next
    For intI = Len(strLocation) To 1 Step -1
      If Mid(strLocation, intI, 1) = "\" Or Mid(strLocation, intI, 1) = "/" Then
        fncGetFileName = Mid(strLocation, intI + 1)
        Exit For
      End If
    Next
    Err.Clear()
  End Function

  ''' <summary>
  ''' Returns My Documents\&lt;product&gt;\Views\ with a trailing backslash, creating the product
  ''' folder and then the Views folder when they are missing. On failure the error is reported and
  ''' no value is assigned, so the caller gets Nothing.
  ''' </summary>
  Public Function GetViewsFolder() As String
    Dim strPath As String = ""

    On Error GoTo E0
300:
    strPath = fncClearEndSlash(My.Computer.FileSystem.SpecialDirectories.MyDocuments) & "\" & STRPRODUCTNAME & "\"
310:
    If Not My.Computer.FileSystem.DirectoryExists(strPath) Then My.Computer.FileSystem.CreateDirectory(strPath)
320:
    strPath = strPath & "Views\"
330:
    If Not My.Computer.FileSystem.DirectoryExists(strPath) Then My.Computer.FileSystem.CreateDirectory(strPath)
340:
    Return strPath
E0:
    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "mGlobal.GetViewsFolder")

  End Function

  ''' <summary>
  ''' Flattens a path into one lower-case name: "C:\Data\X" becomes "c__data_x".
  ''' </summary>
  Public Function EncodeFolderPath(strPath As String) As String
    Dim str As String = Replace(strPath, "\", "_")
    str = Replace(str, ":", "_")
    Return LCase(str)
  End Function

  ''' <summary>
  ''' Same steps as GetViewsFolder, but for the Settings subfolder under the same product folder.
  ''' </summary>
  Public Function GetSettingsFolder() As String
    Dim strPath As String = ""

    On Error GoTo E0
300:
    strPath = fncClearEndSlash(My.Computer.FileSystem.SpecialDirectories.MyDocuments) & "\" & STRPRODUCTNAME & "\"
310:
    If Not My.Computer.FileSystem.DirectoryExists(strPath) Then My.Computer.FileSystem.CreateDirectory(strPath)
320:
    strPath = strPath & "Settings\"
330:
    If Not My.Computer.FileSystem.DirectoryExists(strPath) Then My.Computer.FileSystem.CreateDirectory(strPath)
340:
    Return strPath
E0:
    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "mGlobal.GetSettingsFolder")

  End Function

  ''' <summary>
  ''' Maps a possibly DBNull value to a default for the requested kind. The default Char kind takes
  ''' the string branch, so fNZ(DBNull.Value) returns "". Kinds not listed below return Nothing.
  ''' </summary>
  Public Function fNZ(ByVal varValue As Object, Optional ByVal intDataType As VariantType = VariantType.Char, Optional ByVal dbFormat As Boolean = False) As Object
    Dim varVal As Object = Nothing

10: On Error GoTo E0
20: Select Case intDataType
      Case VariantType.String, VariantType.Char
30:     If IsDBNull(varValue) Then
40:       varVal = ""
50:     Else
60:       varVal = CStr(varValue)
70:     End If
80:
      ' Numbers: DBNull and non-numeric input give 0. Numeric input is returned as given, not
      ' converted, so fNZ("12", VariantType.Integer) returns the string "12".
      Case VariantType.Short, VariantType.Integer, VariantType.Double, VariantType.Currency, VariantType.Decimal, VariantType.Long, VariantType.Byte
90:     If IsDBNull(varValue) Then
100:      varVal = 0
110:    Else
120:      If Not IsNumeric(varValue) Then
130:        varValue = 0 ' Just for safety
140:      End If
150:      varVal = varValue
160:    End If
170:
      ' Dates: DBNull leaves the result Nothing, whatever dbFormat is. A non-date or year-1 value
      ' gives DBNull.Value when dbFormat is True and Nothing otherwise.
      Case VariantType.Date
180:
190:    If Not IsDBNull(varValue) Then
200:      If IsDate(varValue) Then
210:        If Year(CDate(varValue)) = 1 Then ' Usually this indicates nuninitialized values from VB
220:          varVal = GetNullObject(dbFormat)
230:        Else
240:          varVal = varValue
250:        End If
260:      Else
270:        varVal = GetNullObject(dbFormat)
280:      End If
290:    End If
300:
      ' Booleans: Resume Next replaces the E0 handler for the rest of the call, so a value that
      ' CBool cannot convert gives False instead of an error report.
      Case VariantType.Boolean
310:    If IsDBNull(varValue) Then
320:      varVal = False
330:    Else
340:      On Error Resume Next
350:      varVal = CBool(varValue)
360:      If Err.Number <> 0 Then
370:        Err.Clear()
380:        varVal = False
390:      End If
400:    End If
410:
    End Select
    Return varVal
420: Exit Function
E0:
430: subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "DB.NullSafeValue")

  End Function

  ''' <summary>
  ''' Used by the date branch of fNZ to pick the empty value for that branch.
  ''' </summary>
  Public Function GetNullObject(ByVal dbFormat As Boolean) As Object
    If dbFormat Then 'If this function is used for a database value ready for writing
      Return DBNull.Value
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' True only when IntPtr.Size is 8; a size of 4, or any other size, gives False.
  ''' </summary>
  Public Function IsCurrentAppRunningIn64Bit() As Boolean
10:  On Error GoTo E0
20:  IsCurrentAppRunningIn64Bit = False
30:  If IntPtr.Size = 4 Then
40:    IsCurrentAppRunningIn64Bit = False
50:  ElseIf IntPtr.Size = 8 Then
60:    IsCurrentAppRunningIn64Bit = True
70:  End If
80:  Exit Function
E0:
100: subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "Outlook.IsCurrentAppRunningIn64Bit")
End Function

    ''' <summary>
    ''' Replaces every space with "*_*": "My DB.mdb" becomes "My*_*DB.mdb".
    ''' </summary>
    Public Function EncodeParameterFriendly(ByVal strDBPath As String) As String
        EncodeParameterFriendly = Replace(strDBPath, " ", "*_*")
    End Function
    ''' <summary>
    ''' Reports the Bit64App field, not the size of the running process.
    ''' </summary>
    Public Function GetBitness() As String
        Dim strReturn As String = ""

        If Bit64App = True Then
            strReturn = "64-bit"
        Else
            strReturn = "32-bit"
        End If

        Return strReturn

    End Function

End Module
