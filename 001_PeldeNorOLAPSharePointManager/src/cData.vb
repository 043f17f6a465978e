' Turns one SharePoint list item into a row of typed values for a DataRow. FromSharePointListItem
' copies those of the item's field values that are in the selected field set into dicList, keyed
' by field name. ToRS must run after it, because it reads dicList and writes each converted value
' into the column named by GetSQLFriendlyField. GetFields builds the bracketed column list from
' the same selection and skips the same formula fields, so the listed columns match the filled
' ones. The two ToString helpers turn user and lookup values into comma-joined text.
Imports AMTWebEditNET
Imports Microsoft.SharePoint.Client

Public Class cData

    ''List Object
	Public dicList As New Dictionary(Of String, Object)

	''' <summary>
	''' Returns dicList, or Nothing when an error reaches the handler, because the function has no
	''' declared return type and the handler exits without a value. An item with no field values
	''' gives an empty dictionary.
	''' </summary>
	Public Function FromSharePointListItem(ByVal objItem As Microsoft.SharePoint.Client.ListItem, ByVal objSelectedFields As cSharePointFields)

		On Error GoTo ErrorHandler
		' A fresh dictionary keeps values from an earlier item out of this one.
		dicList = New Dictionary(Of String, Object)
        Dim FieldName As String
        Dim objField As cSharePointField

        With objItem.FieldValues
            If .Count > 0 Then
                For Each FieldName In .Keys
                    If objSelectedFields.dicList.ContainsKey(FieldName) Then 'Only include the DataFields we want to create in SQL
                        objField = objSelectedFields.dicList.Item(FieldName)
                        If Not (objField Is Nothing) Then
                            ' Add throws on a repeated name, which sends control to the handler,
                            ' and the function then returns Nothing.
                            dicList.Add(objField.Name, .Item(FieldName))
                        End If
                    End If
                Next
            End If
        End With
        Return dicList

ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cData.FromSharePointListItem")
        Exit Function


    End Function

	''' <summary>
	''' Fills adRS from dicList, so FromSharePointListItem must already have run for the same field
	''' selection. Fields with a formula, and fields that are not in dicList, leave their column
	''' untouched.
	''' </summary>
	Public Sub ToRS(ByRef adRS As System.Data.DataRow, ByVal objSelectedFields As cSharePointFields)


		On Error GoTo ErrorHandler

        Dim strVal As Object
        Dim dtDate As Date
        Dim objField As cSharePointField
        Dim FieldName As String = ""


		If objSelectedFields.dicList.Count > 0 Then
			For Each objField In objSelectedFields.dicList.Values

                If Trim(objField.Formula) = "" Then

                    If dicList.ContainsKey(objField.Name) Then
                        FieldName = objField.Name
                        strVal = dicList.Item(objField.Name)


                        ' Non-null values are converted to the column's type, and types that are
                        ' not listed in this Select pass through unchanged.
                        If IsDBNull(strVal) = False Then
                            Select Case GetDBType(objField.FieldType)
                                Case mDBCode.DBDataType.eUser
                                    strVal = SharePointUserFieldToString(strVal)
                                Case mDBCode.DBDataType.eLookup
                                    strVal = SharePointLookupFieldToString(strVal)
                                Case mDBCode.DBDataType.eText, mDBCode.DBDataType.eMemo
                                    ' A multi-choice value is an array of its choices, joined
                                    ' as several users are.
                                    If IsArray(strVal) Then strVal = Join(strVal, ",")
                                    ' Text is cut to 200 characters: a 250-character value keeps
                                    ' its first 200, and a 120-character value is kept whole.
                                    If Len(CStr(strVal)) > 200 Then
                                        strVal = Left(strVal, 200)
                                    Else
                                        strVal = CStr(strVal)
                                    End If
                                Case mDBCode.DBDataType.eBoolean
                                    strVal = CBool(strVal)
                                Case mDBCode.DBDataType.eDouble, mDBCode.DBDataType.eCurrency
                                    strVal = CDbl(strVal)
                                Case mDBCode.DBDataType.eDate
                                    strVal = CDate(strVal)
                                Case mDBCode.DBDataType.eLong
                                    strVal = CLng(strVal)
                            End Select
                        Else
                            ' Null values get a typed default instead: a space for text, 0 for
                            ' numbers and booleans, and an empty string for any other type,
                            ' including user and lookup fields.
                            Select Case GetDBType(objField.FieldType)
                                Case mDBCode.DBDataType.eText, mDBCode.DBDataType.eMemo
                                    strVal = " "
                                Case mDBCode.DBDataType.eBoolean
                                    strVal = 0
                                Case mDBCode.DBDataType.eDouble, mDBCode.DBDataType.eCurrency
                                    strVal = CDbl("0")
                                Case mDBCode.DBDataType.eDate
                                    ' dtDate is never assigned, so a null date becomes the default
                                    ' Date value.
                                    strVal = dtDate
                                Case mDBCode.DBDataType.eLong
                                    strVal = 0
                                Case Else
                                    strVal = ""
                            End Select
                        End If

                        ' The column name goes through GetSQLFriendlyField, the same mapping
                        ' GetFields uses, so the row's columns match the generated field list.
                        adRS.Item(GetSQLFriendlyField(objField.Name)) = strVal
                    End If
                End If
            Next

            objField = Nothing
        End If

		Exit Sub

