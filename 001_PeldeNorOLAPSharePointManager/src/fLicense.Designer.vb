<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class fLicense
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents cmdRegister As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.cmdRegister = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStatus.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStatus.Location = New System.Drawing.Point(12, 9)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(400, 34)
        '
        'lblKey
        '
        Me.lblKey.Location = New System.Drawing.Point(12, 48)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(400, 16)
        Me.lblKey.Text = "Enter a License Key:"
        '
        'txtLicense
        '
        Me.txtLicense.Location = New System.Drawing.Point(12, 66)
        Me.txtLicense.Multiline = True
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLicense.Size = New System.Drawing.Size(400, 80)
        '
        'cmdRegister
        '
        Me.cmdRegister.Location = New System.Drawing.Point(226, 154)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(90, 26)
        Me.cmdRegister.Text = "Register"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(322, 154)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(90, 26)
        Me.cmdClose.Text = "Close"
        '
        'fLicense
        '
        Me.AcceptButton = Me.cmdRegister
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(424, 190)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblStatus, Me.lblKey, Me.txtLicense, Me.cmdRegister, Me.cmdClose})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
