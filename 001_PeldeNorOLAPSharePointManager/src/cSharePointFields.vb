''' <summary>
''' Holds SharePoint field definitions keyed by name and converts them to and from a six-column
''' object array and a text record. ToArray and FromArray share one column layout: caption, type,
''' name, selected flag, function name and formula. ToStringRecord and FromString share a second
''' layout of ";"-separated parts in ":"-separated rows, which has no selected flag. FromArray also
''' pulls in fields named by a COMPOSITE or CALCULATED formula from a second cSharePointFields.
''' Errors go to subGlobalErrorHandler instead of being raised to the caller.
''' </summary>
Public Class cSharePointFields

    ''' <summary>
    ''' Keyed by each field's Name; FromArray and FromString check ContainsKey before adding, so the
    ''' first entry for a name is kept and later duplicates are dropped.
    ''' </summary>
    Public dicList As Dictionary(Of String, cSharePointField)

    Public Sub New()
        dicList = New Dictionary(Of String, cSharePointField)
    End Sub

    ''' <summary>
    ''' Builds a Count-by-6 array with one row per non-Nothing entry, and rows meant for Nothing
    ''' entries stay empty at the end. The selected flag goes through CInt, so True becomes -1 and
    ''' False becomes 0, which FromArray reads back with CBool. An empty list gives an array with no
    ''' rows.
    ''' </summary>
    Public Function ToArray() As Object
10:     On Error GoTo GestionErreur
20:     Dim varArray(dicList.Count - 1, 5) As Object, lngCounter As Integer, objSharePointField As cSharePointField

30:     For Each objSharePointField In dicList.Values
50:         If Not objSharePointField Is Nothing Then
60:             varArray(lngCounter, 0) = objSharePointField.Caption
70:             varArray(lngCounter, 1) = objSharePointField.FieldType
80:             varArray(lngCounter, 2) = objSharePointField.Name
90:             varArray(lngCounter, 3) = CInt(objSharePointField.IsSelected)
100:            varArray(lngCounter, 4) = objSharePointField.functionName
110:            varArray(lngCounter, 5) = objSharePointField.Formula

120:            lngCounter += 1
130:        End If
140:    Next objSharePointField

150:    Return varArray
' After the handler runs, the function ends without a Return, so the caller gets Nothing instead
' of an array.
GestionErreur:
170:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cSPFields.ToArray")
    End Function
    ''' <summary>
    ''' Replaces the list with only the rows whose column 3 is true; a row is dropped if its name is
    ''' empty, its flag is false or its name was already seen. Column 1 holds type text, which
    ''' GetEquivalentSharePointDataType converts. For a formula containing COMPOSITE or CALCULATED,
    ''' the text after the first "|" is a comma list of names. Each name is looked up in
    ''' objAllSharePointFields and added as the same object, so dependencies are present even when
    ''' they are unselected; for example, "CALCULATED|Price,Qty" adds Price and Qty. A name missing
    ''' from that set raises an error that stops the load.
    ''' </summary>
    Public Sub FromArray(varArray As Object, objAllSharePointFields As cSharePointFields)
30:     Dim objSharePointField As cSharePointField, lngCounter As Integer
40:     Dim bolIncludeInRequest As Boolean
50:     Dim objTemp As Object
60:     Dim objTempArray As Object
70:     Dim objItem As Object
80:     Dim objField As cSharePointField
100:    On Error GoTo GestionErreur
110:    Dim strKey As String
120:    Dim strFormulaContent As String = ""

130:    dicList = New Dictionary(Of String, cSharePointField)

140:    For lngCounter = 0 To UBound(varArray)
160:        strKey = varArray(lngCounter, 2)
170:        If Not strKey = "" Then
180:            If Not dicList.ContainsKey(strKey) Then
190:                objSharePointField = New cSharePointField
200:                With objSharePointField

210:                    If CStr(varArray(lngCounter, 3)) = "" Then varArray(lngCounter, 3) = 0

220:                    bolIncludeInRequest = CBool(varArray(lngCounter, 3))
230:                    If bolIncludeInRequest Then
240:                        .Name = strKey
250:                        .Caption = varArray(lngCounter, 0)
260:                        .FieldType = GetEquivalentSharePointDataType(CStr(varArray(lngCounter, 1)))
270:                        .IsSelected = bolIncludeInRequest

280:                        .functionName = varArray(lngCounter, 4)
290:                        .Formula = varArray(lngCounter, 5)

300:                        If Not dicList.ContainsKey(strKey) Then
310:                            dicList.Add(strKey, objSharePointField)
320:                        End If

330:                        If InStr(.Formula, "COMPOSITE") > 0 Then
340:                            strFormulaContent = Replace(objSharePointField.Formula, "COMPOSITE", "")
350:                            objTemp = Split(strFormulaContent, "|")
360:                            objTempArray = Split(CStr(objTemp(1)), ",")
370:                            For Each objItem In objTempArray
380:                                objField = objAllSharePointFields.dicList(CStr(objItem))
390:                                If Not objField Is Nothing Then
400:                                    If Not dicList.ContainsKey(objField.Name) Then
410:                                        dicList.Add(objField.Name, objField)
420:                                    End If
430:                                End If
440:                            Next
450:                        ElseIf InStr(objSharePointField.Formula, "CALCULATED") > 0 Then

460:                            objTemp = Split(objSharePointField.Formula, "|")
470:                            strFormulaContent = objTemp(1)
480:                            objTempArray = Split(strFormulaContent, ",")
490:                            For Each objItem In objTempArray
500:                                objField = objAllSharePointFields.dicList(CStr(objItem))
510:                                If Not objField Is Nothing Then
520:                                    If Not dicList.ContainsKey(objField.Name) Then
530:                                        dicList.Add(objField.Name, objField)
540:                                    End If
550:                                End If
560:                            Next
570:                        End If
580:                    End If

590:                End With
600:            End If
610:        End If

        Next lngCounter
620:    objSharePointField = Nothing
630:    Exit Sub
GestionErreur:
        ' Entries added before the failing row remain in dicList, and the message is tagged
        ' "cSPFields.SetArray".
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cSPFields.SetArray")
    End Sub

    ''' <summary>
    ''' Writes each non-Nothing field as Name;Caption;FieldType;functionName;Formula and joins the
    ''' rows with ":", so two fields give "A;…:B;…". IsSelected is not written. An empty list
    ''' returns "".
    ''' </summary>
    Public Function ToStringRecord() As String
