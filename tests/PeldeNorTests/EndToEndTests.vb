Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports PeldeNor.OLAP.SharePoint.Manager

''' <summary>
''' One list from the Manager's Run Statistics into the Statistics program's cube: the field record,
''' the measures, the composite hierarchy, the calculated field and the date breakdowns agree.
''' </summary>
<Collection("Manager globals")>
Public Class EndToEndTests
    Implements IDisposable

    ''' <summary>
    ''' Base address of the test web. The site file, the typed list URL and the registry key of the
    ''' list's choice are all built from it.
    ''' </summary>
    Private Const SITE As String = "http://e2e.test/sites/a"
    ''' <summary>
    ''' The name is unique per test instance, so a file left by an aborted run can never stand in
    ''' for this test's site.
    ''' </summary>
    Private ReadOnly strSiteFile As String = Path.Combine(Path.GetTempPath(), "peldenor-e2e-" & Guid.NewGuid().ToString("N") & ".xml")
    ''' <summary>
    ''' The Statistics form runs inside the test process. It is fed the same arguments the Manager
    ''' passed to the process it started, and Dispose releases it.
    ''' </summary>
    Private ReadOnly frmStatistics As New PeldeNor.OLAP.SharePoint.Statistics.frmMain

    Public Sub New()
        ' Three items give the totals checked at the end: North holds items 1 and 2, South holds
        ' item 3. Owner and Project values carry an id before ';#', and only the text after it is
        ' expected in the grid.
        File.WriteAllText(strSiteFile,
"<Site><Web Url='" & SITE & "' Title='A' Id='{00000000-0000-0000-0000-0000000000f0}'>
  <List Title='Jobs' Id='{00000000-0000-0000-0000-0000000000f1}' BaseTemplate='100' DefaultViewUrl='/sites/a/Lists/Jobs/AllItems.aspx'>
    <Field InternalName='Title' Title='Title' Type='Text'/>
    <Field InternalName='Area' Title='Area' Type='Text'/>
    <Field InternalName='Status' Title='Status' Type='Choice'/>
    <Field InternalName='Hours' Title='Hours' Type='Number'/>
    <Field InternalName='Rate' Title='Rate' Type='Number'/>
    <Field InternalName='Due' Title='Due' Type='DateTime'/>
    <Field InternalName='Owner' Title='Owner' Type='User'/>
    <Field InternalName='Project' Title='Project' Type='Lookup'/>
    <Item ID='1' Title='Roof' Area='North' Status='Open' Hours='2' Rate='10' Due='2023-05-01T00:00:00' Owner='1;#Ann' Project='7;#Web'/>
    <Item ID='2' Title='Wall' Area='North' Status='Done' Hours='3' Rate='20' Due='2024-02-01T00:00:00' Owner='2;#Bo' Project='7;#Web'/>
    <Item ID='3' Title='Roof' Area='South' Status='Open' Hours='5' Rate='1' Due='2024-03-01T00:00:00' Owner='1;#Ann' Project='8;#App'/></List>
</Web></Site>")
        Environment.SetEnvironmentVariable("PELDENOR_SHAREPOINT_SITE_FILE", strSiteFile)
        Using objKey = Registry.CurrentUser.CreateSubKey("Software\PeldeNor\OSS")
            ' throwOnMissingValue False lets these deletes pass whether or not an earlier run
            ' wrote the values, leaving the never-run state that FieldGridTests.ForgetChoice also
            ' sets up.
            objKey.DeleteValue("tinfo", False)
            objKey.DeleteValue("linfo", False)
        End Using
        ' Choices saved earlier: a hierarchy of two text fields and a calculated field of two numbers.
        WriteFieldsToRegistry(SITE & "/Jobs", "Place;Place;Text;None;COMPOSITE(Area,Title)|Area,Title:" &
                                              "Total;Total;Number;Sum;CALCULATED([Hours] * [Rate]) AS [Total]|Hours,Rate|0|*")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frmStatistics.Dispose()
        ' Setting the My.Forms default instance to Nothing disposes the Manager window, so the
        ' next access builds a new one with no list loaded.
        PeldeNor.OLAP.SharePoint.Manager.My.MyProject.Forms.fMain = Nothing
        Registry.CurrentUser.DeleteSubKeyTree("Software\PeldeNor\OSS\" & EncodeFolderPath(SITE & "/Jobs"), False)
        File.Delete(strSiteFile)
    End Sub

    ''' <summary>The arguments of the Statistics program that the Manager started; the process is ended.</summary>
    Private Shared Function StartedStatisticsArguments() As String
        ' Polls for about five seconds, 50 passes 100 ms apart, because the started process may
        ' not yet appear in /proc when the click returns.
        For intTry = 1 To 50
            For Each strProc In Directory.GetDirectories("/proc").Where(Function(d) IsNumeric(Path.GetFileName(d)))
                Dim strLine = ""
                Try
                    ' A process can exit between the listing and the read. The IOException then
                    ' leaves the line empty and the search goes on.
                    strLine = File.ReadAllText(strProc & "/cmdline")
                Catch ex As IOException
                End Try
                ' cmdline separates arguments with NUL characters. The NUL after the executable
                ' name makes it match only at the end of an argument, and lower-casing matches
                ' jobs.mdb in any case.
                If strLine.Contains("PeldeNorSharePointOLAPStatistics64.exe" & vbNullChar) AndAlso strLine.ToLower().Contains("jobs.mdb") Then
                    ' The process is ended so it doesn't outlive the test, which repeats the work
                    ' in frmStatistics instead.
                    Process.GetProcessById(CInt(Path.GetFileName(strProc))).Kill()
                    ' cmdline ends with a NUL, so without TrimEnd the last split element would be
                    ' empty instead of the final argument.
                    Return strLine.TrimEnd(vbNullChar).Split(vbNullChar).Last()
                End If
            Next
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    ''' <summary>The list's choice in Mono's registry file, where the Statistics process that the Manager starts reads it.</summary>
    Private Shared Function FieldsInRegistryFile() As String
        ' The key path becomes a folder under ~/.mono/registry/CurrentUser: backslashes turn into
        ' slashes and the whole path is lowercased. The key's values are kept in values.xml.
        Dim strFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono", "registry", "CurrentUser",
                                   ("Software\PeldeNor\OSS\" & EncodeFolderPath(SITE & "/Jobs")).Replace("\", "/").ToLower(), "values.xml")
        If Not File.Exists(strFile) Then Return Nothing
        ' A missing file or a missing Fields value gives Nothing, which then fails the comparison
        ' in the test.
        Return Xml.Linq.XDocument.Load(strFile).Root.Elements("value").Where(Function(v) CStr(v.Attribute("name")) = "Fields").Select(Function(v) v.Value).FirstOrDefault()
    End Function

    Private Function GridLines() As String()
        Dim dgv = frmStatistics.TolapGrid1.Controls.OfType(Of DataGridView)().Single()
        Dim lst As New List(Of String)
        For Each r As DataGridViewRow In dgv.Rows
            ' Each row becomes its cell values joined by '|', e.g. North|2|5|80, so whole rows
            ' compare as strings.
            lst.Add(String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))))
        Next
        Return lst.ToArray()
    End Function

    Private Function Layout(strRow As String, ParamArray strMeasures() As String) As String()
        Dim colHierarchy As New PeldeNor.OLAP.SharePoint.Statistics.cViewFields, colMeasure As New PeldeNor.OLAP.SharePoint.Statistics.cViewFields
        colHierarchy.dicList.Add(New PeldeNor.OLAP.SharePoint.Statistics.cViewField With {.DisplayName = strRow}, strRow)
        For Each strMeasure In strMeasures
            colMeasure.dicList.Add(New PeldeNor.OLAP.SharePoint.Statistics.cViewField With {.DisplayName = strMeasure}, strMeasure)
        Next
        ' The report must build without Dialogs reporting anything, and GridLines then reads what
        ' was laid out.
        Assert.Empty(Dialogs(Sub() frmStatistics.ShowReportGridDynamic(colHierarchy, colMeasure, False)))
        Return GridLines()
    End Function

    <Fact>
    Public Sub RunStatisticsOpensTheListInTheCube()
        ' The Manager: open the list, tick its fields, sum the hours, and run statistics.
        Dim frmManager = PeldeNor.OLAP.SharePoint.Manager.My.MyProject.Forms.fMain
        mVariables.subReadSettings()
        frmManager.Show()
        frmManager.txtURL.Text = SITE & "/Lists/Jobs/AllItems.aspx"
        frmManager.cmdLoadURL.PerformClick()
        With frmManager.fps.ActiveSheet
            For r = 0 To .RowCount - 1
                ' Column 0 holds the caption, column 3 the tick and column 4 the measure function.
                ' Every row with a caption is ticked, and only Hours gets Sum.
                If .GetText(r, 0) <> "" Then .SetText(r, 3, "True")
                If .GetText(r, 0) = "Hours" Then .SetText(r, 4, "Sum")
            Next
        End With
        Assert.Empty(Dialogs(Sub() frmManager.btnRunStatistics.PerformClick()))
        Dim strArgs = StartedStatisticsArguments()
        Assert.NotNull(strArgs)
        ' The Manager's own save of the choice is on disk before the Statistics process reads it.
        Assert.Contains("Hours;Hours;Number;Sum", ReadFieldsFromRegistry(SITE & "/Jobs"))
        ' The Statistics process reads Mono's registry file rather than this process's view of the
        ' key, so the value must match on disk as well.
        Assert.Equal(ReadFieldsFromRegistry(SITE & "/Jobs"), FieldsInRegistryFile())

        ' The Statistics program, on the arguments it was started with.
        Dim arrArgs = Split(strArgs, "|")
        ' The last argument is split on '|'. Its second part is passed first and its first part
        ' second, each decoded by DecodeParameterFriendly.
        Assert.Empty(Dialogs(Sub() frmStatistics.subLoadDB(frmStatistics.DecodeParameterFriendly(arrArgs(1)), frmStatistics.DecodeParameterFriendly(arrArgs(0)))))

        ' Items (Count) comes with no choice, Hours (Sum) from the ticks above, and Total (Sum)
        ' from the saved calculated field.
        Assert.Equal({"Items (Count)", "Hours (Sum)", "Total (Sum)"}, frmStatistics.TolapGrid1.Measures.Select(Function(m) m.DisplayName))
        Assert.Equal({"Place", "Fields", "Due", "Measures"}, frmStatistics.TolapGrid1.CubeStructureTree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' North: items 1 and 2, Hours 2+3=5, Total 2*10+3*20=80. South: item 3, Hours 5, Total
        ' 5*1=5. Grand totals are 3, 10 and 85, so Total sums per-item products rather than
        ' multiplying the summed Hours and Rate.
        Assert.Equal({"North|2|5|80", "South|1|5|5", "Grand Total|3|10|85"}, Layout("Area", "Items (Count)", "Hours (Sum)", "Total (Sum)"))
        ' Ann owns items 1 and 3 and Bo item 2. Likewise Web covers items 1 and 2 and App item 3,
        ' with rows in alphabetical order.
        Assert.Equal({"Ann|2", "Bo|1", "Grand Total|3"}, Layout("Owner", "Items (Count)"))
        Assert.Equal({"App|1", "Web|2", "Grand Total|3"}, Layout("Project", "Items (Count)"))
        Assert.Equal({"Done|1", "Open|2", "Grand Total|3"}, Layout("Status", "Items (Count)"))
        ' The years come from Due: 2023 for item 1, and 2024 for items 2 and 3.
        Assert.Equal({"2023|1", "2024|2", "Grand Total|3"}, Layout("Year - Due", "Items (Count)"))
    End Sub

End Class
