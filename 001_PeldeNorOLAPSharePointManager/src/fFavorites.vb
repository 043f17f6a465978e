''' <summary>
''' Lists the favourite lists that fMain.saveListToFavorites stores (HKCU Software\PeldeNor\OSS,
''' value "Favorites", one "url;list;guid" a line, newest first). Open or a double-click returns
''' the picked one in strURL, strListName and strListGUID with OK.
''' </summary>
Public Class fFavorites

    Public strURL As String = ""
    Public strListName As String = ""
    Public strListGUID As String = ""

    Private Sub fFavorites_Load(sender As Object, e As EventArgs) Handles Me.Load
10:     On Error GoTo L0
        Dim vals As Object
20:     lvFavorites.Items.Clear()
30:     For Each rec As String In Split(ReadFromRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\PeldeNor\OSS", "Favorites", ""), vbNewLine)
40:         vals = Split(rec, ";")
            ' Blank or broken lines are skipped.
50:         If UBound(vals) >= 2 Then
60:             lvFavorites.Items.Add(New ListViewItem(New String() {vals(1), vals(0), vals(2)}))
            End If
        Next
70:     If lvFavorites.Items.Count > 0 Then lvFavorites.Items(0).Selected = True
80:     Exit Sub
L0:
90:     subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fFavorites.Load")
    End Sub

    Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click, lvFavorites.DoubleClick
        If lvFavorites.SelectedItems.Count = 0 Then Exit Sub
        With lvFavorites.SelectedItems(0)
            strListName = .SubItems(0).Text
            strURL = .SubItems(1).Text
            strListGUID = .SubItems(2).Text
        End With
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
