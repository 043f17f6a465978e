' Stand-in for the FarPoint Spread sheet: the rows, columns and cells of one sheet, with their texts,
' cell types and styles. FpSpread shows the sheet; GetText reads back what the code set and the user
' ticked or picked.
Imports System.ComponentModel
Imports FarPoint.Win.Spread.CellType

Namespace FarPoint.Win.Spread

    Public Class SheetView
        Implements ISupportInitialize

        Private ReadOnly mRows As New List(Of Dictionary(Of Integer, CellData))
        Private ReadOnly mColumns As New List(Of Column)
        Private mOwner As FpSpread

        Public Sub New()
            ColumnHeader = New ColumnHeader(Me)
        End Sub

        Public Property SheetName As String
        Public ReadOnly Property ColumnHeader As ColumnHeader

        Friend Property Owner As FpSpread
            Get
                Return mOwner
            End Get
            Set(value As FpSpread)
                mOwner = value
            End Set
        End Property

        Friend Sub Changed()
            If mOwner IsNot Nothing Then mOwner.SheetChanged()
        End Sub

        Public Sub Reset()
            mRows.Clear()
            mColumns.Clear()
            Changed()
        End Sub

        Public Property RowCount As Integer
            Get
                Return mRows.Count
            End Get
            Set(value As Integer)
                If value < mRows.Count Then mRows.RemoveRange(value, mRows.Count - value)
                While mRows.Count < value
                    mRows.Add(New Dictionary(Of Integer, CellData))
                End While
                Changed()
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return mColumns.Count
            End Get
            Set(value As Integer)
                If value < mColumns.Count Then mColumns.RemoveRange(value, mColumns.Count - value)
                While mColumns.Count < value
                    mColumns.Add(New Column(Me))
                End While
                For Each row In mRows
                    For Each key In row.Keys.Where(Function(c) c >= value).ToList
                        row.Remove(key)
                    Next
                Next
                Changed()
            End Set
        End Property

        Public ReadOnly Property Columns(index As Integer) As Column
            Get
                Return mColumns(index)
            End Get
        End Property

        Public ReadOnly Property Cells(row As Integer, column As Integer) As Cell
            Get
                Return New Cell(Me, row, column, row, column)
            End Get
        End Property

        Public ReadOnly Property Cells(row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Get
                Return New Cell(Me, row, column, row2, column2)
            End Get
        End Property

        ''' <summary>The number of rows up to the last one that holds a value.</summary>
        Public ReadOnly Property NonEmptyRowCount As Integer
            Get
                For r As Integer = mRows.Count - 1 To 0 Step -1
                    If mRows(r).Values.Any(Function(d) Not IsEmpty(d.Value)) Then Return r + 1
                Next
                Return 0
            End Get
        End Property

        ''' <summary>The number of columns up to the last one that holds a value.</summary>
        Public ReadOnly Property NonEmptyColumnCount As Integer
            Get
                Dim count As Integer = 0
                For Each row In mRows
                    For Each pair In row
                        If pair.Key >= count AndAlso Not IsEmpty(pair.Value.Value) Then count = pair.Key + 1
                    Next
                Next
                Return count
            End Get
        End Property

        ''' <summary>
        ''' The cell's text: a tick box reads "True" or "False" (a set "1", -1 or "True" is ticked), other
        ''' cells their value's text; an empty cell reads "".
        ''' </summary>
        Public Function GetText(row As Integer, column As Integer) As String
            Dim data As CellData = GetData(row, column)
            If data Is Nothing OrElse IsEmpty(data.Value) Then Return ""
            If TypeOf GetCellType(row, column) Is CheckBoxCellType Then
                Try
                    Return CStr(CBool(data.Value))
                Catch ex As InvalidCastException
                    Return CStr(False)
                End Try
            End If
            Return data.Value.ToString()
        End Function

        Public Sub SetText(row As Integer, column As Integer, text As String)
            SetValue(row, column, text)
        End Sub

        ''' <summary>
        ''' SetValue is Friend in this stub, whereas FarPoint's SheetView.SetValue is public.
        ''' </summary>
        Friend Sub SetValue(row As Integer, column As Integer, value As Object)
            Data(row, column).Value = value
            Changed()
        End Sub

        ''' <summary>Puts a two-dimensional array into the cells from (row, column) on, adding rows and columns as needed.</summary>
        Public Sub SetArray(row As Integer, column As Integer, values As Object)
            Dim arr As Array = DirectCast(values, Array)
            If RowCount < row + arr.GetLength(0) Then RowCount = row + arr.GetLength(0)
            If ColumnCount < column + arr.GetLength(1) Then ColumnCount = column + arr.GetLength(1)
            For r As Integer = 0 To arr.GetLength(0) - 1
                For c As Integer = 0 To arr.GetLength(1) - 1
                    Data(row + r, column + c).Value = arr.GetValue(r, c)
                Next
            Next
            Changed()
        End Sub

        ''' <summary>Orders the rows by the text of one column; empty texts go last.</summary>
        Public Sub SortRows(column As Integer, ascending As Boolean, showIndicator As Boolean)
            ' The showIndicator argument is ignored here, whereas FarPoint draws a sort indicator
            ' in the column header when it is True.
            Dim keyed = Enumerable.Range(0, mRows.Count).Select(Function(r) New With {.Row = mRows(r), .Text = GetText(r, column)}).ToList
            Dim filled = keyed.Where(Function(k) k.Text <> "")
            Dim ordered = If(ascending, filled.OrderBy(Function(k) k.Text, StringComparer.CurrentCultureIgnoreCase),
                                        filled.OrderByDescending(Function(k) k.Text, StringComparer.CurrentCultureIgnoreCase)).
                          Concat(keyed.Where(Function(k) k.Text = "")).ToList
            mRows.Clear()
            mRows.AddRange(ordered.Select(Function(k) k.Row))
            Changed()
        End Sub

        Friend Function GetData(row As Integer, column As Integer) As CellData
            Dim data As CellData = Nothing
            If row >= 0 AndAlso row < mRows.Count Then mRows(row).TryGetValue(column, data)
            Return data
        End Function

        Friend Function Data(row As Integer, column As Integer) As CellData
            Dim cell As CellData = GetData(row, column)
            If cell Is Nothing Then
                If column < 0 OrElse column >= mColumns.Count Then Throw New ArgumentOutOfRangeException(NameOf(column))
                cell = New CellData
                mRows(row).Add(column, cell)
            End If
            Return cell
        End Function

        Friend Function GetCellType(row As Integer, column As Integer) As ICellType
            Dim data As CellData = GetData(row, column)
            If data IsNot Nothing AndAlso data.CellType IsNot Nothing Then Return data.CellType
            If column >= 0 AndAlso column < mColumns.Count Then Return mColumns(column).CellType
            Return Nothing
        End Function

        Private Shared Function IsEmpty(value As Object) As Boolean
            Return value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "")
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Friend Class CellData
        Public Value As Object
        Public BackColor As Color = Color.Empty
        Public Locked As Boolean
        Public CellType As ICellType
        Public HorizontalAlignment As CellHorizontalAlignment?
    End Class

    ''' <summary>One cell, or the block of cells from (Row, Column) to (Row2, Column2): reading gives the first cell, setting sets them all.</summary>
    Public Class Cell

        Private ReadOnly mSheet As SheetView
        Private ReadOnly mRow, mColumn, mRow2, mColumn2 As Integer

        Friend Sub New(sheet As SheetView, row As Integer, column As Integer, row2 As Integer, column2 As Integer)
            mSheet = sheet
            mRow = row
            mColumn = column
            mRow2 = row2
            mColumn2 = column2
        End Sub

        Private Sub SetAll(change As Action(Of CellData))
            For r As Integer = mRow To mRow2
                For c As Integer = mColumn To mColumn2
                    change(mSheet.Data(r, c))
                Next
            Next
            mSheet.Changed()
        End Sub

        Public Property BackColor As Color
            Get
                Return mSheet.Data(mRow, mColumn).BackColor
            End Get
            Set(value As Color)
                SetAll(Sub(d) d.BackColor = value)
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return mSheet.Data(mRow, mColumn).Locked
            End Get
            Set(value As Boolean)
                SetAll(Sub(d) d.Locked = value)
            End Set
        End Property

        Public Property CellType As ICellType
            Get
                Return mSheet.GetCellType(mRow, mColumn)
            End Get
            Set(value As ICellType)
                SetAll(Sub(d) d.CellType = value)
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Dim data As CellData = mSheet.Data(mRow, mColumn)
                Return If(data.HorizontalAlignment, mSheet.Columns(mColumn).HorizontalAlignment)
            End Get
            Set(value As CellHorizontalAlignment)
                SetAll(Sub(d) d.HorizontalAlignment = value)
            End Set
        End Property

    End Class

    Public Class Column

        Private ReadOnly mSheet As SheetView
        Private mWidth As Single = 60
        Private mVisible As Boolean = True
        Private mCellType As ICellType
        Private mAlignment As CellHorizontalAlignment
        Friend Label As String = ""
        Friend LabelAlignment As CellHorizontalAlignment

        Friend Sub New(sheet As SheetView)
            mSheet = sheet
        End Sub

        Public Property Width As Single
            Get
                Return mWidth
            End Get
            Set(value As Single)
                mWidth = value
                mSheet.Changed()
            End Set
        End Property

        ''' <summary>The user dragged the column's edge: the grid already shows the width.</summary>
        Friend Sub SetWidth(value As Single)
            mWidth = value
        End Sub

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                mSheet.Changed()
            End Set
        End Property

        Public Property CellType As ICellType
            Get
                Return mCellType
            End Get
            Set(value As ICellType)
                mCellType = value
                mSheet.Changed()
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return mAlignment
            End Get
            Set(value As CellHorizontalAlignment)
                mAlignment = value
                mSheet.Changed()
            End Set
        End Property

        Public Property AllowAutoSort As Boolean

    End Class

    Public Class ColumnHeader

        Private ReadOnly mSheet As SheetView

        Friend Sub New(sheet As SheetView)
            mSheet = sheet
        End Sub

        ''' <summary>The header cell of a column (the header has one row).</summary>
        Public ReadOnly Property Cells(row As Integer, column As Integer) As HeaderCell
            Get
                ' The row argument is ignored because the header here has a single row, whereas
                ' FarPoint's column header can have several rows, each with its own cells.
                Return New HeaderCell(mSheet, mSheet.Columns(column))
            End Get
        End Property

    End Class

    Public Class HeaderCell

        Private ReadOnly mSheet As SheetView
        Private ReadOnly mColumn As Column

        Friend Sub New(sheet As SheetView, column As Column)
            mSheet = sheet
            mColumn = column
        End Sub

        Public Property Text As String
            Get
                Return mColumn.Label
            End Get
            Set(value As String)
                mColumn.Label = value
                mSheet.Changed()
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return mColumn.LabelAlignment
            End Get
            Set(value As CellHorizontalAlignment)
                mColumn.LabelAlignment = value
                mSheet.Changed()
            End Set
        End Property

    End Class

End Namespace
