Imports Microsoft.SharePoint.Client
Imports PeldeNor.OLAP.SharePoint.Manager

''' <summary>
''' The Manager's SharePoint jobs through cSharePointConnection and cCSOM, on a site file written here.
''' </summary>
Public Class SharePointTests
    ''' <summary>
    ''' The root web of the site file; the list URLs and the site keys the tests expect are built
    ''' from it.
    ''' </summary>
    Private Const SITE As String = "http://sp.test/sites/a"
    ''' <summary>
    ''' The Tasks list's Id in the site file; ListUrlOpensTheListsFields opens the list by it as a
    ''' tree node would, and GetWebSite reports it as the list's GUID.
    ''' </summary>
    Private Const TASKS As String = "{00000000-0000-0000-0000-00000000000a}"

    Public Sub New()
        ' A fresh GUID in the name gives each test instance a site file of its own.
        Dim strPath = Path.Combine(Path.GetTempPath(), "peldenor-sp-" & Guid.NewGuid().ToString("N") & ".xml")
        ' The root web holds a hidden Users list, a Tasks list with fields of many types and three
        ' items, a Docs library with BaseType 1, and a subsite with one News list. User and lookup
        ' values are written as "id;#name" pairs; item 3 has an empty Owner.
        IO.File.WriteAllText(strPath,
"<Site><Web Url='http://sp.test/sites/a' Title='A' Id='{00000000-0000-0000-0000-000000000001}'>
  <List Title='Users' Id='{00000000-0000-0000-0000-000000000009}' BaseTemplate='112' DefaultViewUrl='/sites/a/_catalogs/users/simple.aspx' Hidden='true'>
    <Field InternalName='Title' Title='Name' Type='Text'/><Item ID='1' Title='Ann'/></List>
  <List Title='Tasks' Id='" & TASKS & "' BaseTemplate='107' DefaultViewUrl='/sites/a/Lists/Tasks/AllItems.aspx'>
    <Field InternalName='ID' Title='ID' Type='Counter' ReadOnly='true'/>
    <Field InternalName='ContentType' Title='Content Type' Type='Computed'/>
    <Field InternalName='Title' Title='Title' Type='Text'/>
    <Field InternalName='Hours' Title='Hours' Type='Number'/>
    <Field InternalName='Due' Title='Due' Type='DateTime'/>
    <Field InternalName='Done' Title='Done' Type='Boolean'/>
    <Field InternalName='Owner' Title='Owner' Type='User'/>
    <Field InternalName='Team' Title='Team' Type='User' Multi='true'/>
    <Field InternalName='Project' Title='Project' Type='Lookup'/>
    <Field InternalName='Total' Title='Total' Type='Calculated'/>
    <Field InternalName='Secret' Title='Secret' Type='Text' Hidden='true'/>
    <Item ID='1' Title='One' Hours='2.5' Due='2024-02-01T00:00:00Z' Done='1' Owner='1;#Ann' Team='1;#Ann;#2;#Bo' Project='7;#Web'/>
    <Item ID='2' Title='Two' Hours='4' Owner='2;#Bo' Team='2;#Bo'/>
    <Item ID='3' Title='Three' Owner=''/></List>
  <List Title='Docs' Id='{00000000-0000-0000-0000-00000000000b}' BaseTemplate='101' BaseType='1' DefaultViewUrl='/sites/a/Docs/Forms/AllItems.aspx'/>
  <Web Url='http://sp.test/sites/a/sub' Title='Sub' Id='{00000000-0000-0000-0000-000000000002}'>
    <List Title='News' Id='{00000000-0000-0000-0000-00000000000c}' BaseTemplate='104' DefaultViewUrl='/sites/a/sub/Lists/News/AllItems.aspx'>
      <Item ID='1'/></List>
  </Web></Web></Site>")
        ' The variable is process-wide, so each constructor repoints it at its own file before the
        ' test body runs.
        Environment.SetEnvironmentVariable("PELDENOR_SHAREPOINT_SITE_FILE", strPath)
    End Sub

    <Fact>
    Public Sub LoadsSiteWithSubsitesAndLists()
        ' With the trailing slash the site keys still come back as SITE without it.
        Dim objConnection As New cSharePointConnection(SITE & "/")
        Dim dicSites As New Dictionary(Of String, cField), dicLists As New Dictionary(Of String, cField)

        Assert.True(objConnection.blnAuthenticated)
        ' With the third argument True and list type 0, both the root and the subsite land in
        ' dicSites.
        Assert.True(objConnection.GetWebSite(dicSites, dicLists, True, "", 0))
        Assert.Equal({SITE, SITE & "/sub"}, dicSites.Keys.ToArray())
        ' Hidden lists and document libraries are left out.
        Dim objTasks = Assert.Single(dicLists.Values)
        ' The DefaultViewUrl "/sites/a/Lists/Tasks/AllItems.aspx" is resolved against the host,
        ' giving SITE & "/Lists/Tasks/AllItems.aspx".
        Assert.Equal(SITE & "/Lists/Tasks/AllItems.aspx", objTasks.sURL)
        Assert.Equal(TASKS, objTasks.GUID)
        ' Count follows the Item elements of the list, three here.
        Assert.Equal(3, objTasks.Count)
        Assert.Equal("task", mSharePointFunctions.GetSharePointListTypeIcon(objTasks.ListType))
        Assert.Equal("Tasks (3)", objTasks.sName & " (" & objTasks.Count & ")")

        ' A list type keeps only lists of that template.
        Dim dicAnnouncements As New Dictionary(Of String, cField)
        ' Only the connected web's own lists are collected; the subsite's News list, an
        ' announcement list, shows only once ServerPath points at the subsite, so this stays
        ' empty.
        Assert.True(objConnection.GetWebSite(Nothing, dicAnnouncements, True, "", mSharePoint.enSharePointListType.Announcements))
        Assert.Empty(dicAnnouncements)
    End Sub

    <Fact>
    Public Sub ExpandsSubsiteToItsListsOnly()
        Dim objConnection As New cSharePointConnection(SITE)
        Dim dicSites As New Dictionary(Of String, cField), dicLists As New Dictionary(Of String, cField)

        ' The connection is made to the root, and ServerPath then moves it to the subsite.
        objConnection.ServerPath = SITE & "/sub"
        ' With the third argument False no site is added; only the subsite's lists come back.
        Assert.True(objConnection.GetWebSite(dicSites, dicLists, False, "", 0))
        Assert.Empty(dicSites)
        Assert.Equal({SITE & "/sub/Lists/News/AllItems.aspx"}, dicLists.Keys.ToArray())
        Assert.Equal("announcement", mSharePointFunctions.GetSharePointListTypeIcon(dicLists.Values(0).ListType))
    End Sub

    <Fact>
    Public Sub ListUrlOpensTheListsFields()
        Dim strListName As String = ""
        ' The list name is given back through strListName, taken from the segment after "/Lists/";
        ' the return value is the site part before it.
        Dim strSite = mSharePointFunctions.GetSiteURLAndListName(SITE & "/Lists/Tasks/AllItems.aspx", strListName)
        Assert.Equal(SITE, strSite)
        Assert.Equal("Tasks", strListName)

        ' By name, as a typed URL gives it, and by GUID, as a tree node gives it.
        For Each strList In {strListName, TASKS}
            Dim blnProceed As Boolean
            ' The third argument may be the list's title or its GUID; both must give the same
            ' fields.
            Dim objFields = New cSharePointConnection(strSite, strListName, strList).GetListFields(blnProceed)
            Assert.True(blnProceed)
            ' Read-only, hidden, computed, calculated and ContentType fields are left out.
            Assert.Equal({"Title", "Hours", "Due", "Done", "Owner", "Team", "Project"}, objFields.dicList.Keys.ToArray())
            Assert.Equal(FieldType.DateTime, objFields.dicList("Due").FieldType)
            ' Caption comes from the field's Title attribute.
            Assert.Equal("Hours", objFields.dicList("Hours").Caption)
        Next
    End Sub

    <Fact>
    Public Sub ReadsListItemsForExport()
        Dim blnProceed, blnMore As Boolean
        Dim objConnection As New cSharePointConnection(SITE, "Tasks", TASKS)
        Dim objFields = objConnection.GetListFields(blnProceed)
        ' The all-item query fits all three items into one answer, so blnMore stays False.
        Dim colItems = objConnection.GetListItems2(objFields.dicList.Keys.ToList(), mSharePointFunctions.GetAllItemQueryCAML(), blnProceed, blnMore, False)

        Assert.True(blnProceed)
        Assert.False(blnMore)
        Assert.Equal(3, colItems.Count)
        Dim objData As New cData
        ' Values are converted by field type: Hours "2.5" becomes 2.5, Due a Date, and Done "1"
        ' True.
        objData.FromSharePointListItem(colItems(0), objFields)
        Assert.Equal(2.5, objData.dicList("Hours"))
        Assert.Equal(New Date(2024, 2, 1), objData.dicList("Due"))
        Assert.Equal(True, objData.dicList("Done"))
        Assert.Equal("Ann", objData.SharePointUserFieldToString(objData.dicList("Owner")))
        ' The multi-user value "1;#Ann;#2;#Bo" keeps the names only, joined by a comma.
        Assert.Equal("Ann,Bo", objData.SharePointUserFieldToString(objData.dicList("Team")))
        Assert.Equal("Web", objData.SharePointLookupFieldToString(objData.dicList("Project")))
        objData.FromSharePointListItem(colItems(2), objFields)
        ' An empty Owner attribute reads as Nothing.
        Assert.Null(objData.dicList("Owner"))
    End Sub

    <Fact>
    Public Sub PagedQueryGathersEveryPage()
        Dim objCSOM As New cCSOM
        Dim blnProceed, blnMore As Boolean
        Assert.True(objCSOM.Authenticate(SITE))
        ' With a paged row limit of 2, GetListItems2 follows the pages: two items, then one, three
        ' in all.
        Dim colItems = objCSOM.GetListItems2("Tasks", New List(Of String) From {"Title"}, "<View><RowLimit Paged='TRUE'>2</RowLimit></View>", blnProceed, blnMore)

        Assert.True(blnProceed)
        Assert.Equal({"One", "Two", "Three"}, colItems.Select(Function(i) CStr(i.FieldValues("Title"))).ToArray())
        ' Only the view fields (and the ID) come back.
        Assert.False(colItems(0).FieldValues.ContainsKey("Hours"))
        ' One request gives the first page only.
        Assert.Equal(2, objCSOM.GetListItems("Tasks", Nothing, "<View><RowLimit>2</RowLimit></View>", blnProceed).Count())
    End Sub

    <Fact>
    Public Sub UnknownSiteIsRefused()
        Dim objConnection As New cSharePointConnection("http://sp.test/sites/nowhere")
        Assert.False(objConnection.blnAuthenticated)
        ' A connection that failed to authenticate makes GetWebSite return False.
        Assert.False(objConnection.GetWebSite(New Dictionary(Of String, cField), New Dictionary(Of String, cField), True, "", 0))

        ' An unknown list fails through the proceed flag.
        Dim blnProceed As Boolean = True
        Assert.Null(New cCSOM() With {.SiteURL = SITE}.GetListFields("Nope", blnProceed))
        Assert.False(blnProceed)
    End Sub

    <Fact>
    Public Sub SavedFieldChoiceKeepsFieldTypes()
        ' The grid and the saved record both show a type by its name, as the Statistics part reads it.
        Dim objChoice As New cSharePointFields
        ' The all-empty second row adds nothing. From the first row, the type name Number and the
        ' aggregate Sum reach the record; the flag "True" does not.
        objChoice.FromArray(New Object(,) {{"Hours", "Number", "Hours", "True", "Sum", ""}, {"", "", "", "", "", ""}}, New cSharePointFields)
        Assert.Equal("Hours;Hours;Number;Sum;", objChoice.ToStringRecord())

        Dim objRead As New cSharePointFields
        ' FromString parses the type name in the record back into FieldType.Number.
        objRead.FromString(objChoice.ToStringRecord())
        Assert.Equal(FieldType.Number, objRead.dicList("Hours").FieldType)

        ' The table ToArray gives, with its flag as a number (-1), reads back as it stands.
        Dim objBack As New cSharePointFields
        ' FromArray must take the array ToArray gives, its -1 flag included, with Dialogs giving
        ' back nothing.
        Assert.Empty(Dialogs(Sub() objBack.FromArray(objRead.ToArray(), objRead)))
        Assert.Equal(objChoice.ToStringRecord(), objBack.ToStringRecord())
    End Sub
End Class
