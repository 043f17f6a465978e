''' <summary>
''' The error report with the help article that explains it (mErrorKBDialog). The article is shown
''' as its address, which opens in the browser when clicked.
''' </summary>
Public Class frmErrorKBDialog

    Public KB_URL As String = ""

    ''' <summary>
    ''' Shows the article at strURL.
    ''' </summary>
    Public Sub HTMLFromString(ByVal strURL As String)
        lnkArticle.Text = strURL
    End Sub

    Private Sub lnkArticle_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkArticle.LinkClicked
        mGenericFunctions.subExecute(KB_URL)
    End Sub
End Class
