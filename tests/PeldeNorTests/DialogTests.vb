Imports System.Windows.Forms
Imports Microsoft.Win32
Imports PeldeNor.OLAP.SharePoint.Manager

''' <summary>
''' The Manager's dialogs as the user reaches them from fMain: new and edited hierarchies and
''' calculated fields, Save Config and Favorites, the Help menu and the help-article error dialog.
''' </summary>
<Collection("Manager globals")>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' The address matches the site file's Web Url. The same value, lowercased, is what Favorites
    ''' and the stored choice are keyed by.
    ''' </summary>
    Private Const SITE As String = "http://dlg.test/sites/a"
    ''' <summary>
    ''' The Orders list's Id in the site file. The Favorites test checks that picking a favourite
    ''' carries this GUID into objSharePointList.
    ''' </summary>
    Private Const GUID_ORDERS As String = "{00000000-0000-0000-0000-0000000000d1}"
    Private ReadOnly strFolder As String = Path.Combine(Path.GetTempPath(), "peldenor-dlg-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The opener appends one line per target it is asked to open, and OpenerLines polls this file.
    ''' </summary>
    Private ReadOnly strOpenerLog As String = Path.Combine(strFolder, "opened.log")

    Public Sub New()
        Directory.CreateDirectory(strFolder)
        ' The internal name Unit_x0020_Price differs from its title Price. That lets the tests
        ' show that dialogs list titles while formulas store internal names. The one item has
        ' Price 10, Qty 4 and Tax 2, which the calculated-field test computes with.
        File.WriteAllText(Path.Combine(strFolder, "site.xml"),
"<Site><Web Url='" & SITE & "' Title='A' Id='{00000000-0000-0000-0000-0000000000d0}'>
  <List Title='Orders' Id='" & GUID_ORDERS & "' BaseTemplate='100' DefaultViewUrl='/sites/a/Lists/Orders/AllItems.aspx'>
    <Field InternalName='Title' Title='Title' Type='Text'/>
    <Field InternalName='Region' Title='Region' Type='Choice'/>
    <Field InternalName='City' Title='City' Type='Text'/>
    <Field InternalName='Unit_x0020_Price' Title='Price' Type='Number'/>
    <Field InternalName='Qty' Title='Qty' Type='Number'/>
    <Field InternalName='Tax' Title='Tax' Type='Currency'/>
    <Item ID='1' Title='One' Region='North' City='Oslo' Unit_x0020_Price='10' Qty='4' Tax='2'/></List>
</Web></Site>")
        Environment.SetEnvironmentVariable("PELDENOR_SHAREPOINT_SITE_FILE", Path.Combine(strFolder, "site.xml"))
        Environment.SetEnvironmentVariable("PELDENOR_OPENER_LOG", strOpenerLog)
        ' The opener's stand-in, built beside the programs as bin/opener/xdg-open.
        Dim strDir = AppDomain.CurrentDomain.BaseDirectory
        ' The search walks up from the test output folder until a folder holds bin/opener/xdg-open
        ' or the root is passed, where GetDirectoryName returns Nothing. TrimEnd drops the
        ' trailing "/", since GetDirectoryName of "/a/b/" would otherwise return "/a/b" again.
        Do Until strDir Is Nothing OrElse File.Exists(Path.Combine(strDir, "bin", "opener", "xdg-open"))
            strDir = Path.GetDirectoryName(strDir.TrimEnd("/"c))
        Loop
        If strDir IsNot Nothing Then
            ' The opener folder is put first on PATH, so it is found before any other xdg-open. If
            ' it was not found, PATH stays as it was.
            Environment.SetEnvironmentVariable("PATH", Path.Combine(strDir, "bin", "opener") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        End If
        ' A machine the Manager has never run on: a new trial, no favourites, no choice saved.
        Using objKey = Registry.CurrentUser.CreateSubKey("Software\PeldeNor\OSS")
            objKey.DeleteValue("tinfo", False)
            objKey.DeleteValue("linfo", False)
            objKey.DeleteValue("Favorites", False)
            objKey.DeleteValue("URLsList", False)
            ' The stored choice for Orders is removed, so the Save Config test reads only what it
            ' wrote itself. False means no error when the key is absent.
            objKey.DeleteSubKeyTree(EncodeFolderPath(SITE & "/Orders"), False)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Setting the My.Forms default instance to Nothing drops this test's fMain, so the next
        ' access to Main creates a fresh window.
        PeldeNor.OLAP.SharePoint.Manager.My.MyProject.Forms.fMain = Nothing
        Directory.Delete(strFolder, True)
    End Sub

    ''' <summary>The main window, started as the program starts it.</summary>
    Private ReadOnly Property Main As fMain
        Get
            ' Reading the default instance creates fMain on first use. Settings are read and the
            ' form shown only while it is hidden, so later calls reuse the open window.
            Dim frm = PeldeNor.OLAP.SharePoint.Manager.My.MyProject.Forms.fMain
            If Not frm.Visible Then
                mVariables.subReadSettings()
                frm.Show()
            End If
            Return frm
        End Get
    End Property

    ''' <summary>Runs the action; the first dialog of type T that shows is handed to the answer,
    ''' and closed afterwards if the answer left it open. Any other dialog still open after 20
    ''' seconds is closed, so that the test fails rather than waits.</summary>
    Private Shared Sub Answer(Of T As Form)(answer As Action(Of T), action As Action)
        Dim blnAnswered As Boolean
        ' Twenty seconds from now is the point past which any modal form still open is closed, so
        ' a dialog nobody answers cannot hang the test run.
        Dim dtGiveUp = Now.AddSeconds(20)
        ' A WinForms Timer ticks through the UI thread's message loop. ShowDialog keeps pumping
        ' that loop while it waits, so the tick can still find and answer a dialog opened inside
        ' action.
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     ' Only a form of type T that is both visible and modal
                                     ' counts, which skips fMain itself and any dialog not yet
                                     ' shown.
                                     Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                                     ' The blnAnswered flag means only the first matching dialog
                                     ' goes to the answer. Later ones can only be closed by the
                                     ' time limit.
                                     If f IsNot Nothing AndAlso Not blnAnswered Then
                                         blnAnswered = True
                                         answer(f)
                                         ' An answer whose checks kept the dialog open leaves
                                         ' DialogResult at None. Closing the dialog lets
                                         ' ShowDialog return, so action finishes.
                                         If f.DialogResult = DialogResult.None Then f.Close()
                                     ElseIf Now > dtGiveUp Then
                                         ' ToList copies the modal forms first, because closing a
                                         ' form changes Application.OpenForms during the loop.
                                         For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                             d.Close()
                                         Next
                                     End If
                                 End Sub
            tmr.Start()
            action()
        End Using
        ' If no dialog of type T appeared before action returned, the test fails and names the
        ' missing dialog.
        Assert.True(blnAnswered, GetType(T).Name & " was not shown")
    End Sub

    ''' <summary>Opens the list the way a user types its address and presses Retrieve.</summary>
    Private Sub OpenList()
        Main.txtURL.Text = SITE & "/Lists/Orders/AllItems.aspx"
        Main.cmdLoadURL.PerformClick()
        ' Six non-empty rows means one row for each of the six fields of Orders.
        Assert.Equal(6, Main.fps.ActiveSheet.NonEmptyRowCount)
    End Sub

    ''' <summary>
    ''' Column 0 is scanned for an exact match, and -1 comes back when no row has the name.
    ''' </summary>
    Private Function FindRow(strName As String) As Integer
        With Main.fps.ActiveSheet
            For r = 0 To .RowCount - 1
                If .GetText(r, 0) = strName Then Return r
            Next
        End With
        Return -1
    End Function

    ''' <summary>The row's name, type, field name, measure function and formula.</summary>
    Private Function RowText(intRow As Integer) As String()
        ' Column 3 is skipped: it holds the tick that Save Config reads, which the Save Config
        ' test sets to "1".
        Return {0, 1, 2, 4, 5}.Select(Function(c) Main.fps.ActiveSheet.GetText(intRow, c)).ToArray()
    End Function

    ''' <summary>
    ''' Calls the private double-click handler directly with column 0 of the row, which is how the
    ''' grid would raise it.
    ''' </summary>
    Private Sub DoubleClick(intRow As Integer)
        GetType(fMain).GetMethod("fps_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(Main, {Main.fps, New FarPoint.Win.Spread.CellClickEventArgs(intRow, 0)})
    End Sub

    ''' <summary>
    ''' Polls every 100 ms for up to 20 seconds until the log has at least intCount lines. On
    ''' timeout it returns whatever is there, possibly nothing, so the assertion shows the
    ''' difference.
    ''' </summary>
    Private Function OpenerLines(intCount As Integer) As String()
        Dim dtEnd = Now.AddSeconds(20)
        Do
            If File.Exists(strOpenerLog) Then
                Dim arrLines = File.ReadAllLines(strOpenerLog)
                If arrLines.Length >= intCount Then Return arrLines
            End If
            Threading.Thread.Sleep(100)
        Loop Until Now > dtEnd
        Return If(File.Exists(strOpenerLog), File.ReadAllLines(strOpenerLog), {})
    End Function

    <Fact>
    Public Sub NewHierarchyAddsItsRowAndDoubleClickEditsIt()
        OpenList()
        Answer(Of fNewDimension)(Sub(d)
                                     d.txtDimensionName.Text = "Place"
                                     d.cboField1.SelectedItem = "Region"
                                     d.cboField2.SelectedItem = "City"
                                     d.cmdConfirm.PerformClick()
                                 End Sub, Sub() Main.btnNewHierarchy.PerformClick())
        Dim intRow = FindRow("Place")
        ' The caption becomes the row name and field name, with type Text and function None. The
        ' formula lists the chosen fields twice, before and after "|".
        Assert.Equal({"Place", "Text", "Place", "None", "COMPOSITE(Region,City)|Region,City"}, RowText(intRow))

        Dim arrShown As String() = Nothing
        ' Double-clicking a composite row reopens the same dialog in edit mode: the button reads
        ' Update and the fields are filled from the row's formula. The unused third field stays
        ' empty.
        Answer(Of fNewDimension)(Sub(d)
                                     arrShown = {d.cmdConfirm.Text, d.txtDimensionName.Text, d.cboField1.Text, d.cboField2.Text, d.cboField3.Text}
                                     d.cboField3.SelectedItem = "Title"
                                     d.cmdConfirm.PerformClick()
                                 End Sub, Sub() DoubleClick(intRow))
        Assert.Equal({"Update", "Place", "Region", "City", ""}, arrShown)
        ' Adding Title as the third field extends both field lists in the formula, and the edit
        ' updates the same row.
        Assert.Equal("COMPOSITE(Region,City,Title)|Region,City,Title", Main.fps.ActiveSheet.GetText(intRow, 5))
    End Sub

    <Fact>
    Public Sub HierarchyChecksShowTheirMessages()
        OpenList()
        Dim lstMessages As New List(Of String)
        ' The checks run in this order: empty caption, a caption that names an existing field,
        ' fewer than two fields, and the same field twice. Each click leaves the dialog open with
        ' DialogResult None, so the row count stays 6.
        Answer(Of fNewDimension)(Sub(d)
                                     d.cmdConfirm.PerformClick()
                                     lstMessages.Add(d.lblWarning.Text)
                                     d.txtDimensionName.Text = "City"
                                     d.cmdConfirm.PerformClick()
                                     lstMessages.Add(d.lblWarning.Text)
                                     d.txtDimensionName.Text = "Place"
                                     d.cboField1.SelectedItem = "Region"
                                     d.cmdConfirm.PerformClick()
                                     lstMessages.Add(d.lblWarning.Text)
                                     d.cboField2.SelectedItem = "Region"
                                     d.cmdConfirm.PerformClick()
                                     lstMessages.Add(d.lblWarning.Text)
                                     Assert.Equal(DialogResult.None, d.DialogResult)
                                 End Sub, Sub() Main.btnNewHierarchy.PerformClick())
        Assert.Equal({"Please specify a caption for this composite field",
                      "'City' already exists in the list! Specify another name.",
                      "You need to specify atleast two fields to continue",
                      "The field 'Region' cannot be selected more than once"}, lstMessages)
        Assert.Equal(6, Main.fps.ActiveSheet.NonEmptyRowCount)
    End Sub

    <Fact>
    Public Sub NewCalculatedFieldAddsItsRowAndDoubleClickEditsIt()
        OpenList()
        Dim arrOffered As Object() = Nothing
        ' The offered fields are captured before anything is chosen. The titles Price, Qty and Tax
        ' are offered, while the formula below uses the internal name Unit_x0020_Price.
        Answer(Of fNewCalculatedMember)(Sub(d)
                                            arrOffered = d.cboFirst.Items.Cast(Of Object).ToArray()
                                            d.txtCaption.Text = "Total"
                                            d.cboFirst.SelectedItem = "Price"
                                            d.cboOperator1.SelectedItem = "*"
                                            d.cboSecond.SelectedItem = "Qty"
                                            d.cboOperator2.SelectedItem = "+"
                                            d.cboThird.SelectedItem = "Tax"
                                            d.cmdAdd.PerformClick()
                                        End Sub, Sub() Main.btnNewCalculatedField.PerformClick())
        ' Only numeric fields are offered.
        Assert.Equal({"", "Price", "Qty", "Tax"}, arrOffered.OrderBy(Function(x) x).ToArray())
        Dim intRow = FindRow("Total")
        ' The formula is read as: bracketed expression with internal names, the field list, the
        ' precedence flag, then the operators. Flag 0 puts the parentheses around the first pair,
        ' as in (Price*Qty)+Tax. A new calculated row gets type Number and function Sum.
        Assert.Equal({"Total", "Number", "Total", "Sum", "CALCULATED(([Unit_x0020_Price] * [Qty]) + [Tax]) AS [Total]|Unit_x0020_Price,Qty,Tax|0|*,+"}, RowText(intRow))

        Dim arrShown As String() = Nothing
        Answer(Of fNewCalculatedMember)(Sub(d)
                                            ' In edit mode the dialog is rebuilt from the stored
                                            ' formula. The view shows titles, and precedence flag
                                            ' 0 comes back as the first option checked.
                                            arrShown = {d.cmdAdd.Text, d.txtCaption.Text, d.cboFirst.Text, d.cboOperator1.Text, d.cboSecond.Text, d.cboOperator2.Text, d.cboThird.Text, CStr(d.optPrecedence1.Checked), d.txtView.Text}
                                            d.optPrecedence2.Checked = True
                                            d.cmdAdd.PerformClick()
                                        End Sub, Sub() DoubleClick(intRow))
        Assert.Equal({"Update", "Total", "Price", "*", "Qty", "+", "Tax", "True", "(Price * Qty) + Tax"}, arrShown)
        ' Choosing the second precedence moves the parentheses to the second pair and stores flag
        ' 1. The measure function stays Sum.
        Assert.Equal("CALCULATED([Unit_x0020_Price] * ([Qty] + [Tax])) AS [Total]|Unit_x0020_Price,Qty,Tax|1|*,+", Main.fps.ActiveSheet.GetText(intRow, 5))
        Assert.Equal("Sum", Main.fps.ActiveSheet.GetText(intRow, 4))
    End Sub

    <Fact>
    Public Sub CalculatedFieldChecksShowTheirMessages()
        OpenList()
        Dim lstMessages As New List(Of String)
        Answer(Of fNewCalculatedMember)(Sub(d)
                                            d.cmdAdd.PerformClick()
                                            lstMessages.Add(d.lblWarning.Text)
                                            ' "qty" is refused although the field is "Qty", so the
                                            ' name check ignores case.
                                            d.txtCaption.Text = "qty"
                                            d.cmdAdd.PerformClick()
                                            lstMessages.Add(d.lblWarning.Text)
                                            d.txtCaption.Text = "Total"
                                            d.cboFirst.SelectedItem = "Price"
                                            d.cboOperator1.SelectedItem = "*"
                                            d.cmdAdd.PerformClick()
                                            lstMessages.Add(d.lblWarning.Text)
                                            d.cboSecond.SelectedItem = "Price"
                                            d.cmdAdd.PerformClick()
                                            lstMessages.Add(d.lblWarning.Text)
                                            Assert.Equal(DialogResult.None, d.DialogResult)
                                        End Sub, Sub() Main.btnNewCalculatedField.PerformClick())
        Assert.Equal({"Please specify a caption for this calculated field",
                      "'qty' already exists in the list! Specify another name.",
                      "You need to specify atleast two fields to continue",
                      "The field 'Price' cannot be selected more than once"}, lstMessages)
        Assert.Equal(6, Main.fps.ActiveSheet.NonEmptyRowCount)
    End Sub

    <Fact>
    Public Sub ClearingAFieldClearsTheFormulaAfterIt()
        Dim lstViews As New List(Of String)
        Dim blnThirdEnabled As Boolean
        Answer(Of fNewCalculatedMember)(Sub(d)
                                            d.cboFirst.SelectedItem = "Price"
                                            d.cboOperator1.SelectedItem = "-"
                                            d.cboSecond.SelectedItem = "Qty"
                                            d.cboOperator2.SelectedItem = "/"
                                            d.cboThird.SelectedItem = "Tax"
                                            lstViews.Add(d.txtView.Text)
                                            ' Index 0 is the empty entry that the offered list
                                            ' includes. Clearing the second field cuts the view
                                            ' back to "Price" and empties and disables the third
                                            ' field and its operator.
                                            d.cboSecond.SelectedIndex = 0
                                            lstViews.Add(d.txtView.Text)
                                            blnThirdEnabled = d.cboThird.Enabled Or d.cboOperator2.Enabled
                                            lstViews.Add(d.cboThird.Text & d.cboOperator2.Text)
                                        End Sub, Sub()
                                                     Using d As New fNewCalculatedMember
                                                         ' The dialog is built here without fMain and filled
                                                         ' with the numeric fields straight from the list.
                                                         d.LoadNumericFields(New cSharePointConnection(SITE, "Orders").GetListFields(True))
                                                         d.ShowDialog()
                                                     End Using
                                                 End Sub)
        Assert.Equal({"(Price - Qty) / Tax", "Price", ""}, lstViews)
        Assert.False(blnThirdEnabled)
    End Sub

    <Fact>
    Public Sub CalculatedFieldIsComputedByTheStatisticsQuery()
        Dim lstFormulas As New List(Of String)
        For Each blnSecond In {False, True}
            Answer(Of fNewCalculatedMember)(Sub(d)
                                                ' The dotted caption becomes the name under which
                                                ' the computed column is read back further down, for
                                                ' both runs.
                                                d.txtCaption.Text = "My.Total"
                                                d.cboFirst.SelectedItem = "Price"
                                                d.cboOperator1.SelectedItem = "-"
                                                d.cboSecond.SelectedItem = "Qty"
                                                d.cboOperator2.SelectedItem = "*"
                                                d.cboThird.SelectedItem = "Tax"
                                                d.optPrecedence2.Checked = blnSecond
                                                d.cmdAdd.PerformClick()
                                                ' The formula is taken from the dialog after Add,
                                                ' once for precedence 1 and once for precedence 2.
                                                lstFormulas.Add(d.CalculatedFormula)
                                            End Sub, Sub()
                                                         Using d As New fNewCalculatedMember
                                                             d.LoadNumericFields(New cSharePointConnection(SITE, "Orders").GetListFields(True))
                                                             d.ShowDialog()
                                                         End Using
                                                     End Sub)
        Next

        Dim objConnection As New cSharePointConnection(SITE, "Orders")
        Dim objAll = objConnection.GetListFields(True)
        Dim lstResults As New List(Of Double)
        For Each strFormula In lstFormulas
            ' The calculated row alone is ticked: Save Config and the export add the fields it uses.
            Dim objSelected As New cSharePointFields
            ' A one-row, six-column array in the sheet's column order: name, type, field name,
            ' tick "1", function and formula. Only the calculated row is ticked.
            objSelected.FromArray(New Object(0, 5) {{"My.Total", "Number", "My.Total", "1", "Sum", strFormula}}, objAll)
            Dim dicItems As New Dictionary(Of String, cData)
            For Each objItem In objConnection.GetListItems2(objSelected.dicList.Values.Where(Function(f) f.Formula = "").Select(Function(f) f.Name).ToList(), GetAllItemQueryCAML(), True, False)
                Dim objData As New cData
                objData.FromSharePointListItem(objItem, objAll)
                dicItems.Add(CStr(dicItems.Count + 1), objData)
            Next
            ' Each formula gets its own file, Orders0.mdb and then Orders1.mdb, so the second
            ' export starts with no table.
            strFullAccessFilePath = Path.Combine(strFolder, "Orders" & lstResults.Count & ".mdb")
            Assert.True(subFillDataToDB(dicItems, objSelected, New ZenneRix.ProgBarPlus, New Label, False))

            ' The Statistics program selects the calculated column from the saved record and reads it by the field's name.
            Dim objFields As New PeldeNor.OLAP.SharePoint.Statistics.cSelectedFields
            ' ToStringRecord produces the record format the Statistics program reads. Its
            ' cSelectedFields turns that into the SELECT run here, and dicList(1) is the
            ' calculated field.
            Dim dt = fncReturnDBRecordset(objFields.FromString(objSelected.ToStringRecord()))
            subCloseConnection()
            lstResults.Add(CDbl(dt.Rows(0)(objFields.dicList(1).FieldName)))
        Next
        ' With Price 10, Qty 4 and Tax 2, precedence 1 gives (10-4)*2 = 12 and precedence 2 gives
        ' 10-4*2 = 2.
        Assert.Equal({(10.0 - 4) * 2, 10.0 - 4 * 2}, lstResults)
    End Sub

    <Fact>
    Public Sub SaveConfigStoresTheChoiceAndTheFavourite()
        OpenList()
        ' Only Title is ticked, by writing "1" into column 3 of its row.
        Main.fps.ActiveSheet.SetText(FindRow("Title"), 3, "1")
        Main.cmdSave.PerformClick()

        Assert.Equal("OLAP Configuration Saved!", Main.lblWarning.Text)
        ' Where the Statistics program reads the choice.
        Dim strFields = ReadFromRegistry(RegistryHive.CurrentUser, "Software\PeldeNor\OSS\" & EncodeFolderPath(SITE & "/Orders"), "Fields", "")
        ' Only the ticked row is saved, as name;caption;type;function;formula. Title has neither a
        ' function nor a formula, so the last two parts are empty.
        Assert.Equal("Title;Title;Text;;", strFields)
        ' A list opened by its address has no GUID at hand and goes by its name.
        Assert.Equal(LCase(SITE) & ";Orders;Orders", ReadFromRegistry(RegistryHive.CurrentUser, "Software\PeldeNor\OSS", "Favorites", ""))
    End Sub

    <Fact>
    Public Sub FavoritesListsTheSavedListsAndOpensThePick()
        ' Favourites are separated by newlines and each holds address;title;GUID. The second entry
        ' is the Orders list under the lowercased site address.
        WriteToRegistry(RegistryHive.CurrentUser, "Software\PeldeNor\OSS", "Favorites",
                        "http://other.test/sites/b;Tasks;{00000000-0000-0000-0000-0000000000b1}" & vbNewLine & LCase(SITE) & ";Orders;" & GUID_ORDERS)
        Dim arrListed As String() = Nothing
        Answer(Of fFavorites)(Sub(d)
                                  arrListed = d.lvFavorites.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text).ToArray()
                                  ' The second item, Orders, is picked, so the list must open by
                                  ' the favourite's stored GUID.
                                  d.lvFavorites.Items(1).Selected = True
                                  d.cmdOpen.PerformClick()
                              End Sub, Sub() Main.cmdFavorites.PerformClick())

        Assert.Equal({"Tasks http://other.test/sites/b", "Orders " & LCase(SITE)}, arrListed)
        ' The address box takes the favourite's site address, not a list URL, and the list itself
        ' comes from the stored name and GUID.
        Assert.Equal(LCase(SITE), Main.txtURL.Text)
        Assert.Equal(6, Main.fps.ActiveSheet.NonEmptyRowCount)
        Assert.Equal("Orders", objSharePointList.ListName)
        Assert.Equal(GUID_ORDERS, objSharePointList.ListGUID)
    End Sub

    <Fact>
    Public Sub HelpMenuItemsReachTheOpener()
        ' One at a time, as a user clicks them.
        Dim arrItems = {Main.HelpManualToolStripMenuItem, Main.VideoDemonsrationToolStripMenuItem, Main.ContactUsToolStripMenuItem,
                        Main.PurchaseALicenseToolStripMenuItem, Main.VisitProductWebsiteToolStripMenuItem}
        ' After each click the loop waits for that click's log line, so the five lines land in
        ' click order.
        For i = 0 To arrItems.Length - 1
            arrItems(i).PerformClick()
            OpenerLines(i + 1)
        Next
        Dim arrOpened = OpenerLines(5)
        ' The expected targets, in click order: the help file beside the test binaries, which must
        ' exist; the video; the contact page; the purchase page; and the home page.
        Assert.Equal({Path.Combine(AppDomain.CurrentDomain.BaseDirectory, mMain.HELP_FILE), "https://www.youtube.com/watch?v=CKZf6Sm2l94",
                      "http://www.producthome.example/contact/", mMain.PURCHASE_PAGE_URL, mMain.HOME_PAGE_URL}, arrOpened)
        Assert.True(File.Exists(arrOpened(0)))

        Dim strAbout As String = ""
        ' The About box is checked only as a modal Form. Its text is read from the non-public
        ' instance field msgbox_text by reflection.
        Answer(Of Form)(Sub(d) strAbout = CStr(d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d)),
                        Sub() Main.AboutThisProductToolStripMenuItem.PerformClick())
        Assert.StartsWith("PeldeNor OLAP Manager for SharePoint" & vbCrLf & "Build " & fncAppVersion(), strAbout)
    End Sub

    <Fact>
    Public Sub ArticleDialogShowsTheErrorAndOpensTheArticle()
        Dim arrShown As String() = Nothing
        Answer(Of frmErrorKBDialog)(Sub(d)
                                        arrShown = {d.lblApplication.Text, d.lblBuild.Text, d.txtSuggestion.Text, d.lnkArticle.Text}
                                        ' The protected OnLinkClicked is called with the label's
                                        ' first link, which raises LinkClicked the way a click on
                                        ' the link would.
                                        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                            Invoke(d.lnkArticle, {New LinkLabelLinkClickedEventArgs(d.lnkArticle.Links(0))})
                                    End Sub, Sub() ShowErrorPeldeNorKBSite(KB_422, "The provider is not registered", 5, 40, "DB.ExecuteCreateSQLs"))

        ' The suggestion joins the error number, description, line and function with CRLF. The
        ' link text is the article address passed in.
        Assert.Equal({"PeldeNor OLAP for SharePoint", "Build " & fncAppVersion(),
                      "Exception Number: 5" & vbCrLf & "Exception Description: The provider is not registered" & vbCrLf & "Line: 40" & vbCrLf & "Function: DB.ExecuteCreateSQLs",
                      KB_422}, arrShown)
        ' The link click handed exactly the article address to the opener, and nothing else.
        Assert.Equal({KB_422}, OpenerLines(1))
    End Sub

End Class
