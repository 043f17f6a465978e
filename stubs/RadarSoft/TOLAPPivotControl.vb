' Stand-in for RadarSoft's OLAP library (not the real product): what the grid and the chart share. Each takes the
' cube through Cube, keeps the layout frmMain reads and writes, and has a toolbox beside it. Written from its callers.
Imports System.ComponentModel
Imports RadarSoft.Common
Imports RadarSoft.WinForms.Desktop

Namespace RadarSoft.WinForms

    Public MustInherit Class TOLAPPivotControl
        Inherits System.Windows.Forms.UserControl
        Implements ISupportInitialize

        Friend ReadOnly _Pivot As New TPivotCore
        Private ReadOnly _Toolbox As TToolbox

        Protected Sub New()
            _Toolbox = New TToolbox(_Pivot, Me)
            AddHandler _Pivot.LayoutChanged, Sub() ShowFigures()
        End Sub

        ''' <summary>Adds the view that shows the figures, filling what the toolbox leaves.</summary>
        Protected Sub AddView(ByVal view As Control)
            Controls.Add(view)
            view.BringToFront()
        End Sub

        Protected MustOverride Sub ShowFigures()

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

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
