Public Class fNewCalculatedMember

    ' Public Variables to be set and accessed by calling functions
    Public CalculatedFieldName As String
    ''' <summary>
    ''' After Add, holds "CALCULATED(expression) AS [name]|fields|precedence|operators": the select
    ''' expression over the exported columns that yields the calculated column, the SharePoint field
    ''' names, 0 for optPrecedence1 or 1 for optPrecedence2, and the operators, each list
    ''' comma-separated. Price times Quantity plus Tax gives
    ''' "CALCULATED(([Price] * [Quantity]) + [Tax]) AS [Total]|Price,Quantity,Tax|0|*,+".
    ''' </summary>
    Public CalculatedFormula As String
    ''' <summary>
    ''' Set to the same string as CalculatedFormula only when Add succeeds.
    ''' </summary>
    Public Formula As Object

    ' SharePoint field name by caption, for the fields offered in cboFirst to cboThird.
    Private dicNames As New Dictionary(Of String, String)

    ''' <summary>
    ''' Call once before showing the form. Each field box gets a blank item at index 0 and then the
    ''' captions of the numeric fields with no formula; each operator box a blank item and + - * /.
    ''' </summary>
    Public Sub LoadNumericFields(ByVal objListFields As cSharePointFields)
10:     On Error GoTo err_Handler

20:     For Each cbo As ComboBox In New ComboBox() {cboFirst, cboSecond, cboThird}
30:         cbo.Items.Add("")
        Next
40:     For Each cbo As ComboBox In New ComboBox() {cboOperator1, cboOperator2}
50:         cbo.Items.AddRange(New Object() {"", "+", "-", "*", "/"})
        Next

60:     For Each objListField As cSharePointField In objListFields.dicList.Values
70:         Select Case objListField.FieldType
                Case Microsoft.SharePoint.Client.FieldType.Number, Microsoft.SharePoint.Client.FieldType.Currency, Microsoft.SharePoint.Client.FieldType.Integer, Microsoft.SharePoint.Client.FieldType.Counter, Microsoft.SharePoint.Client.FieldType.MaxItems, Microsoft.SharePoint.Client.FieldType.ModStat
80:                 If Trim(objListField.Formula) = "" And Not dicNames.ContainsKey(objListField.Caption) Then
90:                     dicNames.Add(objListField.Caption, objListField.Name)
100:                    cboFirst.Items.Add(objListField.Caption)
110:                    cboSecond.Items.Add(objListField.Caption)
120:                    cboThird.Items.Add(objListField.Caption)
                    End If
            End Select
        Next

130:    cboFirst.Enabled = True
140:    cboOperator1.Enabled = False
150:    cboSecond.Enabled = False
160:    cboOperator2.Enabled = False
170:    cboThird.Enabled = False

