' Builds and fills the field grid on the main form after a SharePoint list is picked in the sites
' tree. A node click stores the site URL, list name and list GUID in form-level fields, then calls
' LoadSPList. LoadSPList resets the grid through subSetupGrid and fetches the list's fields into
' objListFields. LoadFields then merges the field choices saved for that list, writes the fields
' into the sheet, and colours and types each row by its kind. The shared counters behind the
' status labels are kept in step by LoadFields and UpdateStatus.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class fMain
    Inherits System.Windows.Forms.Form

#Region "Fields"

    ''' <summary>
    ''' Lays out a fresh six-column sheet. The columns are name, data type, a hidden SharePoint
    ''' name, an "Include in OLAP" checkbox, measure, and a hidden formula column that LoadFields
    ''' reads to classify rows.
    ''' </summary>
    Private Sub subSetupGrid()

        On Error GoTo DoErr

        ' Reset clears the cell types, colours and data left by the previously loaded list, so
        ' each list starts from a blank sheet.
        fps.ActiveSheet.Reset()

        With fps.ActiveSheet

            .ColumnCount = 6

            .ColumnHeader.Cells(0, 0).Text = "Field Name"
            .ColumnHeader.Cells(0, 1).Text = "Data Type"
            .Columns(1).HorizontalAlignment = CellHorizontalAlignment.Center
            .ColumnHeader.Cells(0, 2).Text = "SharePoint Name"
            .Columns(2).Visible = False
            .ColumnHeader.Cells(0, 3).Text = "Include in OLAP"
            Dim chkCellType As New CheckBoxCellType
            .Columns(3).CellType = chkCellType
            .ColumnHeader.Cells(0, 3).HorizontalAlignment = CellHorizontalAlignment.Center
            .Columns(3).HorizontalAlignment = CellHorizontalAlignment.Center
            .ColumnHeader.Cells(0, 4).Text = "Measure"

            .ColumnHeader.Cells(0, 5).Text = "Formula"
            .Columns(5).Visible = False

            ' If both saved widths for name and data type are 60, all four saved widths are
            ' replaced with 120, 85, 125 and 110 before they are applied.
            If objUISettings.MainForm_Col_FieldName = 60 And objUISettings.MainForm_Col_DataType = 60 Then

                objUISettings.MainForm_Col_FieldName = 120
                objUISettings.MainForm_Col_DataType = 85
                objUISettings.MainForm_Col_IncludeInStatistics = 125
                objUISettings.MainForm_Col_Function = 110

            End If

            ' Columns 2 and 5 get no width because they are hidden.
            .Columns(0).Width = objUISettings.MainForm_Col_FieldName
            .Columns(1).Width = objUISettings.MainForm_Col_DataType
            .Columns(3).Width = objUISettings.MainForm_Col_IncludeInStatistics
            .Columns(4).Width = objUISettings.MainForm_Col_Function

            ' Uses Sheets(0), which matches ActiveSheet only while the control has a single sheet.
            For i As Integer = 0 To fps.Sheets(0).ColumnCount - 1
                fps.Sheets(0).Columns(i).AllowAutoSort = True
            Next

        End With

        Exit Sub

DoErr:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.subSetupGrid")

    End Sub

    ''' <summary>
    ''' Returns True only when the connection is authenticated, the field fetch reports success, and
    ''' at least one field comes back. Every other path leaves the default False, and the progress
    ''' panel and wait label stay visible.
    ''' </summary>
    Private Function LoadSPList(Optional ByVal strListImageKey As String = "list") As Boolean

        Dim blnAuth As Boolean = False

        On Error GoTo DoErr

        pb.Visible = True
        pFields.Visible = True
        lblPleaseWait.Text = "Retrieving the fields for this selected list. Please wait..."

        tlpRight.Visible = False

        Call subSetupGrid()

        ' Site nodes clear strListGUID, so an empty GUID falls back to the list name as the
        ' connection's list identifier.
        If strListGUID = "" Then
            strListGUID = strListName
        End If


        ' The connection object is created once and reused for later lists.
        ' AssignSharePointPathAndName points the existing object at the current site and list.
        If objSharePointList Is Nothing Then

            objSharePointList = New cSharePointConnection(strSiteURL, strListName, strListGUID)

        Else

            Call AssignSharePointPathAndName(objSharePointList)

        End If

        If objSharePointList.blnAuthenticated Then

            chkAll.Checked = False
            ' blnAuth is passed so GetListFields can report its own outcome. A False result leaves
            ' the grid hidden without raising an error.
            objListFields = objSharePointList.GetListFields(blnAuth)

            If blnAuth Then

                If objListFields.dicList.Count > 0 Then

                    sb.Items("List").Text = strListName
                    sb.Items("txtSite").Text = LCase(objSharePointList.ServerPath)
                    sb.Items("txtSite").ImageKey = "site"
                    ' The tree node's image key is passed in, so the status bar shows the same
                    ' icon as the chosen list node.
                    sb.Items("List").ImageKey = strListImageKey
                    LoadSPList = True

                    lblFPS.Text = "Select fields from '" & strListName & "' to be included into the statistics"

                    Call Me.LoadFields(modGlobal.fncClearEndSlash(strSiteURL) & "/" & strListName)

                    pFields.Visible = False
                    tlpRight.Visible = True

                Else

                    LoadSPList = False
                    pFields.Visible = True
                    tlpRight.Visible = False

                End If

            End If

        End If

        pb.Visible = False

        Exit Function

