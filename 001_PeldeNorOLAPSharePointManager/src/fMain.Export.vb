' Partial form logic that turns the rows of the field grid (fps.ActiveSheet) into an export of a
' SharePoint list into an Access .mdb file, and also handles loading a list from favorites,
' lookups between grid captions and field names, and adding hierarchy rows. Grid columns carry the
' meaning: 0 is the caption, 2 the SharePoint field name, 3 the include flag, 4 a fixed "None"
' value for hierarchy rows and 5 a hierarchy's field list. GetDataToDB needs objSharePointList and
' the grid to be loaded first; it copies the grid into cSharePointFields, fetches items through
' fncReturnAllDataFromList and hands both to subFillDataToDB. The target file comes from
' GetFriendlyMDBPath in statistics mode and from SaveFileToDisk otherwise. blnProcessing and the
' form-level strSiteURL, strListName and strListGUID are shared across these methods.
Partial Public Class fMain
    Inherits System.Windows.Forms.Form

#Region " SharePoint Fields"

#End Region

#Region " Sub Classes"

#End Region

#Region " SharePoint manipulation functions"

    ''' <summary>
    ''' Sets the include column of every non-empty row, then calls UpdateCheckStatus for that row;
    ''' intChosendFields is zeroed before the loop runs.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
10:
        On Error GoTo trap

        intChosendFields = 0

20:
        If chkAll.Checked Then
30:
            With fps.ActiveSheet()
40:
                For J As Integer = 0 To (.NonEmptyRowCount - 1)
50:
                    ' CStr(CBool("1")) gives the text "True", so checked rows hold "True"; the
                    ' Else branch below stores "False".
                    .SetText(J, 3, CStr(CBool("1")))
60:
                    UpdateCheckStatus(J)
70:
                Next
80:
            End With
        Else
90:
            With fps.ActiveSheet()
100:
                For J As Integer = 0 To (.NonEmptyRowCount - 1)
110:
                    .SetText(J, 3, CStr(CBool("0")))
120:
                    UpdateCheckStatus(J)
130:
                Next
140:
            End With
        End If
150:
        Exit Sub


trap:
160:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "frmFields.chkAll_Click")


    End Sub

    ''' <summary>
    ''' Returns True only when the connection already pointed at the same site and list, compared
    ''' without regard to case, so "Site" and "site" match. The form's site, list and GUID are then
    ''' copied in whether or not they matched. The GUID takes no part in the comparison. If an error
    ''' is raised, the handler runs and the result is the default False.
    ''' </summary>
    Public Function AssignSharePointPathAndName(ByRef objSharePoint As cSharePointConnection) As Boolean
10:
        On Error GoTo trap

20:
        Dim ret As Boolean = False

30:
        With objSharePoint
50:
            If LCase(.ServerPath) = LCase(strSiteURL) And LCase(.ListName) = LCase(strListName) Then
60:
                ret = True
70:
            End If
80:
            .ServerPath = strSiteURL
90:
            .ListName = strListName
100:
            .ListGUID = strListGUID

        End With
190:
        Return ret

trap:
210:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "SharePoint.AssignSharePointPathAndName")

    End Function

    ''' <summary>
    ''' Fetches the items for the given view fields and CAML query and wraps each one in a cData
    ''' built against objListFields. Keys are the running record numbers "1", "2", ... in retrieval
    ''' order. The result is an empty dictionary when no list is loaded, nothing was retrieved or no
    ''' items came back; after an error it is Nothing.
    ''' </summary>
    Private Function fncReturnAllDataFromList(ByVal ViewFields As List(Of String), ByVal strQueryXML As String) As Dictionary(Of String, cData)
10:
        On Error GoTo trap

20:
        Dim oListItems As List(Of Microsoft.SharePoint.Client.ListItem) = Nothing

30:
        Dim ret As New Dictionary(Of String, cData)

40:
        Dim listItem As Microsoft.SharePoint.Client.ListItem

50:
        Dim blnDataRetrieved As Boolean
60:
        Dim blnAllItems As Boolean
70:
        Dim intRecordCount As Integer

110:
        If objSharePointList IsNot Nothing Then
120:

            ' Of the flags passed to GetListItems2, only blnDataRetrieved is looked at afterwards.
            oListItems = objSharePointList.GetListItems2(ViewFields, strQueryXML, blnDataRetrieved, blnAllItems, False)

130:
            If blnDataRetrieved = True Then
140:
                If oListItems IsNot Nothing Then
150:
                    If oListItems.Count > 0 Then
160:
                        For Each listItem In oListItems
170:
                            intRecordCount = intRecordCount + 1

180:
                            Dim oData As New cData()
190:
                            oData.FromSharePointListItem(listItem, objListFields)
200:
                            If Not ret.ContainsKey(intRecordCount) Then
210:
                                ret.Add(intRecordCount, oData)
220:
                            End If

230:
                        Next
240:
                    End If
250:
                End If
260:
            End If
270:
        End If

280:
        oListItems = Nothing

290:
        Return ret


trap:
310:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fncReturnAllDataFromList")

    End Function

#Region " Database manipulation functions"

    ''' <summary>
    ''' Export driver. It returns silently if the call is invalid, if no list is loaded, if an
    ''' export is already running, or if the URL or list name is blank; none of these paths touch
    ''' the UI. Otherwise it locks the toolbar, builds the field set from the grid, picks the .mdb
    ''' path, saves the field layout and the favorite, fetches every item and fills the database.
    ''' Every path after the lock leaves through ExitIt, which restores the UI.
    ''' </summary>
    Private Sub GetDataToDB(Optional ByVal blnStatisticsMode As Boolean = True)
