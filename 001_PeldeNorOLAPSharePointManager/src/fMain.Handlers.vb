' Event handlers for the main form. They let the user build field definitions in the fps grid,
' browse sites and lists in tvSites, and save the grid to the registry. Each grid row has six
' columns: name, data type, name again, "1", an aggregate function and a definition string.
' Double-clicking a row turns a COMPOSITE(...) or CALCULATED|... definition back into the matching
' edit dialog. The site tree fills lazily: ExpandSite gives each subsite one empty placeholder
' child, and tvSites_BeforeExpand swaps that placeholder for the real lists and subsites. The
' shared flags blnExpandingSite, blnProcessing and blnAlreadyLoaded stop re-entry while DoEvents
' or a save is running.
Imports System.Runtime.InteropServices
Imports Microsoft.SharePoint.Client

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class fMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens fNewCalculatedMember with the numeric fields of objListFields. On OK with a non-empty
    ''' name and formula, it appends a grid row: type "Number", function "Sum" in a non-editable
    ''' combo filled by LoadMeasureFunctionNamesNumber, and the formula in column 5. It then locks
    ''' the row as Calculated, bumps the calculated and chosen counters and refreshes the status.
    ''' After the Resume Next before Dispose, later errors in this method are skipped rather than
    ''' sent to L0.
    ''' </summary>
    Private Sub btnNewCalculatedField_Click(sender As System.Object, e As System.EventArgs) Handles btnNewCalculatedField.Click
        ' Both values are copied out of the dialog before it is disposed, so the grid is filled
        ' from these locals and not from the dialog.
        Dim strCalculatedFieldName As String
        Dim strFormula As String
40:     On Error GoTo L0
50:     Dim objNewFormula As New fNewCalculatedMember
60:     objNewFormula.CalculatedFieldName = ""
70:     objNewFormula.LoadNumericFields(objListFields)
80:     If objNewFormula.ShowDialog = Windows.Forms.DialogResult.OK Then
90:         strCalculatedFieldName = objNewFormula.CalculatedFieldName
100:        strFormula = objNewFormula.CalculatedFormula
120:        On Error Resume Next
130:        objNewFormula.Dispose()
140:        objNewFormula = Nothing
150:        Err.Clear()
160:        If strCalculatedFieldName <> "" And strFormula <> "" Then
170:            Dim I As Integer
180:            With fps.ActiveSheet
190:                .RowCount = .RowCount + 1
200:                I = .RowCount - 1
210:                .SetText(I, 0, strCalculatedFieldName)
220:                .SetText(I, 1, "Number")
230:                .SetText(I, 2, strCalculatedFieldName)
240:                .SetText(I, 3, "1")
250:                .SetText(I, 4, "Sum")

270:                Dim cboCellType As ComboBoxCellType = New ComboBoxCellType
280:                .Cells(I, 4).CellType = cboCellType
290:                .Cells(I, 4).HorizontalAlignment = CellHorizontalAlignment.Center
300:                Dim lstFunctions As New ListBox
310:                mMain.LoadMeasureFunctionNamesNumber(lstFunctions)
320:                lstFunctions.BackColor = Color.Beige
330:                lstFunctions.BorderStyle = BorderStyle.Fixed3D
340:                lstFunctions.ForeColor = Color.Red
350:                lstFunctions.ItemHeight = 30
360:                cboCellType.Editable = False
370:                cboCellType.ListControl = lstFunctions

380:                .SetText(I, 5, strFormula)
390:                LockCells(0, 2, .RowCount - 1, .RowCount - 1, True, eOLAPFieldType.Calculated)
400:                intCalculated = intCalculated + 1
410:                intChosendFields = intChosendFields + 1
420:                UpdateStatus(True)
                End With
            End If
        Else
430:        objNewFormula.Dispose()
        End If
