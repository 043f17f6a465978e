' Loads rows from an Access database file through the ACE OLE DB provider into a RadarSoft OLAP
' cube, then re-pivots the grid and chart that share that cube to show selected report layouts.
' subLoadDB reads a saved field list from the registry and turns it into both the SQL query and
' the cube's measures and hierarchies. It then binds TolapGrid1 and TolapChart1 to TolapCube1. The
' ShowReport routines first clear a control with ResetGrid or ResetChart. They then look up
' hierarchies and measures by display name and place them on rows or columns, so the names they
' receive must match the captions subLoadDB gave the cube. ShowReportGrid2Dimensions1Measure also
' redraws the chart with the same arguments, and ShowReportGridDynamic updates the status bar text
' and strCurrentActiveViewPath.
Imports RadarSoft.WinForms
Imports RadarSoft.WinForms.Desktop
Imports System.Data
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports RadarSoft.Common

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the cube from the field list stored for this folder under HKCU
    ''' "Software\PeldeNor\OSS\&lt;folder key&gt;", value "Fields". A missing database file ends the
    ''' whole application. An empty field list leaves the cube unbuilt, but the grid and chart are
    ''' still bound to it. Order matters: the row count measure comes first, then composite
    ''' hierarchies, then plain measures and hierarchies. The cube is activated only after all of
    ''' them are added.
    ''' </summary>
    Public Sub subLoadDB(ByVal strDBPath As String, ByVal CurrentFolderKey As String)
        ' Receives the query result; only its first table becomes the cube's data source.
        Dim cInnerDataSet As New DataSet
        Dim cMyTable As New DataTable

        Dim myAdapter As OleDbDataAdapter
        ' The connection is never opened here; the data adapter's Fill opens and closes it around
        ' the query.
        Dim cOleDBConnection As New OleDbConnection

        ' Holds a composite field's Settings text once the tag, the opening bracket and every
        ' closing bracket are removed.
        Dim strCompositeDefinition As String
        Dim cMeasure As TCubeMeasure

210:
240:
250:
260:
270:

        ' Holds the hierarchy just added; it is then copied into the first empty numbered slot
        ' below.
        Dim cHierarchy As TCubeHierarchy
        ' The five slots fill in order. A composite part past the fifth is still added to the cube
        ' but is not copied into any slot, so it stays out of the composite hierarchy.
        Dim cHierarchy1 As TCubeHierarchy
        Dim cHierarchy2 As TCubeHierarchy
        Dim cHierarchy3 As TCubeHierarchy
        Dim cHierarchy4 As TCubeHierarchy
        Dim cHierarchy5 As TCubeHierarchy

        ' Parses the saved field string and returns the SQL used to load the data, so the query
        ' and the cube layout come from the same saved text.
        Dim cSelectedFields As cSelectedFields
        Dim cSelectedField As cSelectedField
        Dim sHierarchy As String
        Dim intCounter As Integer
        ' Untyped variables that hold the string arrays returned by Split while a composite
        ' definition is parsed.
        Dim varItem
        Dim varItem0
        Dim varItem1
        Dim varSubItem
        Dim strSQL As String = ""
        ' Position in the source-column list that pairs with the current display name in a
        ' composite definition.
        Dim lngIndex As Integer = 0
        ' Any run-time error jumps to TraceError. Erl there returns the most recent numeric line
        ' label reached, which is why the statements carry labels.
        On Error GoTo TraceError

100:    If My.Computer.FileSystem.FileExists(strDBPath) = False Then
110:        MsgBox("The database does not exists!")
120:        End
140:    End If

150:    cOleDBConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strDBPath
        'Load Fields
220:    Dim strSavedFields As String = mRegistry.ReadFromRegistry(Microsoft.Win32.RegistryHive.CurrentUser,
                                                                "Software\PeldeNor\OSS\" & CurrentFolderKey,
                                                                "Fields", "")
280:    cSelectedFields = New cSelectedFields
290:    strSQL = cSelectedFields.FromString(strSavedFields)
230:    If strSavedFields <> "" Then
160:        myAdapter = New OleDbDataAdapter(strSQL, cOleDBConnection)
170:        myAdapter.Fill(cInnerDataSet)
180:        If cInnerDataSet.Tables.Count > 0 Then