10:
        On Error GoTo trap

20:
        If Not IsValidCall() Then Exit Sub

30:
40:
50:
60:
70:
80:
90:
        Dim objList As cSharePointFields

        Dim objField As cSharePointField

        Dim fpArray As Object

        Dim intRec As Long

        Dim strURL As String = ""
100:
        Dim strListName As String = ""

110:
        If objSharePointList Is Nothing Then Exit Sub

120:
        ' blnProcessing blocks a second export from starting while one is running; it is cleared
        ' only at ExitIt.
        If blnProcessing Then
            Exit Sub
        End If

130:
        strURL = objSharePointList.ServerPath
140:
        strListName = objSharePointList.ListName

150:
        If strURL = "" Then Exit Sub
160:
        If strListName = "" Then Exit Sub

170:
        tbFPS.Enabled = False

180:
        blnProcessing = True

190:
        objList = New cSharePointFields

200:
        fpArray = Nothing

210:
        If fps.ActiveSheet.NonEmptyRowCount > 0 Then
220:
            ' New Object(n, 5) allocates rows 0..n and columns 0..5, one row more than the grid
            ' has. That extra row stays Nothing, and an empty grid yields a single row of six
            ' Nothing values.
            fpArray = New Object(fps.ActiveSheet.NonEmptyRowCount, 5) {}
230:
        Else
240:
            fpArray = New Object(0, 5) {}
250:
        End If

260:
270:
280:
290:
        ' Copies cell text column by column within the non-empty bounds, so objList.FromArray sees
        ' the grid as the user currently has it.
        For n As Long = 0 To fps.ActiveSheet.NonEmptyColumnCount - 1
300:
            For r As Long = 0 To fps.ActiveSheet.NonEmptyRowCount - 1
310:
                fpArray(r, n) = fps.ActiveSheet.GetText(r, n)
320:
            Next
330:
        Next

340:
        objList.FromArray(fpArray, objListFields)

350:
        Dim lstAllFields As New List(Of String)

360:
        If objList.dicList.Count > 0 Then
370:
            For Each objField In objList.dicList.Values
380:
                ' Fields with a formula are not requested from SharePoint. They stay in objList,
                ' which is passed on to subFillDataToDB.
                If objField.Formula = "" Then
390:
                    lstAllFields.Add(objField.Name)
400:
                End If
410:
            Next
420:
        Else
430:
            ' With no fields the export stops through ExitIt, so blnProcessing and the toolbar are
            ' still restored.
            lblWarning.Text = "You need to include a few fields to continue!"
440:
            GoTo ExitIt
        End If

470:
        If blnStatisticsMode = True Then
480:
            strFullAccessFilePath = GetFriendlyMDBPath(strListName)

490:
        Else
500:
            strFullAccessFilePath = SaveFileToDisk("Access database (*.mdb)|*.mdb")
