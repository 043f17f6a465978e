Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Mono.Data.Sqlite
Imports PeldeNor.OLAP.SharePoint.Statistics
Imports RadarSoft.Common

''' <summary>
''' The Statistics program's cube, grid and chart through frmMain's own code: the cube built from a
''' database and the stored field choice, pivoting, report views, offline cubes, reset and synchronize.
''' </summary>
<Collection("Statistics globals")>
Public Class CubeTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temp folder with a random suffix, so no two runs share the
    ''' database file. Dispose deletes the folder recursively.
    ''' </summary>
    Private ReadOnly strFolder As String = Path.Combine(Path.GetTempPath(), "peldenor-cube-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' This is the registry subkey name under Software\PeldeNor\OSS that holds the field choice. It
    ''' is unique per instance and is handed to subLoadDB as the key to read, so it cannot meet
    ''' another test's or a real user's stored choice.
    ''' </summary>
    Private ReadOnly strKey As String = "CubeTests" & Guid.NewGuid().ToString("N")
    Private ReadOnly strDB As String = Path.Combine(strFolder, "Sales.mdb")
    ''' <summary>
    ''' xUnit builds a new class instance for each Fact, so every test starts from a fresh form, and
    ''' Dispose disposes it afterwards.
    ''' </summary>
    Private ReadOnly frm As New frmMain

    ''' <summary>
    ''' The fixture has five rows. North has Oslo twice (Amount 10 and 20) and Bergen once (Amount
    ''' 5). South has Rome twice: Amount 7, then a row whose Amount and Price are null. The later
    ''' assertions are traced from these figures.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(strFolder)
        ' A zero-byte file is a valid empty SQLite database, so the connection below opens it and
        ' tables are created in it.
        File.WriteAllBytes(strDB, {})
        Using cn As New SqliteConnection("Data Source=" & strDB)
            cn.Open()
            ' The column names and types match the Text, Number and DateTime entries of the stored
            ' field choice. The autoincrement ItemID is the key that a choice of composite rows
            ' alone selects.
            Using cmd As New SqliteCommand("CREATE TABLE [tblTable] ([ItemID] INTEGER PRIMARY KEY AUTOINCREMENT, [Region] TEXT (255), [Town] TEXT (255), [Amount] DOUBLE, [Qty] INTEGER, [Price] DOUBLE, [Created] DATETIME)", cn)
                cmd.ExecuteNonQuery()
            End Using
            ' Each array follows the INSERT's order: Region, Town, Amount, Qty, Price, Created.
            ' Four dates fall in the first and second quarters of 2024 and one in the fourth
            ' quarter of 2023, which gives the Quarter 1, 2 and 4 columns asserted later.
            For Each r As Object() In {New Object() {"North", "Oslo", 10, 1, 2, #1/15/2024 9:00:00 AM#}, New Object() {"North", "Oslo", 20, 2, 4, #2/20/2024 10:00:00 AM#},
                                       New Object() {"North", "Bergen", 5, 3, 9, #4/1/2024#}, New Object() {"South", "Rome", 7, 4, 1, #12/24/2023 6:30:00 PM#},
                                       New Object() {"South", "Rome", Nothing, 10, Nothing, #1/5/2024 9:15:00 AM#}}
                ' A new command is made for each row, so the six parameters added below do not
                ' pile up from one row to the next.
                Using cmd As New SqliteCommand("INSERT INTO tblTable (Region, Town, Amount, Qty, Price, Created) VALUES (@1, @2, @3, @4, @5, @6)", cn)
                    For i = 0 To 5
                        ' The parameters are named @1 to @6 to match the placeholders. A Nothing
                        ' in the row becomes DBNull.Value, so the column is stored as NULL, and
                        ' the sum and average later skip it.
                        cmd.Parameters.AddWithValue("@" & (i + 1), If(r(i), DBNull.Value))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' The field choice as the Manager stores it: name;caption;type;function;settings rows.
        Using objKey = Registry.CurrentUser.CreateSubKey("Software\PeldeNor\OSS\" & strKey)
            ' Rows are split by ":" and each row has five ";" parts. Measures come only from rows
            ' with a function: Town (Distinct Count), Amount (Sum), Qty (Median) and Price
            ' (Average). Place has no column of its own; its COMPOSITE setting builds a Region >
            ' Town hierarchy.
            objKey.SetValue("Fields", "Region;Region;Text;None;:Town;Town;Text;Distinct Count;:Amount;Amount;Number;Sum;:Qty;Qty;Number;Median;:" &
                                      "Price;Price;Number;Average;:Created;Created;DateTime;None;:Place;Place;Text;None;COMPOSITE(Region,Town|Region,Town)")
        End Using
    End Sub

    ''' <summary>
    ''' The form is disposed first, then the key is removed (False means no error if it is already
    ''' gone), then the folder is deleted with everything in it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
        Registry.CurrentUser.DeleteSubKeyTree("Software\PeldeNor\OSS\" & strKey, False)
        Directory.Delete(strFolder, True)
    End Sub

    ''' <summary>
    ''' Reaches a non-public instance method of frmMain by name. An unknown name makes GetMethod
    ''' return Nothing, so the call fails. An exception thrown inside the method arrives wrapped in
    ''' a TargetInvocationException.
    ''' </summary>
    Private Shared Function CallPrivate(frmOn As frmMain, strName As String, ParamArray args() As Object) As Object
        Return GetType(frmMain).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmOn, args)
    End Function

    ''' <summary>The grid's table: a line of column headers, then a line per row, cells joined by "|".</summary>
    Private Shared Function GridLines(frmOn As frmMain) As String()
        ' Single() requires exactly one DataGridView inside the grid control. Because the header
        ' line always comes first, a grid with no columns and no rows gives {""}.
        Dim dgv = frmOn.TolapGrid1.Controls.OfType(Of DataGridView)().Single()
        Dim lst As New List(Of String) From {String.Join("|", dgv.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))}
        For Each r As DataGridViewRow In dgv.Rows
            ' CStr turns an empty cell into "", so a missing value shows as two bars side by side,
            ' as in "North|1|2||3".
            lst.Add(String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))))
        Next
        Return lst.ToArray()
    End Function

    ''' <summary>
    ''' The row axis names come before " / " and the column axis names after it. An empty layout
    ''' gives just " / ".
    ''' </summary>
    Private Shared Function Axes(objLayout As RadarSoft.WinForms.TAxesLayout) As String
        Return String.Join(",", objLayout.RowAxis.Select(Function(h) h.DisplayName)) & " / " & String.Join(",", objLayout.ColumnAxis.Select(Function(h) h.DisplayName))
    End Function

    ''' <summary>
    ''' Every dialog shown while the cube loads counts as a failure, and their texts joined by line
    ''' feeds become the failure message.
    ''' </summary>
    Private Sub LoadCube()
        Dim lstDialogs = Dialogs(Sub() frm.subLoadDB(strDB, strKey))
        Assert.True(lstDialogs.Count = 0, String.Join(vbLf, lstDialogs))
    End Sub

    ''' <summary>
    ''' There is one row per Region and one column per Town, plus totals. Oslo has 2 North rows,
    ''' Bergen 1 and Rome 2 South rows, 5 in all. A pair with no rows, such as South/Oslo, stays
    ''' blank.
    ''' </summary>
    Private ReadOnly COUNTS As String() = {"Region|Bergen - Items (Count)|Oslo - Items (Count)|Rome - Items (Count)|Grand Total - Items (Count)",
                                           "North|1|2||3", "South|||2|2", "Grand Total|1|2|2|5"}

    <Fact>
    Public Sub CubeFromDatabaseCountsRowsPerMemberPair()
        LoadCube()
        ' Items (Count) is offered although the stored choice names no such field. The other
        ' measures follow the choice's order, and Region and Created, whose function is None, give
        ' no measure.
        Assert.True(frm.TolapCube1.Active)
        ' The toolbox lists the dimensions and the measures.
        Assert.Equal({"Place", "Fields", "Created", "Measures"}, frm.TolapGrid1.CubeStructureTree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"Items (Count)", "Town (Distinct Count)", "Amount (Sum)", "Qty (Median)", "Price (Average)"}, frm.TolapChart1.Measures.Select(Function(m) m.DisplayName))

        ' The first argument becomes the column axis and the second the row axis, which is why the
        ' layout below reads "Region / Town".
        Assert.Empty(Dialogs(Sub() frm.ShowReportGrid2Dimensions1Measure("Town", "Region", "Items (Count)")))

        Assert.Equal(COUNTS, GridLines(frm))
        ' The chart's measure exposes the same layout as the grid, so the chart follows the pivot
        ' just made.
        Assert.Equal("Region / Town", Axes(frm.TolapChart1.Measures(0).Grid.AxesLayout))
        Assert.True(frm.TolapChart1.Measures.FindByDisplayName("Items (Count)").Visible)
    End Sub

    <Fact>
    Public Sub MeasuresAggregateByTheChosenFunction()
        LoadCube()
        Dim colHierarchy As New cViewFields, colMeasure As New cViewFields
        colHierarchy.dicList.Add(New cViewField With {.DisplayName = "Region"}, "Region")
        For Each strMeasure In {"Amount (Sum)", "Qty (Median)", "Price (Average)", "Town (Distinct Count)"}
            colMeasure.dicList.Add(New cViewField With {.DisplayName = strMeasure}, strMeasure)
        Next

        ' Worked figures for North: Amount 10+20+5=35, Qty median of 1,2,3 = 2, Price (2+4+9)/3 =
        ' 5, and 2 towns. South: Qty median of 4 and 10 = 7. Grand Total: Qty median of 1,2,3,4,10
        ' = 3, Price (2+4+9+1)/4 = 4, and 3 towns.
        Assert.Empty(Dialogs(Sub() frm.ShowReportGridDynamic(colHierarchy, colMeasure, False)))

        ' The empty Amount and Price of the last row are left out of the sum and the average.
        Assert.Equal({"Region|Town (Distinct Count)|Amount (Sum)|Qty (Median)|Price (Average)",
                      "North|2|35|2|5", "South|1|7|7|1", "Grand Total|3|42|3|4"}, GridLines(frm))
    End Sub

    <Fact>
    Public Sub DateFieldsBreakDownAndCompositeGivesItsLevels()
        LoadCube()

        ' The columns hold the Quarter level of Created. The rows hold the Place composite, which
        ' opens into separate Region and Town columns. Quarter 1 is 10+20=30, Quarter 2 is 5 and
        ' Quarter 4 is 7.
        Assert.Empty(Dialogs(Sub() frm.ShowReportGrid2Dimensions1Measure("Quarter - Created", "Place", "Amount (Sum)")))

        ' Rome's January row has no amount: its cell stays blank.
        Assert.Equal({"Region|Town|Quarter 1 - Amount (Sum)|Quarter 2 - Amount (Sum)|Quarter 4 - Amount (Sum)|Grand Total - Amount (Sum)",
                      "North|Bergen||5||5", "North|Oslo|30|||30", "South|Rome|||7|7", "Grand Total||30|5|7|42"}, GridLines(frm))

        ' The date composite runs Year > Quarter > Month > Day of the Month > Hour.
        frm.ShowReportGrid2Dimensions1Measure("", "Created", "Items (Count)")
        ' An empty column dimension puts the whole Created hierarchy on rows. Each of the five
        ' timestamps differs, so there are 5 leaf lines plus Grand Total plus the header, 7 in
        ' all. The first is 24 December 2023 at 18:30: day 24, hour 18, count 1.
        Dim lines = GridLines(frm)
        Assert.Equal("Year - Created|Quarter - Created|Month - Created|Day of the Month - Created|Hour - Created|Items (Count)", lines(0))
        Assert.StartsWith("2023|Quarter 4|", lines(1))
        Assert.EndsWith("|24|18|1", lines(1))
        Assert.Equal(7, lines.Length)

        ' A choice of composite rows alone selects the key only.
        Assert.Equal("SELECT [ItemID] FROM tblTable", New cSelectedFields().FromString("Place;Place;Text;None;COMPOSITE(Region,Town|Region,Town)"))
    End Sub

    <Fact>
    Public Sub SavedReportViewOpensAgainAndMismatchIsShown()
        LoadCube()
        frm.ShowReportGrid2Dimensions1Measure("Town", "Region", "Items (Count)")
        ' The view file lives in the per-test folder, so Dispose removes it.
        Dim strView = Path.Combine(strFolder, "counts.olapreport")

        ' The view is saved through frmMain's own private method, then the grid is emptied, so the
        ' reopen below has to rebuild everything from the file alone.
        Assert.Empty(Dialogs(Sub() CallPrivate(frm, "SaveOLAPViewFile", strView)))
        CallPrivate(frm, "EmptyGridChartReset")
        Assert.Equal({""}, GridLines(frm))
        Assert.Empty(Dialogs(Sub() frm.OpenCustomReport(strView)))

        Assert.Equal(COUNTS, GridLines(frm))
        ' The file keeps no chart flag: the chart gets the grid's axes swapped.
        Assert.Equal("Town / Region", Axes(frm.TolapChart1.Measures(0).Grid.AxesLayout))
        ' A successful open shows the file's path in the second status bar panel. The failed open
        ' further down clears it.
        Assert.Equal(strView, frm.sbBar2.Text)

        ' Renaming the measure in the file's text makes it point at a measure the cube lacks, so
        ' the open must report the mismatch instead of loading.
        File.WriteAllText(strView, File.ReadAllText(strView).Replace("Items (Count)", "Sold (Sum)"))
        Dim lstDialogs = Dialogs(Sub() frm.OpenCustomReport(strView))
        Assert.Equal({"The dimensions in this report view file do not match up with the current cube structure." & vbCrLf & "Error: 'Sold (Sum)' is not available in the cube structure!"}, lstDialogs)
        Assert.Equal("", frm.sbBar2.Text)
    End Sub

    <Fact>
    Public Sub OfflineCubesOpenAgainWithTheSameFigures()
        LoadCube()
        ' Both formats are written from the same active cube, and each is reopened below by a form
        ' that never loaded a database.
        Dim strCompressed = Path.Combine(strFolder, "c.offlinecube"), strPlain = Path.Combine(strFolder, "u.offlinecube")
        frm.TolapCube1.SaveCompressed(strCompressed)
        frm.TolapCube1.SaveUncompressed(strPlain)

        For Each strFile In {strCompressed, strPlain}
            ' A program without a database opens the file on its own.
            Using frmOffline As New frmMain
                Dim blnOpened As Boolean
                ' The private method returns Object, and it is assigned to the captured Boolean,
                ' so a False result shows up as a failed open even when no dialog appears.
                Assert.Empty(Dialogs(Sub() blnOpened = CallPrivate(frmOffline, "ShowOpenOfflineCubeFile", strFile)))
                Assert.True(blnOpened)
                frmOffline.ShowReportGrid2Dimensions1Measure("Town", "Region", "Items (Count)")
                Assert.Equal(COUNTS, GridLines(frmOffline))
                frmOffline.ShowReportGrid2Dimensions1Measure("Quarter - Created", "Place", "Amount (Sum)")
                ' The last line is the Grand Total row. Its figures (30, 5 and 7 by quarter, 42 in
                ' total) match the database-built cube, so dates and amounts survive the file.
                Assert.Equal("Grand Total||30|5|7|42", GridLines(frmOffline).Last())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub SynchronizeCopiesTheGridLayoutToTheChart()
        LoadCube()
        frm.ShowReportGrid2Dimensions1Measure("Town", "Region", "Amount (Sum)")
        ' Starting on tab 0 means the switch to tab 1 checked below can only come from
        ' SynchronizeView.
        frm.tcOLAP.SelectedIndex = 0

        Assert.Empty(Dialogs(Sub() CallPrivate(frm, "SynchronizeView")))

        Assert.Equal(1, frm.tcOLAP.SelectedIndex)
        ' After synchronizing, the chart has the grid's axes swapped, Town on rows and Region on
        ' columns. Only the grid's one measure stays visible, and the measures are placed on the
        ' row area.
        Assert.Equal("Town / Region", Axes(frm.TolapChart1.Measures(0).Grid.AxesLayout))
        Assert.Equal({"Amount (Sum)"}, frm.TolapChart1.Measures.Where(Function(m) m.Visible).Select(Function(m) m.DisplayName))
        Assert.Equal(TLayoutArea.xRows, frm.TolapChart1.Measures(0).Grid.AxesLayout.MeasureLayout)
    End Sub

    <Fact>
    Public Sub ResetAndCloseCubeEmptyTheViews()
        LoadCube()
        frm.ShowReportGrid2Dimensions1Measure("Town", "Region", "Items (Count)")

        ' A reset keeps the cube active. It empties both views, clears the chart layout and puts
        ' every hierarchy in state hsNone.
        CallPrivate(frm, "EmptyGridChartReset")
        Assert.Equal({""}, GridLines(frm))
        Assert.Equal(" / ", Axes(frm.TolapChart1.Measures(0).Grid.AxesLayout))
        Assert.All(frm.TolapGrid1.Dimensions.SelectMany(Function(d) d.Hierarchies), Sub(h) Assert.Equal(THierarchyState.hsNone, h.State))

        frm.ShowReportGrid2Dimensions1Measure("Town", "Region", "Items (Count)")
        ' Closing through the menu deactivates the cube. The hierarchies then become hsUnavailable
        ' rather than hsNone, which tells a closed cube apart from a reset one.
        frm.CloseCubeToolStripMenuItem.PerformClick()
        Assert.False(frm.TolapCube1.Active)
        Assert.Equal({""}, GridLines(frm))
        Assert.All(frm.TolapGrid1.Dimensions.SelectMany(Function(d) d.Hierarchies), Sub(h) Assert.Equal(THierarchyState.hsUnavailable, h.State))
    End Sub

End Class
