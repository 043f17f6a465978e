<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fNewDimension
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDimensionName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboField1 = New System.Windows.Forms.ComboBox
        Me.cboField2 = New System.Windows.Forms.ComboBox
        Me.cboField3 = New System.Windows.Forms.ComboBox
        Me.cboField4 = New System.Windows.Forms.ComboBox
        Me.cboField5 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdConfirm = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblWarning = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(172, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Give a name to this new dimension"
        '
        'txtDimensionName
        '
        Me.txtDimensionName.Location = New System.Drawing.Point(13, 35)
        Me.txtDimensionName.Name = "txtDimensionName"
        Me.txtDimensionName.Size = New System.Drawing.Size(272, 21)
        Me.txtDimensionName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(255, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Specify fields for the hierarchy composite dimension"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Eg. Country > State > City"
        '
        'cboField1
        '
        Me.cboField1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField1.FormattingEnabled = True
        Me.cboField1.Location = New System.Drawing.Point(16, 106)
        Me.cboField1.Name = "cboField1"
        Me.cboField1.Size = New System.Drawing.Size(269, 21)
        Me.cboField1.TabIndex = 4
        '
        'cboField2
        '
        Me.cboField2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField2.FormattingEnabled = True
        Me.cboField2.Location = New System.Drawing.Point(38, 133)
        Me.cboField2.Name = "cboField2"
        Me.cboField2.Size = New System.Drawing.Size(269, 21)
        Me.cboField2.TabIndex = 5
        '
        'cboField3
        '
        Me.cboField3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField3.FormattingEnabled = True
        Me.cboField3.Location = New System.Drawing.Point(70, 160)
        Me.cboField3.Name = "cboField3"
        Me.cboField3.Size = New System.Drawing.Size(269, 21)
        Me.cboField3.TabIndex = 6
        '
        'cboField4
        '
        Me.cboField4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField4.FormattingEnabled = True
        Me.cboField4.Location = New System.Drawing.Point(104, 187)
        Me.cboField4.Name = "cboField4"
        Me.cboField4.Size = New System.Drawing.Size(269, 21)
        Me.cboField4.TabIndex = 7
        '
        'cboField5
        '
        Me.cboField5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField5.FormattingEnabled = True
        Me.cboField5.Location = New System.Drawing.Point(138, 214)
        Me.cboField5.Name = "cboField5"
        Me.cboField5.Size = New System.Drawing.Size(269, 21)
        Me.cboField5.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label4.Location = New System.Drawing.Point(10, 247)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(463, 22)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Note: You need to specify at least 2 fields to create a composite hierarcy dimens" & _
            "ion"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdConfirm
        '
        Me.cmdConfirm.Location = New System.Drawing.Point(429, 18)
        Me.cmdConfirm.Name = "cmdConfirm"
        Me.cmdConfirm.Size = New System.Drawing.Size(124, 30)
        Me.cmdConfirm.TabIndex = 10
        Me.cmdConfirm.Text = "Add"
        Me.cmdConfirm.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(429, 52)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(124, 30)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblWarning
        '
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(409, 97)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(156, 90)
        Me.lblWarning.TabIndex = 12
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fNewDimension
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 270)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdConfirm)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboField5)
        Me.Controls.Add(Me.cboField4)
        Me.Controls.Add(Me.cboField3)
        Me.Controls.Add(Me.cboField2)
        Me.Controls.Add(Me.cboField1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDimensionName)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fNewDimension"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add new composite dimension"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDimensionName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboField1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboField2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboField3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboField4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboField5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdConfirm As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblWarning As System.Windows.Forms.Label
End Class
