' Stand-in for RadarSoft's OLAP library (not the real product): the toolbox of the grid and the chart, where a user
' puts a hierarchy on rows or columns, takes it off, and shows or hides a measure. Written from its callers.
Imports System.Xml.Linq
Imports RadarSoft.Common

Namespace RadarSoft.WinForms

    Friend Class TToolbox
        Inherits Panel

        Private ReadOnly _Pivot As TPivotCore
        Private _Filling As Boolean
        Private _Shown As Boolean = True
        Public ReadOnly Tree As New TreeView With {.Dock = DockStyle.Fill, .CheckBoxes = True, .HideSelection = False}

        ''' <summary>Docks the toolbox with a splitter at the left of the control.</summary>
        Public Sub New(ByVal pivot As TPivotCore, ByVal owner As Control)
            _Pivot = pivot
            Dock = DockStyle.Left
            Width = 200
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
            For Each b In {Tuple.Create("Rows", 0), Tuple.Create("Columns", 1), Tuple.Create("Remove", 2)}
                Dim button As New Button With {.Text = b.Item1, .Width = 60, .Tag = b.Item2}
                AddHandler button.Click, AddressOf Button_Click
                buttons.Controls.Add(button)
            Next
            Controls.Add(Tree)
            Controls.Add(buttons)
            AddHandler Tree.AfterCheck, AddressOf Tree_AfterCheck
            owner.Controls.Add(New Splitter With {.Dock = DockStyle.Left})
            owner.Controls.Add(Me)
            AddHandler pivot.LayoutChanged, Sub() Fill()
        End Sub

        ''' <summary>Lists the dimensions of an active cube with their hierarchies, marked with the axis they stand on, and the measures.</summary>
        Private Sub Fill()
            Dim expanded = Tree.Nodes.Cast(Of TreeNode)().Where(Function(n) n.IsExpanded).Select(Function(n) n.Text).ToList()
            Dim selected = Tree.SelectedNode?.Tag
            _Filling = True
            Tree.BeginUpdate()
            Tree.Nodes.Clear()
            Dim groups = _Pivot.Dimensions.Select(Function(d) Tuple.Create(d.DisplayName, d.Hierarchies.Cast(Of Object)())).ToList()
            If _Pivot.Measures.Count > 0 Then groups.Add(Tuple.Create("Measures", _Pivot.Measures.Cast(Of Object)()))
            If _Pivot.Cube Is Nothing OrElse Not _Pivot.Cube.Active Then groups.Clear()
            For Each g In groups
                Dim parent = Tree.Nodes.Add(g.Item1)
                For Each item In g.Item2
                    Dim node = parent.Nodes.Add(Caption(item))
                    node.Tag = item
                    node.Checked = If(TypeOf item Is TMeasure, DirectCast(item, TMeasure).Visible, DirectCast(item, THierarchy).State = THierarchyState.hsActive)
                    If item Is selected Then Tree.SelectedNode = node
                Next
                If expanded.Contains(g.Item1) Then parent.Expand()
            Next
            Tree.EndUpdate()
            _Filling = False
        End Sub

        Private Function Caption(ByVal item As Object) As String
            Dim m = TryCast(item, TMeasure)
            If m IsNot Nothing Then Return m.DisplayName
            Dim h = DirectCast(item, THierarchy)
            If _Pivot.AxesLayout.RowAxis.Contains(h) Then Return h.DisplayName & " [rows]"
            If _Pivot.AxesLayout.ColumnAxis.Contains(h) Then Return h.DisplayName & " [columns]"
            Return h.DisplayName
        End Function

        ''' <summary>Ticking a measure shows it; ticking a hierarchy puts it on rows, unticking takes it off.</summary>
        Private Sub Tree_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs)
            If _Filling Then Return
            Dim m = TryCast(e.Node.Tag, TMeasure), h = TryCast(e.Node.Tag, THierarchy)
            If m IsNot Nothing Then
                m.Visible = e.Node.Checked
            ElseIf h IsNot Nothing Then
                If e.Node.Checked Then _Pivot.PivotingLast(h, TLayoutArea.xRows) Else TakeOff(h)
            End If
        End Sub

        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim item = Tree.SelectedNode?.Tag
            Dim action = CInt(DirectCast(sender, Button).Tag)
            Dim area = If(action = 0, TLayoutArea.xRows, TLayoutArea.xColumns)
            If TypeOf item Is THierarchy Then
                If action = 2 Then TakeOff(item) Else _Pivot.PivotingLast(item, area)
            ElseIf TypeOf item Is TMeasure Then
                If action = 2 Then item.Visible = False Else _Pivot.Pivoting(DirectCast(item, TMeasure), area)
            End If
        End Sub

        Private Sub TakeOff(ByVal h As THierarchy)
            _Pivot.BeginUpdate()
            _Pivot.PivotingOut(h, TLayoutArea.xRows)
            _Pivot.PivotingOut(h, TLayoutArea.xColumns)
            _Pivot.EndUpdate()
        End Sub

        Public Property Shown As Boolean
            Get
                Return _Shown
            End Get
            Set(ByVal value As Boolean)
                _Shown = value
                Visible = value
            End Set
        End Property

        ''' <summary>Writes the toolbox's place (shown, width) as the control's settings file.</summary>
        Public Sub Save(ByVal fileName As String)
            Call New XElement("OLAPControl", New XAttribute("ShowToolbox", _Shown), New XAttribute("ToolboxWidth", Width)).Save(fileName)
        End Sub

        Public Sub LoadFrom(ByVal fileName As String)
            Dim e = XElement.Load(fileName)
            Shown = CBool(e.@ShowToolbox)
            Width = CInt(e.@ToolboxWidth)
        End Sub
    End Class

End Namespace
