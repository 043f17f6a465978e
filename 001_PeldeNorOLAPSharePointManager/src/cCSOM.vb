Imports Microsoft.SharePoint.Client

''' <summary>
''' The Manager's requests to SharePoint through the client object model. Every call opens the site
''' that SiteURL names; cSharePointConnection keeps it equal to its ServerPath. A list is named by its
''' GUID or, when the text is no GUID, by its title.
''' </summary>
Public Class cCSOM

    Public SiteURL As String

    ''' <summary>
    ''' True when the site opens. A failure is not reported here: the caller tells the user.
    ''' </summary>
    Public Function Authenticate(ByVal strURL As String) As Boolean
        SiteURL = strURL
        Try
            Using ctx As New ClientContext(SiteURL)
                ctx.Load(ctx.Web)
                ctx.ExecuteQuery()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills dicSubSites with the site itself (when blnAddParentSite) and its subsites, keyed by URL,
    ''' and dicLists with its lists keyed by their view URL, with GUID, item count and list type.
    ''' Hidden lists and document libraries are left out, and so are lists of another template than
    ''' intListType when that is not 0. webGUID gets the site's GUID.
    ''' </summary>
    Public Function GetWebSite(ByRef dicSubSites As Dictionary(Of String, cField), ByRef dicLists As Dictionary(Of String, cField), ByVal blnAddParentSite As Boolean, ByRef webGUID As String, ByVal intListType As Integer) As Boolean
        On Error GoTo ErrorHandler

        Dim ctx As New ClientContext(SiteURL)
        Dim objWebs As WebCollection = ctx.Web.Webs
        Dim objLists As ListCollection = ctx.Web.Lists
        Dim objField As cField

        ctx.Load(ctx.Web)
        ctx.Load(objWebs)
        ctx.Load(objLists)
        ctx.ExecuteQuery()

        webGUID = ctx.Web.Id.ToString("B")
        If dicSubSites Is Nothing Then dicSubSites = New Dictionary(Of String, cField)
        If dicLists Is Nothing Then dicLists = New Dictionary(Of String, cField)

        Dim colWebs As New List(Of Web)(objWebs)
        If blnAddParentSite Then colWebs.Insert(0, ctx.Web)
        For Each objWeb As Web In colWebs
            If Not dicSubSites.ContainsKey(objWeb.Url) Then
                objField = New cField
                objField.sName = objWeb.Title
                objField.sURL = objWeb.Url
                objField.GUID = objWeb.Id.ToString("B")
                dicSubSites.Add(objField.sURL, objField)
            End If
        Next

        For Each objList As List In objLists
            If Not objList.Hidden And objList.BaseType <> BaseType.DocumentLibrary And (intListType = 0 Or objList.BaseTemplate = intListType) Then
                objField = New cField
                objField.sName = objList.Title
                objField.GUID = objList.Id.ToString("B")
                objField.sURL = fncClearEndSlash(LCase(SiteURL)) & GetListViewURLRelative(objList.DefaultViewUrl)
                objField.Count = objList.ItemCount
                objField.ListType = objList.BaseTemplate
                If Not dicLists.ContainsKey(objField.sURL) Then
                    dicLists.Add(objField.sURL, objField)
                End If
            End If
        Next

        Return True

ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cCSOM.GetWebSite")
    End Function

    ''' <summary>
    ''' The site's lists. ret tells whether they were read and, with FilterListName, whether a list of
    ''' that title is among them.
    ''' </summary>
    Public Function GetListCollection(ByRef ret As Boolean, Optional ByVal FilterListName As String = "") As ListCollection
        Try
            Dim ctx As New ClientContext(SiteURL)
            Dim objLists As ListCollection = ctx.Web.Lists
            ctx.Load(objLists)
            ctx.ExecuteQuery()
            ret = FilterListName = "" OrElse objLists.Any(Function(l) LCase(l.Title) = LCase(FilterListName))
            Return objLists
        Catch ex As Exception
            ret = False
            Return Nothing
        End Try
    End Function

    Private Function FindList(ByVal ctx As ClientContext, ByVal strList As String) As List
        Dim gID As Guid
        If Guid.TryParse(strList, gID) Then Return ctx.Web.Lists.GetById(gID)
        Return ctx.Web.Lists.GetByTitle(strList)
    End Function

    ''' <summary>
    ''' The list's fields; blnProceed tells whether they were read.
    ''' </summary>
    Public Function GetListFields(ByVal strList As String, ByRef blnProceed As Boolean) As FieldCollection
        blnProceed = False
        Try
            Dim ctx As New ClientContext(SiteURL)
            Dim objFields As FieldCollection = FindList(ctx, strList).Fields
            ctx.Load(objFields)
            ctx.ExecuteQuery()
            blnProceed = True
            Return objFields
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The list itself; blnProceed tells whether it was read.
    ''' </summary>
    Public Function GetList(ByVal strList As String, ByRef blnProceed As Boolean) As List
        blnProceed = False
        Try
            Dim ctx As New ClientContext(SiteURL)
            Dim objList As List = FindList(ctx, strList)
            ctx.Load(objList)
            ctx.ExecuteQuery()
            blnProceed = True
            Return objList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The CAML view with its ViewFields replaced by the given field names (none given: all fields).
    ''' </summary>
    Private Function GetViewXML(ByVal strQueryXML As String, ByVal ViewFields As List(Of String)) As String
        Dim objView As XElement = XElement.Parse(If(Trim(strQueryXML) = "", "<View />", strQueryXML))
        If ViewFields IsNot Nothing AndAlso ViewFields.Count > 0 Then
            objView.Elements("ViewFields").Remove()
            objView.Add(New XElement("ViewFields", ViewFields.Select(Function(f) New XElement("FieldRef", New XAttribute("Name", f)))))
        End If
        Return objView.ToString(SaveOptions.DisableFormatting)
    End Function

    ''' <summary>
    ''' The items of one request for the CAML view (a paged view gives its first page only).
    ''' </summary>
    Public Function GetListItems(ByVal strList As String, ByVal ViewFields As List(Of String), ByVal strQueryXML As String, ByRef blnProceed As Boolean) As IEnumerable(Of ListItem)
        blnProceed = False
        Try
            Dim ctx As New ClientContext(SiteURL)
            Dim objItems As ListItemCollection = FindList(ctx, strList).GetItems(New CamlQuery With {.ViewXml = GetViewXML(strQueryXML, ViewFields)})
            ctx.Load(objItems)
            ctx.ExecuteQuery()
            blnProceed = True
            Return objItems
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Every item of the CAML view, page after page. blnProceed tells whether they were read.
    ''' Unless blnSkipMaxIDCheck, blnFurtherQueryAction tells that the list holds more items than the
    ''' view gave, so another query is needed for them.
    ''' </summary>
    Public Function GetListItems2(ByVal strList As String, ByVal ViewFields As List(Of String), ByVal strQueryXML As String, ByRef blnProceed As Boolean, ByRef blnFurtherQueryAction As Boolean, Optional ByVal blnSkipMaxIDCheck As Boolean = False) As List(Of ListItem)
        blnProceed = False
        blnFurtherQueryAction = False
        Try
            Dim ctx As New ClientContext(SiteURL)
            Dim objList As List = FindList(ctx, strList)
            Dim objQuery As New CamlQuery With {.ViewXml = GetViewXML(strQueryXML, ViewFields)}
            Dim colItems As New List(Of ListItem)
            ctx.Load(objList)
            Do
                Dim objItems As ListItemCollection = objList.GetItems(objQuery)
                ctx.Load(objItems)
                ctx.ExecuteQuery()
                colItems.AddRange(objItems)
                objQuery.ListItemCollectionPosition = objItems.ListItemCollectionPosition
            Loop While objQuery.ListItemCollectionPosition IsNot Nothing
            If Not blnSkipMaxIDCheck Then blnFurtherQueryAction = colItems.Count < objList.ItemCount
            blnProceed = True
            Return colItems
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Every entry of the site's user information list, users and groups.
    ''' </summary>
    Public Function GetAllSharePointUsers() As IEnumerable(Of ListItem)
        Return GetUserItems(CamlQuery.CreateAllItemsQuery())
    End Function

    ''' <summary>
    ''' The users to import, with their name, account and e-mail only.
    ''' </summary>
    Public Function ImportUsersFromSharePoint() As IEnumerable(Of ListItem)
        Return GetUserItems(New CamlQuery With {.ViewXml = GetViewXML("", New List(Of String) From {"Title", "Name", "EMail"})})
    End Function

    Private Function GetUserItems(ByVal objQuery As CamlQuery) As IEnumerable(Of ListItem)
        On Error GoTo ErrorHandler
        Dim ctx As New ClientContext(SiteURL)
        Dim objItems As ListItemCollection = ctx.Web.SiteUserInfoList.GetItems(objQuery)
        ctx.Load(objItems)
        ctx.ExecuteQuery()
        Return objItems
ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "cCSOM.GetUserItems")
    End Function

End Class
