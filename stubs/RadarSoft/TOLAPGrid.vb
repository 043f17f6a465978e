' Stand-in for RadarSoft's OLAP library (not the real product): the grid's working part. It takes the cube through
' Cube, keeps the layout frmMain reads and writes, and shows the aggregated figures in a table. Written from its callers.
Imports System.ComponentModel
Imports RadarSoft.Common
Imports RadarSoft.WinForms.Desktop

Namespace RadarSoft.WinForms.Grid

    Partial Public Class TOLAPGrid
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _Pivot As New TPivotCore
        Private ReadOnly _Toolbox As TToolbox
        Private ReadOnly _View As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .BackgroundColor = SystemColors.Window}

        Public Sub New()
            Controls.Add(_View)
            _Toolbox = New TToolbox(_Pivot, Me)
            AddHandler _Pivot.LayoutChanged, Sub() ShowFigures()
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Cube As TOLAPCube
            Get
                Return _Pivot.Cube
            End Get
            Set(ByVal value As TOLAPCube)
                _Pivot.Cube = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property Dimensions As TDimensions
            Get
                Return _Pivot.Dimensions
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property Measures As TMeasures
            Get
                Return _Pivot.Measures
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property CubeStructureTree As TreeView
            Get
                Return _Toolbox.Tree
            End Get
        End Property

        Public Property ShowToolbox As Boolean
            Get
                Return _Toolbox.Shown
            End Get
            Set(ByVal value As Boolean)
                _Toolbox.Shown = value
            End Set
        End Property

        Public Sub BeginUpdate()
            _Pivot.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            _Pivot.EndUpdate()
        End Sub

        Public Sub Pivoting(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea, ByVal Index As Integer)
            _Pivot.Pivoting(Hierarchy, Area, Index)
        End Sub

        Public Sub PivotingLast(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea)
            _Pivot.PivotingLast(Hierarchy, Area)
        End Sub

        Public Sub PivotingOut(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea)
            _Pivot.PivotingOut(Hierarchy, Area)
        End Sub

        Public Sub SaveAsXml(ByVal FileName As String)
            _Toolbox.Save(FileName)
        End Sub

        Public Sub LoadDockFrom(ByVal FileName As String)
            _Toolbox.LoadFrom(FileName)
        End Sub

        ''' <summary>Fills the table: the captions of the row members, then a column of figures per column entry.</summary>
        Private Sub ShowFigures()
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
