''' <summary>
''' Turns a serialized list of selected fields into cSelectedField records and builds a SQL SELECT
''' over tblTable from them. FromString splits the input into rows and columns and keeps one record
''' per field name in dicList. It then walks dicList in insertion order: calculated fields add their
''' own expression, composite fields add nothing, and the rest become bracketed names after ItemID.
''' </summary>
Public Class cSelectedField

    Public FieldName As String

    Public FieldType As String

    Public FieldCaption As String

    Public FunctionName As String

    Public [Settings] As String

End Class

Public Class cSelectedFields

    ''' <summary>
    ''' Keyed by FieldName and never cleared here, so a later FromString call also selects the
    ''' fields from earlier calls.
    ''' </summary>
    Public dicList As New Collection

    ''' <summary>
    ''' Rows are split on ":" and columns on ";", so neither character can appear inside a field
    ''' value.
    ''' </summary>
    Private Const COLUMN_SEPARATOR As String = ";"
    Private Const ROW_SEPARATOR As String = ":"

    Public Function FromString(ByVal StringToParse As String) As String
10:
20:
30:
40:     Dim strFieldsPart As String = ""
50:     Dim strTotal As String = ""
60:     On Error GoTo ErrorHandler
70:
        Dim ArrayRows, ArrayColumns
80:     ArrayRows = Split(StringToParse, ROW_SEPARATOR)
        Dim l_oSelectedField As cSelectedField
90:     For Each Row As Object In ArrayRows
100:        ArrayColumns = Split(Row, COLUMN_SEPARATOR)
110:        l_oSelectedField = New cSelectedField
120:        With l_oSelectedField
130:            .FieldName = FilterDotFromFieldName(ArrayColumns(0))
140:            .FieldCaption = ArrayColumns(1)
150:            .FieldType = ArrayColumns(2)
160:            .FunctionName = ArrayColumns(3)
170:            .Settings = ArrayColumns(4)
180:
            End With
            ' A repeated field name keeps its first record, and later rows with that name are
            ' dropped.
            If Not dicList.Contains(l_oSelectedField.FieldName) Then
190:            dicList.Add(l_oSelectedField, l_oSelectedField.FieldName, Nothing, Nothing)
200:
            End If
210:
        Next
220:    If dicList.Count() > 0 Then
230:
240:
250:        Dim arrSegments
            ' For a calculated field, this holds the text before the first "|" in Settings, with
            ' the tag removed.
            Dim strFieldParameterPart As String = ""
260:        Dim strSelectFieldExpression As String = ""
270:        For index As Integer = 1 To dicList.Count()
280:            l_oSelectedField = dicList.Item(index)
290:            If InStr(l_oSelectedField.Settings, strCalculatedTAG) > 0 Then
300:                arrSegments = Split(l_oSelectedField.Settings, "|")
310:                strFieldParameterPart = Replace(arrSegments(0), strCalculatedTAG, "")
320:                If strFieldsPart = "" Then
330:                    strFieldsPart = strFieldParameterPart
340:
                    Else
350:                    strFieldsPart = strFieldsPart & "," & strFieldParameterPart
360:
                    End If
370:
                Else
                    If InStr(l_oSelectedField.Settings, strCompositeTAG) > 0 Then
380:
                    Else
390:                    If strFieldsPart = "" Then
400:                        strFieldsPart = "[" + l_oSelectedField.FieldName + "]"
410:
                        Else
420:                        strFieldsPart = strFieldsPart & "," & "[" + l_oSelectedField.FieldName + "]"
430:
                        End If
440:
                    End If
                End If
450:
            Next
460:
        End If
470:    strTotal = "SELECT [ItemID]" & If(strFieldsPart = "", "", ", " & strFieldsPart) & " FROM tblTable"
        ' Example: plain fields A and B give "SELECT [ItemID], [A],[B] FROM tblTable", and with no
        ' usable fields the result is "SELECT [ItemID] FROM tblTable".
        FromString = strTotal
480:    l_oSelectedField = Nothing
490:    Exit Function
' A row with fewer than five columns ends up here, and the function then returns Nothing.
ErrorHandler:
500:    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "cSelectedFields.SetString")
    End Function

End Class
