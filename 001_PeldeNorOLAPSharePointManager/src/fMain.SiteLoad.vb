' Loads a SharePoint site typed by the user into the form's tree and sets the form up at startup,
' including the license messages and a recent-URL list kept in the registry. A load click runs
' LoadSite, which opens a cSharePointConnection and has GetWebSite fill two dictionaries of sites
' and lists. It then either opens the named list through LoadSPList or builds the site tree, and
' it uses GetParentSiteURL to place subsites. Several methods share module-level state:
' strListName, strSiteURL, objSharePointNavigation and the blnAlreadyLoaded flag. Window size,
' splitter and grid widths round-trip through objUISettings, read in fMain_Load and written by
' SaveUISettings.
Imports System.Net
Imports PeldeNor.OLAP.SharePoint.Manager.mGenericFunctions
Imports PeldeNor.OLAP.SharePoint.Manager.mRegistry
Imports PeldeNor.OLAP.SharePoint.Manager.mSharePoint
Imports PeldeNor.OLAP.SharePoint.Manager.mSharePointFunctions
Imports PeldeNor.OLAP.SharePoint.Manager.modErrorHandling
Imports PeldeNor.OLAP.SharePoint.Manager.modLanguages
Imports PeldeNor.OLAP.SharePoint.Manager.mLicense
Imports PeldeNor.OLAP.SharePoint.Manager.mMain
Imports PeldeNor.OLAP.SharePoint.Manager.mVariables