510:
            ' The test looks for ".mdb" anywhere in the lower-cased path. "report" becomes
            ' "report.mdb", while "report.mdb.bak" is left unchanged. A cancelled dialog gives an
            ' empty path and skips the test.
            If strFullAccessFilePath <> "" AndAlso InStr(LCase(strFullAccessFilePath), ".mdb") = 0 Then
520:
                strFullAccessFilePath = strFullAccessFilePath + ".mdb"
530:
            End If
540:
        End If


550:
        ' SaveFileToDisk returns Nothing on cancel, and VB string comparison treats Nothing as
        ' equal to "", so a cancel exits here.
        If strFullAccessFilePath = "" Then GoTo ExitIt

560:
        pWait.Visible = True
570:
        pb.Visible = True
580:
        lblProgressMain.Text = "Please wait... retrieving items from the list"
590:
        strFullRegistryPath = modGlobal.fncClearEndSlash(strURL) + "/" + strListName

600:
        ' The field layout is stored under a key built from the site URL and list name, so each
        ' list keeps its own layout.
        WriteFieldsToRegistry(strFullRegistryPath, objList.ToStringRecord)

610:
        saveListToFavorites(strURL, strListName, strListGUID)

620:
        Dim success As Boolean

630:
        Dim myDic As New Dictionary(Of String, cData)

640:
        Dim strQueryXML As String = GetAllItemQueryCAML()

650:
        myDic = fncReturnAllDataFromList(lstAllFields, strQueryXML)

660:
        intRec = 0

670:
        ' The progress bar and label are passed in so subFillDataToDB can report progress while it
        ' writes the rows.
        success = subFillDataToDB(myDic, objList, pb, lblProgressMain, blnStatisticsMode)

680:
        myDic.Clear()
690:
        If success Then
700:
            If blnStatisticsMode Then
710:
                lblWarning.Text = "OLAP Successfully created and loaded to client application"
720:
            Else
730:
                lblWarning.Text = "Export to Database Completed - " + strFullAccessFilePath
740:
            End If

750:
        End If

' Reached on success, on the early GoTo exits and through Resume after an error. It hides the
' progress UI, clears blnProcessing and re-enables the toolbar.
ExitIt:
760:
        pb.Visible = False
770:
        objList = Nothing
780:
        pWait.Visible = False
790:
        lblProgressMain.Text = ""
800:
        blnProcessing = False

810:
        tbFPS.Enabled = True
820:
        tbFPS.Refresh()

830:
        Exit Sub

trap:
840:
        modErrorHandling.subGlobalErrorHandler(Err.Description + vbNewLine + CStr(intRec), Err.Number, Erl(), "fMain.GetDataToDB")
        ' Resume ExitIt clears the error and runs the cleanup, so a failed export does not leave
        ' the form locked.
        Resume ExitIt

    End Sub

#End Region

    ''' <summary>
    ''' The HKCU value "Favorites" holds one "url;list;guid" entry per line. If the URL and list
    ''' name are already present (compared case-insensitively), nothing is written. Otherwise the
    ''' existing entries are rewritten with lower-cased URLs and the new one is put first. For
    ''' example, "a;L1;g1" plus site "B", list "L2" becomes "b;L2;&lt;guid&gt;" followed by a
    ''' newline and "a;L1;g1".
    ''' </summary>
    Private Sub saveListToFavorites(ByVal strURL As String, ByVal strListName As String, ByVal strGUID As String)
10:
        On Error GoTo trap

20:
30:
40:
50:
60:
70:
80:
        Dim sURLs As String
        Dim vURLs As Object
        Dim rec As Object
        Dim vals As Object
        Dim toAdd As Boolean

        sURLs = ReadFromRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\PeldeNor\OSS", "Favorites", "")
90:
        toAdd = True
100:
        vURLs = Split(sURLs, vbNewLine)
110:
        If sURLs <> "" Then
120:
            For Each rec In vURLs
130:
                If rec <> "" Then
140:
                    vals = Split(rec, ";")
150:
                    ' A non-empty line with no ";" makes vals(1) fail. The handler then runs and
                    ' nothing is written.
                    If LCase(vals(0)) = LCase(strURL) And LCase(vals(1)) = LCase(strListName) Then
160:
                        toAdd = False
170:
                        Exit For
                    End If
190:
                End If
200:
            Next
210:
        End If

230:
        If toAdd Then
240:
            sURLs = ""
250:
            For Each rec In vURLs
260:
                If rec <> "" Then
270:
                    vals = Split(rec, ";")
280:
                    If sURLs = "" Then
290:
                        sURLs = LCase(vals(0)) + ";" + vals(1) + ";" + vals(2)

300:
                    Else
310:
                        sURLs = sURLs + vbNewLine + LCase(vals(0)) + ";" + vals(1) + ";" + vals(2)
320:
                    End If
330:
                End If
340:
            Next

350:
            ' When no earlier entries survive, the new entry is written on its own with no leading
            ' newline.
            If sURLs = "" Then
360:
                sURLs = LCase(strURL) + ";" + strListName + ";" + strListGUID
370:
            Else
380:
                sURLs = LCase(strURL) + ";" + strListName + ";" + strListGUID + vbNewLine + sURLs

390:
            End If


400:
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\PeldeNor\OSS", "Favorites", sURLs)

410:
        End If

430:
        Exit Sub

trap:
440:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.saveURLsToRegistry")

    End Sub

    ''' <summary>
    ''' Returns the chosen path; on cancel no return is reached, so the result is Nothing.
    ''' </summary>
    Function SaveFileToDisk(ByVal strFilter As String) As String
        On Error GoTo trap

