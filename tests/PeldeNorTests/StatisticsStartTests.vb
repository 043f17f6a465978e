Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports PeldeNor.OLAP.SharePoint.Statistics

''' <summary>
''' The Statistics program's start: its arguments as the Manager passes them, the export settings
''' saved at closing and read back at the next start, the error report's e-mail, and Exit.
''' </summary>
<Collection("Statistics globals")>
Public Class StatisticsStartTests

    ''' <summary>
    ''' The trailing backslash lets subkey names be appended directly.
    ''' </summary>
    Private Const SETTINGS As String = "Software\PeldeNor\OSS\"

    ''' <summary>
    ''' Starts the program in a process of its own, with the arguments and a home folder of its own,
    ''' and gives back its calls to MsgBox, subLoadDB and the error handler (mono's trace of them) up
    ''' to the first one, where it waits for the user.
    ''' </summary>
    Private Shared Function StartWith(strArguments As String) As String
        ' A home folder of its own gives each start empty per-user files; it is deleted once the
        ' process has ended.
        Dim strHome = Path.Combine(Path.GetTempPath(), "peldenor-start-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strHome)
        ' mono's --trace takes a comma-separated list of "M:Type:Method" entries, so only these
        ' three methods are traced.
        Dim strTrace = String.Join(",", {"Microsoft.VisualBasic.Interaction:MsgBox", "PeldeNor.OLAP.SharePoint.Statistics.frmMain:subLoadDB",
                                         "PeldeNor.OLAP.SharePoint.Statistics.modErrorHandling:subGlobalErrorHandler"}.Select(Function(s) "M:" & s))
        ' The assembly path comes from CodeBase as a local path; the arguments are appended as
        ' they are given.
        Dim psi As New ProcessStartInfo("mono", "--trace=" & strTrace & " """ & New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath & """ " & strArguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("HOME") = strHome
        ' MONO_IOMAP=all lets mono map Windows-style paths, with their backslashes and case, to
        ' files.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim lstCalls As New List(Of String)
        Using p = Process.Start(psi), evtCalled As New Threading.ManualResetEventSlim
            AddHandler p.OutputDataReceived, Sub(s, e)
                                                 ' Only ENTER lines are kept; the trace's other
                                                 ' output is dropped.
                                                 If e.Data Is Nothing OrElse Not e.Data.Contains("ENTER:") Then Return
                                                 ' OutputDataReceived runs on another thread, so the
                                                 ' list is guarded by a lock here and where it is
                                                 ' read.
                                                 SyncLock lstCalls
                                                     lstCalls.Add(e.Data)
                                                 End SyncLock
                                                 evtCalled.Set()
                                             End Sub
            p.BeginOutputReadLine()
            Dim dtEnd = Now.AddMinutes(1)
            ' The wait ends at the first traced call, at exit, or after one minute. Each slice is
            ' 200 ms.
            Do Until evtCalled.Wait(200) OrElse p.HasExited OrElse Now > dtEnd
            Loop
            ' The program is usually blocked on a dialog, so it is killed; WaitForExit then waits
            ' for the output still being read.
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        End Using
        Directory.Delete(strHome, True)
        SyncLock lstCalls
            Assert.True(lstCalls.Count > 0, "The program made none of the calls")
            Return String.Join(vbLf, lstCalls)
        End SyncLock
    End Function

    <Fact>
    Public Sub ArgumentsOfTheManagerOpenTheDatabaseOfTheList()
        ' The arguments are list key|database|, with "*_*" standing for a space; the test expects
        ' "http_//" to reach subLoadDB as it stands.
        Dim strCalls = StartWith("http_//a.test/sites/x/my*_*list|/tmp/My*_*Data/my*_*list.mdb|")
        ' subLoadDB(database, registry key of the list), each with its spaces back.
        Assert.Contains("frmMain:subLoadDB (string,string)(this:", strCalls)
        Assert.Contains(":/tmp/My Data/my list.mdb], [STRING:", strCalls)
        Assert.Contains(":http_//a.test/sites/x/my list])", strCalls)
        Assert.DoesNotContain("Please run this statistics tool", strCalls)
    End Sub

    <Fact>
    Public Sub ArgumentsLackingAPartAskForTheManager()
        ' Three starts: a single part, one part before the bar, and a database with an empty
        ' quoted key. Each must ask for the Manager and load nothing.
        For Each strArguments In {"x", "x|", """|/tmp/a.mdb|"""}
            Dim strCalls = StartWith(strArguments)
            Assert.Contains("MsgBox (object,Microsoft.VisualBasic.MsgBoxStyle,object)([STRING:", strCalls)
            Assert.Contains(":Please run this statistics tool from the Manager dialog!]", strCalls)
            Assert.DoesNotContain("subLoadDB", strCalls)
        Next
    End Sub

    Private Shared Sub CallPrivate(frmOn As frmMain, strName As String, ParamArray args() As Object)
        ' Reflection reaches frmMain's private instance methods by name.
        GetType(frmMain).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmOn, args)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheExportSettingsAndTheNextStartReadsThemBack()
        ' With both keys removed, the first start finds no saved settings.
        Registry.CurrentUser.DeleteSubKeyTree(SETTINGS & "GridSettings", False)
        Registry.CurrentUser.DeleteSubKeyTree(SETTINGS & "ChartSettings", False)

        ' The first start stores the designer's settings and keeps them.
        Using f As New frmMain
            ' With nothing saved, the designer's settings are written. The font value is
            ' comma-separated, and its third part, "1", is FontStyle.Bold.
            CallPrivate(f, "ReadSettingsFromRegistry")
            ' The caption font is bold: name, size, style flags and unit.
            Assert.Equal("1", CStr(Registry.GetValue("HKEY_CURRENT_USER\" & SETTINGS & "GridSettings", "CellCaptionView.font", "")).Split(","c)(2))
            Assert.Equal(FontStyle.Bold, f.TolapGrid1.OLAPExport.Options.CellCaptionView.Font.Style)

            With f.TolapGrid1.OLAPExport.Options
                .Author = "Anna Berg"
                .CellCaptionView.Font = New Font(FontFamily.GenericSerif, 12, FontStyle.Italic Or FontStyle.Underline)
            End With
            With f.TolapChart1.OLAPExport.Options
                .Title = "Budgets"
                ' The chart's flag is set opposite to the grid's, so the read-back can show that
                ' each keeps its own.
                .PrintRowCaptions = Not f.TolapGrid1.OLAPExport.Options.PrintRowCaptions
                .CellDataView.Background = Color.Red
            End With
            ' OnFormClosing is raised directly, so the closing handler saves the settings without
            ' the form being shown.
            GetType(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New FormClosingEventArgs(CloseReason.UserClosing, False)})
        End Using

        Using f As New frmMain
            CallPrivate(f, "ReadSettingsFromRegistry")
            With f.TolapGrid1.OLAPExport.Options
                Assert.Equal("Anna Berg", .Author)
                Assert.Equal(12, .CellCaptionView.Font.Size)
                Assert.Equal(FontStyle.Italic Or FontStyle.Underline, .CellCaptionView.Font.Style)
            End With
            ' The chart's settings are its own.
            With f.TolapChart1.OLAPExport.Options
                Assert.Equal("Budgets", .Title)
                Assert.NotEqual(f.TolapGrid1.OLAPExport.Options.PrintRowCaptions, .PrintRowCaptions)
                Assert.Equal(Color.Red.ToArgb(), .CellDataView.Background.ToArgb())
                ' The author was set on the grid only, so the chart's stays empty.
                Assert.Equal("", .Author)
            End With
        End Using
    End Sub

    <Fact>
    Public Sub TheErrorReportsEmailIsAnOutlookDraftWithTheReport()
        ' The number of items in this Outlook folder is taken before the report runs; the test
        ' needs Outlook on the machine.
        Dim objDrafts = New Microsoft.Office.Interop.Outlook.Application().GetNamespace("MAPI").GetDefaultFolder(16)
        Dim intDrafts = objDrafts.Items.Count
        Dim strReport As String = Nothing
        ' subGlobalErrorHandler shows the report and waits on it, so the timer reads the report,
        ' e-mails it and closes it.
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     Dim frm = PeldeNor.OLAP.SharePoint.Statistics.My.MyProject.Forms.frmErrorReport
                                     If Not frm.Visible Then Return
                                     tmr.Stop()
                                     strReport = frm.txtReport.Text
                                     frm.cmdEmail.PerformClick()
                                     frm.cmdClose.PerformClick()
                                 End Sub
            tmr.Start()
            modErrorHandling.subGlobalErrorHandler("Disk full", 61, 120, "fMain.subLoadDB")
        End Using

        Assert.Contains("Exception Description: Disk full", strReport)
        ' The e-mail adds exactly one item to the folder.
        Assert.Equal(intDrafts + 1, objDrafts.Items.Count)
        Dim objMail = DirectCast(objDrafts.Items.Last(), Microsoft.Office.Interop.Outlook.MailItem)
        Assert.Equal(strReport, objMail.Body)
        Assert.Equal("errors@vendor.example", objMail.To)
        ' Display showed the draft.
        Dim frmDraft = Application.OpenForms.Cast(Of Form).Single(Function(x) x.Text = objMail.Subject)
        frmDraft.Close()
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Dim f As New frmMain
        ' The form is never shown; Exit still disposes it and its grid.
        f.ExitToolStripMenuItem.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.True(f.TolapGrid1.IsDisposed)
    End Sub

End Class