Partial Public Class fMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cuts the last path segment from a URL so LoadSite can look up the tree node of a site's
    ''' parent. The input goes through fncClearEndSlash first, then InStrRev finds the last "/" and
    ''' Left keeps everything up to and including it. The result goes through fncClearEndSlash
    ''' again. For example, ".../sites/a/b" becomes ".../sites/a/" before the final call. Strings of
    ''' seven characters or fewer skip the cut.
    ''' </summary>
    Private Function GetParentSiteURL(strSubSiteUrL As String) As String
10:     On Error GoTo L0

20:     Dim strSiteURL As String

40:     strSiteURL = fncClearEndSlash(strSubSiteUrL)

50:     If Len(strSiteURL) > 7 Then
60:         Dim lngEndSlash As Long = InStrRev(strSiteURL, "/")

70:         strSiteURL = Strings.Left(strSiteURL, lngEndSlash)

80:     End If

90:     Return fncClearEndSlash(strSiteURL)

' When an error is raised, the handler reports it and the function ends without a Return, so the
' caller gets Nothing as the parent URL.
L0:
110:    Call subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.GetParentSiteURL")
    End Function

    Private Sub cmdLoadURL_Click(sender As Object, e As EventArgs) Handles cmdLoadURL.Click
        ' The Boolean that LoadSite returns is not used here.
        Call LoadSite()
    End Sub

    ''' <summary>
    ''' Returns True only when GetWebSite succeeds on an authenticated connection. The buttons, menu
    ''' and URL box are disabled and blnAlreadyLoaded is set while it runs. This matters because
    ''' DoEvents inside the loops pumps messages, and a second click could otherwise start a nested
    ''' load. The normal path and the L2 handler both reset these.
    ''' </summary>
    Private Function LoadSite() As Boolean
10:     On Error GoTo L2

20:     If Trim(txtURL.Text) = "" Then Exit Function

30:     If blnAlreadyLoaded = True Then Exit Function

        ' Clears the warning text before this load starts, so it cannot show a message left over
        ' from an earlier attempt.
        lblWarning.Text = ""

40:     cmdLoadURL.Enabled = False

50:     cmdFavorites.Enabled = False

60:     menuHelp.Enabled = False

70:     txtURL.Enabled = False

80:     pb.Visible = True

90:     blnAlreadyLoaded = True

        ' The dictionaries stay Nothing unless the connection authenticates. The cleanup after the
        ' branches tests them for Nothing for that reason.
        Dim strMsg As String = ""
100:    Dim lngCount As Integer
110:    Dim col_Sites As Dictionary(Of String, cField) = Nothing
120:    Dim col_Lists As Dictionary(Of String, cField) = Nothing
130:    Dim blnIsCube As Boolean
140:    Dim strSite As String = ""
150:    Dim c_Site As cField
160:    Dim c_List As cField
180:    Dim nSite As TreeNode = Nothing
190:    Dim nQuery As TreeNode = Nothing
200:    Dim strTemp As String = ""

210:    lblWarning.Visible = False
220:    tvSites.Nodes.Clear()
230:    pWait.Visible = True
240:    pFields.Visible = True

250:    sb.Items("txtSite").Text = ""
260:    sb.Items("List").Text = ""
270:    strListName = ""
280:    strListGUID = ""
290:    strSiteURL = ""

300:    If Trim(txtURL.Text) = "" Then
            ' Shown when the trimmed URL box is blank.
            lblWarning.Text = "You need to enter a valid URL to continue!"
            lblWarning.Visible = True
            Exit Function
        Else
            ' strListName was cleared just above and is read again after the connection is made.
            ' Its value decides between opening one list and building the whole site tree. The
            ' returned string is the address the connection is built from.
            strMsg = GetSiteURLAndListName(Trim(txtURL.Text), strListName)
            ' Every later step in this method reads from this object: its authentication state,
            ' its ServerPath and the sites and lists it returns.
            objSharePointNavigation = New cSharePointConnection(strMsg)
        End If

320:    lblProgressMain.Text = "Please wait... connecting to site!"

330:    If objSharePointNavigation.blnAuthenticated Then

340:        col_Sites = New Dictionary(Of String, cField)
350:        col_Lists = New Dictionary(Of String, cField)

360:        If objSharePointNavigation.GetWebSite(col_Sites, col_Lists, True, "", intListType) Then
                ' This is the function's only success signal. It stays False when authentication
                ' fails, when GetWebSite returns False, or when an error jumps to L2.
                blnIsCube = True

370:            Call saveURLsToRegistry(Trim(txtURL.Text))

380:            strTemp = Trim(txtURL.Text)

390:            txtURL.Items.Clear()

400:            Call LoadURLsFromRegistry()

410:            txtURL.Text = strTemp

420:            sb.Items("txtSite").Text = LCase(objSharePointNavigation.ServerPath)

430:            If strListName <> "" Then

440:                sb.Items("List").Text = strListName

                ' The list is opened on the site part of the typed URL.
                strSiteURL = objSharePointNavigation.ServerPath

450:                If LoadSPList("list") Then

460:                    strSiteURL = objSharePointList.ServerPath

470:                    pFields.Visible = False

480:                Else
490:                    GoTo LoadAllSites
500:                End If
510:            Else
' Reached when no list name was typed, and also when loading the named list fails, so the user
' still gets the whole site tree. A subsite is nested only if a node keyed by its parent URL
' already exists. Otherwise it becomes a root node, so the order of col_Sites decides the
' shape of the tree. Only the first site gets its lists from col_Lists and is
' expanded. Every later site gets one blank child so the tree still shows an expand marker. Site
' nodes carry their URL in Tag and list nodes carry the list GUID. A list whose site matches the
' typed URL and whose name matches strListName is selected and clicked automatically.
LoadAllSites:
530:                If col_Sites Is Nothing = False Then
540:                    If col_Sites.Count > 0 Then

550:                        pWait.Visible = True
560:                        pFields.Visible = True

570:                        lblProgressMain.Text = "Please wait... retrieving sites and lists"

580:                        For Each c_Site In col_Sites.Values
590:                            System.Windows.Forms.Application.DoEvents()

600:                            lngCount = lngCount + 1

610:                            On Error GoTo L2

620:                            Dim strParentSiteURL As String = GetParentSiteURL(c_Site.sURL)
630:                            Dim tNode As TreeNode() = tvSites.Nodes.Find(strParentSiteURL, True)

640:                            If tNode.Length > 0 Then
650:                                Dim t As TreeNode = tNode(0)

660:                                nSite = t.Nodes.Add(c_Site.sURL, c_Site.sName & " (" & LCase(c_Site.sURL) & ")", "site")

670:                                nSite.Tag = c_Site.sURL
680:                            Else
690:                                If tvSites.Nodes.ContainsKey(c_Site.sURL) = False Then
700:                                    nSite = tvSites.Nodes.Add(c_Site.sURL, c_Site.sName & " (" & LCase(c_Site.sURL) & ")", "site")

710:                                    nSite.Tag = c_Site.sURL
720:                                End If
730:                            End If

740:                            If Not nSite Is Nothing Then
750:                                nSite.ImageKey = "site"
760:                            End If

770:                            If lngCount = 1 Then
780:                                If col_Lists.Count > 0 Then
790:                                    For Each c_List In col_Lists.Values
800:                                        System.Windows.Forms.Application.DoEvents()

810:                                        If Not nSite Is Nothing Then
820:                                            If nSite.Nodes.ContainsKey(c_List.sURL) = False Then

830:                                                nQuery = nSite.Nodes.Add(c_List.sURL, c_List.sName & " (" & c_List.Count & ")", GetSharePointListTypeIcon(c_List.ListType))
840:                                                nQuery.Tag = c_List.GUID

850:                                                nQuery.ImageKey = GetSharePointListTypeIcon(c_List.ListType)

860:                                                strSite = GetSiteURLAndListName(c_List.sURL, "")

870:                                                If LCase(Trim(fncClearEndSlash(txtURL.Text))) = LCase(fncClearEndSlash(strSite)) Then
880:                                                    If LCase(c_List.sName) = LCase(strListName) Then
890:                                                        tvSites.SelectedNode = nQuery

900:                                                        NodeClick(nQuery)
910:                                                    End If


920:                                                End If

930:                                            End If

940:                                        End If

950:                                    Next

960:                                End If

970:                                col_Lists.Clear()

980:                                nSite.Expand()
990:                            Else
1000:                               nSite.Nodes.Add(New TreeNode("", 22, 22))

1010:                               nSite.Collapse()
1020:                           End If

1030:                           nSite = Nothing

1040:                       Next 'site
1050:                   End If
1060:               End If

1070:           End If

1080:           lblProgressMain.Text = ""
1090:           pWait.Visible = False
                ' Makes sure the tree side of the split is showing once a site has loaded, even if
                ' an earlier state had collapsed it.
                splitMain.Panel1Collapsed = False
1100:           splitMain.Visible = True
                ' Tells the user the next step after a successful load, whether or not a list was
                ' opened automatically.
                lblPleaseWait.Text = "Select a list from the tree to show the fields"

1110:       Else
1120:           lblWarning.Text = "Invalid site or credential! Please try again!"
1130:           lblProgressMain.Text = "Please enter a valid SharePoint site and credential!"
1140:           lblWarning.Visible = True
1150:           pWait.Visible = True
1160:           splitMain.Visible = False
1170:       End If

1180:   Else
            ' A site that cannot be opened is told as one that cannot be read.
            lblWarning.Text = "Invalid site or credential! Please try again!"
            ' Used when the connection did not authenticate. The split view is hidden so that no
            ' tree from an earlier site stays visible with this failure.
            lblProgressMain.Text = "Please enter a valid SharePoint site and credential!"
            lblWarning.Visible = True
1190:       pWait.Visible = True
1200:       splitMain.Visible = False
1210:   End If

1220:   If col_Sites Is Nothing = False Then
1230:       col_Sites.Clear()
1240:   End If

1250:   col_Sites = Nothing

1260:   If col_Lists Is Nothing = False Then
1270:       col_Lists.Clear()
1280:   End If

1290:   col_Lists = Nothing

1300:   c_Site = Nothing
1310:   c_List = Nothing

1320:   blnAlreadyLoaded = False

1330:   pb.Visible = False

1340:   cmdLoadURL.Enabled = True

1350:   cmdFavorites.Enabled = True

1360:   menuHelp.Enabled = True

1370:   txtURL.Enabled = True

        ' The function returns here so that a normal run never falls into the L2 error block
        ' below.
        Return blnIsCube
' After an error, the controls disabled at the start are re-enabled so the user can try again.
' pWait and the tree are left in whatever state they reached.
L2:
1390:   cmdLoadURL.Enabled = True

1400:   cmdFavorites.Enabled = True

1410:   menuHelp.Enabled = True

1420:   txtURL.Enabled = True

        ' Without this reset, every later load would stop at the re-entry guard at the top of
        ' LoadSite.
        blnAlreadyLoaded = False

        ' Hides the progress indicator that was shown at the start of the load.
        pb.Visible = False

1430:   Call subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.cmdLoadURL_Click")

    End Function

    ''' <summary>
    ''' Prepares the form before it is shown. It docks the panels to fill, fills the URL box from
    ''' the registry and restores the saved window size, state and splitter. It then allows TLS 1.0,
    ''' 1.1 and 1.2 for the whole process through ServicePointManager. Last, it sets the trial and
    ''' registration messages. If the evaluation has ended, the URL frame is disabled so no site can
    ''' be loaded.
    ''' </summary>
    Private Sub fMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
