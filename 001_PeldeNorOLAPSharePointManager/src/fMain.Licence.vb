Partial Public Class fMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After a row's include box changed: the row takes the colour of its kind (column 5 marks
    ''' calculated and composite rows), and the counts are shown again.
    ''' </summary>
    Private Sub UpdateCheckStatus(ByVal intRow As Integer)
10:     On Error GoTo L0

20:     Dim blnSelected As Boolean = fNZ(fps.ActiveSheet.GetText(intRow, 3), vbBoolean, False)
30:     Dim strMarker As String = fps.ActiveSheet.GetText(intRow, 5)

40:     If InStr(strMarker, "CALCULATED") > 0 Then
50:         SetRowBackGround(blnSelected, intRow, True, True)
60:     ElseIf InStr(strMarker, "COMPOSITE") > 0 Then
70:         SetRowBackGround(blnSelected, intRow, True, False)
80:     Else
90:         SetRowBackGround(blnSelected, intRow)
        End If

100:    UpdateStatus()

110:    Exit Sub
L0:
120:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.UpdateCheckStatus")
    End Sub

    ''' <summary>
    ''' The export and the statistics run only while the trial or a licence holds.
    ''' </summary>
    Private Function IsValidCall() As Boolean
        If blnEval Then Return True

        MsgBox("The trial period has lapsed! You need to register to use this application further!", MsgBoxStyle.Exclamation, "PeldeNor OLAP for SharePoint")
        Return False
    End Function

    Private Sub LicenseInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LicenseInformationToolStripMenuItem.Click
        ShowRegister()
    End Sub

    Private Sub lblLicenseKey_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblLicenseKey.LinkClicked
        ShowRegister()
    End Sub

    Private Sub lblPurchaseLicense_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblPurchaseLicense.LinkClicked
        mMain.GotoPurchasePage()
    End Sub

    Private Sub lblProductPage_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProductPage.LinkClicked
        mMain.GotoHomePage()
    End Sub

    ''' <summary>
    ''' The "Select fields ..." box over the grid ticks or clears every field, as Select All does.
    ''' </summary>
    Private Sub lblFPS_CheckedChanged(sender As Object, e As EventArgs) Handles lblFPS.CheckedChanged
        chkAll.Checked = lblFPS.Checked
    End Sub

End Class
