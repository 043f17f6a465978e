' Stand-in for RadarSoft's OLAP library (not the real product): the cube that aggregates its DataSource table.
' Only the members that the Statistics program calls; written from its callers.
Imports System.ComponentModel
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq
Imports RadarSoft.Common

Namespace RadarSoft.Common

    ''' <summary>How a measure folds the values of the matching rows.</summary>
    Public Enum TFunction
        tfSum
        tfCount
        tfAverage
        tfMin
        tfMax
        tfMedian
        tfDistinct
        tfFirst
    End Enum

    ''' <summary>The date part a BI hierarchy takes from its date column.</summary>
    Public Enum TBIMembersType
        btYear
        btQuarter
        btMonth
        btDayOfWeek
        btDayOfMonth
        btDayOfYear
        btWeek
        btMonthNumber
        btHour
    End Enum

End Namespace

Namespace RadarSoft.WinForms.Desktop

    Public Class TCalculateFieldArgs
        Inherits EventArgs
        ''' <summary>The fact row being calculated; a handler may write computed columns into it.</summary>
        Public ReadOnly Row As DataRow
        Public Sub New(ByVal row As DataRow)
            Me.Row = row
        End Sub
    End Class

    Public Class TCubeMeasure
        Friend ReadOnly ColumnName As String
        Friend ReadOnly DisplayName As String
        Public DefaultFormat As String = ""
        Public AggregateFunction As TFunction = TFunction.tfSum

        Friend Sub New(ByVal column As String, ByVal caption As String)
            ColumnName = column
            DisplayName = If(caption = "", column, caption)
        End Sub

        ''' <summary>Folds the measure's column over the rows; DBNull values are left out. Nothing when no value is left.</summary>
        Friend Function Aggregate(ByVal rows As IEnumerable(Of DataRow)) As Object
            Dim values = rows.Select(Function(r) r(ColumnName)).Where(Function(v) v IsNot DBNull.Value AndAlso v IsNot Nothing).ToList()
            Select Case AggregateFunction
                Case TFunction.tfCount : Return values.Count
                Case TFunction.tfDistinct : Return values.Distinct().Count()
            End Select
            If values.Count = 0 Then Return Nothing
            Select Case AggregateFunction
                Case TFunction.tfFirst : Return values(0)
                Case TFunction.tfMin : Return values.OrderBy(Function(v) v, MemberComparer.Instance).First()
                Case TFunction.tfMax : Return values.OrderBy(Function(v) v, MemberComparer.Instance).Last()
            End Select
            Dim numbers = values.Select(Function(v) Convert.ToDouble(v, CultureInfo.InvariantCulture)).OrderBy(Function(d) d).ToList()
            Select Case AggregateFunction
                Case TFunction.tfAverage : Return numbers.Average()
                Case TFunction.tfMedian
                    Dim m = numbers.Count \ 2
                    Return If(numbers.Count Mod 2 = 1, numbers(m), (numbers(m - 1) + numbers(m)) / 2)
                Case Else : Return numbers.Sum()
            End Select
        End Function

        Friend Function FormatValue(ByVal value As Object) As String
            If value Is Nothing Then Return ""
            If DefaultFormat <> "" AndAlso TypeOf value Is IFormattable Then Return DirectCast(value, IFormattable).ToString(DefaultFormat, Nothing)
            If TypeOf value Is Double Then Return Math.Round(CDbl(value), 4).ToString()
            Return value.ToString()
        End Function
    End Class

    ''' <summary>A hierarchy of the cube: one column (or a date part of it), or a composite of such levels.</summary>
    Public Class TCubeHierarchy
        Friend ReadOnly DimensionName As String
        Friend ReadOnly DisplayName As String
        Friend ReadOnly ColumnName As String
        Friend ReadOnly NameColumn As String
        Friend ReadOnly MembersType As TBIMembersType?
        ''' <summary>The levels from the top down; a plain hierarchy is its own one level.</summary>
        Friend ReadOnly Levels As New List(Of TCubeHierarchy)

        Friend Sub New(ByVal dimension As String, ByVal caption As String, ByVal column As String, ByVal nameColumn As String, ByVal membersType As TBIMembersType?)
            DimensionName = dimension
            DisplayName = If(caption = "", column, caption)
            ColumnName = column
            Me.NameColumn = nameColumn
            Me.MembersType = membersType
            If column IsNot Nothing Then Levels.Add(Me)
        End Sub

        Friend ReadOnly Property IsComposite As Boolean
            Get
                Return ColumnName Is Nothing
            End Get
        End Property

        ''' <summary>The member of a fact row on this (single-level) hierarchy: a value that sorts as the members should.</summary>
        Friend Function MemberKey(ByVal row As DataRow) As Object
            Dim v = row(ColumnName)
            If v Is DBNull.Value OrElse Not MembersType.HasValue Then Return v
            Dim d = Convert.ToDateTime(v, CultureInfo.InvariantCulture)
            Select Case MembersType.Value
                Case TBIMembersType.btYear : Return d.Year
                Case TBIMembersType.btQuarter : Return (d.Month - 1) \ 3 + 1
                Case TBIMembersType.btMonth, TBIMembersType.btMonthNumber : Return d.Month
                Case TBIMembersType.btDayOfWeek : Return CInt(d.DayOfWeek)
                Case TBIMembersType.btDayOfMonth : Return d.Day
                Case TBIMembersType.btDayOfYear : Return d.DayOfYear
                Case TBIMembersType.btWeek
                    Dim f = CultureInfo.CurrentCulture.DateTimeFormat
                    Return f.Calendar.GetWeekOfYear(d, f.CalendarWeekRule, f.FirstDayOfWeek)
                Case Else : Return d.Hour
            End Select
        End Function

        Friend Function MemberCaption(ByVal key As Object, ByVal row As DataRow) As String
            If key Is DBNull.Value Then Return "(blank)"
            If NameColumn <> "" Then Return Convert.ToString(row(NameColumn))
            If Not MembersType.HasValue Then Return Convert.ToString(key)
            Select Case MembersType.Value
                Case TBIMembersType.btQuarter : Return "Quarter " & key
                Case TBIMembersType.btMonth : Return CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(key)
                Case TBIMembersType.btDayOfWeek : Return CultureInfo.CurrentCulture.DateTimeFormat.GetDayName(key)
                Case Else : Return Convert.ToString(key)
            End Select
        End Function
    End Class

    ''' <summary>Orders members: blanks first, then numbers and dates by value, text ignoring case.</summary>
    Friend Class MemberComparer
        Implements IComparer(Of Object)
        Public Shared ReadOnly Instance As New MemberComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer(Of Object).Compare
            Dim xb = x Is Nothing OrElse x Is DBNull.Value, yb = y Is Nothing OrElse y Is DBNull.Value
            If xb OrElse yb Then Return If(xb, 0, 1) - If(yb, 0, 1)
            If TypeOf x Is String OrElse TypeOf y Is String Then Return String.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCultureIgnoreCase)
            If IsNumeric(x) AndAlso IsNumeric(y) AndAlso Not TypeOf x Is DateTime Then Return Convert.ToDecimal(x).CompareTo(Convert.ToDecimal(y))
            If x.GetType() Is y.GetType() AndAlso TypeOf x Is IComparable Then Return DirectCast(x, IComparable).CompareTo(y)
            Return String.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCultureIgnoreCase)
        End Function
    End Class

    Partial Public Class TOLAPCube
        Inherits System.ComponentModel.Component

        Private _DataSource As DataTable
        Private _Active As Boolean
        Friend ReadOnly CubeMeasures As New List(Of TCubeMeasure)
        Friend ReadOnly CubeHierarchies As New List(Of TCubeHierarchy)

        Public Event OnCalculateField(ByVal Sender As Object, ByVal e As TCalculateFieldArgs)
        ''' <summary>Raised when the cube is switched on or off, so that bound grids and charts rebuild.</summary>
        Friend Event CubeChanged As EventHandler

        ''' <summary>The fact table whose rows the cube aggregates.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DataSource As DataTable
            Get
                Return _DataSource
            End Get
            Set(ByVal value As DataTable)
                _DataSource = value
            End Set
        End Property

        ''' <summary>Switching on checks the structure against the fact table and lets each row be calculated.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Active As Boolean
            Get
                Return _Active
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    If _DataSource Is Nothing Then Throw New InvalidOperationException("The cube has no data source.")
                    For Each c In CubeMeasures.Select(Function(m) m.ColumnName).Concat(CubeHierarchies.Where(Function(h) Not h.IsComposite).Select(Function(h) h.ColumnName))
                        If Not _DataSource.Columns.Contains(c) Then Throw New InvalidOperationException("The column '" & c & "' is not in the data source.")
                    Next
                    For Each row As DataRow In _DataSource.Rows
                        RaiseEvent OnCalculateField(Me, New TCalculateFieldArgs(row))
                    Next
                End If
                _Active = value
                RaiseEvent CubeChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub UseTable(ByVal table As DataTable)
            If _DataSource Is Nothing Then _DataSource = table
        End Sub

        Public Function AddMeasure(ByVal Table As DataTable, ByVal ColumnName As String, ByVal DisplayName As String) As TCubeMeasure
            UseTable(Table)
            Dim m As New TCubeMeasure(ColumnName, DisplayName)
            CubeMeasures.Add(m)
            Return m
        End Function

        ''' <summary>A hierarchy of one column's values; NameColumn, when given, holds the members' captions.</summary>
        Public Function AddHierarchy(ByVal DimensionName As String, ByVal Table As DataTable, ByVal ColumnName As String, ByVal NameColumn As String, ByVal DisplayName As String) As TCubeHierarchy
            UseTable(Table)
            Dim h As New TCubeHierarchy(DimensionName, DisplayName, ColumnName, NameColumn, Nothing)
            CubeHierarchies.Add(h)
            Return h
        End Function

        ''' <summary>A hierarchy of one date part of a date column.</summary>
        Public Function AddBIHierarchy(ByVal DimensionName As String, ByVal Table As DataTable, ByVal DisplayName As String, ByVal ColumnName As String, ByVal MembersType As TBIMembersType) As TCubeHierarchy
            UseTable(Table)
            Dim h As New TCubeHierarchy(DimensionName, DisplayName, ColumnName, "", MembersType)
            CubeHierarchies.Add(h)
            Return h
        End Function

        ''' <summary>Joins hierarchies into one whose levels run in the given order.</summary>
        Public Function MakeUpCompositeHierarchy(ByVal DimensionName As String, ByVal DisplayName As String, ByVal Hierarchies As TCubeHierarchy()) As TCubeHierarchy
            Dim c As New TCubeHierarchy(DimensionName, DisplayName, Nothing, "", Nothing)
            c.Levels.AddRange(Hierarchies)
            CubeHierarchies.Add(c)
            Return c
        End Function

        ''' <summary>The same, naming the hierarchies by their captions; a caption the cube lacks is an error.</summary>
        Public Function MakeUpCompositeHierarchy(ByVal DimensionName As String, ByVal DisplayName As String, ByVal HierarchyNames As String()) As TCubeHierarchy
            Return MakeUpCompositeHierarchy(DimensionName, DisplayName, HierarchyNames.Select(Function(n) FindCubeHierarchy(n)).ToArray())
        End Function

        Private Function FindCubeHierarchy(ByVal caption As String) As TCubeHierarchy
            Dim h = CubeHierarchies.FirstOrDefault(Function(x) x.DisplayName = caption AndAlso Not x.IsComposite)
            If h Is Nothing Then Throw New ArgumentException("The cube has no hierarchy '" & caption & "'.")
            Return h
        End Function

#Region "Offline cube files"
        ''' <summary>Writes the cube's structure and data as a gzip-compressed offline cube file.</summary>
        Public Sub SaveCompressed(ByVal FileName As String)
            Using f = File.Create(FileName), z As New GZipStream(f, CompressionMode.Compress)
                ToXml().Save(z)
            End Using
        End Sub

        ''' <summary>Writes the cube's structure and data as a plain XML offline cube file.</summary>
        Public Sub SaveUncompressed(ByVal FileName As String)
            ToXml().Save(FileName)
        End Sub

        ''' <summary>Reads an offline cube file of either kind, replacing the cube's structure and data.</summary>
        Public Sub Load(ByVal FileName As String)
            Dim doc As XDocument
            Using f = File.OpenRead(FileName)
                Dim gzip = f.ReadByte() = &H1F AndAlso f.ReadByte() = &H8B
                f.Position = 0
                If gzip Then
                    Using z As New GZipStream(f, CompressionMode.Decompress)
                        doc = XDocument.Load(z)
                    End Using
                Else
                    doc = XDocument.Load(f)
                End If
            End Using
            Dim root = doc.Root
            If root.Name.LocalName <> "OfflineCube" Then Throw New InvalidDataException("'" & FileName & "' is not an offline cube file.")
            Dim ds As New DataSet
            Using r = root.Element("Data").Elements().First().CreateReader()
                ds.ReadXml(r, XmlReadMode.ReadSchema)
            End Using
            Dim table = ds.Tables(0)
            CubeMeasures.Clear()
            CubeHierarchies.Clear()
            _DataSource = table
            For Each e In root.Elements("Measure")
                Dim m = AddMeasure(table, e.@Column, e.@Caption)
                m.AggregateFunction = [Enum].Parse(GetType(TFunction), e.@Function)
                m.DefaultFormat = e.@Format
            Next
            For Each e In root.Elements("Hierarchy")
                If e.@Composite IsNot Nothing Then
                    MakeUpCompositeHierarchy(e.@Dimension, e.@Caption, e.Elements("Level").Select(Function(l) CubeHierarchies(CInt(l.@Index))).ToArray())
                ElseIf e.@Type IsNot Nothing Then
                    AddBIHierarchy(e.@Dimension, table, e.@Caption, e.@Column, [Enum].Parse(GetType(TBIMembersType), e.@Type))
                Else
                    AddHierarchy(e.@Dimension, table, e.@Column, e.@NameColumn, e.@Caption)
                End If
            Next
        End Sub

        Private Function ToXml() As XDocument
            If _DataSource Is Nothing Then Throw New InvalidOperationException("The cube has no data source.")
            Dim root As New XElement("OfflineCube")
            For Each m In CubeMeasures
                root.Add(New XElement("Measure", New XAttribute("Column", m.ColumnName), New XAttribute("Caption", m.DisplayName),
                                      New XAttribute("Function", m.AggregateFunction.ToString()), New XAttribute("Format", If(m.DefaultFormat, ""))))
            Next
            For Each h In CubeHierarchies
                Dim e As New XElement("Hierarchy", New XAttribute("Dimension", h.DimensionName), New XAttribute("Caption", h.DisplayName))
                If h.IsComposite Then
                    e.Add(New XAttribute("Composite", "true"), h.Levels.Select(Function(l) New XElement("Level", New XAttribute("Index", CubeHierarchies.IndexOf(l)))))
                Else
                    e.Add(New XAttribute("Column", h.ColumnName), New XAttribute("NameColumn", If(h.NameColumn, "")))
                    If h.MembersType.HasValue Then e.Add(New XAttribute("Type", h.MembersType.Value.ToString()))
                End If
                root.Add(e)
            Next
            Dim ds As New DataSet("CubeData")
            ds.Tables.Add(_DataSource.Copy())
            Dim data As New XDocument
            Using w = data.CreateWriter()
                ds.WriteXml(w, XmlWriteMode.WriteSchema)
            End Using
            root.Add(New XElement("Data", data.Root))
            Return New XDocument(root)
        End Function
#End Region

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                _DataSource = Nothing
                CubeMeasures.Clear()
                CubeHierarchies.Clear()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