190:            cMyTable = cInnerDataSet.Tables(0)
200:            TolapCube1.DataSource = cMyTable
351:            With TolapCube1
                    'When refresh data must be present the "Items(Count)"
                    'If you remove all records and you do refresh the table
361:                cMeasure = .AddMeasure(cMyTable, "ItemID", "Items (Count)")
371:                cMeasure.DefaultFormat = ""
381:                cMeasure.AggregateFunction = TFunction.tfCount
391:            End With
300:            If cSelectedFields.dicList.Count > 0 Then
580:                For intCounter = 1 To cSelectedFields.dicList.Count
590:                    cSelectedField = cSelectedFields.dicList(intCounter)
600:                    If InStr(cSelectedField.Settings, strCompositeTAG) > 0 Then
610:                        cHierarchy1 = Nothing
620:                        cHierarchy2 = Nothing
630:                        cHierarchy3 = Nothing
640:                        cHierarchy4 = Nothing
650:                        cHierarchy5 = Nothing
660:
670:

680:                        strCompositeDefinition = Replace(cSelectedField.Settings, strCompositeTAG & "(", "")
690:                        strCompositeDefinition = Replace(strCompositeDefinition, ")", "")
                            ' After stripping, the text before "|" lists display names and the
                            ' text after it lists source columns. For example,
                            ' "Region,City|RegionCol,CityCol" becomes hierarchy "Region" on column
                            ' RegionCol and "City" on CityCol, both in a dimension named after the
                            ' field. Text without "|" makes index 1 fail and sends control to
                            ' TraceError.
                            varItem0 = Split(strCompositeDefinition, "|")
700:                        varItem = Split(varItem0(0), ",")
                            ' The source columns are matched to display names by position, so this
                            ' list needs at least as many entries as the display-name list. A
                            ' shorter list raises an index error.
                            varItem1 = Split(varItem0(1), ",")
                            ' Reset for each composite field so the pairing starts at the first
                            ' source column.
                            lngIndex = 0
710:                        For Each varSubItem In varItem
720:                            sHierarchy = varSubItem

730:                            cHierarchy = TolapCube1.AddHierarchy(cSelectedField.FieldName, cMyTable, varItem1(lngIndex), "", sHierarchy)
740:                            If cHierarchy1 Is Nothing Then
750:                                cHierarchy1 = cHierarchy
760:                            ElseIf cHierarchy2 Is Nothing Then
770:                                cHierarchy2 = cHierarchy
780:                            ElseIf cHierarchy3 Is Nothing Then
790:                                cHierarchy3 = cHierarchy
800:                            ElseIf cHierarchy4 Is Nothing Then
810:                                cHierarchy4 = cHierarchy
820:                            ElseIf cHierarchy5 Is Nothing Then
830:                                cHierarchy5 = cHierarchy
840:                            End If
                                ' Moves to the next source column in step with the next display
                                ' name.
                                lngIndex = lngIndex + 1
850:                        Next
860:                        If cHierarchy3 Is Nothing Then
870:                            TolapCube1.MakeUpCompositeHierarchy(
                                                       cSelectedField.FieldName,
                                                       cSelectedField.FieldName,
                                                       New TCubeHierarchy() {
                                                       cHierarchy1,
                                                       cHierarchy2
                                                        }
                                                   )
880:                        ElseIf cHierarchy4 Is Nothing Then
890:                            TolapCube1.MakeUpCompositeHierarchy(
                                                            cSelectedField.FieldName,
                                                            cSelectedField.FieldName,
                                                            New TCubeHierarchy() {
                                                            cHierarchy1,
                                                            cHierarchy2,
                                                            cHierarchy3
                                                             }
                                                        )
900:                        ElseIf cHierarchy5 Is Nothing Then
910:                            TolapCube1.MakeUpCompositeHierarchy(
                                                           cSelectedField.FieldName,
                                                           cSelectedField.FieldName,
                                                           New TCubeHierarchy() {
                                                           cHierarchy1,
                                                           cHierarchy2,
                                                           cHierarchy3,
                                                           cHierarchy4
                                                            }
                                                       )