10:     On Error GoTo L0

20:     pb.Visible = False

30:     Me.Text = Me.Text & " - " & fncAppVersion() & " - " & GetBitness()

40:     sb.ImageList = ilTree

50:     pWait.Visible = True

60:     pWait.Dock = DockStyle.Fill
70:     splitMain.Dock = DockStyle.Fill
80:     pFields.Dock = DockStyle.Fill
90:     tlpRight.Dock = DockStyle.Fill

100:    splitMain.Visible = False
110:    pFields.Visible = False

120:    lblProgressMain.Text = "Enter a SharePoint site URL to proceed"

130:    Call LoadURLsFromRegistry()

140:    With objUISettings

150:        Dim w As Integer = .MainForm_Width
160:        Dim h As Integer = .MainForm_Height

170:        If w < 800 Then
                ' Saved sizes below 800 by 500 are raised to that minimum, so a bad or first-run
                ' value cannot give an unusable form.
                w = 800
            End If

180:        If h < 500 Then
                ' The height is clamped the same way. These values are only applied when the saved
                ' state is not Minimized.
                h = 500
            End If

190:        Me.WindowState = .MainForm_WindowState

200:        If Me.WindowState = FormWindowState.Minimized Then
210:            Me.WindowState = FormWindowState.Normal
220:        Else
230:            Me.Width = w
240:            Me.Height = h

