<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fNewCalculatedMember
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCaption = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboFirst = New System.Windows.Forms.ComboBox
        Me.cboOperator1 = New System.Windows.Forms.ComboBox
        Me.cboSecond = New System.Windows.Forms.ComboBox
        Me.cboOperator2 = New System.Windows.Forms.ComboBox
        Me.cboThird = New System.Windows.Forms.ComboBox
        Me.optPrecedence1 = New System.Windows.Forms.RadioButton
        Me.optPrecedence2 = New System.Windows.Forms.RadioButton
        Me.txtView = New System.Windows.Forms.TextBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblWarning = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Text = "Give a name to this new calculated field"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(13, 35)
        Me.txtCaption.Size = New System.Drawing.Size(272, 21)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 69)
        Me.Label2.Text = "Specify the numeric fields and the operators of the formula"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        '
        'cboFirst
        '
        Me.cboFirst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFirst.Location = New System.Drawing.Point(16, 94)
        Me.cboFirst.Size = New System.Drawing.Size(200, 21)
        Me.cboFirst.Name = "cboFirst"
        Me.cboFirst.TabIndex = 3
        '
        'cboOperator1
        '
        Me.cboOperator1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperator1.Location = New System.Drawing.Point(222, 94)
        Me.cboOperator1.Size = New System.Drawing.Size(45, 21)
        Me.cboOperator1.Name = "cboOperator1"
        Me.cboOperator1.TabIndex = 4
        '
        'cboSecond
        '
        Me.cboSecond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecond.Location = New System.Drawing.Point(16, 121)
        Me.cboSecond.Size = New System.Drawing.Size(200, 21)
        Me.cboSecond.Name = "cboSecond"
        Me.cboSecond.TabIndex = 5
        '
        'cboOperator2
        '
        Me.cboOperator2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperator2.Location = New System.Drawing.Point(222, 121)
        Me.cboOperator2.Size = New System.Drawing.Size(45, 21)
        Me.cboOperator2.Name = "cboOperator2"
        Me.cboOperator2.TabIndex = 6
        '
        'cboThird
        '
        Me.cboThird.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboThird.Location = New System.Drawing.Point(16, 148)
        Me.cboThird.Size = New System.Drawing.Size(200, 21)
        Me.cboThird.Name = "cboThird"
        Me.cboThird.TabIndex = 7
        '
        'optPrecedence1
        '
        Me.optPrecedence1.AutoSize = True
        Me.optPrecedence1.Checked = True
        Me.optPrecedence1.Location = New System.Drawing.Point(16, 178)
        Me.optPrecedence1.Text = "(First op Second) op Third"
        Me.optPrecedence1.Name = "optPrecedence1"
        Me.optPrecedence1.TabIndex = 8
        '
        'optPrecedence2
        '
        Me.optPrecedence2.AutoSize = True
        Me.optPrecedence2.Location = New System.Drawing.Point(200, 178)
        Me.optPrecedence2.Text = "First op (Second op Third)"
        Me.optPrecedence2.Name = "optPrecedence2"
        Me.optPrecedence2.TabIndex = 9
        '
        'txtView
        '
        Me.txtView.Location = New System.Drawing.Point(13, 205)
        Me.txtView.ReadOnly = True
        Me.txtView.Size = New System.Drawing.Size(394, 21)
        Me.txtView.Name = "txtView"
        Me.txtView.TabIndex = 10
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(429, 18)
        Me.cmdAdd.Size = New System.Drawing.Size(124, 30)
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.TabIndex = 11
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(429, 52)
        Me.cmdCancel.Size = New System.Drawing.Size(124, 30)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 12
        '
        'lblWarning
        '
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(409, 97)
        Me.lblWarning.Size = New System.Drawing.Size(156, 90)
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.TabIndex = 13
        '
        'fNewCalculatedMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 240)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.txtView)
        Me.Controls.Add(Me.optPrecedence2)
        Me.Controls.Add(Me.optPrecedence1)
        Me.Controls.Add(Me.cboThird)
        Me.Controls.Add(Me.cboOperator2)
        Me.Controls.Add(Me.cboSecond)
        Me.Controls.Add(Me.cboOperator1)
        Me.Controls.Add(Me.cboFirst)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fNewCalculatedMember"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add new calculated field"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboFirst As System.Windows.Forms.ComboBox
    Friend WithEvents cboOperator1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSecond As System.Windows.Forms.ComboBox
    Friend WithEvents cboOperator2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboThird As System.Windows.Forms.ComboBox
    Friend WithEvents optPrecedence1 As System.Windows.Forms.RadioButton
    Friend WithEvents optPrecedence2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtView As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblWarning As System.Windows.Forms.Label
End Class