DoErr:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "LoadSPList")

    End Function

    ''' <summary>
    ''' The order of steps matters. Saved selections must be merged into objListFields before
    ''' ToArray fills the sheet, and the sort and lock must happen before the per-row loop, because
    ''' the loop reads each row by position after sorting.
    ''' </summary>
    Public Sub LoadFields(ByVal strListURL As String)

        ''Get the fields
        ''Order them appropriately 
        ''based on that order setup the fields

        On Error GoTo ErrorTrap

        ' These four counters are module-level and are only rebuilt here, so they must be zeroed
        ' before the loop counts rows again.
        intSharePointFields = 0
        intHierarchy = 0
        intCalculated = 0
        intMeasureFields = 0

        blnFPSGridShown = True

        Call Me.SetSelectedFields(strListURL, objListFields)

        ' The "(" test stops the total being appended again when the same list is reloaded and the
        ' label already holds "(n Total Fields)".
        If InStr(sb.Items("List").Text, "(") = 0 Then
            sb.Items("List").Text = sb.Items("List").Text & " (" & objListFields.dicList.Count & " Total Fields)"
        End If

        If objListFields.dicList.Count > 0 Then
            ' RowCount is set to the field count after SetArray so that rows left over from a
            ' longer previous list are dropped.
            fps.ActiveSheet.SetArray(0, 0, objListFields.ToArray)
            fps.ActiveSheet.RowCount = objListFields.dicList.Count
        End If


        Call SortCol(1)

        ' Locks columns 0–1 on every row and paints them LemonChiffon through the Standard
        ' default. The loop below then repaints each row by its kind. For example, with 12 rows
        ' the locked range is rows 0–11, columns 0–1.
        Call Me.LockCells(0, 1, 0, fps.ActiveSheet.RowCount - 1, True)

        If fps.ActiveSheet.NonEmptyRowCount > 0 Then
            Dim varCalculated As Object
            Dim blnSelected As Boolean
            Dim LngCount As Long
            ' NonEmptyRowCount is used as the row bound, which assumes the filled rows are
            ' contiguous from row 0 after the sort.
            For LngCount = 0 To fps.ActiveSheet.NonEmptyRowCount - 1

                ' The checkbox state is read as text through fNZ with a False fallback, so an
                ' empty cell counts as not selected.
                blnSelected = fNZ(fps.ActiveSheet.GetText(LngCount, 3), vbBoolean, False)
                varCalculated = fps.ActiveSheet.GetText(LngCount, 5)
                ' A non-empty hidden formula column marks a field that is not a plain SharePoint
                ' field. "CALCULATED" rows become measure candidates, and any other text,
                ' including "COMPOSITE", gets no measure.
                If varCalculated <> "" Then
                    If InStr(varCalculated, "CALCULATED") > 0 Then

                        ' intCalculated and intMeasureFields both go up here, so a calculated
                        ' field is counted in both totals shown by UpdateStatus.
                        intCalculated = intCalculated + 1

                        'Show the drop down lists 

                        With fps.ActiveSheet

                            ' Each row gets its own combo cell type and list control. Every
                            ' dropdown therefore holds its own independent copy of the function
                            ' names.
                            Dim cboCellType As ComboBoxCellType = New ComboBoxCellType

                            .Cells(LngCount, 4).CellType = cboCellType
                            .Cells(LngCount, 4).HorizontalAlignment = CellHorizontalAlignment.Center
                            Dim lstFunctions As New ListBox
                            Call LoadMeasureFunctionNamesNumber(lstFunctions)
                            lstFunctions.BackColor = Color.Beige
                            lstFunctions.BorderStyle = BorderStyle.Fixed3D
                            lstFunctions.ForeColor = Color.Red
                            lstFunctions.ItemHeight = 30
                            cboCellType.Editable = False
                            cboCellType.ListControl = lstFunctions

                        End With

                        ' Calculated rows use LimeGreen when selected and PaleGreen otherwise, the
                        ' same pair SetRowBackGround uses for calculated fields.
                        If blnSelected Then
                            fps.ActiveSheet.Cells(LngCount, 0).BackColor = Color.LimeGreen
                            fps.ActiveSheet.Cells(LngCount, 1).BackColor = Color.LimeGreen
                            fps.ActiveSheet.Cells(LngCount, 2).BackColor = Color.LimeGreen
                        Else
                            fps.ActiveSheet.Cells(LngCount, 0).BackColor = Color.PaleGreen
                            fps.ActiveSheet.Cells(LngCount, 1).BackColor = Color.PaleGreen
                            fps.ActiveSheet.Cells(LngCount, 2).BackColor = Color.PaleGreen
                        End If
                        fps.ActiveSheet.Cells(LngCount, 4).BackColor = Color.MistyRose
                        intMeasureFields = intMeasureFields + 1
                    Else
                        'Reset button column back to None 
                        Dim rtStandard As TextCellType = New TextCellType
                        ' The text cell type replaces any combo left from an earlier load, so
                        ' these rows show a fixed "None" instead of a dropdown.
                        fps.ActiveSheet.Cells(LngCount, 4).CellType = rtStandard
                        fps.ActiveSheet.SetText(LngCount, 4, "None")
                        fps.ActiveSheet.Cells(LngCount, 4).HorizontalAlignment = CellHorizontalAlignment.Center
                        ' Only "COMPOSITE" rows are counted as hierarchy and coloured blue. Other
                        ' non-calculated formula rows keep the LemonChiffon left by LockCells.
                        If InStr(varCalculated, "COMPOSITE") > 0 Then 'hierarchy
                            intHierarchy = intHierarchy + 1
                            If blnSelected Then
                                fps.ActiveSheet.Cells(LngCount, 0).BackColor = Color.LightSteelBlue
                                fps.ActiveSheet.Cells(LngCount, 1).BackColor = Color.LightSteelBlue
                                fps.ActiveSheet.Cells(LngCount, 2).BackColor = Color.LightSteelBlue
                            Else
                                fps.ActiveSheet.Cells(LngCount, 0).BackColor = Color.Lavender
                                fps.ActiveSheet.Cells(LngCount, 1).BackColor = Color.Lavender
                                fps.ActiveSheet.Cells(LngCount, 2).BackColor = Color.Lavender
                            End If
                        End If

                    End If
                Else
                    ' With no formula, the row is classed by its data type text, compared in lower
                    ' case. A row typed "Currency" becomes a numeric measure candidate, while
                    ' "Text" gets the text-function dropdown.
                    varCalculated = fps.ActiveSheet.GetText(LngCount, 1)
                    If LCase(varCalculated) = "counter" Or LCase(varCalculated) = "integer" Or LCase(varCalculated) = "maxitems" Or LCase(varCalculated) = "modstat" Or LCase(varCalculated) = "number" Or LCase(varCalculated) = "currency" Then
                        'Show the drop down lists 
                        With fps.ActiveSheet

                            Dim cboCellType As ComboBoxCellType = New ComboBoxCellType

                            .Cells(LngCount, 4).CellType = cboCellType
                            .Cells(LngCount, 4).HorizontalAlignment = CellHorizontalAlignment.Center
                            Dim lstFunctions As New ListBox
                            Call LoadMeasureFunctionNamesNumber(lstFunctions)
                            lstFunctions.BackColor = Color.Beige
                            lstFunctions.BorderStyle = BorderStyle.Fixed3D
                            lstFunctions.ForeColor = Color.Red
                            lstFunctions.ItemHeight = 30
                            cboCellType.Editable = False
                            cboCellType.ListControl = lstFunctions

                        End With
                        fps.ActiveSheet.Cells(LngCount, 4).BackColor = Color.MistyRose
                        intMeasureFields = intMeasureFields + 1
                    Else

                        'Get a ComboBoxCellType TypeX
                        With fps.ActiveSheet

                            ' Non-numeric plain fields still get a measure dropdown, but it is
                            ' filled by LoadMeasureFunctionNamesText. They are not counted in
                            ' intMeasureFields and keep the default cell colour.
                            Dim cboCellType As ComboBoxCellType = New ComboBoxCellType

                            .Cells(LngCount, 4).CellType = cboCellType
                            .Cells(LngCount, 4).HorizontalAlignment = CellHorizontalAlignment.Center
                            Dim lstFunctions As New ListBox
                            Call LoadMeasureFunctionNamesText(lstFunctions)
                            lstFunctions.BackColor = Color.Beige
                            lstFunctions.BorderStyle = BorderStyle.Fixed3D
                            lstFunctions.ForeColor = Color.Red
                            lstFunctions.ItemHeight = 30
                            cboCellType.Editable = False
                            cboCellType.ListControl = lstFunctions

                        End With

                    End If
                    ' Plain fields are Khaki when selected and LemonChiffon otherwise, the same
                    ' pair SetRowBackGround uses when blnNewField is False.
                    If blnSelected Then
                        fps.ActiveSheet.Cells(LngCount, 0).BackColor = Color.Khaki
                        fps.ActiveSheet.Cells(LngCount, 1).BackColor = Color.Khaki
                        fps.ActiveSheet.Cells(LngCount, 2).BackColor = Color.Khaki
                    Else
                        fps.ActiveSheet.Cells(LngCount, 0).BackColor = Color.LemonChiffon
                        fps.ActiveSheet.Cells(LngCount, 1).BackColor = Color.LemonChiffon
                        fps.ActiveSheet.Cells(LngCount, 2).BackColor = Color.LemonChiffon

                    End If

                End If
            Next
            ' Runs only after the loop has finished, so the labels use complete counts.
            UpdateStatus()
            With fps.ActiveSheet
                ' Widths are applied again after the data is loaded, using the same saved values
                ' as subSetupGrid.
                .Columns(0).Width = objUISettings.MainForm_Col_FieldName
                .Columns(1).Width = objUISettings.MainForm_Col_DataType
                .Columns(3).Width = objUISettings.MainForm_Col_IncludeInStatistics
                .Columns(4).Width = objUISettings.MainForm_Col_Function
            End With

        End If


        Exit Sub

ErrorTrap:
        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.LoadFields")

    End Sub

    ''' <summary>
    ''' blnSkipChosen lets a caller that already set intChosendFields avoid a rescan of the checkbox
    ''' column.
    ''' </summary>
    Private Sub UpdateStatus(Optional ByVal blnSkipChosen As Boolean = False)

        On Error GoTo ErrorTrap

        ' Plain SharePoint fields are whatever is left after hierarchy and calculated fields. For
        ' example, 20 fields with 3 hierarchy and 2 calculated give 15, and the total label then
        ' shows 15+3+2 = 20.
        intSharePointFields = objListFields.dicList.Count - (intHierarchy + intCalculated)

        lblSharePointFields.Text = "SharePoint Field (" & intSharePointFields & ")"

        lblFieldsHierarchy.Text = "Hierarchy Field (" & intHierarchy & ")"

        lblFieldsCalculated.Text = "Calculated Field (" & intCalculated & ")"

        lblFieldsMeasure.Text = "Candidate Measures (" & intMeasureFields & ")"

        If Not blnSkipChosen Then
            intChosendFields = GetChosenFields()
        End If

        ' The total is rebuilt from the three parts and always equals objListFields.dicList.Count.
        lblFields.Text = "Total Fields (" & intSharePointFields + intHierarchy + intCalculated & "), Chosen Fields (" & intChosendFields & ")"

        sb.Items("Fields").Text = "(" & intChosendFields & ") Fields Chosen for inclusion in Statistics"

        Exit Sub

ErrorTrap:
        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.UpdateStatus")

    End Sub

    ''' <summary>
    ''' Counts rows whose "Include in OLAP" checkbox reads True, scanning the same row range as
    ''' LoadFields. It returns 0 for an empty sheet.
    ''' </summary>
    Private Function GetChosenFields() As Integer

        On Error GoTo ErrorTrap

        Dim intChosen As Integer = 0
        Dim varSelected As Object


        With fps.ActiveSheet
            If .NonEmptyRowCount > 0 Then
                For i As Integer = 0 To .NonEmptyRowCount - 1

                    varSelected = fNZ(.GetText(i, 3), vbBoolean, False)

                    If varSelected = True Then
                        intChosen = intChosen + 1
                    End If

                Next
            End If
        End With

        GetChosenFields = intChosen


        Exit Function

ErrorTrap:
        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.GetChosenFields")

    End Function

    ''' <summary>
    ''' Declared without a return type, so it returns Object. A name not in dicList falls through to
    ''' Exit Function and returns Nothing.
    ''' </summary>
    Public Function GetMeasureField(ByVal strFieldName As String)

        On Error GoTo DoErr

        'Search through the seleted fields vs the a particular one

        If objListFields.dicList.ContainsKey(strFieldName) Then

            ' Reads from objListFields, so the result reflects the function name copied in by
            ' SetSelectedFields, not the live grid cell.
            Dim varSPField As cSharePointField = objListFields.dicList.Item(strFieldName)

            Return varSPField.functionName

        End If

        Exit Function

DoErr:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.GetMeasureField")

    End Function

    ' Sub LockCells
    ' This sub is use to lock the cells in a specified Row

    Public Sub LockCells(ByVal Col As Long, ByVal col2 As Long, ByVal Row As Long, ByVal row2 As Long, ByVal celllock As Boolean, Optional ByVal etype As eOLAPFieldType = eOLAPFieldType.Standard)
        Dim clrBack As Color
        ' Set cell-locked property
        On Error GoTo ErrorTrap
        ' Col and col2 bound the columns and Row and row2 bound the rows, so the range covers
        ' Row..row2 by Col..col2.
        fps.ActiveSheet.Cells(Row, Col, row2, col2).Locked = celllock
        ' Each field type maps to the background colour LoadFields uses for that kind. Standard is
        ' the default, which yields LemonChiffon.
        Select Case etype
            Case eOLAPFieldType.Standard
                clrBack = Color.LemonChiffon
            Case eOLAPFieldType.Hierarchy
                clrBack = Color.LightSteelBlue
            Case eOLAPFieldType.Calculated
                clrBack = Color.LimeGreen
            Case eOLAPFieldType.MeasureCandidate
                clrBack = Color.MistyRose
        End Select
        fps.ActiveSheet.Cells(Row, Col, row2, col2).BackColor = clrBack

        Exit Sub

ErrorTrap:
        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "LockCells")

    End Sub

    ''' <summary>
    ''' Repaints only columns 0–2 of one row, using the same colour pairs as LoadFields so rows
    ''' changed later match freshly loaded ones.
    ''' </summary>
    Public Sub SetRowBackGround(ByVal blnSelected As Boolean, ByVal intRow As Long, Optional ByVal blnNewField As Boolean = False, _
                                    Optional ByVal blnCalculated As Boolean = False)

        On Error GoTo DoErr

        If blnNewField = False Then

            If blnSelected Then
                fps.ActiveSheet.Cells(intRow, 0, intRow, 2).BackColor = Color.Khaki
            Else
                fps.ActiveSheet.Cells(intRow, 0, intRow, 2).BackColor = Color.LemonChiffon
            End If

        Else

            'If the Blnselected = True =  we have a Update
            'if Blnselected = false = we have a delte

            If blnCalculated = True Then

                ' Calculated new fields use green shades. Any other new field uses the hierarchy
                ' blue shades.
                If blnSelected Then
                    fps.ActiveSheet.Cells(intRow, 0, intRow, 2).BackColor = Color.LimeGreen
                Else
                    fps.ActiveSheet.Cells(intRow, 0, intRow, 2).BackColor = Color.PaleGreen
                End If

            Else


                If blnSelected Then
                    fps.ActiveSheet.Cells(intRow, 0, intRow, 2).BackColor = Color.LightSteelBlue
                Else
                    fps.ActiveSheet.Cells(intRow, 0, intRow, 2).BackColor = Color.Lavender

                End If


            End If

        End If


        Exit Sub

DoErr:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "SetRowBackGround")

    End Sub

    ''' <summary>
    ''' Merges the field choices saved for strListURL into objAllFields in place. LoadFields calls
    ''' it before writing the grid, so the merged flags and functions appear in the sheet.
    ''' </summary>
    Private Sub SetSelectedFields(ByVal strListURL As String, ByRef objAllFields As cSharePointFields)

        'Get from the registry what the last selected fields are 
        'for the ListURL 
        'To be called by the LoadFields procedure

        On Error GoTo ErrorTrap

        Dim strFields As String

        Dim objFields As cSharePointFields

        ' The saved string is parsed by FromString into a temporary collection. Nothing is merged
        ' when it holds no fields or when the list itself has none.
        strFields = ReadFieldsFromRegistry(strListURL)

        objFields = New cSharePointFields

        objFields.FromString(strFields)

        If objFields.dicList.Count > 0 Then

            If objAllFields.dicList.Count > 0 Then

                ' ''We have to match up from the strFields what ones are present and 
                ' ''tag them as selected

                For Each varCField As cSharePointField In objFields.dicList.Values

                    If varCField.Name <> "" Then

                        ' Saved fields still in the list are matched by Name and get IsSelected
                        ' plus the measure function chosen earlier.
                        If objAllFields.dicList.ContainsKey(varCField.Name) Then

                            Dim varSPField As cSharePointField = objAllFields.dicList.Item(varCField.Name)

                            varSPField.IsSelected = True
                            varSPField.functionName = varCField.functionName

                        Else

                            'Need to add the field in...(see Calculated fields)  

                            If varCField.Formula <> "" Then

                                ' Saved fields missing from the list are added only if they carry
                                ' a formula. They are keyed by Caption rather than Name, and the
                                ' saved object itself is inserted.
                                varCField.IsSelected = True
                                objAllFields.dicList.Add(varCField.Caption, varCField)

                            End If


                        End If

                    End If

                Next

            End If

        End If

        ' Only the temporary dictionary is cleared. Field objects added to objAllFields stay
        ' reachable through it.
        objFields.dicList.Clear()
        objFields = Nothing

        Exit Sub

ErrorTrap:
        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.SetSelectedFields")

    End Sub

    ''' <summary>
    ''' Sorts all rows by column 0 in ascending order.
    ''' </summary>
    Public Sub SortCol(ByVal Col As Long)

        On Error GoTo ErrorTrap

        fps.ActiveSheet.SortRows(0, True, True)

        Exit Sub

