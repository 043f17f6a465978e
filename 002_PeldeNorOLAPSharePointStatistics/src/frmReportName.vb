''' <summary>
''' Collects a report name in strReportName and hides rather than closes the form, so the caller can
''' still read the field afterwards; Cancel leaves it empty.
''' </summary>
Public Class frmReportName
    Public strReportName As String = ""

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        strReportName = ""
        Me.Hide()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        strReportName = txtReport.Text
        ' Empty text keeps the dialog visible after the message.
        If strReportName = "" Then
            MsgBox("Please enter a valid name", MsgBoxStyle.Information, "PeldeNor OLAP Statistics for Sharepoint")
        Else
            Me.Hide()
        End If
    End Sub
End Class