920:                        Else
930:                            TolapCube1.MakeUpCompositeHierarchy(
                                                           cSelectedField.FieldName,
                                                           cSelectedField.FieldName,
                                                           New TCubeHierarchy() {
                                                           cHierarchy1,
                                                           cHierarchy2,
                                                           cHierarchy3,
                                                           cHierarchy4,
                                                           cHierarchy5
                                                            }
                                                       )
940:                        End If
                        End If
                    Next
310:                For intCounter = 1 To cSelectedFields.dicList.Count
320:                    cSelectedField = cSelectedFields.dicList(intCounter)
                        ' Composite fields were handled in the first pass and get no measure and
                        ' no entry in the "Fields" dimension.
                        If InStr(cSelectedField.Settings, strCompositeTAG) = 0 Then
330:                        If cSelectedField.FieldName <> "" Then
340:                            If Trim(cSelectedField.FunctionName) <> "" And UCase(cSelectedField.FunctionName) <> "NONE" Then

350:                                With TolapCube1

360:                                    cMeasure = .AddMeasure(cMyTable, cSelectedField.FieldName, cSelectedField.FieldCaption & " (" & cSelectedField.FunctionName & ")")
370:                                    cMeasure.DefaultFormat = ""
380:                                    cMeasure.AggregateFunction = GetMeasureFunction(cSelectedField.FunctionName)
390:                                End With
400:                            End If
401:                            If cSelectedField.FieldType = "DateTime" Then
                                    ' A DateTime field gets the nine calendar hierarchies instead
                                    ' of a single plain hierarchy. Any measure for the same field
                                    ' was already added just above.
                                    AddDateHierarchy(cSelectedField.FieldName, cSelectedField.FieldCaption, cMyTable)
403:                            Else
                                    ' A calculated field with no aggregate function, or with
                                    ' "NONE", still becomes a measure, using tfFirst so each cell
                                    ' shows the first value found rather than a sum or count.
                                    If (InStr(cSelectedField.Settings, strCalculatedTAG) > 0 And (Trim(cSelectedField.FunctionName) = "" Or UCase(cSelectedField.FunctionName) = "NONE")) Then
1110:                                   cMeasure = TolapCube1.AddMeasure(cMyTable, cSelectedField.FieldName, cSelectedField.FieldCaption)
1120:                                   cMeasure.DefaultFormat = ""
1130:                                   cMeasure.AggregateFunction = TFunction.tfFirst
                                    End If
410:
420:
430:
440:                                TolapCube1.AddHierarchy("Fields", cMyTable, cSelectedField.FieldName, "", cSelectedField.FieldCaption)
450:                            End If

460:                        End If
                        End If
480:                Next
481:
482:                With TolapCube1
500:                    .Active = True
                    End With
                End If
            End If
        End If

1070:   TolapChart1.Cube = TolapCube1
1080:   TolapGrid1.Cube = TolapCube1
1090:   TolapGrid1.ShowToolbox = True
1100:   TolapChart1.ShowToolbox = True
        ' On the normal path Fill has already closed the connection. An error jumps past this
        ' line.
        cOleDBConnection.Close()

        ' Keeps the normal path from falling into the error handler below.
        Exit Sub

