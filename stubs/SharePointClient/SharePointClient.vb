' Stand-in for the Microsoft.SharePoint.Client library (the SharePoint client object model), with only
' the members that the Manager calls. There is no SharePoint server: a ClientContext reads the web of
' its URL from a local site file (XML), named by the environment variable PELDENOR_SHAREPOINT_SITE_FILE.
' As with the real library, Load only asks for an object and ExecuteQuery fetches what was asked; a URL
' that the file does not hold fails the way a refused request does. See site.xml for the file's form.
Imports System.Globalization
Imports System.Net
Imports System.Xml.Linq

Namespace Microsoft.SharePoint.Client

    ''' <summary>The library's own numbers (the code stores and reads them as numbers and names).</summary>
    Public Enum FieldType
        ''' <summary>
        ''' Fewer members than the library's FieldType, which also has Invalid (0), Guid (14), File
        ''' (18) and more kinds up to MaxItems; a site file whose field Type names one of those
        ''' makes Enum.Parse throw in FieldTypeKind and ToValue here.
        ''' </summary>
        [Integer] = 1
        Text = 2
        Note = 3
        DateTime = 4
        Counter = 5
        Choice = 6
        Lookup = 7
        [Boolean] = 8
        Number = 9
        Currency = 10
        URL = 11
        Computed = 12
        Threading = 13
        MultiChoice = 15
        GridChoice = 16
        Calculated = 17
        Attachments = 19
        User = 20
        Recurrence = 21
        ModStat = 23
        MaxItems = 35
    End Enum

    ''' <summary>
    ''' Only two of the library's BaseType members; the library also has None (-1), DiscussionBoard,
    ''' Survey, Issue and others, so any other number in the site file casts here to an unnamed
    ''' value.
    ''' </summary>
    Public Enum BaseType
        GenericList = 0
        DocumentLibrary = 1
    End Enum

    ''' <summary>The server side: the site file, read anew for every request.</summary>
    Friend Module SiteFile
        Friend Function NormUrl(url As String) As String
            Return If(url, "").Trim().TrimEnd("/"c).ToLowerInvariant()
        End Function

        ''' <summary>The web element whose Url is the given one, or the refused request's error.</summary>
        Friend Function OpenWeb(url As String) As XElement
            Dim strPath = Environment.GetEnvironmentVariable("PELDENOR_SHAREPOINT_SITE_FILE")
            If String.IsNullOrEmpty(strPath) OrElse Not IO.File.Exists(strPath) Then
                Throw New WebException("Unable to connect to the remote server", WebExceptionStatus.ConnectFailure)
            End If
            Dim web = XDocument.Load(strPath).Descendants("Web").FirstOrDefault(Function(w) NormUrl(w.@Url) = NormUrl(url))
            If web Is Nothing Then
                Throw New WebException("The remote server returned an error: (404) Not Found.", WebExceptionStatus.ProtocolError)
            End If
            Return web
        End Function

        Friend Function Flag(e As XElement, name As String) As Boolean
            Return String.Equals(e.Attribute(name)?.Value, "true", StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Function GuidOf(e As XElement) As Guid
            Return If(e.@Id Is Nothing, Guid.Empty, Guid.Parse(e.@Id))
        End Function
    End Module

    Public Class ClientContext
        Implements IDisposable

        Public ReadOnly Property Url As String
        Public ReadOnly Property Web As Web
        Private ReadOnly colPending As New List(Of ClientObject)

        Public Sub New(webFullUrl As String)
            Url = webFullUrl
            Web = New Web(Me, Nothing, Function(x) x)
        End Sub

        Public Sub Load(Of T As ClientObject)(clientObject As T)
            colPending.Add(clientObject)
        End Sub

        ''' <summary>Fetches every object loaded since the last call from the site file.</summary>
        Public Sub ExecuteQuery()
            Dim objWeb = OpenWeb(Url)
            For Each obj In colPending
                obj.Fill(obj.Locate(objWeb))
            Next
            colPending.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' An object of the site. It finds its element from its parent's, so that ExecuteQuery can fetch it;
    ''' its properties can be read only after that.
    ''' </summary>
    Public MustInherit Class ClientObject
        Protected ReadOnly Context As ClientContext
        Private ReadOnly objParent As ClientObject
        Private ReadOnly fnFind As Func(Of XElement, XElement)
        Protected Data As XElement

        Friend Sub New(ctx As ClientContext, parent As ClientObject, find As Func(Of XElement, XElement))
            Context = ctx
            objParent = parent
            fnFind = find
        End Sub

        Friend Function Locate(web As XElement) As XElement
            Dim e = fnFind(If(objParent Is Nothing, web, objParent.Locate(web)))
            If e Is Nothing Then Throw New ServerException("The object does not exist on the site.")
            Return e
        End Function

        Friend Overridable Sub Fill(e As XElement)
            Data = e
        End Sub

        Protected Function Value(name As String) As String
            CheckLoaded()
            Return Data.Attribute(name)?.Value
        End Function

        Protected Sub CheckLoaded()
            ' This stub throws a plain InvalidOperationException, for properties and collections
            ' alike; the library throws PropertyOrFieldNotInitializedException, or
            ' CollectionNotInitializedException for a collection, both derived from
            ' InvalidOperationException, so only a catch of InvalidOperationException behaves the
            ' same against both.
            If Data Is Nothing Then Throw New InvalidOperationException("The property or field has not been initialized. It has not been requested or the request has not been executed.")
        End Sub
    End Class

    ''' <summary>
    ''' Carries only the message; the library's ServerException also gives the server's error code,
    ''' error type name, error value and stack trace.
    ''' </summary>
    Public Class ServerException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public MustInherit Class ClientObjectCollection(Of T)
        Inherits ClientObject
        Implements IEnumerable(Of T)

        Protected colItems As List(Of T)

        Friend Sub New(ctx As ClientContext, parent As ClientObject, find As Func(Of XElement, XElement))
            MyBase.New(ctx, parent, find)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Private ReadOnly Property Items As List(Of T)
            Get
                CheckLoaded()
                Return colItems
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Web
        Inherits ClientObject

        Friend Sub New(ctx As ClientContext, parent As ClientObject, find As Func(Of XElement, XElement))
            MyBase.New(ctx, parent, find)
        End Sub

        Public ReadOnly Property Title As String
            Get
                Return Value("Title")
            End Get
        End Property

        Public ReadOnly Property Url As String
            Get
                Return Value("Url")
            End Get
        End Property

        Public ReadOnly Property Id As Guid
            Get
                Value("Id")
                Return GuidOf(Data)
            End Get
        End Property

        ''' <summary>
        ''' Webs here, like Lists and Fields, gives a new, unloaded object on every read, unlike the
        ''' library, which keeps and returns the same instance; so the collection passed to Load
        ''' must be held in a variable and read through it after ExecuteQuery, or its Count throws.
        ''' </summary>
        Public ReadOnly Property Webs As WebCollection
            Get
                Return New WebCollection(Context, Me)
            End Get
        End Property

        Public ReadOnly Property Lists As ListCollection
            Get
                Return New ListCollection(Context, Me)
            End Get
        End Property

        ''' <summary>The site's user information list (template 112), held by this web or one above it.</summary>
        Public ReadOnly Property SiteUserInfoList As List
            Get
                Return New List(Context, Me, Function(w) w.AncestorsAndSelf("Web").Elements("List").FirstOrDefault(Function(l) l.@BaseTemplate = "112"))
            End Get
        End Property
    End Class

    Public Class WebCollection
        Inherits ClientObjectCollection(Of Web)

        Friend Sub New(ctx As ClientContext, parent As Web)
            MyBase.New(ctx, parent, Function(w) w)
        End Sub

        Friend Overrides Sub Fill(e As XElement)
            MyBase.Fill(e)
            colItems = New List(Of Web)
            For Each x In e.Elements("Web")
                Dim strUrl = x.@Url
                Dim objWeb As New Web(Context, Me, Function(w) w.Elements("Web").FirstOrDefault(Function(s) s.@Url = strUrl))
                objWeb.Fill(x)
                colItems.Add(objWeb)
            Next
        End Sub
    End Class

    Public Class ListCollection
        Inherits ClientObjectCollection(Of List)

        Friend Sub New(ctx As ClientContext, parent As Web)
            MyBase.New(ctx, parent, Function(w) w)
        End Sub

        Friend Overrides Sub Fill(e As XElement)
            MyBase.Fill(e)
            colItems = New List(Of List)
            For Each x In e.Elements("List")
                Dim id = GuidOf(x)
                Dim objList As New List(Context, Me, Function(w) w.Elements("List").FirstOrDefault(Function(l) GuidOf(l) = id))
                objList.Fill(x)
                colItems.Add(objList)
            Next
        End Sub

        Public Function GetById(id As Guid) As List
            Return New List(Context, Me, Function(w) w.Elements("List").FirstOrDefault(Function(l) GuidOf(l) = id))
        End Function

        Public Function GetByTitle(title As String) As List
            Return New List(Context, Me, Function(w) w.Elements("List").FirstOrDefault(Function(l) String.Equals(l.@Title, title, StringComparison.OrdinalIgnoreCase)))
        End Function
    End Class

    Public Class List
        Inherits ClientObject

        Friend Sub New(ctx As ClientContext, parent As ClientObject, find As Func(Of XElement, XElement))
            MyBase.New(ctx, parent, find)
        End Sub

        Public ReadOnly Property Title As String
            Get
                Return Value("Title")
            End Get
        End Property

        Public ReadOnly Property Id As Guid
            Get
                Value("Id")
                Return GuidOf(Data)
            End Get
        End Property

        Public ReadOnly Property BaseTemplate As Integer
            Get
                Return CInt(Value("BaseTemplate"))
            End Get
        End Property

        Public ReadOnly Property BaseType As BaseType
            Get
                Return CType(CInt(If(Value("BaseType"), "0")), BaseType)
            End Get
        End Property

        Public ReadOnly Property DefaultViewUrl As String
            Get
                Return Value("DefaultViewUrl")
            End Get
        End Property

        Public ReadOnly Property Hidden As Boolean
            Get
                Value("Hidden")
                Return Flag(Data, "Hidden")
            End Get
        End Property

        Public ReadOnly Property ItemCount As Integer
            Get
                Value("ItemCount")
                Return Data.Elements("Item").Count()
            End Get
        End Property

        Public ReadOnly Property Fields As FieldCollection
            Get
                Return New FieldCollection(Context, Me)
            End Get
        End Property

        Public Function GetItems(query As CamlQuery) As ListItemCollection
            Return New ListItemCollection(Context, Me, query)
        End Function
    End Class

    Public Class Field
        Inherits ClientObject

        Friend Sub New(ctx As ClientContext, e As XElement)
            MyBase.New(ctx, Nothing, Function(w) e)
            Fill(e)
        End Sub

        Public ReadOnly Property InternalName As String
            Get
                Return Value("InternalName")
            End Get
        End Property

        Public ReadOnly Property Title As String
            Get
                Return Value("Title")
            End Get
        End Property

        Public ReadOnly Property FieldTypeKind As FieldType
            Get
                Return CType([Enum].Parse(GetType(FieldType), Value("Type"), True), FieldType)
            End Get
        End Property

        Public ReadOnly Property Id As Guid
            Get
                Return GuidOf(Data)
            End Get
        End Property

        Public ReadOnly Property Hidden As Boolean
            Get
                Return Flag(Data, "Hidden")
            End Get
        End Property

        Public ReadOnly Property ReadOnlyField As Boolean
            Get
                Return Flag(Data, "ReadOnly")
            End Get
        End Property

        Public ReadOnly Property Sealed As Boolean
            Get
                Return Flag(Data, "Sealed")
            End Get
        End Property
    End Class

    Public Class FieldCollection
        Inherits ClientObjectCollection(Of Field)

        Friend Sub New(ctx As ClientContext, parent As List)
            MyBase.New(ctx, parent, Function(l) l)
        End Sub

        Friend Overrides Sub Fill(e As XElement)
            MyBase.Fill(e)
            colItems = e.Elements("Field").Select(Function(x) New Field(Context, x)).ToList()
        End Sub
    End Class

    ''' <summary>A CAML view: ViewFields, RowLimit (a page's size) and paging are honoured.</summary>
    Public Class CamlQuery
        ''' <summary>
        ''' A Where or OrderBy in the view's Query, and its Scope, are ignored in this stub: the
        ''' list's items come back unfiltered in the site file's order, whereas the library's server
        ''' applies them.
        ''' </summary>
        Public Property ViewXml As String
        Public Property ListItemCollectionPosition As ListItemCollectionPosition

        Public Shared Function CreateAllItemsQuery() As CamlQuery
            Return New CamlQuery With {.ViewXml = "<View Scope=""RecursiveAll""><Query></Query></View>"}
        End Function
    End Class

    Public Class ListItemCollectionPosition
        Public Property PagingInfo As String
    End Class

    Public Class ListItemCollection
        Inherits ClientObjectCollection(Of ListItem)

        Private ReadOnly objQuery As CamlQuery
        Public Property ListItemCollectionPosition As ListItemCollectionPosition

        Friend Sub New(ctx As ClientContext, parent As List, query As CamlQuery)
            MyBase.New(ctx, parent, Function(l) l)
            objQuery = query
        End Sub

        ''' <summary>The list's items after the page position, at most RowLimit of them.</summary>
        Friend Overrides Sub Fill(e As XElement)
            MyBase.Fill(e)
            Dim view = XElement.Parse(If(objQuery?.ViewXml, "<View/>"))
            Dim colNames = view.Descendants("ViewFields").Elements("FieldRef").Select(Function(f) f.@Name).ToList()
            Dim intLimit = CInt(If(view.Element("RowLimit")?.Value, "0"))
            Dim intAfter = 0
            Dim strPaging = objQuery?.ListItemCollectionPosition?.PagingInfo
            If strPaging IsNot Nothing AndAlso strPaging.Contains("p_ID=") Then intAfter = CInt(strPaging.Substring(strPaging.IndexOf("p_ID=") + 5).Split("&"c)(0))

            Dim colFields = e.Elements("Field").ToDictionary(Function(f) f.@InternalName)
            ' Items keep the site file's order, and the next page starts after the last returned
            ' ID, so paging matches the library, which pages in ID order, only when the file lists
            ' items by rising ID.
            Dim colRows = e.Elements("Item").Where(Function(i) CInt(i.@ID) > intAfter).ToList()
            ListItemCollectionPosition = Nothing
            If intLimit > 0 AndAlso colRows.Count > intLimit Then
                colRows = colRows.Take(intLimit).ToList()
                ListItemCollectionPosition = New ListItemCollectionPosition With {.PagingInfo = "Paged=TRUE&p_ID=" & colRows.Last().@ID}
            End If
            colItems = New List(Of ListItem)
            For Each row In colRows
                Dim objItem As New ListItem
                For Each a In row.Attributes()
                    Dim strName = a.Name.LocalName
                    If strName = "ID" OrElse colNames.Count = 0 OrElse colNames.Contains(strName) Then
                        objItem.FieldValues(strName) = ListItem.ToValue(a.Value, If(colFields.ContainsKey(strName), colFields(strName), New XElement("Field", New XAttribute("Type", "Counter"))))
                    End If
                Next
                colItems.Add(objItem)
            Next
        End Sub
    End Class

    Public Class ListItem
        Public ReadOnly Property FieldValues As New Dictionary(Of String, Object)

        ''' <summary>
        ''' A value as the server sends it, from its text in the site file (an item's attribute of the
        ''' field's internal name): lookups and users as "id;#value" (a field with Multi="true" holds
        ''' several, "1;#A;#2;#B", and gives an array), choices of a MultiChoice as ";#A;#B;#".
        ''' </summary>
        Friend Shared Function ToValue(text As String, field As XElement) As Object
            If text = "" Then Return Nothing
            Dim type = CType([Enum].Parse(GetType(FieldType), field.@Type, True), FieldType)
            Select Case type
                Case FieldType.Integer, FieldType.Counter
                    Return CInt(text)
                Case FieldType.Number, FieldType.Currency
                    Return Double.Parse(text, CultureInfo.InvariantCulture)
                Case FieldType.DateTime
                    Return Date.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
                Case FieldType.Boolean
                    Return text = "1" OrElse String.Equals(text, "true", StringComparison.OrdinalIgnoreCase)
                Case FieldType.MultiChoice
                    Return text.Split(New String() {";#"}, StringSplitOptions.RemoveEmptyEntries)
                Case FieldType.Lookup, FieldType.User
                    Dim parts = text.Split(New String() {";#"}, StringSplitOptions.None)
                    Dim colValues As New List(Of FieldLookupValue)
                    For i = 0 To parts.Length - 2 Step 2
                        Dim v As FieldLookupValue = If(type = FieldType.User, New FieldUserValue, New FieldLookupValue)
                        v.LookupId = CInt(parts(i))
                        v.LookupValue = parts(i + 1)
                        colValues.Add(v)
                    Next
                    If Not Flag(field, "Multi") Then Return colValues(0)
                    If type = FieldType.User Then Return colValues.Cast(Of FieldUserValue).ToArray()
                    Return colValues.ToArray()
                Case Else
                    Return text
            End Select
        End Function
    End Class

    Public Class FieldLookupValue
        Public Property LookupId As Integer
        Public Property LookupValue As String
    End Class

    Public Class FieldUserValue
        Inherits FieldLookupValue
    End Class

End Namespace