ErrorTrap:
        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "frmFields.SortCol")

    End Sub

#End Region

    ''' <summary>
    ''' Tree node tags tell the two node kinds apart. A tag starting with "{" is taken as a list
    ''' GUID, and any other tag as a site URL.
    ''' </summary>
    Private Sub NodeClick(e As System.Windows.Forms.TreeNode)


        On Error GoTo DoErr

        Dim strParentURL As String = ""

        objChosenTreeNode = e

        ' Selecting a site node clears the list name, site URL and GUID. A later LoadSPList then
        ' cannot run with a list from another site.
        If Strings.Left(e.Tag, 1) <> "{" Then

            ChosenSiteParentURL = e.Tag

            strListName = ""
            strSiteURL = ""
            strListGUID = ""

        Else

            ' A list's site URL comes from its parent node's tag. An empty parent tag keeps the
            ' previous strSiteURL.
            strListName = StripBracketsFromListName(e.Text)

            strParentURL = e.Parent.Tag
            ChosenSiteParentURL = strParentURL

            If strParentURL <> "" Then
                strSiteURL = strParentURL
            End If

            strListGUID = e.Tag

            ' The node's image key is forwarded so the status bar icon matches the kind of list
            ' clicked.
            Call LoadSPList(e.ImageKey)

            tbFPS.Visible = True
            tbFPS.Refresh()

        End If

        ' Copying ImageKey into SelectedImageKey keeps the node's own icon when it becomes
        ' selected.
        e.SelectedImageKey = e.ImageKey

        Exit Sub

DoErr:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "TTS_M.NodeClick")

    End Sub


    ''' <summary>
    ''' Every mouse click on a node, including a repeat click on the selected node, is routed
    ''' through NodeClick and reloads the list.
    ''' </summary>
    Private Sub tvSites_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvSites.NodeMouseClick

        On Error GoTo DoErr

        Call NodeClick(e.Node)

        Exit Sub

DoErr:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.tvSites_NodeClick")

    End Sub



End Class