' Reports the error text, number and last line label under the tag "fMain.LoadDB". The grid and
' chart are not bound when the error happens before the binding lines.
TraceError:
1210:   subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.LoadDB")

    End Sub

    ''' <summary>
    ''' Adds calendar hierarchies for one date column to a dimension named after its display
    ''' caption. Each hierarchy's name is the period name, " - " and the caption, for example "Year
    ''' - Created".
    ''' </summary>
    Private Sub AddDateHierarchy(ByVal strFieldName As String, ByVal strDisplayName As String, ByRef Mytable As DataTable)
        With TolapCube1

            ' Each AddBIHierarchy call derives its members from the same date column, grouped by
            ' the period type given.
            .AddBIHierarchy(strDisplayName, Mytable, "Year - " & strDisplayName, strFieldName, TBIMembersType.btYear)
            .AddBIHierarchy(strDisplayName, Mytable, "Quarter - " & strDisplayName, strFieldName, TBIMembersType.btQuarter)
            .AddBIHierarchy(strDisplayName, Mytable, "Month - " & strDisplayName, strFieldName, TBIMembersType.btMonth)
            .AddBIHierarchy(strDisplayName, Mytable, "Day of the Week - " & strDisplayName, strFieldName, TBIMembersType.btDayOfWeek)
            .AddBIHierarchy(strDisplayName, Mytable, "Day of the Month - " & strDisplayName, strFieldName, TBIMembersType.btDayOfMonth)
            .AddBIHierarchy(strDisplayName, Mytable, "Day of the Year - " & strDisplayName, strFieldName, TBIMembersType.btDayOfYear)
            .AddBIHierarchy(strDisplayName, Mytable, "Week Of the year - " & strDisplayName, strFieldName, TBIMembersType.btWeek)
            .AddBIHierarchy(strDisplayName, Mytable, "Month Number - " & strDisplayName, strFieldName, TBIMembersType.btMonthNumber)

            ' Hour hierarchy. It is the last level of the drill path built below.
            .AddBIHierarchy(strDisplayName, Mytable, "Hour - " & strDisplayName, strFieldName, TBIMembersType.btHour)

            ' The composite finds its levels by the exact names built above, so a caption change
            ' there must be repeated here. It drills Year, Quarter, Month, Day of the Month, then
            ' Hour. The other four calendar hierarchies stay separate.
            .MakeUpCompositeHierarchy(
            strDisplayName,
            strDisplayName,
            New String() {
            "Year - " & strDisplayName,
            "Quarter - " & strDisplayName,
            "Month - " & strDisplayName,
            "Day of the Month - " & strDisplayName,
            "Hour - " & strDisplayName
                      }
           )

        End With
    End Sub

    ''' <summary>
    ''' Handles the cube's calculate-field event. Its body assigns no value and returns at once, and
    ''' the handler only runs if that return fails.
    ''' </summary>
    Private Sub TolapCube1_OnCalculateField(ByVal Sender As Object, ByVal e As TCalculateFieldArgs) Handles TolapCube1.OnCalculateField
        On Error GoTo TraceError
        Exit Sub
TraceError:
150:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.TolapCube1_OnCalculateField")

    End Sub

    ''' <summary>
    ''' Empties the grid layout by pivoting every hierarchy out of both rows and columns and hiding
    ''' every measure. Each report routine calls it first, so each view starts from a blank layout.
    ''' </summary>
    Private Sub ResetGrid()
        ' A hierarchy that is not in the given area makes PivotingOut fail. Resume Next skips that
        ' failure, and Err.Clear at the end keeps it from reaching the caller's Err object.
        On Error Resume Next
        Dim cDimension As TDimension
        Dim cHierarchy As THierarchy
        Dim cMeasure As TMeasure

100:    For Each cDimension In TolapGrid1.Dimensions
110:        For Each cHierarchy In cDimension.Hierarchies
120:
130:            TolapGrid1.PivotingOut(cHierarchy, TLayoutArea.xRows)
140:            TolapGrid1.PivotingOut(cHierarchy, TLayoutArea.xColumns)

150:        Next
160:    Next
170:    For Each cMeasure In TolapGrid1.Measures
180:        cMeasure.Visible = False
190:    Next
200:    Err.Clear()
    End Sub

    ''' <summary>
    ''' Puts sDimension2 on the grid's rows and sDimension1 on its columns, shows sMeasure, and then
    ''' builds the matching chart view with the same names. A name with no match is skipped without
    ''' a message.
    ''' </summary>
    Public Sub ShowReportGrid2Dimensions1Measure(ByVal sDimension1 As String, ByVal sDimension2 As String, ByVal sMeasure As String, Optional ByVal blnRow As Boolean = False)
100:    ResetGrid()
110:    On Error GoTo TraceError
        Dim cHierarchy As THierarchy
        Dim cMeasure As TMeasure
