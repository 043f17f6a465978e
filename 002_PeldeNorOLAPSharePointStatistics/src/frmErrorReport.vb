''' <summary>
''' The error report of both programs (modErrorHandling.subGlobalErrorHandler fills lblBuild and
''' txtReport); the report can be sent by e-mail.
''' </summary>
Public Class frmErrorReport

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        subOpenEmail(txtReport.Text)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
