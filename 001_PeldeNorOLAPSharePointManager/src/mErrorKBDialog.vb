''' <summary>
''' Shows a run-time error in a modal dialog together with a knowledge base page, and swallows any
''' failure while doing so, so reporting one error does not raise another.
''' </summary>
Public Module mErrorKBDialog

    Public Const KB_422 As String = "https://www.peldenor.example/kb/the-microsoft-ace-oledb-12-0-provider-is-not-registered-on-the-local-machine-4-2/"

    Public Sub ShowErrorPeldeNorKBSite(strKBURL As String, strErrorDescription As String, intErrorNumber As Long, intErrorLine As Integer, strSubRoutine As String)

        '''Purpose:   This procedure shows an error together with the related knowledge base article

        Dim strError As String

        On Error GoTo L1

        ' The text has four lines: number, description, line and function name, e.g. "Exception
        ' Number: 5", then the description, "Line: 0" and "Function: ExecuteCreateSQLs".
        strError = "Exception Number: " & CType(intErrorNumber, String) & vbCrLf
        strError = strError & "Exception Description: " & strErrorDescription & vbCrLf
        strError = strError & "Line: " & CType(intErrorLine, String) & vbCrLf
        strError = strError & "Function: " & strSubRoutine

        Dim objError As New frmErrorKBDialog

        With objError
            .lblApplication.Text = "PeldeNor OLAP for SharePoint"
            .lblBuild.Text = "Build " & fncAppVersion()
            .txtSuggestion.Text = strError
            .KB_URL = strKBURL
            .HTMLFromString(strKBURL)
            .ShowDialog()
            ' ShowDialog blocks until the form closes, and a form shown modally is not disposed on
            ' close, so it is freed here.
            .Dispose()
        End With

        objError = Nothing

L0:

        Exit Sub
L1:
        'Unable to report error
        Err.Clear()
        ' Resume also resets the error state before the sub exits at L0.
        Resume L0


    End Sub

End Module
