<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fFavorites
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
        Me.lvFavorites = New System.Windows.Forms.ListView
        Me.colList = New System.Windows.Forms.ColumnHeader
        Me.colURL = New System.Windows.Forms.ColumnHeader
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lvFavorites
        '
        Me.lvFavorites.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colList, Me.colURL})
        Me.lvFavorites.FullRowSelect = True
        Me.lvFavorites.HideSelection = False
        Me.lvFavorites.Location = New System.Drawing.Point(12, 12)
        Me.lvFavorites.MultiSelect = False
        Me.lvFavorites.Name = "lvFavorites"
        Me.lvFavorites.Size = New System.Drawing.Size(460, 220)
        Me.lvFavorites.TabIndex = 0
        Me.lvFavorites.View = System.Windows.Forms.View.Details
        '
        'colList
        '
        Me.colList.Text = "List"
        Me.colList.Width = 150
        '
        'colURL
        '
        Me.colURL.Text = "Site"
        Me.colURL.Width = 300
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(266, 240)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(100, 28)
        Me.cmdOpen.TabIndex = 1
        Me.cmdOpen.Text = "Open"
        Me.cmdOpen.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(372, 240)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 28)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'fFavorites
        '
        Me.AcceptButton = Me.cmdOpen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 280)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.lvFavorites)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fFavorites"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Favorites"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvFavorites As System.Windows.Forms.ListView
    Friend WithEvents colList As System.Windows.Forms.ColumnHeader
    Friend WithEvents colURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
