<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorKBDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblApplication = New System.Windows.Forms.Label
        Me.lblBuild = New System.Windows.Forms.Label
        Me.txtSuggestion = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkArticle = New System.Windows.Forms.LinkLabel
        Me.cmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblApplication
        '
        Me.lblApplication.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApplication.Location = New System.Drawing.Point(12, 9)
        Me.lblApplication.Name = "lblApplication"
        Me.lblApplication.Size = New System.Drawing.Size(460, 20)
        Me.lblApplication.TabIndex = 0
        '
        'lblBuild
        '
        Me.lblBuild.Location = New System.Drawing.Point(12, 31)
        Me.lblBuild.Name = "lblBuild"
        Me.lblBuild.Size = New System.Drawing.Size(460, 16)
        Me.lblBuild.TabIndex = 1
        '
        'txtSuggestion
        '
        Me.txtSuggestion.Location = New System.Drawing.Point(12, 52)
        Me.txtSuggestion.Multiline = True
        Me.txtSuggestion.Name = "txtSuggestion"
        Me.txtSuggestion.ReadOnly = True
        Me.txtSuggestion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSuggestion.Size = New System.Drawing.Size(460, 90)
        Me.txtSuggestion.TabStop = False
        Me.txtSuggestion.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 150)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(460, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "The following article explains how to solve this problem:"
        '
        'lnkArticle
        '
        Me.lnkArticle.Location = New System.Drawing.Point(12, 168)
        Me.lnkArticle.Name = "lnkArticle"
        Me.lnkArticle.Size = New System.Drawing.Size(460, 44)
        Me.lnkArticle.TabIndex = 4
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdClose.Location = New System.Drawing.Point(372, 220)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 28)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmErrorKBDialog
        '
        Me.AcceptButton = Me.cmdClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(484, 260)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lnkArticle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSuggestion)
        Me.Controls.Add(Me.lblBuild)
        Me.Controls.Add(Me.lblApplication)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmErrorKBDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Error"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblApplication As System.Windows.Forms.Label
    Friend WithEvents lblBuild As System.Windows.Forms.Label
    Friend WithEvents txtSuggestion As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkArticle As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
