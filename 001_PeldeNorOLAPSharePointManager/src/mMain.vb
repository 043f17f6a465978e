''' <summary>
''' The Manager's shared helpers: the measure function lists of the field grid and the Help menu's
''' targets (manual, product pages, about).
''' </summary>
Public Module mMain

    ''' <summary>
    ''' The manual, shipped in the program's folder.
    ''' </summary>
    Public Const HELP_FILE As String = "PeldeNor OLAP Manager for SharePoint.pdf"
    Public Const HOME_PAGE_URL As String = "http://www.producthome.example/"
    Public Const PURCHASE_PAGE_URL As String = "http://www.producthome.example/purchase/"

    ''' <summary>
    ''' "None" first, then every function the Statistics part aggregates with
    ''' (frmMain.GetMeasureFunction).
    ''' </summary>
    Public Sub LoadMeasureFunctionNamesNumber(ByRef lstList As ListBox)
        lstList.Items.Clear()
        lstList.Items.AddRange(New Object() {"None", "Sum", "Average", "Count", "Distinct Count", "Max", "Min", "Median"})
    End Sub

    ''' <summary>
    ''' A text column can only be counted.
    ''' </summary>
    Public Sub LoadMeasureFunctionNamesText(ByRef lstList As ListBox)
        lstList.Items.Clear()
        lstList.Items.AddRange(New Object() {"None", "Count", "Distinct Count"})
    End Sub

    Public Sub OpenHelpPDFFile()
10:     On Error GoTo L0
20:     Dim strFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, HELP_FILE)
30:     If My.Computer.FileSystem.FileExists(strFile) = False Then
40:         MsgBox("The help file '" & strFile & "' cannot be found!", MsgBoxStyle.Exclamation)
50:         Exit Sub
        End If
60:     mGenericFunctions.subExecute(strFile)
70:     Exit Sub
L0:
80:     subGlobalErrorHandler(Err.Description, Err.Number, Erl, "mMain.OpenHelpPDFFile")
    End Sub

    Public Sub GotoPurchasePage()
        mGenericFunctions.subExecute(PURCHASE_PAGE_URL)
    End Sub

    Public Sub GotoHomePage()
        mGenericFunctions.subExecute(HOME_PAGE_URL)
    End Sub

    Public Sub ShowAbout()
10:     On Error GoTo L0
20:     MsgBox("PeldeNor OLAP Manager for SharePoint" & vbCrLf & "Build " & fncAppVersion() & vbCrLf & vbCrLf & HOME_PAGE_URL, MsgBoxStyle.Information, "About")
30:     Exit Sub
L0:
40:     subGlobalErrorHandler(Err.Description, Err.Number, Erl, "mMain.ShowAbout")
    End Sub

End Module
