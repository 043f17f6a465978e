Imports System.Windows.Forms
Imports PeldeNor.OLAP.SharePoint.Manager

''' <summary>
''' The Manager's Access export (mDBCode, cData) on a site file written here, read back through the
''' OleDb stand-in the way the programs read it.
''' </summary>
<Collection("Manager globals")>
Public Class DatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' This address equals the Web Url in the site file, and both ReadList and the connections use
    ''' it to find the lists there.
    ''' </summary>
    Private Const SITE As String = "http://db.test/sites/a"
    Private ReadOnly strFolder As String = Path.Combine(Path.GetTempPath(), "peldenor-db-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The text is 250 characters, longer than the 200 that the exported Body column keeps. Row 1
    ''' is asserted to hold exactly the first 200.
    ''' </summary>
    Private ReadOnly strLongText As String = New String("x"c, 250)

    ''' <summary>
    ''' The Tasks list has one field of each kind the export converts, and two items; the second
    ''' leaves most fields unset. The Empty list has only Title and no items. The tests rely on the
    ''' connection reading the file named by PELDENOR_SHAREPOINT_SITE_FILE.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(strFolder)
        File.WriteAllText(Path.Combine(strFolder, "site.xml"),
"<Site><Web Url='" & SITE & "' Title='A' Id='{00000000-0000-0000-0000-000000000001}'>
  <List Title='Tasks' Id='{00000000-0000-0000-0000-00000000000a}' BaseTemplate='107' DefaultViewUrl='/sites/a/Lists/Tasks/AllItems.aspx'>
    <Field InternalName='Title' Title='Title' Type='Text'/>
    <Field InternalName='Body' Title='Body' Type='Note'/>
    <Field InternalName='Hours' Title='Hours' Type='Number'/>
    <Field InternalName='Cost' Title='Cost' Type='Currency'/>
    <Field InternalName='Due' Title='Due' Type='DateTime'/>
    <Field InternalName='Done' Title='Done' Type='Boolean'/>
    <Field InternalName='Owner' Title='Owner' Type='User'/>
    <Field InternalName='Team' Title='Team' Type='User' Multi='true'/>
    <Field InternalName='Project' Title='Project' Type='Lookup'/>
    <Field InternalName='Tags' Title='Tags' Type='MultiChoice'/>
    <Item ID='1' Title='One' Body='" & strLongText & "' Hours='2.5' Cost='10.25' Due='2024-02-01T00:00:00' Done='1' Owner='1;#Ann' Team='1;#Ann;#2;#Bo' Project='7;#Web' Tags=';#Red;#Blue;#'/>
    <Item ID='2' Title='Two' Hours='4' Done='0' Owner='2;#Bo'/></List>
  <List Title='Empty' Id='{00000000-0000-0000-0000-00000000000b}' BaseTemplate='100' DefaultViewUrl='/sites/a/Lists/Empty/AllItems.aspx'>
    <Field InternalName='Title' Title='Title' Type='Text'/></List>
</Web></Site>")
        Environment.SetEnvironmentVariable("PELDENOR_SHAREPOINT_SITE_FILE", Path.Combine(strFolder, "site.xml"))
    End Sub

    ''' <summary>
    ''' The shared connection is closed first so that no .mdb file is held open when the folder is
    ''' deleted. Bit64App is set back from the running process's bitness.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        subCloseConnection()
        Bit64App = IsCurrentAppRunningIn64Bit()
        Directory.Delete(strFolder, True)
    End Sub

    ''' <summary>The list's fields and items as fMain.GetDataToDB gathers them: every field of the
    ''' list ticked, plus a calculated field, and the items of the fields that have no formula.</summary>
    Private Function ReadList(strList As String, ByRef objSelected As cSharePointFields) As Dictionary(Of String, cData)
        Dim objConnection As New cSharePointConnection(SITE, strList)
        Dim objAll = objConnection.GetListFields(True)
        Dim varArray As Object(,) = objAll.ToArray()
        ' Column 3 of the field array is the tick, and every row is set to "True" so that
        ' FromArray selects each field of the list.
        For r = 0 To UBound(varArray)
            varArray(r, 3) = "True"
        Next
        objSelected = New cSharePointFields
        objSelected.FromArray(varArray, objAll)
        ' The calculated field has a formula, so the filter below leaves it out of the item query.
        ' The export gives it no column.
        objSelected.dicList.Add("Double", New cSharePointField With {.Name = "Double", .Formula = "CALCULATED [Hours]*2|Hours"})

        ' Only fields without a formula are asked of the list. The calculated one is derived from
        ' them and cannot be fetched.
        Dim lstFields = objSelected.dicList.Values.Where(Function(f) f.Formula = "").Select(Function(f) f.Name).ToList()
        Dim dicItems As New Dictionary(Of String, cData)
        For Each objItem In objConnection.GetListItems2(lstFields, GetAllItemQueryCAML(), True, False)
            Dim objData As New cData
            objData.FromSharePointListItem(objItem, objAll)
            ' Items are keyed "1", "2" and so on in the order the query returns them.
            dicItems.Add(CStr(dicItems.Count + 1), objData)
        Next
        Return dicItems
    End Function

    <Fact>
    Public Sub ExportsListItemsToDatabase()
        ' strFullAccessFilePath is a shared global that subFillDataToDB writes to. Each test
        ' points it at its own file in the per-test folder.
        strFullAccessFilePath = Path.Combine(strFolder, "Tasks.mdb")
        Dim blnResult As Boolean

        Assert.Empty(Dialogs(Sub()
                                 Dim objSelected As cSharePointFields = Nothing
                                 ' objSelected is filled ByRef inside the lambda by ReadList and
                                 ' then passed on, so the export sees the same selection the items
                                 ' were read with.
                                 blnResult = subFillDataToDB(ReadList("Tasks", objSelected), objSelected, New ZenneRix.ProgBarPlus, New Label, False)
                             End Sub))
        Assert.True(blnResult)
        ' SELECT @@IDENTITY after the last insert gave its counter.
        Assert.Equal(2, newReportedID)

        ' The table is read back through the same module connection and closed at once, so the
        ' file can be deleted in Dispose.
        Dim dt = fncReturnDBRecordset("SELECT * FROM tblTable ORDER BY [ItemID]")
        subCloseConnection()
        ' One column per chosen field; the calculated field gets none.
        Assert.Equal({"ItemID", "Title", "Body", "Hours", "Cost", "Due", "Done", "Owner", "Team", "Project", "Tags"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal(2, dt.Rows.Count)
        Dim r = dt.Rows(0)
        ' Worked conversions: '1' becomes True; '1;#Ann' becomes Ann; '1;#Ann;#2;#Bo' becomes
        ' "Ann,Bo"; ';#Red;#Blue;#' becomes "Red,Blue"; Cost becomes a Decimal and Hours a Double.
        ' Body is cut to 200 characters.
        Assert.Equal({1L, "One", strLongText.Substring(0, 200), 2.5, 10.25D, #2/1/2024#, True, "Ann", "Ann,Bo", "Web", "Red,Blue"}, r.ItemArray)
        r = dt.Rows(1)
        ' The second item had no Body, Due or Project attribute, and those columns hold DBNull.
        Assert.Equal({2L, "Two", 4.0, False, "Bo"}, {r("ItemID"), r("Title"), r("Hours"), r("Done"), r("Owner")})
        Assert.Equal({DBNull.Value, DBNull.Value, DBNull.Value}, {r("Body"), r("Due"), r("Project")})
    End Sub

    <Fact>
    Public Sub ListWithoutItemsSaysSo()
        ' Each test has its own file name, so this export never finds the Tasks table.
        strFullAccessFilePath = Path.Combine(strFolder, "Empty.mdb")

        Dim lstDialogs = Dialogs(Sub()
                                     Dim objSelected As cSharePointFields = Nothing
                                     subFillDataToDB(ReadList("Empty", objSelected), objSelected, New ZenneRix.ProgBarPlus, New Label, True)
                                 End Sub)

        ' The message is the only dialog expected, and the export still goes on to build the file.
        Assert.Equal({"This particular SharePoint list has no items!"}, lstDialogs)
        ' The file is made all the same, with its columns and no rows.
        Dim dt = fncReturnDBRecordset("SELECT * FROM tblTable")
        subCloseConnection()
        Assert.Equal({"ItemID", "Title"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal(0, dt.Rows.Count)
    End Sub

End Class