250:        End If

260:        If .MainForm_Splitter < 200 Then
270:            splitMain.SplitterDistance = 200
280:        Else
290:            splitMain.SplitterDistance = .MainForm_Splitter
300:        End If

310:    End With

320:    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12

330:    If blnEval = False Then

340:        lblProgressMain.Text = Replace(LANG_DAYS_LEFT, "[X]", intRemainingdays) & vbNewLine & "The trial period has lapsed! You need to register to use this application further!"

350:        tlpTrialOver.Visible = True

360:        frameURL.Enabled = False

370:        sb.Items("txtSite").Text = "WARNING:"
380:        sb.Items("List").Text = "Unregistered version!"
390:        sb.Items("Fields").Text = "The trial period has lapsed! You need to register to use this application further!"

400:    Else
410:        frameURL.Enabled = True

420:        If blnRegistered Then
430:            tlpTrialOver.Visible = False
440:            PurchaseALicenseToolStripMenuItem.Visible = False
450:            sb.Items("txtSite").Text = ""
460:            sb.Items("List").Text = ""
470:            sb.Items("Fields").Text = ""

480:            lblProgressMain.Text = "Enter a SharePoint site URL to proceed"

490:        Else

500:            tlpTrialOver.Visible = True


510:            lblProgressMain.Text = Replace(LANG_DAYS_LEFT, "[X]", intRemainingdays) & vbNewLine & vbNewLine & lblProgressMain.Text

