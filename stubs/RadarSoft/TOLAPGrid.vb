' Stand-in for RadarSoft's OLAP library (not the real product): the grid's working part. It takes the cube through
' Cube, keeps the layout frmMain reads and writes, and shows the aggregated figures in a table. Written from its callers.
Imports System.ComponentModel
Imports RadarSoft.Common
Imports RadarSoft.WinForms.Desktop

Namespace RadarSoft.WinForms.Grid

    Partial Public Class TOLAPGrid
        Inherits TOLAPPivotControl

        Private ReadOnly _View As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .BackgroundColor = SystemColors.Window}

        Public Sub New()
            AddView(_View)
        End Sub

        Public Sub Pivoting(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea, ByVal Index As Integer)
            _Pivot.Pivoting(Hierarchy, Area, Index)
        End Sub

        ''' <summary>Fills the table: the captions of the row members, then a column of figures per column entry.</summary>
        Protected Overrides Sub ShowFigures()
            Dim t = _Pivot.BuildTable(True)
            _View.Columns.Clear()
            For Each title In t.RowTitles
                _View.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = title, .Frozen = True, .SortMode = DataGridViewColumnSortMode.NotSortable})
            Next
            For Each label In t.ColumnLabels
                _View.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = label, .SortMode = DataGridViewColumnSortMode.NotSortable,
                                  .DefaultCellStyle = New DataGridViewCellStyle With {.Alignment = DataGridViewContentAlignment.MiddleRight}})
            Next
            If _View.Columns.Count = 0 Then Return
            For i = 0 To t.RowLabels.Count - 1
                _View.Rows.Add(t.RowLabels(i).Concat(t.Texts(i)).Cast(Of Object)().ToArray())
            Next
            _View.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

    End Class

End Namespace