120:    TolapGrid1.BeginUpdate()


150:    cHierarchy = TolapGrid1.Dimensions.FindHierarchyByDisplayName(sDimension2)

170:    If cHierarchy Is Nothing = False Then
180:        TolapGrid1.PivotingLast(cHierarchy, TLayoutArea.xRows)
190:    End If

210:    cHierarchy = TolapGrid1.Dimensions.FindHierarchyByDisplayName(sDimension1)
220:    If cHierarchy Is Nothing = False Then
230:        TolapGrid1.PivotingLast(cHierarchy, TLayoutArea.xColumns)
240:    End If

260:    cMeasure = TolapGrid1.Measures.FindByDisplayName(sMeasure)
270:

280:    If cMeasure Is Nothing = False Then
290:        cMeasure.Visible = True
300:    End If

310:    ShowReportChart2Dimensions1Measure(sDimension1, sDimension2, sMeasure, blnRow)
320:    TolapGrid1.EndUpdate()
        ' Ends the normal path before the handler.
        Exit Sub
TraceError:

        ' EndUpdate is skipped on this path, so the grid stays inside the BeginUpdate block.
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.ShowReportGrid2Dimensions1Measure")

    End Sub

    ''' <summary>
    ''' Empties the chart. Unlike ResetGrid, it also pivots every measure out of rows and columns,
    ''' because the chart routines place measures into an area explicitly.
    ''' </summary>
    Private Sub ResetChart()
        On Error Resume Next
        Dim cDimension As TDimension
        Dim cHierarchy As THierarchy
        Dim cMeasure As TMeasure

100:    For Each cDimension In TolapChart1.Dimensions
110:        For Each cHierarchy In cDimension.Hierarchies

120:            TolapChart1.PivotingOut(cHierarchy, TLayoutArea.xRows)
130:            TolapChart1.PivotingOut(cHierarchy, TLayoutArea.xColumns)

140:        Next
150:    Next


180:    For Each cMeasure In TolapChart1.Measures
190:        TolapChart1.PivotingOut(cMeasure, TLayoutArea.xRows)
200:        TolapChart1.PivotingOut(cMeasure, TLayoutArea.xColumns)
210:    Next
220:    Err.Clear()
    End Sub
    ''' <summary>
    ''' Uses the same dimension placement as the grid version. blnRow moves the measure to the rows
    ''' area; the default False puts it on the columns area.
    ''' </summary>
    Public Sub ShowReportChart2Dimensions1Measure(ByVal sDimension1 As String, ByVal sDimension2 As String, ByVal sMeasure As String, Optional ByVal blnRow As Boolean = False)
100:    ResetChart()
110:    On Error GoTo TraceError

        Dim cHierarchy As THierarchy

        Dim cMeasure As TMeasure

120:    TolapChart1.BeginUpdate()

160:    cHierarchy = TolapChart1.Dimensions.FindHierarchyByDisplayName(sDimension2)

180:    If cHierarchy Is Nothing = False Then
190:        TolapChart1.PivotingLast(cHierarchy, TLayoutArea.xRows)
200:    End If

220:    cHierarchy = TolapChart1.Dimensions.FindHierarchyByDisplayName(sDimension1)
230:    If cHierarchy Is Nothing = False Then
240:        TolapChart1.PivotingLast(cHierarchy, TLayoutArea.xColumns)
260:    End If
280:    cMeasure = TolapChart1.Measures.FindByDisplayName(sMeasure)
290:    If Not cMeasure Is Nothing Then
            ' For example, blnRow = True puts the measure series on rows beside sDimension2, and
            ' False puts it on columns beside sDimension1.
            If blnRow Then
                TolapChart1.Pivoting(cMeasure, TLayoutArea.xRows)
            Else
                TolapChart1.Pivoting(cMeasure, TLayoutArea.xColumns)

            End If
300:
310:        cMeasure.Visible = True
320:    End If

340:    TolapChart1.EndUpdate()

        Exit Sub