1310:
        ' Clearing FileName first keeps an earlier choice from being returned when the dialog is
        ' cancelled.
        dialogSave.FileName = ""

1320:
        dialogSave.Filter = strFilter
1340:
        dialogSave.ShowDialog()
1350:
        If Len(dialogSave.FileName) <> 0 Then
1360:
            Return dialogSave.FileName
        End If
        Exit Function

trap:
1400:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "FileOI.SaveFileToDisk")

    End Function

    ''' <summary>
    ''' Returns a folder under My Documents, ending in a backslash, and creates it if it does not
    ''' exist yet.
    ''' </summary>
    Public Function getLocalDB() As String

        Dim strLocalDB As String = ""

        On Error GoTo trap

300:
        strLocalDB = modGlobal.fncClearEndSlash(My.Computer.FileSystem.SpecialDirectories.MyDocuments) + "\PeldeNor OLAP Manager for SharePoint\"
310:
        If Not My.Computer.FileSystem.DirectoryExists(strLocalDB) Then
            My.Computer.FileSystem.CreateDirectory(strLocalDB)
        End If
340:
        Return strLocalDB


trap:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "mGlobal.getLocalDB")

    End Function

    ''' <summary>
    ''' Builds "&lt;local folder&gt;\&lt;list&gt;.mdb" and deletes any existing file there so the
    ''' export starts fresh. If the delete fails, a random 1000–9999 suffix is used instead, such as
    ''' "Tasks_4821.mdb". The Resume Next set inside stays active for the rest of the function.
    ''' </summary>
    Private Function GetFriendlyMDBPath(ByVal strList As String) As String
10:
        On Error GoTo trap

20:
        Dim strMDBPath As String = modGlobal.fncClearEndSlash(getLocalDB()) + "\" + strList + ".mdb"

30:
        If My.Computer.FileSystem.FileExists(strMDBPath) Then
40:
            On Error Resume Next
50:
            My.Computer.FileSystem.DeleteFile(strMDBPath)

60:
            If Err.Number <> 0 Then
70:
                strMDBPath = modGlobal.fncClearEndSlash(getLocalDB()) & "\" & strList & "_" & mGenericFunctions.GetRandom(1000, 9999) & ".mdb"
80:

            End If
90:
            Err.Clear()
100:

        End If
110:
        Return strMDBPath
120:
        Exit Function


trap:
130:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.GetFriendlyMDBPath")
    End Function

    ''' <summary>
    ''' Export mode: the user chooses where the .mdb is saved.
    ''' </summary>
    Private Sub btnExportToDatabase_Click(sender As Object, e As EventArgs) Handles btnExportToDatabase.Click
        GetDataToDB(False)
    End Sub

    Private Sub btnRunStatistics_Click(sender As Object, e As EventArgs) Handles btnRunStatistics.Click
        ' Statistics mode, through the default True: the .mdb goes to the fixed local folder.
        GetDataToDB()
    End Sub

    ''' <summary>
    ''' Copies the chosen favorite into the form-level site, list and GUID fields. It then locks the
    ''' URL, favorites and help controls while LoadSPList connects, and unlocks them afterwards; the
    ''' error path unlocks them too. On success the site URL is replaced by the loaded list's
    ''' ServerPath. On failure the main split is hidden and a warning is shown.
    ''' </summary>
    Private Sub cmdFavorites_Click(sender As Object, e As EventArgs) Handles cmdFavorites.Click