ErrorHandler:
		' FieldName is set before each value is converted, so the message names the field that
		' failed.
		subGlobalErrorHandler(Err.Description & vbCrLf & "FieldName=" & FieldName, Err.Number, Erl, "cData.ToRS")
		Exit Sub


	End Sub


	''' <summary>
	''' Returns the display text of a lookup. A single FieldLookupValue gives its LookupValue, and
	''' anything else is enumerated as a collection of them and joined with commas, so values A and
	''' B give "A,B". Input that is Nothing or DBNull returns Nothing.
	''' </summary>
	Public Function SharePointLookupFieldToString(ByVal objSharePointUserObject As Object) As String

		On Error Resume Next

		If objSharePointUserObject Is Nothing = True Then
			Exit Function
		End If

		If IsDBNull(objSharePointUserObject) = True Then
			Exit Function
		End If

		' Clears any error raised by the null checks, which ran under Resume Next, before
		' switching to the reporting handler.
		Err.Clear()
		On Error GoTo ErrorHandler

        Dim strDelimited As String = ""
        Dim colLookupValues As Object = Nothing
        Dim objLookupValue As FieldLookupValue = Nothing

        If TypeOf objSharePointUserObject Is FieldLookupValue = True Then
            objLookupValue = CType(objSharePointUserObject, FieldLookupValue)
            If Not objLookupValue Is Nothing Then
                strDelimited = objLookupValue.LookupValue
            End If
        Else 'Multi
            colLookupValues = objSharePointUserObject
            If Not colLookupValues Is Nothing Then
                ' Each element is used as a FieldLookupValue, so an element of another type raises
                ' an error and the handler returns Nothing.
                For Each objLookupValue In colLookupValues
                    If strDelimited = "" Then
                        strDelimited = objLookupValue.LookupValue
                    Else
                        strDelimited = strDelimited & "," & objLookupValue.LookupValue
                    End If
                Next
            End If
        End If

        Return strDelimited

		Exit Function
ErrorHandler:
		subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cData.SharePointLookupFieldToString")
		Exit Function

	End Function

	''' <summary>
	''' Works the same way as SharePointLookupFieldToString but with FieldUserValue, so two users X
	''' and Y give "X,Y". Input that is Nothing or DBNull returns Nothing.
	''' </summary>
	Public Function SharePointUserFieldToString(ByVal objSharePointUserObject As Object) As String

		On Error Resume Next

		If objSharePointUserObject Is Nothing = True Then
			Exit Function
		End If

		If IsDBNull(objSharePointUserObject) = True Then
			Exit Function
		End If

		Err.Clear()
		On Error GoTo ErrorHandler

        Dim strDelimited As String = ""
        Dim colUserValues As Object = Nothing
        Dim objUserValue As FieldUserValue

		If TypeOf objSharePointUserObject Is FieldUserValue = True Then
            objUserValue = CType(objSharePointUserObject, FieldUserValue)
            If Not objUserValue Is Nothing Then
                strDelimited = objUserValue.LookupValue
            End If
        Else 'Multi
            colUserValues = objSharePointUserObject
            If Not colUserValues Is Nothing Then
                For Each objUserValue In colUserValues
                    If strDelimited = "" Then
                        strDelimited = objUserValue.LookupValue
                    Else
                        strDelimited = strDelimited & "," & objUserValue.LookupValue
                    End If
                Next
            End If
        End If

        Return strDelimited

		Exit Function
ErrorHandler:
		subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cData.SharePointUserFieldToString")
		Exit Function

	End Function

    

    ''' <summary>
    ''' Returns the selected non-formula fields as bracketed, comma-separated names, so fields A and
    ''' B give "[A], [B]" after GetSQLFriendlyField. With no selected fields it returns Nothing, and
    ''' with only formula fields it returns an empty string.
    ''' </summary>
    Public Function GetFields(ByVal objSelectedFields As cSharePointFields) As String

        On Error GoTo ErrorHandler

        Dim objField As cSharePointField
        Dim strFields As String = ""

        If objSelectedFields.dicList.Count > 0 Then
            For Each objField In objSelectedFields.dicList.Values

                If Trim(objField.Formula) = "" Then

                    If strFields = "" Then
                        strFields = "[" & GetSQLFriendlyField(objField.Name) & "]"
                    Else
                        strFields = strFields & ", [" & GetSQLFriendlyField(objField.Name) & "]"
                    End If


                End If

            Next
            GetFields = strFields

            objField = Nothing


        End If


        Return GetFields

        Exit Function

ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cData.GetFields")
        Exit Function

    End Function
End Class
