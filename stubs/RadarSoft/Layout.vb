' Stand-in for RadarSoft's OLAP library (not the real product): the pivot layout that the grid and the chart share,
' and the table of aggregated figures it gives. Only the members that the Statistics program calls; written from its callers.
Imports System.Data
Imports RadarSoft.Common
Imports RadarSoft.WinForms.Desktop

Namespace RadarSoft.Common

    Public Enum TLayoutArea
        xColumns
        xRows
    End Enum

    Public Enum THierarchyState
        hsNone
        hsActive
        hsUnavailable
    End Enum

    ''' <summary>Whether the measures stand inside (last) or outside (first) the hierarchies of their axis.</summary>
    Public Enum TMeasurePosition
        mpLast
        mpFirst
    End Enum

End Namespace

Namespace RadarSoft.WinForms

    Public Class TAxesLayout
        Private ReadOnly _Owner As TPivotCore
        Private _MeasurePosition As TMeasurePosition
        Private _MeasureLayout As TLayoutArea = TLayoutArea.xColumns
        Public ReadOnly RowAxis As New List(Of THierarchy)
        Public ReadOnly ColumnAxis As New List(Of THierarchy)

        Friend Sub New(ByVal owner As TPivotCore)
            _Owner = owner
        End Sub

        Public Property MeasurePosition As TMeasurePosition
            Get
                Return _MeasurePosition
            End Get
            Set(ByVal value As TMeasurePosition)
                _MeasurePosition = value
                _Owner.Changed()
            End Set
        End Property

        ''' <summary>The axis the measures lie on.</summary>
        Public Property MeasureLayout As TLayoutArea
            Get
                Return _MeasureLayout
            End Get
            Set(ByVal value As TLayoutArea)
                _MeasureLayout = value
                _Owner.Changed()
            End Set
        End Property

        Friend Function Axis(ByVal area As TLayoutArea) As List(Of THierarchy)
            Return If(area = TLayoutArea.xRows, RowAxis, ColumnAxis)
        End Function
    End Class

    Public Class THierarchy
        Friend ReadOnly Grid As TPivotCore
        Friend ReadOnly CubeHierarchy As TCubeHierarchy

        Friend Sub New(ByVal grid As TPivotCore, ByVal cubeHierarchy As TCubeHierarchy)
            Me.Grid = grid
            Me.CubeHierarchy = cubeHierarchy
        End Sub

        Public ReadOnly Property DisplayName As String
            Get
                Return CubeHierarchy.DisplayName
            End Get
        End Property

        Public ReadOnly Property State As THierarchyState
            Get
                If Grid.Cube Is Nothing OrElse Not Grid.Cube.Active Then Return THierarchyState.hsUnavailable
                If Grid.AxesLayout.RowAxis.Contains(Me) OrElse Grid.AxesLayout.ColumnAxis.Contains(Me) Then Return THierarchyState.hsActive
                Return THierarchyState.hsNone
            End Get
        End Property
    End Class

    Public Class TDimension
        Public ReadOnly Grid As TPivotCore
        Friend ReadOnly DisplayName As String
        Public ReadOnly Hierarchies As New List(Of THierarchy)

        Friend Sub New(ByVal grid As TPivotCore, ByVal name As String)
            Me.Grid = grid
            DisplayName = name
        End Sub
    End Class

    Public Class TDimensions
        Inherits List(Of TDimension)

        Public Function FindHierarchyByDisplayName(ByVal DisplayName As String) As THierarchy
            Return Me.SelectMany(Function(d) d.Hierarchies).FirstOrDefault(Function(h) h.DisplayName = DisplayName)
        End Function
    End Class

    Public Class TMeasure
        Public ReadOnly Grid As TPivotCore
        Friend ReadOnly CubeMeasure As TCubeMeasure
        Private _Visible As Boolean

        Friend Sub New(ByVal grid As TPivotCore, ByVal cubeMeasure As TCubeMeasure)
            Me.Grid = grid
            Me.CubeMeasure = cubeMeasure
        End Sub

        Public ReadOnly Property DisplayName As String
            Get
                Return CubeMeasure.DisplayName
            End Get
        End Property

        ''' <summary>Whether the measure's figures are shown.</summary>
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(ByVal value As Boolean)
                _Visible = value
                Grid.Changed()
            End Set
        End Property

        ''' <summary>Whether the measure takes part in the layout.</summary>
        Public ReadOnly Property IsActive As Boolean
            Get
                Return _Visible
            End Get
        End Property
    End Class

    Public Class TMeasures
        Inherits List(Of TMeasure)

        Public Function FindByDisplayName(ByVal DisplayName As String) As TMeasure
            Return Me.FirstOrDefault(Function(m) m.DisplayName = DisplayName)
        End Function
    End Class

    ''' <summary>The layout of one grid or chart over its cube: dimensions and measures, what stands on which axis,
    ''' and the pivot operations.</summary>
    Public Class TPivotCore
        Private _Cube As TOLAPCube
        Private _UpdateCount As Integer
        Public ReadOnly AxesLayout As TAxesLayout
        Friend ReadOnly Dimensions As New TDimensions
        Friend ReadOnly Measures As New TMeasures
        ''' <summary>Raised when what is shown changes (not while an update is under way).</summary>
        Friend Event LayoutChanged As EventHandler

        Friend Sub New()
            AxesLayout = New TAxesLayout(Me)
        End Sub

        Friend Property Cube As TOLAPCube
            Get
                Return _Cube
            End Get
            Set(ByVal value As TOLAPCube)
                If _Cube IsNot Nothing Then RemoveHandler _Cube.CubeChanged, AddressOf OnCubeChanged
                _Cube = value
                If _Cube IsNot Nothing Then AddHandler _Cube.CubeChanged, AddressOf OnCubeChanged
                Rebuild()
            End Set
        End Property

        Private Sub OnCubeChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _Cube.Active Then Rebuild() Else Changed()
        End Sub

        ''' <summary>Takes the cube's dimensions and measures afresh, with an empty layout.</summary>
        Private Sub Rebuild()
            Dimensions.Clear()
            Measures.Clear()
            AxesLayout.RowAxis.Clear()
            AxesLayout.ColumnAxis.Clear()
            If _Cube IsNot Nothing AndAlso _Cube.Active Then
                For Each h In _Cube.CubeHierarchies
                    Dim d = Dimensions.FirstOrDefault(Function(x) x.DisplayName = h.DimensionName)
                    If d Is Nothing Then
                        d = New TDimension(Me, h.DimensionName)
                        Dimensions.Add(d)
                    End If
                    d.Hierarchies.Add(New THierarchy(Me, h))
                Next
                Measures.AddRange(_Cube.CubeMeasures.Select(Function(m) New TMeasure(Me, m)))
            End If
            Changed()
        End Sub

        Friend Sub BeginUpdate()
            _UpdateCount += 1
        End Sub

        Friend Sub EndUpdate()
            If _UpdateCount > 0 Then _UpdateCount -= 1
            Changed()
        End Sub

        Friend Sub Changed()
            If _UpdateCount = 0 Then RaiseEvent LayoutChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Puts the hierarchy on the axis at the index (past the end: last), taking it off the other axis.</summary>
        Friend Sub Pivoting(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea, ByVal Index As Integer)
            AxesLayout.RowAxis.Remove(Hierarchy)
            AxesLayout.ColumnAxis.Remove(Hierarchy)
            Dim axis = AxesLayout.Axis(Area)
            axis.Insert(Math.Max(0, Math.Min(Index, axis.Count)), Hierarchy)
            Changed()
        End Sub

        ''' <summary>Shows the measure, with the measures on the given axis.</summary>
        Friend Sub Pivoting(ByVal Measure As TMeasure, ByVal Area As TLayoutArea)
            AxesLayout.MeasureLayout = Area
            Measure.Visible = True
        End Sub

        Friend Sub PivotingFirst(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea)
            Pivoting(Hierarchy, Area, 0)
        End Sub

        Friend Sub PivotingLast(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea)
            Pivoting(Hierarchy, Area, Integer.MaxValue)
        End Sub

        Friend Sub PivotingOut(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea)
            If AxesLayout.Axis(Area).Remove(Hierarchy) Then Changed()
        End Sub

        Friend Sub PivotingOut(ByVal Measure As TMeasure, ByVal Area As TLayoutArea)
            If AxesLayout.MeasureLayout = Area Then Measure.Visible = False
        End Sub

        ''' <summary>The figures to show: each visible measure aggregated over the fact rows of each member combination
        ''' on rows and columns, with grand totals if asked; a combination without rows stays blank.</summary>
        Friend Function BuildTable(ByVal withTotals As Boolean) As TPivotTable
            Dim t As New TPivotTable
            If _Cube Is Nothing OrElse Not _Cube.Active OrElse _Cube.DataSource Is Nothing Then Return t
            Dim rowLevels = AxesLayout.RowAxis.SelectMany(Function(h) h.CubeHierarchy.Levels).ToList()
            Dim colLevels = AxesLayout.ColumnAxis.SelectMany(Function(h) h.CubeHierarchy.Levels).ToList()
            Dim shown = Measures.Where(Function(m) m.Visible).Select(Function(m) m.CubeMeasure).ToList()
            Dim facts = _Cube.DataSource.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).ToList()

            Dim rowMembers = Members(facts, rowLevels)
            Dim colMembers = Members(facts, colLevels)
            Dim rowsByKey = facts.ToLookup(Function(r) TupleKey(r, rowLevels))
            Dim colsByKey = facts.ToLookup(Function(r) TupleKey(r, colLevels))
            Dim cellsByKey = facts.ToLookup(Function(r) TupleKey(r, rowLevels) & ChrW(3) & TupleKey(r, colLevels))
            Dim rowKeys = rowMembers.Select(Function(m) m.Key).ToList()
            Dim colKeys = colMembers.Select(Function(m) m.Key).ToList()
            ' Nothing stands for the grand total of an axis (the only entry when the axis is empty).
            If withTotals OrElse rowKeys.Count = 0 Then rowKeys.Add(Nothing)
            If withTotals OrElse colKeys.Count = 0 Then colKeys.Add(Nothing)
            Dim rowCaptions = rowMembers.ToDictionary(Function(m) m.Key, Function(m) m.Value)
            rowCaptions(ChrW(4)) = {"Grand Total"}.Concat(Enumerable.Repeat("", Math.Max(0, rowLevels.Count - 1))).ToArray()
            Dim colCaption = Function(k As String) If(k Is Nothing, If(colLevels.Count = 0, "", "Grand Total"), String.Join(" - ", colMembers.First(Function(m) m.Key = k).Value))
            Dim rowsOf = Function(rk As String, ck As String) As IEnumerable(Of DataRow)
                             If rk Is Nothing AndAlso ck Is Nothing Then Return facts
                             If rk Is Nothing Then Return colsByKey(ck)
                             If ck Is Nothing Then Return rowsByKey(rk)
                             Return cellsByKey(rk & ChrW(3) & ck)
                         End Function

            Dim measuresOnRows = AxesLayout.MeasureLayout = TLayoutArea.xRows
            Dim measuresFirst = AxesLayout.MeasurePosition = TMeasurePosition.mpFirst
            ' The entries of each axis: a member combination and, on the measures' axis, a measure.
            Dim cross = Function(keys As List(Of String), withMeasures As Boolean)
                            If Not withMeasures Then Return keys.Select(Function(k) Tuple.Create(k, CType(Nothing, TCubeMeasure))).ToList()
                            If measuresFirst Then Return (From m In shown From k In keys Select Tuple.Create(k, m)).ToList()
                            Return (From k In keys From m In shown Select Tuple.Create(k, m)).ToList()
                        End Function
            Dim rowEntries = cross(rowKeys, measuresOnRows)
            Dim colEntries = cross(colKeys, Not measuresOnRows)

            t.RowTitles.AddRange(rowLevels.Select(Function(l) l.DisplayName))
            If measuresOnRows Then t.RowTitles.Add("Measures")
            For Each c In colEntries
                Dim caption = colCaption(c.Item1)
                If c.Item2 IsNot Nothing Then caption = If(caption = "", c.Item2.DisplayName, caption & " - " & c.Item2.DisplayName)
                t.ColumnLabels.Add(caption)
            Next
            For Each r In rowEntries
                Dim labels = If(r.Item1 Is Nothing, rowCaptions(ChrW(4)), rowCaptions(r.Item1)).ToList()
                If rowLevels.Count = 0 Then labels.Clear()
                If r.Item2 IsNot Nothing Then labels.Add(r.Item2.DisplayName)
                t.RowLabels.Add(labels.ToArray())
                Dim texts As New List(Of String), values As New List(Of Double?)
                For Each c In colEntries
                    Dim m = If(r.Item2, c.Item2)
                    Dim rows = rowsOf(r.Item1, c.Item1)
                    Dim v = If(rows.Any(), m.Aggregate(rows), Nothing)
                    texts.Add(m.FormatValue(v))
                    values.Add(If(v IsNot Nothing AndAlso IsNumeric(v) AndAlso Not TypeOf v Is DateTime, CDbl(v), CType(Nothing, Double?)))
                Next
                t.Texts.Add(texts.ToArray())
                t.Values.Add(values.ToArray())
            Next
            Return t
        End Function

        Private Shared Function TupleKey(ByVal row As DataRow, ByVal levels As List(Of TCubeHierarchy)) As String
            Return String.Join(ChrW(1), levels.Select(Function(l) Convert.ToString(l.MemberKey(row), Globalization.CultureInfo.InvariantCulture)))
        End Function

        ''' <summary>The member combinations found in the facts, sorted, each with its captions.</summary>
        Private Shared Function Members(ByVal facts As List(Of DataRow), ByVal levels As List(Of TCubeHierarchy)) As List(Of KeyValuePair(Of String, String()))
            If levels.Count = 0 Then Return New List(Of KeyValuePair(Of String, String()))
            Dim found As New Dictionary(Of String, Object())
            Dim captions As New Dictionary(Of String, String())
            For Each r In facts
                Dim k = TupleKey(r, levels)
                If Not found.ContainsKey(k) Then
                    Dim keys = levels.Select(Function(l) l.MemberKey(r)).ToArray()
                    found(k) = keys
                    captions(k) = levels.Select(Function(l, i) l.MemberCaption(keys(i), r)).ToArray()
                End If
            Next
            Dim order = found.Keys.ToList()
            order.Sort(Function(a, b)
                           For i = 0 To levels.Count - 1
                               Dim c = MemberComparer.Instance.Compare(found(a)(i), found(b)(i))
                               If c <> 0 Then Return c
                           Next
                           Return 0
                       End Function)
            Return order.Select(Function(k) New KeyValuePair(Of String, String())(k, captions(k))).ToList()
        End Function
    End Class

    ''' <summary>The figures of a layout: a row of labels and of values for each data row, a label for each data column.</summary>
    Friend Class TPivotTable
        Public ReadOnly RowTitles As New List(Of String)
        Public ReadOnly RowLabels As New List(Of String())
        Public ReadOnly ColumnLabels As New List(Of String)
        Public ReadOnly Texts As New List(Of String())
        Public ReadOnly Values As New List(Of Double?())
    End Class

End Namespace
