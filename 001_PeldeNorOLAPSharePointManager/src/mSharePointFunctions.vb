Imports Microsoft.SharePoint.Client

''' <summary>
''' Helpers for SharePoint addresses, list kinds and field types.
''' </summary>
Public Module mSharePointFunctions

    ''' <summary>
    ''' The typed address made usable for a connection: trimmed, "https://" when it names no scheme,
    ''' and without an end slash. A blank address stays blank.
    ''' </summary>
    Public Function GetValidServerURL(ByVal strURL As String) As String
        Dim strValid As String = Trim(strURL)
        If strValid = "" Then Return ""
        If InStr(strValid, "://") = 0 Then strValid = "https://" & strValid
        Return fncClearEndSlash(strValid)
    End Function

    ''' <summary>
    ''' Splits an address at "/Lists/": "http://server/site/Lists/Tasks/AllItems.aspx" and
    ''' "http://server/site/Lists/Tasks" both give the site "http://server/site" and the list name
    ''' "Tasks". An address without "/Lists/" is the site itself and gives no list name.
    ''' </summary>
    Public Function GetSiteURLAndListName(ByVal strURL As String, ByRef strListName As String) As String
        Dim strSite As String = fncClearEndSlash(Trim(strURL))
        Dim intPos As Integer = InStr(1, strSite, "/Lists/", CompareMethod.Text)
        strListName = ""
        If intPos = 0 Then Return strSite
        strListName = Uri.UnescapeDataString(Split(Mid(strSite, intPos + 7), "/")(0))
        Return Left(strSite, intPos - 1)
    End Function

    ''' <summary>
    ''' The part of a list's server-relative view URL that follows the web's address, from the list
    ''' folder on: "/sites/demo/Lists/Tasks/AllItems.aspx" gives "/Lists/Tasks/AllItems.aspx". A view
    ''' outside "Lists" gives its last folder and page.
    ''' </summary>
    Public Function GetListViewURLRelative(ByVal strViewURL As String) As String
        Dim intPos As Integer = InStr(1, strViewURL, "/Lists/", CompareMethod.Text)
        If intPos > 0 Then Return Mid(strViewURL, intPos)
        Dim arrParts As String() = Split(strViewURL, "/")
        Return "/" & Join(arrParts.Skip(Math.Max(arrParts.Length - 2, 0)).ToArray(), "/")
    End Function

    ''' <summary>
    ''' The key of fMain's ilTree image for a list kind; kinds without their own image show as "list".
    ''' </summary>
    Public Function GetSharePointListTypeIcon(ByVal ListType As enSharePointListType) As String
        Select Case ListType
            Case enSharePointListType.Announcements : Return "announcement"
            Case enSharePointListType.Contacts : Return "contact"
            Case enSharePointListType.DiscussionBoard : Return "discussion"
            Case enSharePointListType.Events : Return "event"
            Case enSharePointListType.GanttTasks : Return "gantt"
            Case enSharePointListType.IssueTracking : Return "issue"
            Case enSharePointListType.Links : Return "link"
            Case enSharePointListType.Survey : Return "survey"
            Case enSharePointListType.Tasks, enSharePointListType.TasksWithTimeline : Return "task"
            Case Else : Return "list"
        End Select
    End Function

    ''' <summary>
    ''' A tree node's text without the item count that follows the name: "Tasks (5)" gives "Tasks".
    ''' </summary>
    Public Function StripBracketsFromListName(ByVal strText As String) As String
        Dim intPos As Integer = InStrRev(strText, " (")
        If intPos > 0 Then Return Left(strText, intPos - 1)
        Return strText
    End Function

    ''' <summary>
    ''' A CAML view of every item, also in folders, in pages ordered by ID so that large lists stay
    ''' under the server's item limit per request.
    ''' </summary>
    Public Function GetAllItemQueryCAML() As String
        Return "<View Scope=""RecursiveAll""><Query><OrderBy><FieldRef Name=""ID"" /></OrderBy></Query><RowLimit Paged=""TRUE"">2000</RowLimit></View>"
    End Function

    ''' <summary>
    ''' The field type for its name, as the grid shows it ("Number"), or for its number ("9").
    ''' </summary>
    Public Function GetEquivalentSharePointDataType(ByVal strType As String) As FieldType
        Return CType([Enum].Parse(GetType(FieldType), Trim(strType), True), FieldType)
    End Function

End Module