10:
        On Error GoTo trap

20:
        If fFavorites.ShowDialog = Windows.Forms.DialogResult.OK Then
30:
            strSiteURL = fFavorites.strURL
40:
            strListName = fFavorites.strListName
50:
            strListGUID = fFavorites.strListGUID
            lblWarning.Text = ""

60:
            ' Errors from disposing the dialog are ignored, and normal trapping resumes below.
            On Error Resume Next
70:
            fFavorites.Dispose()
80:
            fFavorites = Nothing
90:
            Err.Clear()


100:
            On Error GoTo trap
110:
            ' Both strings are tested because And does not short-circuit; either one empty skips
            ' the load.
            If strSiteURL <> "" And strListName <> "" Then
120:
                cmdLoadURL.Enabled = False
130:
                cmdFavorites.Enabled = False
140:
                menuHelp.Enabled = False
150:

                txtURL.Enabled = False
160:

                blnAlreadyLoaded = True
170:
                splitMain.Panel1Collapsed = True
180:
                txtURL.Text = strSiteURL
210:
                pb.Visible = True
220:
                lblProgressMain.Text = "Please wait... connecting to list.."
230:
                If LoadSPList("list") Then
240:

                    strSiteURL = objSharePointList.ServerPath
250:
                    lblProgressMain.Text = ""
260:
                    pWait.Visible = False
270:
                    pb.Visible = False
280:
                    splitMain.Visible = True

290:
                Else
300:
                    splitMain.Visible = False
310:
                    pWait.Visible = True
320:
                    pb.Visible = False
330:
                    lblWarning.Text = "Invalid site or credential! Please try again!"
340:
                    lblProgressMain.Text = "Please enter a valid SharePoint site and credential!"

350:
                End If
360:
            End If

370:
            blnAlreadyLoaded = False


380:
            cmdLoadURL.Enabled = True

390:
            cmdFavorites.Enabled = True


400:
            menuHelp.Enabled = True
410:
            txtURL.Enabled = True


420:
        End If

430:

        Exit Sub
trap:
440:
        blnAlreadyLoaded = False

450:
        cmdLoadURL.Enabled = True

460:
        cmdFavorites.Enabled = True


470:
        menuHelp.Enabled = True
480:
        txtURL.Enabled = True

490:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.cmdFavorites_Click")

    End Sub

    ''' <summary>
    ''' Scans every row (RowCount, not only the non-empty ones) for an exact, case-sensitive caption
    ''' match in column 0 and returns column 2 of the first match. It returns Nothing when there is
    ''' no match.
    ''' </summary>
    Public Function GetSharepointFieldNameFromCaption(ByVal strSPField As String) As String
10:
        On Error GoTo trap

20:
        If fps.ActiveSheet.RowCount > 0 Then
30:
            Dim Ctr As Long
            Dim vData As Object

            For Ctr = 0 To fps.ActiveSheet.RowCount - 1
                vData = Nothing
40:
                vData = fps.ActiveSheet.GetText(Ctr, 0)
50:
                If CStr(vData) = strSPField Then
                    vData = Nothing
60:
                    vData = fps.ActiveSheet.GetText(Ctr, 2)
70:
                    GetSharepointFieldNameFromCaption = CStr(vData)
80:
                    Exit For
                End If
100:
            Next
110:
        End If
120:
        Exit Function

trap:
130:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "Main.GetSharepointFieldNameFromCaption")

    End Function

    ''' <summary>
    ''' Reverse of GetSharepointFieldNameFromCaption: an exact match in column 2 returns column 0 of
    ''' the first matching row, or Nothing.
    ''' </summary>
    Public Function GetSharepointFieldCaptionFromName(ByVal strSPFieldName As String) As String
10:
        On Error GoTo trap

20:
        If fps.ActiveSheet.RowCount > 0 Then
30:
            Dim Ctr As Long
            Dim vData As Object

            For Ctr = 0 To fps.ActiveSheet.RowCount - 1
                vData = Nothing
40:
                vData = fps.ActiveSheet.GetText(Ctr, 2)
50:
                If CStr(vData) = strSPFieldName Then
                    vData = Nothing
60:
                    vData = fps.ActiveSheet.GetText(Ctr, 0)
70:
                    GetSharepointFieldCaptionFromName = CStr(vData)
80:
                    Exit For
                End If
100:
            Next
110:
        End If
120:
        Exit Function

trap:
130:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "Main.GetSharepointFieldCaptionFromName")

    End Function

    ''' <summary>
    ''' Case-insensitive check of the captions in column 0, so "Region" matches "REGION". It returns
    ''' False when no row matches.
    ''' </summary>
    Public Function CustomFieldAlreadyExist(ByVal strFieldName As String) As Boolean
10:
        On Error GoTo trap

20:
        If fps.ActiveSheet.RowCount > 0 Then
30:
            Dim Ctr As Long
            Dim vData As Object

            For Ctr = 0 To fps.ActiveSheet.RowCount - 1
                vData = Nothing
40:
                vData = fps.ActiveSheet.GetText(Ctr, 0)
50:
                If UCase(CStr(vData)) = UCase(strFieldName) Then
60:
                    CustomFieldAlreadyExist = True
70:
                    Exit Function

                End If
90:
            Next
100:
        End If
110:
        Exit Function

trap:
120:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "frmFields.CustomFieldAlreadyExist")

    End Function

    ''' <summary>
    ''' On OK, appends a grid row for the new hierarchy. The name goes in both column 0 and column
    ''' 2, so the caption/name lookups resolve it to itself. The type is "Text", the include flag is
    ''' "1", column 4 holds "None" and column 5 the chosen fields. LockCells is then called for that
    ''' row, and the hierarchy and chosen-field counters are raised. Nothing is added if either
    ''' value is blank. On cancel the dialog is only disposed.
    ''' </summary>
    Private Sub btnNewHierarchy_Click(sender As Object, e As EventArgs) Handles btnNewHierarchy.Click
10:
        Dim strDimensionName As String
20:
        Dim strDimensionFields As String
40:
        On Error GoTo trap

        Dim dlgCustomFlds As New fNewDimension
50:
        dlgCustomFlds.LoadTextFields(objListFields)


60:
        If dlgCustomFlds.ShowDialog() = Windows.Forms.DialogResult.OK Then

70:
            strDimensionName = dlgCustomFlds.DimensionName
80:
            strDimensionFields = dlgCustomFlds.DimensionFields
100:
            On Error Resume Next
110:
            dlgCustomFlds.Dispose()
120:
            dlgCustomFlds = Nothing
130:
            Err.Clear()

140:
            If strDimensionName <> "" And strDimensionFields <> "" Then
150:
                Dim Ctr As Integer = 0
160:
                With fps.ActiveSheet()


170:
                    ' The row count grows first so the new last index, RowCount - 1, addresses the
                    ' added row.
                    .RowCount = .RowCount + 1
180:
                    Ctr = .RowCount - 1
190:
                    .SetText(Ctr, 0, strDimensionName)
200:
                    .SetText(Ctr, 1, "Text")

210:
                    .SetText(Ctr, 2, strDimensionName)

220:
                    .SetText(Ctr, 3, "1")
230:
                    .SetText(Ctr, 4, "None")
240:
                    .Cells(Ctr, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center

250:
                    .SetText(Ctr, 5, strDimensionFields)

260:
                    LockCells(0, 2, .RowCount - 1, .RowCount - 1, True, eOLAPFieldType.Hierarchy)

                    intHierarchy = intHierarchy + 1

                    intChosendFields = intChosendFields + 1
                    UpdateStatus(True)
270:
                End With
            End If
        Else
275:
            dlgCustomFlds.Dispose()
280:
        End If
290:
        Exit Sub

trap:
300:
        modErrorHandling.subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.btnNewHierarchy_Click")

    End Sub


#End Region

End Class
