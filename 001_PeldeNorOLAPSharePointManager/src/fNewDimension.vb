''' <summary>
''' Lets the user build a composite field from up to five SharePoint text or choice columns and
''' hands the result back through public fields. LoadTextFields fills five chained drop-downs, and
''' each drop-down's change handler enables or resets the next one in the chain. The confirm handler
''' checks the name and the picks, then writes DimensionName, DimensionFields and Formula and closes
''' with OK. Cancel clears the name and fields and closes with Cancel.
''' </summary>
Public Class fNewDimension

    ' Public Variables to be set and accessed by calling functions
    Public DimensionName As String
    ''' <summary>
    ''' After a successful confirm this holds the captions wrapped in COMPOSITE(...), then a pipe,
    ''' then the matching SharePoint field names; the cancel handler sets it to an empty string.
    ''' </summary>
    Public DimensionFields As String
    ''' <summary>
    ''' Set to the same string as DimensionFields on confirm; the cancel handler leaves it
    ''' unchanged.
    ''' </summary>
    Public Formula As Object


    ''' <summary>
    ''' Each drop-down gets an empty entry first, so index 0 is always the blank choice that the
    ''' change handlers reset to. Only columns with a blank formula and type Text or Choice are
    ''' added, so calculated columns are excluded. Only the first drop-down starts enabled.
    ''' </summary>
    Public Sub LoadTextFields(ByVal objListFields As cSharePointFields)
10:     On Error GoTo err_Handler

        'first load up a dummy back into each field
20:     cboField1.Items.Add("")
30:     cboField2.Items.Add("")
40:     cboField3.Items.Add("")
50:     cboField4.Items.Add("")
60:     cboField5.Items.Add("")

        'then load up only text fields into cboFields
70:     For Each objListField As cSharePointField In objListFields.dicList.Values
90:         If Trim(objListField.Formula) = "" And (objListField.FieldType = Microsoft.SharePoint.Client.FieldType.Text Or objListField.FieldType = Microsoft.SharePoint.Client.FieldType.Choice) Then

                'if not a custom field then      
100:            cboField1.Items.Add(objListField.Caption)
110:            cboField2.Items.Add(objListField.Caption)
120:            cboField3.Items.Add(objListField.Caption)
130:            cboField4.Items.Add(objListField.Caption)
140:            cboField5.Items.Add(objListField.Caption)
150:        End If
160:    Next
        'end for each

170:    cboField1.Enabled = True
180:    cboField2.Enabled = False
190:    cboField3.Enabled = False
200:    cboField4.Enabled = False
210:    cboField5.Enabled = False

220:    Exit Sub
' Reports the error with the numbered label reached (Erl) and the method name to the shared
' handler.
err_Handler:
230:    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fNewDimension.LoadTextFields")
    End Sub

    ''' <summary>
    ''' When a value is chosen, the next drop-down is enabled. When the choice is cleared, the next
    ''' drop-down is reset to its blank entry and disabled. That reset raises the next handler in
    ''' turn, so clearing field 1 blanks and disables fields 2 to 5.
    ''' </summary>
    Private Sub cboField1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField1.SelectedIndexChanged
        ' Any error in the handler is skipped rather than reported, so the cascade keeps going.
        On Error Resume Next
10:     If cboField1.Text <> "" Then
20:         cboField2.Enabled = True
30:     Else
            ' Selecting index 0 picks the blank entry added in LoadTextFields, and this change
            ' raises cboField2's handler, which continues the cascade.
            If cboField2.Enabled = True Then cboField2.SelectedIndex = 0
50:         cboField2.Enabled = False
60:     End If

        ' Resets any error that was suppressed by Resume Next.
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Same cascade one step down: this handler enables or resets cboField3.
    ''' </summary>
    Private Sub cboField2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField2.SelectedIndexChanged
        On Error Resume Next
10:     If cboField2.Text <> "" Then
20:         cboField3.Enabled = True
30:     Else
40:         If cboField3.Enabled = True Then cboField3.SelectedIndex = 0
50:         cboField3.Enabled = False
60:     End If

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Same cascade: this handler enables or resets cboField4.
    ''' </summary>
    Private Sub cboField3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField3.SelectedIndexChanged
        On Error Resume Next
10:     If cboField3.Text <> "" Then
20:         cboField4.Enabled = True
30:     Else
40:         If cboField4.Enabled = True Then cboField4.SelectedIndex = 0
50:         cboField4.Enabled = False
60:     End If

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Same cascade: this handler enables or resets cboField5, the end of the chain.
    ''' </summary>
    Private Sub cboField4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField4.SelectedIndexChanged
        On Error Resume Next
