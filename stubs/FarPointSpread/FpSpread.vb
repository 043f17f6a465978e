' Stand-in for the FarPoint Spread grid control, built on the Windows Forms DataGridView.
' The sheets (SheetView) hold the data; FpSpread shows the first sheet in a DataGridView and passes
' the user's ticks, picks, edits and double clicks back to the sheet and to its own events.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace FarPoint.Win.Spread

    Public Enum ScrollBarPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Class CellClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public Sub New(row As Integer, column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub
    End Class

    Public Class ChangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public Sub New(row As Integer, column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub
    End Class

    Public Class SheetViewCollection
        Inherits Collection(Of SheetView)

        Private ReadOnly mOwner As FpSpread

        Friend Sub New(owner As FpSpread)
            mOwner = owner
        End Sub

        Public Sub AddRange(sheets As SheetView())
            For Each sheet In sheets
                Add(sheet)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As SheetView)
            MyBase.InsertItem(index, item)
            item.Owner = mOwner
            mOwner.SheetChanged()
        End Sub
    End Class

    Public Class FpSpread
        Inherits UserControl
        Implements ISupportInitialize

        Public Event CellDoubleClick As EventHandler(Of CellClickEventArgs)
        Public Event Change As EventHandler(Of ChangeEventArgs)

        Private WithEvents Grid As New DataGridView
        Private mSyncing As Boolean
        Private mSyncPending As Boolean
        Private mHorizontal As ScrollBarPolicy
        Private mVertical As ScrollBarPolicy
        Private mSortAscending As Boolean

        Public Sub New()
            Sheets = New SheetViewCollection(Me)
            With Grid
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .BackgroundColor = SystemColors.Window
            End With
            Controls.Add(Grid)
        End Sub

        Public ReadOnly Property Sheets As SheetViewCollection

        Public ReadOnly Property ActiveSheet As SheetView
            Get
                ' ActiveSheet here is always the first sheet, and a new sheet is added when there
                ' is none, whereas FarPoint's ActiveSheet is the sheet at ActiveSheetIndex and can
                ' also be set.
                If Sheets.Count = 0 Then Sheets.Add(New SheetView)
                Return Sheets(0)
            End Get
        End Property

        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
            Get
                Return mHorizontal
            End Get
            Set(value As ScrollBarPolicy)
                mHorizontal = value
                ApplyScrollBars()
            End Set
        End Property

        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
            Get
                Return mVertical
            End Get
            Set(value As ScrollBarPolicy)
                mVertical = value
                ApplyScrollBars()
            End Set
        End Property

        Private Sub ApplyScrollBars()
            Dim bars As ScrollBars = ScrollBars.None
            ' Always gives the same result here as AsNeeded, since the grid shows a bar only when
            ' there is something to scroll, whereas FarPoint keeps an Always scroll bar visible
            ' even when nothing scrolls.
            If mHorizontal <> ScrollBarPolicy.Never Then bars = bars Or ScrollBars.Horizontal
            If mVertical <> ScrollBarPolicy.Never Then bars = bars Or ScrollBars.Vertical
            Grid.ScrollBars = bars
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>A sheet changed: the grid is brought up to date once the current event is handled.</summary>
        Friend Sub SheetChanged()
            If mSyncPending OrElse Not IsHandleCreated Then Return
            mSyncPending = True
            BeginInvoke(New MethodInvoker(AddressOf SyncGrid))
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            SyncGrid()
        End Sub

        ''' <summary>Copies the active sheet's columns, rows, cell types, texts and styles into the grid.</summary>
        Private Sub SyncGrid()
            mSyncPending = False
            If Sheets.Count = 0 Then Return
            Dim sheet As SheetView = ActiveSheet
            mSyncing = True
            Try
                If Grid.IsCurrentCellInEditMode Then Grid.EndEdit()
                If Grid.ColumnCount <> sheet.ColumnCount Then
                    Grid.Rows.Clear()
                    Grid.Columns.Clear()
                    For c As Integer = 0 To sheet.ColumnCount - 1
                        Grid.Columns.Add(New DataGridViewColumn(New DataGridViewTextBoxCell) With {.SortMode = DataGridViewColumnSortMode.Programmatic})
                    Next
                End If
                If sheet.ColumnCount > 0 Then Grid.RowCount = sheet.RowCount
                For c As Integer = 0 To sheet.ColumnCount - 1
                    Dim column As Column = sheet.Columns(c)
                    With Grid.Columns(c)
                        .HeaderText = column.Label
                        .HeaderCell.Style.Alignment = ToAlignment(column.LabelAlignment)
                        .DefaultCellStyle.Alignment = ToAlignment(column.HorizontalAlignment)
                        .Width = CInt(column.Width)
                        .Visible = column.Visible
                    End With
                Next
                For r As Integer = 0 To sheet.RowCount - 1
                    For c As Integer = 0 To sheet.ColumnCount - 1
                        SyncCell(sheet, r, c)
                    Next
                Next
            Finally
                mSyncing = False
            End Try
        End Sub

        Private Sub SyncCell(sheet As SheetView, r As Integer, c As Integer)
            Dim data As CellData = sheet.GetData(r, c)
            Dim cellType As Object = sheet.GetCellType(r, c)
            Dim cell As DataGridViewCell = Grid.Rows(r).Cells(c)
            Dim value As Object
            If TypeOf cellType Is CellType.CheckBoxCellType Then
                If Not TypeOf cell Is DataGridViewCheckBoxCell Then cell = New DataGridViewCheckBoxCell
                value = sheet.GetText(r, c) = "True"
            ElseIf TypeOf cellType Is CellType.ComboBoxCellType Then
                Dim combo As DataGridViewComboBoxCell = TryCast(cell, DataGridViewComboBoxCell)
                If combo Is Nothing Then combo = New DataGridViewComboBoxCell With {.FlatStyle = FlatStyle.Flat}
                value = sheet.GetText(r, c)
                Dim items As New List(Of String)
                Dim list As ListBox = DirectCast(cellType, CellType.ComboBoxCellType).ListControl
                If list IsNot Nothing Then
                    For Each item In list.Items
                        items.Add(CStr(item))
                    Next
                End If
                ' A text the list lacks is still shown, as the sheet holds it.
                If value <> "" AndAlso Not items.Contains(value) Then items.Add(value)
                If Not items.SequenceEqual(combo.Items.Cast(Of Object).Select(Function(i) CStr(i))) Then
                    combo.Items.Clear()
                    combo.Items.AddRange(items.ToArray)
                End If
                If value = "" Then value = Nothing
                cell = combo
            Else
                If Not TypeOf cell Is DataGridViewTextBoxCell Then cell = New DataGridViewTextBoxCell
                value = sheet.GetText(r, c)
            End If
            If cell IsNot Grid.Rows(r).Cells(c) Then Grid.Rows(r).Cells(c) = cell
            If Not Equals(cell.Value, value) Then cell.Value = value
            cell.Style.BackColor = If(data Is Nothing, Color.Empty, data.BackColor)
            Dim alignment As CellHorizontalAlignment = If(data Is Nothing OrElse data.HorizontalAlignment Is Nothing, sheet.Columns(c).HorizontalAlignment, data.HorizontalAlignment.Value)
            cell.Style.Alignment = ToAlignment(alignment)
            cell.ReadOnly = data IsNot Nothing AndAlso data.Locked
        End Sub

        Private Shared Function ToAlignment(alignment As CellHorizontalAlignment) As DataGridViewContentAlignment
            Select Case alignment
                Case CellHorizontalAlignment.Center
                    Return DataGridViewContentAlignment.MiddleCenter
                Case CellHorizontalAlignment.Right
                    Return DataGridViewContentAlignment.MiddleRight
                ' General is shown left-aligned in this stub, whereas FarPoint's General aligns
                ' text left and numbers right.
                Case Else
                    Return DataGridViewContentAlignment.MiddleLeft
            End Select
        End Function

        ' A tick or a pick is committed at once, as the user makes it, and the cell leaves edit mode
        ' (Mono's grid raises no CurrentCellDirtyStateChanged): a click on a tick box has toggled it here.
        Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick
            If TypeOf Grid.CurrentCell Is DataGridViewCheckBoxCell Then Grid.EndEdit()
        End Sub

        Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
            Dim combo As ComboBox = TryCast(e.Control, ComboBox)
            If combo Is Nothing Then Return
            RemoveHandler combo.SelectionChangeCommitted, AddressOf Picked
            AddHandler combo.SelectionChangeCommitted, AddressOf Picked
        End Sub

        Private Sub Picked(sender As Object, e As EventArgs)
            Grid.EndEdit()
        End Sub

        ' A drop-down opens on the first click.
        Private Sub Grid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellClick
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not TypeOf Grid.CurrentCell Is DataGridViewComboBoxCell OrElse Grid.CurrentCell.ReadOnly Then Return
            If Grid.BeginEdit(True) Then BeginInvoke(New MethodInvoker(AddressOf DropDown))
        End Sub

        Private Sub DropDown()
            Dim combo As ComboBox = TryCast(Grid.EditingControl, ComboBox)
            If combo IsNot Nothing Then combo.DroppedDown = True
        End Sub

        Private Sub Grid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellValueChanged
            If mSyncing OrElse e.RowIndex < 0 OrElse Sheets.Count = 0 Then Return
            Dim before As String = ActiveSheet.GetText(e.RowIndex, e.ColumnIndex)
            ActiveSheet.SetValue(e.RowIndex, e.ColumnIndex, Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            If ActiveSheet.GetText(e.RowIndex, e.ColumnIndex) <> before Then RaiseEvent Change(Me, New ChangeEventArgs(e.RowIndex, e.ColumnIndex))
        End Sub

        Private Sub Grid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            RaiseEvent CellDoubleClick(Me, New CellClickEventArgs(e.RowIndex, e.ColumnIndex))
        End Sub

        Private Sub Grid_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
            If mSyncing OrElse Sheets.Count = 0 Then Return
            ActiveSheet.Columns(e.Column.Index).SetWidth(e.Column.Width)
        End Sub

        Private Sub Grid_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grid.ColumnHeaderMouseClick
            If Sheets.Count = 0 OrElse Not ActiveSheet.Columns(e.ColumnIndex).AllowAutoSort Then Return
            mSortAscending = Not mSortAscending
            ActiveSheet.SortRows(e.ColumnIndex, mSortAscending, True)
        End Sub

        Private Sub Grid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Grid.DataError
            e.ThrowException = False
        End Sub

    End Class

End Namespace
