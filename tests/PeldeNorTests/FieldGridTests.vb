Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports FarPoint.Win.Spread.CellType
Imports Microsoft.Win32
Imports PeldeNor.OLAP.SharePoint.Manager

''' <summary>
''' The Manager's field grid: opening a list shows its fields by kind with the saved choice, and the
''' user's ticks, picks, Select All and the "Select fields ..." box change the counts and colours.
''' </summary>
<Collection("Manager globals")>
Public Class FieldGridTests
    Implements IDisposable

    ''' <summary>
    ''' Base address of the test web. ForgetChoice and every saved-choice key derive from it plus
    ''' /Tasks.
    ''' </summary>
    Private Const SITE As String = "http://grid.test/sites/a"
    ' A hierarchy of Status and Title and a calculated field, saved with Hours (Average) ticked.
    Private Const SAVED As String = "Hours;Hours;9;Average;:Place;Place;2;;COMPOSITE(Status,Title)|Status,Title:" &
                                    "Total;Total;9;Sum;CALCULATED([Hours] * [Cost]) AS [Total]|Hours,Cost|0|*"
    Private ReadOnly strSiteFile As String = Path.Combine(Path.GetTempPath(), "peldenor-grid-" & Guid.NewGuid().ToString("N") & ".xml")

    Public Sub New()
        File.WriteAllText(strSiteFile,
"<Site><Web Url='" & SITE & "' Title='A' Id='{00000000-0000-0000-0000-0000000000e0}'>
  <List Title='Tasks' Id='{00000000-0000-0000-0000-0000000000e1}' BaseTemplate='107' DefaultViewUrl='/sites/a/Lists/Tasks/AllItems.aspx'>
    <Field InternalName='Title' Title='Title' Type='Text'/>
    <Field InternalName='Status' Title='Status' Type='Choice'/>
    <Field InternalName='Hours' Title='Hours' Type='Number'/>
    <Field InternalName='Cost' Title='Cost' Type='Currency'/>
    <Field InternalName='Due' Title='Due' Type='DateTime'/>
    <Item ID='1' Title='One' Status='Open' Hours='2' Cost='5' Due='2024-02-01T00:00:00Z'/></List>
</Web></Site>")
        Environment.SetEnvironmentVariable("PELDENOR_SHAREPOINT_SITE_FILE", strSiteFile)
        ' Each test starts with no saved choice and no trial values. Tests that need a choice
        ' write SAVED themselves before opening the list.
        ForgetChoice()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes the Manager window so that OpenList in the next test shows a fresh form.
        PeldeNor.OLAP.SharePoint.Manager.My.MyProject.Forms.fMain = Nothing
        ForgetChoice()
        File.Delete(strSiteFile)
    End Sub

    ''' <summary>A machine the Manager has never run on: a new trial, and no choice saved for the list.</summary>
    Private Shared Sub ForgetChoice()
        Using objKey = Registry.CurrentUser.CreateSubKey("Software\PeldeNor\OSS")
            objKey.DeleteSubKeyTree(EncodeFolderPath(SITE & "/Tasks"), False)
            objKey.DeleteValue("tinfo", False)
            objKey.DeleteValue("linfo", False)
        End Using
    End Sub

    Private ReadOnly Property Main As fMain
        Get
            Return PeldeNor.OLAP.SharePoint.Manager.My.MyProject.Forms.fMain
        End Get
    End Property

    Private ReadOnly Property Sheet As FarPoint.Win.Spread.SheetView
        Get
            Return Main.fps.ActiveSheet
        End Get
    End Property

    ''' <summary>Opens the list the way a user types its address and presses Retrieve.</summary>
    Private Sub OpenList()
        ' The form is set up and shown only once per test. Later calls just reload the list, as
        ' after a save.
        If Not Main.Visible Then
            mVariables.subReadSettings()
            Main.Show()
        End If
        Main.txtURL.Text = SITE & "/Lists/Tasks/AllItems.aspx"
        Main.cmdLoadURL.PerformClick()
    End Sub

    ''' <summary>The grid the user sees, once the window has drawn the sheet.</summary>
    Private Function Grid() As DataGridView
        ' DoEvents lets pending layout and paint run first, so the cell rectangles used for clicks
        ' match the drawn sheet.
        Application.DoEvents()
        Return Main.fps.Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Function Row(strCaption As String) As Integer
        ' Single fails if the caption is missing or appears on more than one row.
        Return Enumerable.Range(0, Sheet.RowCount).Single(Function(r) Sheet.GetText(r, 0) = strCaption)
    End Function

    Private Function Offered(intRow As Integer) As String()
        ' The cast works only where the measure cell is a ComboBoxCellType. Rows with a
        ' TextCellType would throw, so callers check the type first.
        Return DirectCast(Sheet.Cells(intRow, 4).CellType, ComboBoxCellType).ListControl.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray()
    End Function

    Private Shared Function Functions(blnNumber As Boolean) As String()
        Dim lst As New ListBox
        If blnNumber Then LoadMeasureFunctionNamesNumber(lst) Else LoadMeasureFunctionNamesText(lst)
        Return lst.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray()
    End Function

    Private Sub AssertCounts(intChosen As Integer)
        ' The total counts every sheet row, including saved hierarchy and calculated rows. The
        ' label and the status-bar panel must both agree with intChosen.
        Assert.Equal("Total Fields (" & Sheet.RowCount & "), Chosen Fields (" & intChosen & ")", Main.lblFields.Text)
        Assert.Equal("(" & intChosen & ") Fields Chosen for inclusion in Statistics", Main.sb.Items("Fields").Text)
    End Sub

    <Fact>
    Public Sub OpeningAListShowsItsFieldsByKindWithTheSavedChoice()
        WriteFieldsToRegistry(SITE & "/Tasks", SAVED)
        OpenList()

        ' The five list fields and the two saved rows appear together, sorted by caption.
        Assert.Equal({"Cost", "Due", "Hours", "Place", "Status", "Title", "Total"}, Enumerable.Range(0, Sheet.RowCount).Select(Function(r) Sheet.GetText(r, 0)))
        Assert.Equal({"Currency", "DateTime", "Number", "Text"}, {"Cost", "Due", "Hours", "Title"}.Select(Function(s) Sheet.GetText(Row(s), 1)))
        ' Tick box, measure and colour of each kind: standard, numeric, hierarchy and calculated.
        For Each objCase In {({"Cost", "False", "", "LemonChiffon", "MistyRose", "Number"}),
                             ({"Due", "False", "", "LemonChiffon", "0", "Text"}),
                             ({"Hours", "True", "Average", "Khaki", "MistyRose", "Number"}),
                             ({"Status", "False", "", "LemonChiffon", "0", "Text"}),
                             ({"Place", "True", "None", "LightSteelBlue", "0", ""}),
                             ({"Total", "True", "Sum", "LimeGreen", "MistyRose", "Number"})}
            ' Each case lists caption, tick, measure, caption colour, measure-cell colour and the
            ' function list offered. Cost is Currency yet gets the Number list, and Due, a
            ' DateTime, gets the Text list.
            Dim r = Row(objCase(0))
            Assert.Equal(objCase.Skip(1).Take(4), {Sheet.GetText(r, 3), Sheet.GetText(r, 4), Sheet.Cells(r, 0).BackColor.Name, Sheet.Cells(r, 4).BackColor.Name})
            If objCase(5) = "" Then
                ' An empty list kind means the row has a plain text cell and no drop-down.
                Assert.IsType(Of TextCellType)(Sheet.Cells(r, 4).CellType)
            Else
                Assert.Equal(Functions(objCase(5) = "Number"), Offered(r))
            End If
        Next
        ' The candidate measures are the three rows with a MistyRose measure cell: Cost, Hours and
        ' Total.
        Assert.Equal({"SharePoint Field (5)", "Hierarchy Field (1)", "Calculated Field (1)", "Candidate Measures (3)"},
                     {Main.lblSharePointFields.Text, Main.lblFieldsHierarchy.Text, Main.lblFieldsCalculated.Text, Main.lblFieldsMeasure.Text})
        ' Hours, Place and Total come back ticked from SAVED.
        AssertCounts(3)
    End Sub

    ''' <summary>A click of the user's: the button pressed and let go at a point of the control's window.</summary>
    Private Shared Sub Click(ctl As Control, pt As Point)
        ' Sends button-down then button-up straight to the control's protected WndProc, invoked
        ' through reflection, so the control reacts as to a real click.
        For Each intMessage In {&H201, &H202} ' WM_LBUTTONDOWN, WM_LBUTTONUP
            ' wParam is 1 while the left button is held down and 0 on release. lParam packs Y in
            ' the high word and X in the low word, so (5, 30) gives 30*65536+5 = 1966085.
            Dim msg = Message.Create(ctl.Handle, intMessage, New IntPtr(If(intMessage = &H201, 1, 0)), New IntPtr((pt.Y << 16) Or pt.X))
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {msg})
            ' Pumping messages after each half lets work started by the down message finish before
            ' the up arrives.
            Application.DoEvents()
        Next
    End Sub

    Private Sub ClickCell(intRow As Integer, intColumn As Integer)
        ' GetCellDisplayRectangle takes the column first, then the row, and the click lands in the
        ' cell's centre.
        Dim rc = Grid().GetCellDisplayRectangle(intColumn, intRow, False)
        Click(Grid(), New Point(rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2))
    End Sub

    <Fact>
    Public Sub TickAndPickInTheGridAreWhatSaveConfigKeeps()
        OpenList()
        AssertCounts(0)

        ClickCell(Row("Cost"), 3)
        ClickCell(Row("Hours"), 3)
        Assert.Equal({"True", "True"}, {Sheet.GetText(Row("Cost"), 3), Sheet.GetText(Row("Hours"), 3)})
        ' A ticked plain field turns its caption Khaki, where an unticked one stays LemonChiffon.
        Assert.Equal(Color.Khaki, Sheet.Cells(Row("Cost"), 0).BackColor)
        AssertCounts(2)
        ' The measure's drop-down opens on a click, and "Max" is clicked in its list.
        ClickCell(Row("Cost"), 4)
        Dim combo = DirectCast(Grid().EditingControl, ComboBox)
        Assert.True(combo.DroppedDown)
        ' The open drop-down list is a private field of the ComboBox implementation the tests run
        ' on, read through reflection so it can be clicked.
        Dim lstDropDown = DirectCast(GetType(ComboBox).GetField("listbox_ctrl", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(combo), Control)
        ' The y coordinate is the middle of Max's row. With Max at index 2 and an item height of
        ' 15, it would be 2*15+7=37.
        Click(lstDropDown, New Point(5, combo.Items.IndexOf("Max") * combo.ItemHeight + combo.ItemHeight \ 2))
        Assert.Equal("Max", Sheet.GetText(Row("Cost"), 4))
        ' Picking an item also ends the cell's edit.
        Assert.False(Grid().IsCurrentCellInEditMode)

        ' Saving and then reopening the list shows what was kept: the Cost tick and Max pick
        ' survive, Hours stays ticked and Due stays unticked.
        Main.cmdSave.PerformClick()
        OpenList()
        Assert.Equal({"True", "Max"}, {Sheet.GetText(Row("Cost"), 3), Sheet.GetText(Row("Cost"), 4)})
        Assert.Equal(Color.Khaki, Sheet.Cells(Row("Cost"), 0).BackColor)
        Assert.Equal({"True", "False"}, {Sheet.GetText(Row("Hours"), 3), Sheet.GetText(Row("Due"), 3)})
        AssertCounts(2)
    End Sub

    <Fact>
    Public Sub SelectAllAndTheSelectFieldsBoxTickEveryField()
        OpenList()

        ' Ticking the "Select fields ..." box must also tick Select All and every row.
        Main.lblFPS.Checked = True
        Assert.True(Main.chkAll.Checked)
        ' With no saved choice, the sheet holds only the five list fields, so rows 0 to 4 are all
        ' of them.
        Assert.All(Enumerable.Range(0, 5), Sub(r) Assert.Equal({"True", "Khaki"}, {Sheet.GetText(r, 3), Sheet.Cells(r, 0).BackColor.Name}))
        AssertCounts(5)

        Main.chkAll.Checked = False
        Assert.All(Enumerable.Range(0, 5), Sub(r) Assert.Equal({"False", "LemonChiffon"}, {Sheet.GetText(r, 3), Sheet.Cells(r, 0).BackColor.Name}))
        AssertCounts(0)
    End Sub

    <Fact>
    Public Sub UntickedHierarchyAndCalculatedRowsTakeTheirLighterColour()
        WriteFieldsToRegistry(SITE & "/Tasks", SAVED)
        OpenList()

        ' The values are set on the grid directly rather than clicked, and the sheet's colours
        ' must follow.
        Grid().Rows(Row("Place")).Cells(3).Value = False
        Grid().Rows(Row("Total")).Cells(3).Value = False
        ' An unticked hierarchy row turns Lavender instead of LightSteelBlue, and a calculated row
        ' turns PaleGreen instead of LimeGreen.
        Assert.Equal({"Lavender", "PaleGreen"}, {Sheet.Cells(Row("Place"), 0).BackColor.Name, Sheet.Cells(Row("Total"), 0).BackColor.Name})
        ' Only Hours remains ticked.
        AssertCounts(1)
    End Sub

End Class