180:    Exit Sub
err_Handler:
190:    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fNewCalculatedMember.LoadNumericFields")
    End Sub

    ''' <summary>
    ''' Each box enables the next one once it is filled; clearing it resets the next one to its
    ''' blank item, which clears every box after it in turn. The formula view follows.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFirst.SelectedIndexChanged, cboOperator1.SelectedIndexChanged, cboSecond.SelectedIndexChanged, cboOperator2.SelectedIndexChanged, cboThird.SelectedIndexChanged, optPrecedence1.CheckedChanged
        ' SelectedIndex = 0 throws if the box has no items, before LoadNumericFields has run.
        On Error Resume Next
        Dim arrBoxes() As ComboBox = {cboFirst, cboOperator1, cboSecond, cboOperator2, cboThird}
        Dim intIndex As Integer = Array.IndexOf(arrBoxes, sender)
        If intIndex >= 0 And intIndex < 4 Then
            If arrBoxes(intIndex).Text <> "" Then
                arrBoxes(intIndex + 1).Enabled = True
            Else
                If arrBoxes(intIndex + 1).Enabled = True Then arrBoxes(intIndex + 1).SelectedIndex = 0
                arrBoxes(intIndex + 1).Enabled = False
            End If
        End If
        txtView.Text = GetView()

        Err.Clear()
    End Sub

    ''' <summary>
    ''' The formula as the user reads it, with captions: "(Price * Quantity) + Tax".
    ''' </summary>
    Public Function GetView() As String
        Return GetExpression(cboFirst.Text, cboSecond.Text, cboThird.Text)
    End Function

    ''' <summary>
    ''' Joins two or three operands with the chosen operators. With three, optPrecedence1 computes
    ''' the first two first and optPrecedence2 the last two. Blank operands and the operators before
    ''' them are left out.
    ''' </summary>
    Private Function GetExpression(ByVal strFirst As String, ByVal strSecond As String, ByVal strThird As String) As String
        If cboSecond.Text = "" Or cboOperator1.Text = "" Then Return strFirst
        If cboThird.Text = "" Or cboOperator2.Text = "" Then Return strFirst & " " & cboOperator1.Text & " " & strSecond
        If optPrecedence1.Checked Then
            Return "(" & strFirst & " " & cboOperator1.Text & " " & strSecond & ") " & cboOperator2.Text & " " & strThird
        End If
        Return strFirst & " " & cboOperator1.Text & " (" & strSecond & " " & cboOperator2.Text & " " & strThird & ")"
    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first failure, showing the reason in lblWarning with the
    ''' dialog left open: a blank name, a name in use (unless the button reads "update"), fewer than
    ''' two fields, and a field picked twice.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
10:     On Error GoTo err_Handler

        Dim colFields As New List(Of String)
        Dim colOperators As New List(Of String)

20:     If Trim(txtCaption.Text) = "" Then
30:         lblWarning.Text = "Please specify a caption for this calculated field"
40:         Exit Sub
        End If

60:     If LCase(cmdAdd.Text) <> "update" Then
            'only check for this if it is a new field
70:         If fMain.CustomFieldAlreadyExist(txtCaption.Text) = True Then
80:             lblWarning.Text = "'" & txtCaption.Text & "' already exists in the list! Specify another name."
90:             Exit Sub
            End If
        End If
110:    If cboFirst.Text = "" Or cboOperator1.Text = "" Or cboSecond.Text = "" Then
120:        lblWarning.Text = "You need to specify atleast two fields to continue"
130:        Exit Sub
        End If

150:    colFields.Add(cboFirst.Text)
160:    colOperators.Add(cboOperator1.Text)
170:    colFields.Add(cboSecond.Text)
180:    If cboOperator2.Text <> "" And cboThird.Text <> "" Then
190:        colOperators.Add(cboOperator2.Text)
200:        colFields.Add(cboThird.Text)
        End If
210:    For Each strCaption As String In colFields
220:        If colFields.IndexOf(strCaption) <> colFields.LastIndexOf(strCaption) Then
230:            lblWarning.Text = "The field '" & strCaption & "' cannot be selected more than once"
240:            Exit Sub
            End If
        Next

        ' The exported columns carry the SharePoint names, less their dots.
        Dim arrNames As New List(Of String)
        Dim arrColumns As New List(Of String)
260:    For Each strCaption As String In colFields
270:        arrNames.Add(dicNames(strCaption))
280:        arrColumns.Add("[" & GetSQLFriendlyField(dicNames(strCaption)) & "]")
        Next
290:    arrColumns.Add("")

300:    CalculatedFieldName = txtCaption.Text
310:    CalculatedFormula = "CALCULATED(" & GetExpression(arrColumns(0), arrColumns(1), arrColumns(2)) & ") AS [" & GetSQLFriendlyField(CalculatedFieldName) & "]|" &
            Join(arrNames.ToArray, ",") & "|" & If(optPrecedence2.Checked, "1", "0") & "|" & Join(colOperators.ToArray, ",")
320:    Formula = CalculatedFormula

        'close this form
330:    Me.DialogResult = Windows.Forms.DialogResult.OK
340:    Exit Sub
' An error here skips setting DialogResult, so the dialog stays open.
err_Handler:
350:    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fNewCalculatedMember.cmdAdd_Click")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        CalculatedFieldName = ""
        CalculatedFormula = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