520:            sb.Items("txtSite").Text = "WARNING:"
530:            sb.Items("List").Text = "Unregistered version!"
540:            sb.Items("Fields").Text = "www.product-site.example"
550:        End If

560:    End If

570:    Exit Sub
' Any error while starting up is reported under the name "fMain.Load".
L0:
580:    Call subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.Load")

    End Sub

    ''' <summary>
    ''' Shows the license dialog modally and compares blnRegistered before and after it. The status
    ''' bar, trial panel and URL frame are updated only when the dialog changed the status from
    ''' unregistered to registered. If nothing changed, the form is left as it was.
    ''' </summary>
    Public Sub ShowRegister()
10:     On Error GoTo L0

20:     Dim blnPrevStatus As Boolean = blnRegistered

40:     Dim objView As New fLicense

50:     objView.ShowDialog()

60:     If blnPrevStatus = False And blnRegistered = True Then
70:         If blnEval = False Then
80:             lblProgressMain.Text = Replace(LANG_DAYS_LEFT, "[X]", intRemainingdays) & vbNewLine & "The trial period has lapsed! You need to register to use this application further!"
90:             tlpTrialOver.Visible = True
100:            frameURL.Enabled = False
110:            sb.Items("txtSite").Text = "WARNING:"
120:            sb.Items("List").Text = "Unregistered version!"
130:            sb.Items("Fields").Text = "The trial period has lapsed! You need to register to use this application further!"
140:        Else
150:            frameURL.Enabled = True

160:            If blnRegistered Then
170:                tlpTrialOver.Visible = False
180:                PurchaseALicenseToolStripMenuItem.Visible = False
190:                sb.Items("txtSite").Text = ""
200:                sb.Items("List").Text = ""
210:                sb.Items("Fields").Text = ""
                    ' Resets the prompt to its startup text, replacing the days-left message built
                    ' in fMain_Load.
                    lblProgressMain.Text = "Enter a SharePoint site URL to proceed"
220:            Else
230:                tlpTrialOver.Visible = True
240:                lblProgressMain.Text = Replace(LANG_DAYS_LEFT, "[X]", intRemainingdays) & vbNewLine & vbNewLine & lblProgressMain.Text
250:                sb.Items("txtSite").Text = "WARNING:"
260:                sb.Items("List").Text = "Unregistered version!"
270:                sb.Items("Fields").Text = "www.product-site.example"
280:            End If

290:        End If

300:    End If

310:    Exit Sub
' Errors in the dialog or in the refresh after it are reported here, and the form stays as it was
' when the error occurred.
L0:
320:    Call subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.ShowRegister")
    End Sub

    ''' <summary>
    ''' Writes the current layout into objUISettings and persists it through SaveMainFormUIValues,
    ''' for fMain_Load to read back. Grid widths for columns 0, 1, 3 and 4 are saved only while the
    ''' grid is shown. A minimized state is never stored, so the form does not reopen minimized.
    ''' Width and height are taken only in the Normal state, so a maximized form keeps its restored
    ''' size.
    ''' </summary>
    Private Sub SaveUISettings()
10:     On Error GoTo L0

20:     With objUISettings

30:         If blnFPSGridShown Then
40:             .MainForm_Col_FieldName = CInt(fps.ActiveSheet.Columns(0).Width)
50:             .MainForm_Col_DataType = CInt(fps.ActiveSheet.Columns(1).Width)
60:             .MainForm_Col_IncludeInStatistics = CInt(fps.ActiveSheet.Columns(3).Width)
70:             .MainForm_Col_Function = CInt(fps.ActiveSheet.Columns(4).Width)
80:         End If

90:         If Me.WindowState <> FormWindowState.Minimized Then
100:            .MainForm_WindowState = Me.WindowState
110:        End If