TraceError:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "frmMain.ShowReportChart2Dimensions1Measure")

    End Sub


    ''' <summary>
    ''' Same as ShowReportChart2Dimensions1Measure with blnRow False: the measure always goes to the
    ''' columns area.
    ''' </summary>
    Public Sub ShowReportChart2Dimensions1Measure_Col(ByVal sDimension1 As String, ByVal sDimension2 As String, ByVal sMeasure As String)
100:    ResetChart()
110:    On Error GoTo TraceError

        Dim cHierarchy As THierarchy

        Dim cMeasure As TMeasure

120:    TolapChart1.BeginUpdate()

160:    cHierarchy = TolapChart1.Dimensions.FindHierarchyByDisplayName(sDimension2)

180:    If cHierarchy Is Nothing = False Then
190:        TolapChart1.PivotingLast(cHierarchy, TLayoutArea.xRows)
200:    End If

220:    cHierarchy = TolapChart1.Dimensions.FindHierarchyByDisplayName(sDimension1)
230:    If cHierarchy Is Nothing = False Then
240:        TolapChart1.PivotingLast(cHierarchy, TLayoutArea.xColumns)
260:    End If
280:    cMeasure = TolapChart1.Measures.FindByDisplayName(sMeasure)
290:    If Not cMeasure Is Nothing Then
300:        TolapChart1.Pivoting(cMeasure, TLayoutArea.xColumns)
310:        cMeasure.Visible = True
320:    End If

340:    TolapChart1.EndUpdate()

        Exit Sub

TraceError:
        ' Errors here are reported under the same routine name as
        ' ShowReportChart2Dimensions1Measure.
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "frmMain.ShowReportChart2Dimensions1Measure")

    End Sub
    'Examples of routine that allows any structure of pivoting
    Public Sub ShowReportChartDynamic(ByVal colHierarchy As cViewFields, ByVal colMeasure As cViewFields, ByVal blnChartMode As Boolean)
        ' Places each hierarchy and measure listed in the two view-field collections onto the
        ' chart. blnChartMode decides whether IsColumnField keeps or swaps each field's area.
        ' Hierarchies go in with PivotingFirst on columns, so two column fields A then B end up
        ' ordered B, A. Empty entries and names that are not in the cube are skipped.
        On Error GoTo TraceError

        Dim varItem As Object
        Dim cViewField As cViewField
        Dim cHierarchy As THierarchy
        Dim cMeasure As TMeasure

100:    ResetChart()

110:    TolapChart1.BeginUpdate()

130:    For Each varItem In colHierarchy.dicList
135:        cViewField = varItem
137:        If cViewField Is Nothing = False Then
140:            cHierarchy = TolapChart1.Dimensions.FindHierarchyByDisplayName(cViewField.DisplayName)
150:            If cHierarchy Is Nothing = False Then

155:                If blnChartMode Then
160:                    If cViewField.IsColumnField = False Then
170:                        TolapChart1.PivotingLast(cHierarchy, TLayoutArea.xRows)
190:                    Else
200:                        TolapChart1.PivotingFirst(cHierarchy, TLayoutArea.xColumns) ' Chart  Change
220:                    End If
                    Else
230:                    If cViewField.IsColumnField Then
240:                        TolapChart1.PivotingLast(cHierarchy, TLayoutArea.xRows)
250:                    Else
260:                        TolapChart1.PivotingFirst(cHierarchy, TLayoutArea.xColumns)
                        End If
                    End If
330:            End If
            End If
340:    Next

370:    For Each varItem In colMeasure.dicList
            ' Unlike the hierarchy loop, there is no check for an empty entry before its
            ' DisplayName is read.
            cViewField = varItem
380:        cMeasure = TolapChart1.Measures.FindByDisplayName(cViewField.DisplayName)

390:        If cMeasure Is Nothing = False Then

                ' In chart mode a measure with IsColumnField False goes to columns and True goes
                ' to rows. Outside chart mode every measure goes to rows.
                If blnChartMode Then
400:                If cViewField.IsColumnField = False Then
410:                    TolapChart1.Pivoting(cMeasure, TLayoutArea.xColumns) ' Chart   Change
430:                Else
440:                    TolapChart1.Pivoting(cMeasure, TLayoutArea.xRows)
460:                End If