10:     On Error GoTo GestionErreur
        Dim objSharePointField As cSharePointField
        ' Starting empty lets the first row be written without a leading ":".
        Dim strRecord As String = ""
        Dim strLine As String

20:     If dicList.Count > 0 Then
30:         For Each objSharePointField In dicList.Values
70:             If Not objSharePointField Is Nothing Then

80:                 With objSharePointField
90:                     strLine = .Name & ";"
100:                    strLine = strLine & .Caption & ";"
110:                    strLine = strLine & .FieldType.ToString() & ";"
120:                    strLine = strLine & .functionName & ";"
130:                    strLine = strLine & .Formula
140:                End With

150:                If Not strRecord = "" Then
160:                    strRecord = strRecord & ":" & strLine
170:                Else
180:                    strRecord = strLine
190:                End If
200:            End If
210:        Next
220:    End If
230:    ToStringRecord = strRecord
240:    objSharePointField = Nothing
250:    Exit Function
' ToStringRecord is assigned only on success, so after the handler the function returns Nothing.
GestionErreur:
260:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cSPFields.ToString")
    End Function
    ''' <summary>
    ''' Adds to the current list without clearing it, so names already present keep their entry.
    ''' Rows with fewer than three ";" parts are skipped. Every field read is marked selected
    ''' because the record carries no flag. FieldType is the type's name (or number); anything else
    ''' runs the handler and the rows after it are not read.
    ''' </summary>
    Public Sub FromString(StringToParse As String)
40:     On Error GoTo GestionErreur

60:     Dim objTemp = Split(StringToParse, ":")
        Dim objRow
        Dim objfield
        Dim objNewField As cSharePointField

70:     For Each objRow In objTemp
80:         objfield = Split(objRow, ";")
90:         If UBound(objfield) > 1 Then
100:            objNewField = New cSharePointField
110:            With objNewField
120:                .Name = objfield(0)
130:                .Caption = objfield(1)
140:                .IsSelected = True
150:                .FieldType = GetEquivalentSharePointDataType(objfield(2))
160:                .functionName = objfield(3)
170:                .Formula = objfield(4)
180:            End With
                ' This also keeps only the first of two rows with the same name within one string.
                If Not dicList.ContainsKey(objNewField.Name) Then
190:                dicList.Add(objNewField.Name, objNewField)
200:            End If
210:        End If
220:    Next
230:    objNewField = Nothing
240:    Exit Sub
' Fields added before the failing row stay in dicList, and the message is tagged
' "cSPFields.SetString".
GestionErreur:
250:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cSPFields.SetString")
    End Sub
End Class