10:     If cboField4.Text <> "" Then
20:         cboField5.Enabled = True
30:     Else
40:         If cboField5.Enabled = True Then cboField5.SelectedIndex = 0
50:         cboField5.Enabled = False
60:     End If

        Err.Clear()
    End Sub

    Private Sub cboField5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField5.SelectedIndexChanged
        'last field of the hierarchy, there is no further field to enable
    End Sub

    ''' <summary>
    ''' The checks run in this order: a non-blank name, then a name not already used (skipped when
    ''' the button caption is "update", meaning an edit), then at least two fields, then no caption
    ''' picked twice. Each failure shows a warning and leaves the form open.
    ''' </summary>
    Private Sub cmdConfirm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConfirm.Click
10:     On Error GoTo err_Handler

        ' Keyed by caption, so ContainsKey finds a repeated pick; the value is the same caption
        ' and is what the join loop reads.
        Dim colFields As Dictionary(Of String, String)
        ' Declared as Object, so the & joins below convert it to text.
        Dim objCaption As Object
        ' Comma-joined SharePoint field names, built in the same order as the captions.
        Dim strSelectedFields As String


20:     If Trim(txtDimensionName.Text) = "" Then
30:         lblWarning.Text = "Please specify a caption for this composite field"
40:         Exit Sub
50:     End If

60:     If LCase(cmdConfirm.Text) <> "update" Then
            'only check for this if it is a new field 
70:         If fMain.CustomFieldAlreadyExist(txtDimensionName.Text) = True Then
80:             lblWarning.Text = "'" & txtDimensionName.Text & "' already exists in the list! Specify another name."
90:             Exit Sub
100:        End If
110:    End If
120:    If cboField1.Text = "" Or cboField2.Text = "" Then
130:        lblWarning.Text = "You need to specify atleast two fields to continue"
140:        Exit Sub
150:    End If

        ' Field 1 can never be a duplicate because the dictionary is empty when it is added; later
        ' blank drop-downs are simply skipped.
        colFields = New Dictionary(Of String, String)()

        'add first field
170:    If cboField1.Text <> "" Then
180:        If Not colFields.ContainsKey(cboField1.Text) Then
190:            colFields.Add(cboField1.Text, cboField1.Text)
200:        End If
210:    End If

        'add second field
220:    If cboField2.Text <> "" Then
230:        If Not colFields.ContainsKey(cboField2.Text) Then
240:            colFields.Add(cboField2.Text, cboField2.Text)
250:        Else
260:            lblWarning.Text = "The field '" & cboField2.Text & "' cannot be selected more than once"
270:            colFields = Nothing
280:            Exit Sub
290:        End If
300:    End If

        'add third field
310:    If cboField3.Text <> "" Then
320:        If Not colFields.ContainsKey(cboField3.Text) Then
330:            colFields.Add(cboField3.Text, cboField3.Text)
340:        Else
350:            lblWarning.Text = "The field '" & cboField3.Text & "' cannot be selected more than once"
360:            colFields = Nothing
370:            Exit Sub
380:        End If
390:    End If

        'add fourth field
400:    If cboField4.Text <> "" Then
410:        If Not colFields.ContainsKey(cboField4.Text) Then
420:            colFields.Add(cboField4.Text, cboField4.Text)
430:        Else
440:            lblWarning.Text = "The field '" & cboField4.Text & "' cannot be selected more than once"
450:            colFields = Nothing
460:            Exit Sub
470:        End If
480:    End If

        'add fifth field
490:    If cboField5.Text <> "" Then
500:        If Not colFields.ContainsKey(cboField5.Text) Then
510:            colFields.Add(cboField5.Text, cboField5.Text)
520:        Else
530:            lblWarning.Text = "The field '" & cboField5.Text & "' cannot be selected more than once"
540:            colFields = Nothing
550:            Exit Sub
560:        End If
570:    End If

580:    If colFields.Count > 0 Then
            'the name of our new composite field
590:        DimensionName = txtDimensionName.Text
600:        DimensionFields = ""

            ' Example: picks "Region" and "City" that map to r and c give DimensionFields
            ' "Region,City" and this "r,c", so the final value is "COMPOSITE(Region,City)|r,c".
            strSelectedFields = ""
610:        For Each objCaption In colFields.Values

620:            If DimensionFields = "" Then
                    'this will hold field names we defined ourself
630:                DimensionFields = objCaption

                    'this will hold the corresponding field names from SPS
640:                strSelectedFields = fMain.GetSharepointFieldNameFromCaption(objCaption)
650:            Else
                    'this will hold field names we defined ourself
660:                DimensionFields = DimensionFields & "," & objCaption

                    'this will hold the corresponding field names from SPS
670:                strSelectedFields = strSelectedFields & "," & fMain.GetSharepointFieldNameFromCaption(objCaption)
680:            End If
690:        Next

            'this is our new composite field (sharepoint format)
700:        DimensionFields = "COMPOSITE(" & DimensionFields & ")|" & strSelectedFields
710:        Formula = DimensionFields
720:    End If

730:    colFields = Nothing

        'close this form
        Me.DialogResult = Windows.Forms.DialogResult.OK
740:
750:    Exit Sub
' On any error the dialog result is not set to OK, so the form stays open.
err_Handler:
760:    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fNewDimension.cmdConfirm_Click")
    End Sub

    ''' <summary>
    ''' Removes every square bracket, so "[Region]" becomes "Region"; any other characters stay as
    ''' they are.
    ''' </summary>
    Private Function StripBrackets(ByVal strRawString As String) As String
        strRawString = Replace(strRawString, "[", "")
        strRawString = Replace(strRawString, "]", "")

        Return strRawString
    End Function

    ''' <summary>
    ''' The caller can tell a cancel from the Cancel result and the empty name.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DimensionName = ""
        DimensionFields = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