470:            Else
480:                TolapChart1.Pivoting(cMeasure, TLayoutArea.xRows)
490:            End If
500:
510:            cMeasure.Grid.AxesLayout.MeasurePosition = cViewField.MeasurePosition

570:            cMeasure.Visible = True
580:        End If
590:    Next
620:    TolapChart1.EndUpdate()
        ' Ends the normal path before the handler.
        Exit Sub
TraceError:
640:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "frmMain.ShowReportChartDynamic")

    End Sub

    ''' <summary>
    ''' Places view fields on the grid at the positions given by IndexNumber, with blnChartMode
    ''' swapping the rows and columns areas as in the chart routine. Hierarchies with no match are
    ''' skipped without a message. A measure with no match stops the rest of the measure loop and
    ''' clears the active view path.
    ''' </summary>
    Public Sub ShowReportGridDynamic(ByVal colHierarchy As cViewFields, ByVal colMeasure As cViewFields, ByVal blnChartMode As Boolean)
        On Error GoTo TraceError
        Dim varItem As Object
        Dim cViewField As cViewField
        Dim cHierarchy As THierarchy
        Dim cMeasure As TMeasure

100:    ResetGrid()
110:    TolapGrid1.BeginUpdate()

130:    For Each varItem In colHierarchy.dicList
135:        cViewField = varItem
140:        cHierarchy = TolapGrid1.Dimensions.FindHierarchyByDisplayName(cViewField.DisplayName)
150:        If cHierarchy Is Nothing = False Then

155:            If blnChartMode = False Then
160:                If cViewField.IsColumnField = False Then
170:                    TolapGrid1.Pivoting(cHierarchy, TLayoutArea.xRows, cViewField.IndexNumber) ' Grid Change
190:                Else
200:                    TolapGrid1.Pivoting(cHierarchy, TLayoutArea.xColumns, cViewField.IndexNumber) ' Grid Change 
220:                End If

230:            Else
240:                If cViewField.IsColumnField Then
250:                    TolapGrid1.Pivoting(cHierarchy, TLayoutArea.xRows, cViewField.IndexNumber)
260:                Else
270:                    TolapGrid1.Pivoting(cHierarchy, TLayoutArea.xColumns, cViewField.IndexNumber)
280:                End If
290:
                End If
300:
            End If
340:    Next

370:    For Each varItem In colMeasure.dicList
380:        cViewField = varItem
390:        cMeasure = TolapGrid1.Measures.FindByDisplayName(cViewField.DisplayName)
            ' A found measure takes its position from the view field before it is shown.
            If Not cMeasure Is Nothing Then
400:            cMeasure.Grid.AxesLayout.MeasurePosition = cViewField.MeasurePosition
410:            If Not cMeasure Is Nothing Then
420:                cMeasure.Visible = True
430:            End If
                ' Each matched measure shows the current view path in the status bar. The last
                ' matched one leaves it visible.
                sbBar2.Text = strCurrentActiveViewPath
                sbBar2.Visible = True
            Else
                ' A mismatch clears the remembered view path and hides the status bar text, so the
                ' partly applied layout is not shown as the saved view.
                strCurrentActiveViewPath = ""
                sbBar2.Text = ""
                sbBar2.Visible = False
                ' Names the first measure that was not found so the user can see which one broke
                ' the view file.
                MsgBox("The dimensions in this report view file do not match up with the current cube structure." & vbCrLf & "Error: '" & cViewField.DisplayName & "' is not available in the cube structure!", MsgBoxStyle.Exclamation, "PeldeNor OLAP Statistics for Sharepoint")
                ' Leaving the loop still reaches EndUpdate, so the grid redraws with the measures
                ' placed before the mismatch.
                Exit For
            End If

440:    Next

460:    TolapGrid1.EndUpdate()
        Exit Sub
' On the error path EndUpdate is not reached; the error is passed to the global handler with the
' last line label.
TraceError:
480:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "frmMain.ShowReportGridDynamic")

    End Sub

End Class