120:        If Me.WindowState = FormWindowState.Normal Then
130:            .MainForm_Width = Me.Width
140:            .MainForm_Height = Me.Height
150:        End If

160:        .MainForm_Splitter = splitMain.SplitterDistance

170:        Call .SaveMainFormUIValues()

180:    End With

190:    Exit Sub
' The error is reported under the name "frmFields.SaveUISettings", not under fMain.
L0:
200:    Call subGlobalErrorHandler(Err.Description, Err.Number, Erl, "frmFields.SaveUISettings")
    End Sub

    ''' <summary>
    ''' Reads the newline-separated URL history from HKCU and adds each non-empty entry in lower
    ''' case to the URL box. Items are added without clearing first, so a caller that reloads, as
    ''' LoadSite does, must clear txtURL.Items before calling this.
    ''' </summary>
    Private Sub LoadURLsFromRegistry()
10:     On Error GoTo L0

20:     Dim strTemp As String
30:     Dim var, var2

50:     strTemp = ReadFromRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\PeldeNor\OSS", "URLsList", "")

60:     If strTemp <> "" Then
70:         var = Split(strTemp, vbNewLine)
80:         For Each var2 In var
90:             If var2 <> "" Then
100:                txtURL.Items.Add(LCase(var2))
110:            End If
120:        Next
130:    End If

140:    Exit Sub
' A registry read error is reported, and the URL box keeps any entries added before the failure.
L0:
150:    Call subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.LoadURLsFromRegistry")
    End Sub

    ''' <summary>
    ''' Keeps a most-recently-used list of URLs in one registry value. When the URL is new, up to 19
    ''' existing entries are kept in order and the new one is put at the front. For example, a list
    ''' of 20 entries becomes 20 again, and the oldest entry is dropped. When the URL is already in
    ''' the list, nothing is written, so its position does not change.
    ''' </summary>
    Private Sub saveURLsToRegistry(strURL As String)
10:     On Error GoTo L0

        ' The stored list is one string with entries separated by newlines.
        Dim strTemp As String
        Dim var, var2
        ' Stays True unless an entry matches. The match compares the stored entry in lower case
        ' with the new URL in lower case, passed through fncClearEndSlash.
        Dim blnAddEntry As Boolean
        ' Counts only the entries that are kept, so blank lines in the stored value do not use up
        ' any of the 19 slots.
        Dim intUBound As Integer

20:     strTemp = ReadFromRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\PeldeNor\OSS", "URLsList", "")

30:     blnAddEntry = True

40:     var = Split(strTemp, vbNewLine)

50:     If strTemp <> "" Then
60:         For Each var2 In var
70:             If var2 <> "" Then
80:                 If LCase(var2) = fncClearEndSlash(LCase(strURL)) Then
90:                     blnAddEntry = False
100:                    Exit For
                    End If
120:            End If
130:        Next
140:    End If

150:    If blnAddEntry Then
160:        intUBound = 0

170:        strTemp = ""

180:        For Each var2 In var
190:            If var2 <> "" Then
200:                If intUBound < 19 Then
210:                    If strTemp = "" Then
220:                        strTemp = LCase(var2)
230:                    Else
240:                        strTemp = strTemp & vbNewLine & LCase(var2)
250:                    End If
                        ' Entries after the first 19 non-empty ones are still looped over but are
                        ' skipped.
                        intUBound = intUBound + 1
260:                End If
270:            End If
280:        Next

290:        If strTemp = "" Then
300:            strTemp = fncClearEndSlash(LCase(strURL))
310:        Else
320:            strTemp = fncClearEndSlash(LCase(strURL)) & vbNewLine & strTemp
330:        End If

            ' Overwrites the whole value with the rebuilt list, new URL first, separated by
            ' newlines.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\PeldeNor\OSS", "URLsList", strTemp)
350:    End If

370:    Exit Sub
' If reading or writing the registry fails, the error is reported, and the value written before,
' if any, stays as it was.
L0:
380:    Call subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.saveURLsToRegistry")
    End Sub

End Class
