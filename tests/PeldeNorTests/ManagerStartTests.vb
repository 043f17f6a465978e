Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports PeldeNor.OLAP.SharePoint.Manager

''' <summary>
''' The Manager's start: the trial state and the recent URLs it shows, the layout saved at closing
''' and restored at the next start, the licence dialog, and the error report.
''' </summary>
<Collection("Manager globals")>
Public Class ManagerStartTests
    Implements IDisposable

    Private Const OSS As String = "Software\PeldeNor\OSS"
    Private Const SITE As String = "http://start.test/sites/a"
    Private ReadOnly strSiteFile As String = Path.Combine(Path.GetTempPath(), "peldenor-start-" & Guid.NewGuid().ToString("N") & ".xml")

    Public Sub New()
        File.WriteAllText(strSiteFile, "<Site><Web Url='" & SITE & "' Title='A' Id='{00000000-0000-0000-0000-0000000000f0}'/></Site>")
        Environment.SetEnvironmentVariable("PELDENOR_SHAREPOINT_SITE_FILE", strSiteFile)
        NewInstall()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        PeldeNor.OLAP.SharePoint.Manager.My.MyProject.Forms.fMain = Nothing
        ' Later tests start as a new install does: a trial with its days left.
        NewInstall()
        mVariables.subReadSettings()
        File.Delete(strSiteFile)
    End Sub

    ''' <summary>The default instance of fMain, the window the program runs.</summary>
    Private Shared ReadOnly Property Main As fMain
        Get
            Return PeldeNor.OLAP.SharePoint.Manager.My.MyProject.Forms.fMain
        End Get
    End Property

    ''' <summary>The registry of a machine the Manager has never run on.</summary>
    Private Shared Sub NewInstall()
        Using objKey = Registry.CurrentUser.CreateSubKey(OSS)
            For Each strValue In {"tinfo", "linfo", "URLsList"}
                objKey.DeleteValue(strValue, False)
            Next
            objKey.DeleteSubKeyTree("MainForm", False)
        End Using
        objUISettings = New cUISettings
    End Sub

    ''' <summary>The start's steps without its message loop: settings read, then fMain shown.</summary>
    Private Shared Function Start() As fMain
        mVariables.subReadSettings()
        Dim f = Main
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Runs the Manager as its start command does; its window is handed to the check and
    ''' closed afterwards, which ends the program.</summary>
    Private Shared Sub RunManager(check As Action(Of fMain))
        Dim objError As Exception = Nothing
        Dim intTicks As Integer
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     Dim f = Application.OpenForms.OfType(Of fMain)().FirstOrDefault(Function(x) x.Visible)
                                     ' The window settles its layout once it is on screen.
                                     If f Is Nothing Then Return
                                     intTicks += 1
                                     If intTicks < 10 Then Return
                                     tmr.Stop()
                                     Try
                                         Assert.Same(Main, f)
                                         check(f)
                                     Catch ex As Exception
                                         objError = ex
                                     End Try
                                     f.Close()
                                 End Sub
            tmr.Start()
            Call New PeldeNor.OLAP.SharePoint.Manager.My.MyApplication().Run(New String() {})
        End Using
        If objError IsNot Nothing Then Throw objError
    End Sub

    ''' <summary>Runs the action; the first visible dialog that fits is handed to the answer, and
    ''' closed afterwards if the answer left it open.</summary>
    Private Shared Sub Answer(Of T As Form)(fits As Func(Of T, Boolean), answer As Action(Of T), action As Action)
        Dim blnAnswered As Boolean
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso fits(x))
                                     If f Is Nothing OrElse blnAnswered Then Return
                                     blnAnswered = True
                                     tmr.Stop()
                                     answer(f)
                                     If f.Visible Then f.Close()
                                 End Sub
            tmr.Start()
            action()
        End Using
        Assert.True(blnAnswered, GetType(T).Name & " was not shown")
    End Sub

    ''' <summary>Answers the next message box with OK and gives back its text.</summary>
    Private Shared Function MessageOf(action As Action) As String
        Dim strText As String = Nothing
        Answer(Of Form)(Function(f) f.GetType().Name = "MessageBoxForm",
                        Sub(f) strText = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)),
                        action)
        Return strText
    End Function

    <Fact>
    Public Sub ANewInstallStartsAsATrialWithTheRecentUrls()
        WriteToRegistry(RegistryHive.CurrentUser, OSS, "URLsList", "http://a.test/sites/one" & vbNewLine & "http://b.test/sites/two")

        RunManager(Sub(f)
                       Assert.True(blnEval)
                       Assert.False(blnRegistered)
                       Assert.Equal(mLicense.TRIAL_DAYS, intRemainingdays)
                       Assert.Equal({"http://a.test/sites/one", "http://b.test/sites/two"}, f.txtURL.Items.Cast(Of String)())
                       Assert.StartsWith(Replace(LANG_DAYS_LEFT, "[X]", CStr(mLicense.TRIAL_DAYS)), f.lblProgressMain.Text)
                       Assert.Equal("Unregistered version!", f.sb.Items("List").Text)
                       Assert.True(f.frameURL.Enabled)
                       Assert.True(f.tlpTrialOver.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheTrialCountsDownAndALapsedTrialStopsTheExport()
        ' Started ten days ago: twenty days are left.
        WriteSettingToRegistry("", "tinfo", fncEncrypt(Today.AddDays(-10).ToString("yyyy-MM-dd")))
        mLicense.subCheckLicense()
        Assert.Equal(mLicense.TRIAL_DAYS - 10, intRemainingdays)
        Assert.True(blnEval)

        ' A first day later than today (a clock set back) ends the trial as its lapse does.
        For Each intDays In {-mLicense.TRIAL_DAYS, 5}
            WriteSettingToRegistry("", "tinfo", fncEncrypt(Today.AddDays(intDays).ToString("yyyy-MM-dd")))
            mLicense.subCheckLicense()
            Assert.Equal(0, intRemainingdays)
            Assert.False(blnEval)
        Next

        Dim f = Main
        f.Show()
        Application.DoEvents()
        Assert.False(f.frameURL.Enabled)
        Assert.Contains("The trial period has lapsed!", f.sb.Items("Fields").Text)

        ' The export asks IsValidCall first, which refuses with a message.
        objSharePointList = New cSharePointConnection("http://a.test/sites/one", "Tasks")
        Dim strMessage = MessageOf(Sub() f.btnExportToDatabase.PerformClick())
        Assert.Contains("The trial period has lapsed!", strMessage)
        objSharePointList = Nothing
    End Sub

    <Fact>
    Public Sub TheLicenceDialogRefusesAMadeUpKey()
        Dim f = Start()
        Dim strMessage As String = Nothing

        Answer(Of fLicense)(Function(d) True,
                            Sub(d)
                                Assert.Equal(Replace(LANG_DAYS_LEFT, "[X]", CStr(mLicense.TRIAL_DAYS)), d.lblStatus.Text)
                                d.txtLicense.Text = "ABCD-EFGH-IJKL-MNOP"
                                strMessage = MessageOf(Sub() d.cmdRegister.PerformClick())
                            End Sub,
                            Sub() f.LicenseInformationToolStripMenuItem.PerformClick())

        Assert.Equal("The license key is not valid!", strMessage)
        Assert.False(blnRegistered)
        Assert.Equal("", ReadSettingFromRegistry("", "linfo", ""))
        Assert.Equal("Unregistered version!", f.sb.Items("List").Text)

        ' Nor does a licence put into the registry by hand register the program at the next start.
        WriteSettingToRegistry("", "linfo", fncEncrypt("ABCD-EFGH-IJKL-MNOP"))
        mLicense.subCheckLicense()
        Assert.False(blnRegistered)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheLayoutAndTheNextStartRestoresIt()
        RunManager(Sub(f)
                       f.WindowState = FormWindowState.Normal
                       f.Width = 1010
                       f.Height = 640
                       f.splitMain.SplitterDistance = 333
                   End Sub)

        objUISettings = New cUISettings
        RunManager(Sub(f)
                       ' The splitter shows once a site is retrieved.
                       f.txtURL.Text = SITE
                       f.cmdLoadURL.PerformClick()
                       Assert.True(f.splitMain.Visible)
                       Assert.Equal(FormWindowState.Normal, f.WindowState)
                       Assert.Equal(1010, f.Width)
                       Assert.Equal(640, f.Height)
                       Assert.Equal(333, f.splitMain.SplitterDistance)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AnErrorInAHandlerShowsTheErrorReport()
        Dim f = Start()
        Dim strReport As String = Nothing
        Dim strBuild As String = Nothing

        ' Save Config with no list open fails on the missing connection.
        objSharePointList = Nothing
        Answer(Of frmErrorReport)(Function(d) True,
                                  Sub(d)
                                      strReport = d.txtReport.Text
                                      strBuild = d.lblBuild.Text
                                  End Sub,
                                  Sub() f.cmdSave.PerformClick())

        Assert.Contains("In Function: fMain.cmdSave_Click", strReport)
        Assert.Contains("Exception Number: 91", strReport)
        Assert.Equal("Build " & fncAppVersion(), strBuild)
    End Sub

End Class