460:    Exit Sub
' Erl reports the numeric label of the failing statement, for example 310 if loading the function
' list failed.
L0:
470:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.btnNewCalculatedField_Click")
    End Sub

    ''' <summary>
    ''' The menu handlers from here to the grid handler only delegate to mMain or mGenericFunctions.
    ''' Unlike the other handlers they have no On Error block, so nothing they raise reaches
    ''' subGlobalErrorHandler.
    ''' </summary>
    Private Sub HelpManualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpManualToolStripMenuItem.Click
        mMain.OpenHelpPDFFile()
    End Sub

    Private Sub VideoDemonsrationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VideoDemonsrationToolStripMenuItem.Click
        mGenericFunctions.subExecute("https://www.youtube.com/watch?v=CKZf6Sm2l94")
    End Sub

    Private Sub ContactUsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContactUsToolStripMenuItem.Click
        mGenericFunctions.subExecute("http://www.producthome.example/contact/")
    End Sub

    Private Sub PurchaseALicenseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseALicenseToolStripMenuItem.Click
        mMain.GotoPurchasePage()
    End Sub

    Private Sub VisitProductWebsiteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisitProductWebsiteToolStripMenuItem.Click
        mMain.GotoHomePage()
    End Sub

    Private Sub AboutThisProductToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutThisProductToolStripMenuItem.Click
        mMain.ShowAbout()
    End Sub

    ''' <summary>
    ''' Reads the definition in column 5 of the clicked row and reopens the dialog that built it.
    ''' COMPOSITE is tested first, so a value containing both keywords is treated as a dimension. A
    ''' row with neither keyword does nothing. On OK the row's name, type, "1" flag and definition
    ''' are overwritten in place; column 4 is left untouched.
    ''' </summary>
    Private Sub fps_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles fps.CellDoubleClick
120:    On Error GoTo L0
130:    Dim Value As Object = fps.ActiveSheet.GetText(e.Row, 5)
        ' Split results are held as Object. Indexing past the last element raises a run-time
        ' error, which the On Error Resume Next blocks below absorb, leaving strArg empty.
        Dim arrDimension As Object
        Dim arrDimensionFields As Object
        Dim strArg As String
        Dim strReturnList As String
        Dim strReturnDimension As String

140:    If InStr(Value, "COMPOSITE") > 0 Then
            ' Every ")" is removed, not only the closing one. "COMPOSITE(Region,Country|x)"
            ' becomes "Region,Country|x"; its first "|" part gives the fields Region and Country,
            ' which fill cboField1 and cboField2 while cboField3 to cboField5 stay as they were.
            Dim strName As String
150:        strName = Replace(Value, "COMPOSITE(", "")
160:        strName = Replace(strName, ")", "")
170:        arrDimension = Split(strName, "|")

180:        arrDimensionFields = Split(arrDimension(0), ",")
            ' LoadTextFields runs before the selections so the combos already hold their items
            ' when SelectedItem is set. At most five fields are restored.
            Dim objNewDimension As New fNewDimension
190:        objNewDimension.LoadTextFields(objListFields)
200:        With objNewDimension
210:            .cmdConfirm.Text = "Update"
220:            Value = Nothing
230:            Value = fps.ActiveSheet.GetText(e.Row, 0)
240:            .txtDimensionName.Text = Value

                '           Combo selection for Field 1
250:            On Error Resume Next
260:            strArg = arrDimensionFields(0)
270:            If strArg <> "" Then
280:                .cboField1.SelectedItem = strArg
                End If

300:            strArg = ""
310:            Err.Clear()
320:            On Error Resume Next
330:            strArg = arrDimensionFields(1)
340:            If strArg <> "" Then
350:                .cboField2.Enabled = True
360:                .cboField2.SelectedItem = strArg
                End If

380:            strArg = ""
390:            Err.Clear()
400:            On Error Resume Next
410:            strArg = arrDimensionFields(2)
420:            If strArg <> "" Then
430:                .cboField3.Enabled = True
440:                .cboField3.SelectedItem = strArg
                End If

460:            strArg = ""
470:            Err.Clear()
480:            On Error Resume Next
490:            strArg = arrDimensionFields(3)
500:            If strArg <> "" Then
510:                .cboField4.Enabled = True
520:                .cboField4.SelectedItem = strArg
                End If

540:            strArg = ""
550:            Err.Clear()
560:            On Error Resume Next
570:            strArg = arrDimensionFields(4)
580:            If strArg <> "" Then
590:                .cboField5.Enabled = True
600:                .cboField5.SelectedItem = strArg
                End If
620:            strArg = ""
630:            Err.Clear()
            End With

650:        If objNewDimension.ShowDialog() = Windows.Forms.DialogResult.OK Then
660:            strReturnDimension = objNewDimension.DimensionName
670:            strReturnList = objNewDimension.DimensionFields
690:            On Error Resume Next
700:            objNewDimension.Dispose()
710:            objNewDimension = Nothing
720:            Err.Clear()
730:            If strReturnDimension <> "" And strReturnList <> "" Then
740:                With fps.ActiveSheet
750:                    .SetText(e.Row, 0, strReturnDimension)
760:                    .SetText(e.Row, 1, "Text")

770:                    .SetText(e.Row, 2, strReturnDimension)
780:                    .SetText(e.Row, 3, "1")

790:                    .SetText(e.Row, 5, strReturnList)
                    End With
                End If
            Else
800:            objNewDimension.Dispose()
            End If
        ElseIf InStr(Value, "CALCULATED") > 0 Then

            ' Layout is CALCULATED|fields|precedence|operators. For "CALCULATED|Price,Qty|0|*" the
            ' result is cboFirst on Price, cboOperator1 on "*", cboSecond on Qty, and
            ' optPrecedence1. arrValue(1) is read while errors still go to L0, so a value with no
            ' "|" is reported rather than skipped.
            Dim arrValue As Object
830:        arrValue = Split(Value, "|")

870:        arrDimensionFields = Split(arrValue(1), ",")
880:        On Error Resume Next
            ' Read under Resume Next, so a missing or non-numeric third part leaves it at 0 and
            ' selects optPrecedence1.
            Dim intPrecedence As Integer
890:        intPrecedence = arrValue(2)
900:        Err.Clear()
            ' If the fourth part is missing, this assignment fails silently, and the later
            ' operator reads also fail and leave strArg empty.
            Dim arrOperators As Object
910:        arrOperators = Split(arrValue(3), ",")
            ' Field names from the definition are mapped to captions through
            ' GetSharepointFieldCaptionFromName before selection, because LoadNumericFields fills
            ' the combos with captions. Up to three fields and two operators are restored, then
            ' txtView is rebuilt from those selections.
            Dim objNewCalcFormula As New fNewCalculatedMember
920:        With objNewCalcFormula
930:            .cmdAdd.Text = "Update"
940:            Value = Nothing
950:            Value = fps.ActiveSheet.GetText(e.Row, 0)
960:            .CalculatedFieldName = Value
970:            .LoadNumericFields(objListFields)
980:            .txtCaption.Text = Value
990:            If intPrecedence = 0 Then
1000:               .optPrecedence1.Checked = True
                Else
1020:               .optPrecedence2.Checked = True
                End If

                '           Combo selection for Field 1
1040:           On Error Resume Next
1050:           strArg = arrDimensionFields(0)
1060:           If strArg <> "" Then
1070:               .cboFirst.Enabled = True
1080:               .cboFirst.SelectedItem = GetSharepointFieldCaptionFromName(strArg)
                End If

1100:           strArg = ""
1110:           Err.Clear()
1120:           On Error Resume Next
1130:           strArg = arrOperators(0)
1140:           If strArg <> "" Then
1150:               .cboOperator1.Enabled = True
1160:               .cboOperator1.SelectedItem = strArg
                End If

1180:           strArg = ""
1190:           Err.Clear()
1200:           On Error Resume Next
1210:           strArg = arrDimensionFields(1)
1220:           If strArg <> "" Then
1230:               .cboSecond.Enabled = True
1240:               .cboSecond.SelectedItem = GetSharepointFieldCaptionFromName(strArg)
                End If

1260:           strArg = ""
1270:           Err.Clear()
1280:           On Error Resume Next
1290:           strArg = arrOperators(1)
1300:           If strArg <> "" Then
1310:               .cboOperator2.Enabled = True
1320:               .cboOperator2.SelectedItem = strArg
                End If

1340:           strArg = ""
1350:           Err.Clear()
1360:           On Error Resume Next
1370:           strArg = arrDimensionFields(2)
1380:           If strArg <> "" Then
1390:               .cboThird.Enabled = True
1400:               .cboThird.SelectedItem = GetSharepointFieldCaptionFromName(strArg)
                End If

1420:           strArg = ""
1430:           Err.Clear()
1440:           .txtView.Text = .GetView()
            End With
1460:       If objNewCalcFormula.ShowDialog() = Windows.Forms.DialogResult.OK Then
1470:           On Error GoTo L0
1480:           strReturnDimension = objNewCalcFormula.CalculatedFieldName
1490:           strReturnList = objNewCalcFormula.CalculatedFormula
1510:           On Error Resume Next
1520:           objNewCalcFormula.Dispose()
1530:           objNewCalcFormula = Nothing
1540:           Err.Clear()
1550:           If strReturnDimension <> "" And strReturnList <> "" Then
1560:               With fps.ActiveSheet
1570:                   .SetText(e.Row, 0, strReturnDimension)
1580:                   .SetText(e.Row, 1, "Number")

1590:                   .SetText(e.Row, 2, strReturnDimension)
1600:                   .SetText(e.Row, 3, "1")

1610:                   .SetText(e.Row, 5, strReturnList)
                    End With
                End If

            Else
1620:           objNewCalcFormula.Dispose()
            End If

        End If
1650:   Exit Sub
' Errors from this handler are logged under the name fps_DblClick.
L0:
1660:   subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.fps_DblClick")
    End Sub
    ''' <summary>
    ''' A node whose only child has empty text still holds the placeholder from ExpandSite and has
    ''' not been loaded. Once loaded it no longer matches, so each site is fetched only once. The
    ''' placeholder is removed whatever ExpandSite returns, so a site with no lists or subsites ends
    ''' up with no children.
    ''' </summary>
    Private Sub tvSites_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tvSites.BeforeExpand
10:     On Error GoTo L0
20:     If blnExpandingSite = True Then Exit Sub
30:     If e.Node.GetNodeCount(False) = 1 And e.Node.FirstNode.Text = "" Then
            ' Set before ExpandSite because ExpandSite pumps messages with DoEvents; any expand
            ' event that arrives meanwhile leaves at label 20.
            blnExpandingSite = True
40:         If ExpandSite(e.Node) = False Then

            End If
60:         e.Node.FirstNode.Remove()
            blnExpandingSite = False
        End If
80:     Err.Clear()
90:     Exit Sub
L0:
        ' Cleared here as well, or one failed expansion would block every later expansion.
        blnExpandingSite = False
100:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.tvSites_BeforeExpand")
    End Sub
    ''' <summary>
    ''' Points objSharePointNavigation at the site URL stored in the node's Tag, and GetWebSite
    ''' fills two dictionaries: lists and subsites. Lists become child nodes keyed by URL with a
    ''' GUID Tag; lists already present are skipped. A list whose site matches txtURL
    ''' (case-insensitive, trailing slash cleared) and whose name matches strListName is selected
    ''' and opened through NodeClick. Subsites become nodes with a placeholder child so they can be
    ''' expanded later. Returns True if any list or subsite was returned.
    ''' </summary>
    Private Function ExpandSite(ByRef objSiteNode As TreeNode) As Boolean
10:     On Error GoTo L0

20:     Dim blnReturnData As Boolean = False
30:     Dim objResults As Dictionary(Of String, cField) = Nothing
40:     Dim objDocResults As Dictionary(Of String, cField) = Nothing
        ' Reused by both loops; list entries come from objDocResults, subsites from objResults.
        Dim objItem As cField
80:     Dim newSiteNode As TreeNode = Nothing
110:    Dim newListNode As TreeNode = Nothing

        ' First holds the parent site's URL; inside the list loop it is overwritten with the site
        ' part of each list's URL for the auto-select comparison.
        Dim strSiteURL As String

130:    strSiteURL = objSiteNode.Tag
140:    lblWarning.Visible = False
150:    objSharePointNavigation.ServerPath = strSiteURL

160:    lblWarning.Visible = True
170:    If objSharePointNavigation.ServerPath <> "" Then

200:        objResults = New Dictionary(Of String, cField)
210:        objDocResults = New Dictionary(Of String, cField)

220:        If objSharePointNavigation.GetWebSite(objResults, objDocResults, False, "", intListType) = True Then

230:            If Not objDocResults Is Nothing Then
240:                If objDocResults.Count > 0 Then
250:                    For Each objItem In objDocResults.Values
260:                        Application.DoEvents()
270:                        blnReturnData = True
280:                        If objSiteNode Is Nothing = False Then
290:                            If objSiteNode.Nodes.ContainsKey(objItem.sURL) = False Then
300:                                newListNode = objSiteNode.Nodes.Add(objItem.sURL, objItem.sName & " (" & objItem.Count & ")", GetSharePointListTypeIcon(objItem.ListType))
310:                                newListNode.Tag = objItem.GUID
320:                                newListNode.ImageKey = GetSharePointListTypeIcon(objItem.ListType)

330:                                strSiteURL = GetSiteURLAndListName(objItem.sURL, "")
340:                                If LCase(Trim(txtURL.Text)) = LCase(fncClearEndSlash(strSiteURL)) Then
350:                                    If LCase(objItem.sName) = LCase(strListName) Then
360:                                        tvSites.SelectedNode = newListNode
370:                                        NodeClick(newListNode)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
450:            objDocResults = Nothing

460:            If objResults.Count > 0 Then

470:                lblWarning.Text = "Please wait... retrieving sites And lists"
480:                lblWarning.Visible = True
490:                For Each objItem In objResults.Values

500:                    blnReturnData = True
510:                    Application.DoEvents()
530:                    On Error GoTo L0
540:                    lblWarning.Text = "Please wait... retrieving site '" & objItem.sName & "'"

550:                    With objSiteNode
560:                        newSiteNode = .Nodes.Add(objItem.sURL, objItem.sName & " (" & LCase(objItem.sURL) & ")", "site")
                        End With
570:                    newSiteNode.Tag = objItem.sURL

580:                    If Not newSiteNode Is Nothing Then
590:                        newSiteNode.ImageKey = "site"
                        End If
610:                    If newSiteNode.Nodes.Count = 0 Then
620:                        newSiteNode.Nodes.Add(New TreeNode("", 22, 22))
630:                        newSiteNode.Collapse()
                        Else
650:                        newSiteNode.Expand()
                        End If

670:                    newSiteNode = Nothing
                    Next
                End If
700:            lblWarning.Text = ""

            End If
        End If

730:    blnAlreadyLoaded = False
740:    If objResults Is Nothing = False Then
750:        objResults.Clear()
        End If
770:    objResults = Nothing
780:    If objDocResults Is Nothing = False Then
790:        objDocResults.Clear()
        End If
810:    objDocResults = Nothing
820:    objItem = Nothing
840:    Return blnReturnData
' After logging, the function ends with its default result of False and skips the cleanup, so
' blnAlreadyLoaded is not reset on that path.
L0:
860:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.ExpandSite")
    End Function

    ''' <summary>
    ''' Requires a server path and list name on mVariables.objSharePointList, and blnProcessing
    ''' blocks a second click during the save. The grid is copied into a two-dimensional array for
    ''' cSharePointFields.FromArray. The registry record is written under "server/list" only if
    ''' FromArray produced at least one entry, and the list is then added to favourites with
    ''' strListGUID. The local strListName hides any outer variable of that name within this method.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
10:     On Error GoTo L0


40:     Dim strServerPath As String = ""
50:     Dim strListName As String = ""
60:     If blnProcessing = True Then Exit Sub
70:     blnProcessing = True
80:     strServerPath = mVariables.objSharePointList.ServerPath
90:     strListName = mVariables.objSharePointList.ListName
100:    If strServerPath = "" Then blnProcessing = False : Exit Sub
110:    If strListName = "" Then blnProcessing = False : Exit Sub
120:    Dim objNewFields As New cSharePointFields
        ' ReDim uses NonEmptyRowCount as the upper bound, so there is one spare row. With 4 filled
        ' rows it becomes (4, 5): five rows by six columns, the last left empty. An empty grid
        ' gets a single empty row.
        Dim arrFields As Object
140:    If fps.ActiveSheet.NonEmptyRowCount > 0 Then
150:        ReDim arrFields(fps.ActiveSheet.NonEmptyRowCount, 6 - 1)
        Else
170:        ReDim arrFields(0, 6 - 1)
        End If

        ' Columns form the outer loop and rows the inner loop; only the non-empty block of the
        ' sheet is copied, by text.
        Dim lRow As Long
        Dim lCol As Long

220:    For lCol = 0 To fps.ActiveSheet.NonEmptyColumnCount - 1
230:        For lRow = 0 To fps.ActiveSheet.NonEmptyRowCount - 1
240:            arrFields(lRow, lCol) = fps.ActiveSheet.GetText(lRow, lCol)
            Next
        Next


270:    objNewFields.FromArray(arrFields, objListFields)

280:    If objNewFields.dicList.Count > 0 Then
290:        strFullRegistryPath = fncClearEndSlash(strServerPath) & "/" & strListName
300:        mRegistry.WriteFieldsToRegistry(strFullRegistryPath, objNewFields.ToStringRecord)
310:        saveListToFavorites(strServerPath, strListName, strListGUID)
320:        lblWarning.Text = "OLAP Configuration Saved!"
        End If
340:    blnProcessing = False
350:    Exit Sub
' Resetting blnProcessing here keeps one failed save from blocking all later saves.
L0:
360:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.cmdSave_Click")
370:    blnProcessing = False

    End Sub
    ''' <summary>
    ''' Loads the chosen site unless the box is blank or blnAlreadyLoaded is set. ExpandSite sets
    ''' that flag back to False whenever it completes.
    ''' </summary>
    Private Sub txtURL_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles txtURL.SelectedValueChanged
10:     On Error GoTo L0

        If blnAlreadyLoaded = True Then Exit Sub
20:     If Trim(txtURL.Text) = "" Then Exit Sub

30:     LoadSite()

40:     Exit Sub
' Errors are logged under the name txtDBPath_SelectedValueChanged.
L0:
50:     subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.txtDBPath_SelectedValueChanged")
    End Sub


    ''' <summary>
    ''' Keeps the form at least 800 by 500. ResizeEnd fires only when the user finishes dragging, so
    ''' the form can be smaller while the drag is still going on.
    ''' </summary>
    Private Sub fMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
10:     On Error GoTo L0

20:     If Me.Width < 800 Then
30:         Me.Width = 800
        End If
50:     If Me.Height < 500 Then
60:         Me.Height = 500
        End If

80:     Exit Sub
L0:
90:     subGlobalErrorHandler(Err.Description, Err.Number, Erl, "OLAP.frmMain_ResizeEnd")
    End Sub

    ''' <summary>
    ''' Saves UI settings on every FormClosing event, before the close actually happens.
    ''' </summary>
    Private Sub fMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveUISettings()
    End Sub
    ''' <summary>
    ''' Passes only the row of the edited cell to UpdateCheckStatus.
    ''' </summary>
    Private Sub fps_Change(sender As Object, e As ChangeEventArgs) Handles fps.Change
        UpdateCheckStatus(e.Row)
    End Sub
End Class
