''' <summary>
''' The licence dialog (fMain.ShowRegister): shows the registration or trial state and takes a
''' licence key, which mLicense.fncRegister accepts only if it is valid.
''' </summary>
Public Class fLicense

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Registration is checked before the trial flag, so a registered copy never shows a day count,
    ''' even if the trial flag is also set.
    ''' </summary>
    Private Sub fLicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If blnRegistered Then
            lblStatus.Text = "This copy is registered."
        ElseIf blnEval Then
            ' Every "[X]" in LANG_DAYS_LEFT is replaced by intRemainingdays; for example, 12 puts
            ' "12" in its place.
            lblStatus.Text = Replace(LANG_DAYS_LEFT, "[X]", intRemainingdays)
        Else
            lblStatus.Text = "The trial period has lapsed! You need to register to use this application further!"
        End If
    End Sub

    Private Sub cmdRegister_Click(sender As Object, e As EventArgs) Handles cmdRegister.Click
        On Error GoTo L0

        ' The key is trimmed for both the empty check and the registration call, so a key made
        ' only of spaces counts as empty.
        If Trim(txtLicense.Text) = "" Then
            MsgBox("Please enter a license key!", MsgBoxStyle.Exclamation, "PeldeNor OLAP for SharePoint")
        ElseIf fncRegister(Trim(txtLicense.Text)) Then
            MsgBox("Thank you for registering!", MsgBoxStyle.Information, "PeldeNor OLAP for SharePoint")
            ' The dialog closes only after a successful registration; an invalid key leaves it
            ' open for another try.
            Me.Close()
        Else
            MsgBox("The license key is not valid!", MsgBoxStyle.Critical, "PeldeNor OLAP for SharePoint")
        End If

        Exit Sub
L0:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fLicense.cmdRegister_Click")
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
