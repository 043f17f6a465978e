' Wraps a cCSOM client for one SharePoint site and, when given, one list. Both constructors pass
' the URL through GetValidServerURL and authenticate once, storing the result in blnAuthenticated.
' Every public call checks that flag and otherwise returns its type's default without querying
' cCSOM. List-level calls address the list by ListGUID when it is set and by ListName otherwise.
' Setting ServerPath also retargets cCSOM, so GetAllLists moves every later call to the site it
' was given.
Imports Microsoft.SharePoint.Client

Public Class cSharePointConnection
    Private strServerPath As String

    ''' <summary>
    ''' The site that every later call on this object works on, so cCSOM is given it too.
    ''' </summary>
    Public Property ServerPath As String
        Get
            Return strServerPath
        End Get
        Set(value As String)
            strServerPath = value
            If objCSOM IsNot Nothing Then objCSOM.SiteURL = value
        End Set
    End Property
    ''' <summary>
    ''' ListName and ListGUID choose the list for GetListFields, GetListItems and GetListItems2, and
    ''' a non-empty GUID takes precedence over the name.
    ''' </summary>
    Public ListName As String
    Public ListGUID As String
    Private objCSOM As cCSOM
    ''' <summary>
    ''' Set by the constructors from cCSOM.Authenticate; while it is False, every data call returns
    ''' Nothing, False or an empty set.
    ''' </summary>
    Public blnAuthenticated As Boolean = False

    ''' <summary>
    ''' Creates cCSOM before assigning ServerPath, so the setter passes the checked URL on to it
    ''' before Authenticate runs.
    ''' </summary>
    Public Sub New(ByVal pServerPath As String)
        On Error GoTo ErrorHandler
        objCSOM = New cCSOM
        ServerPath = GetValidServerURL(pServerPath)
        blnAuthenticated = objCSOM.Authenticate(ServerPath)

        Exit Sub
ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.New1")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Here ServerPath is assigned before cCSOM exists, so the setter skips cCSOM and the URL
    ''' reaches it only as the Authenticate argument. An empty pListGUID makes list calls use
    ''' pListName.
    ''' </summary>
    Public Sub New(ByVal pServerPath As String, ByVal pListName As String, Optional ByVal pListGUID As String = "")
        On Error GoTo ErrorHandler
        ServerPath = GetValidServerURL(pServerPath)
        ListName = pListName
        ListGUID = pListGUID
        objCSOM = New cCSOM
        blnAuthenticated = objCSOM.Authenticate(ServerPath)

        Exit Sub
ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.New2")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Delegates to cCSOM.GetWebSite with the ByRef dictionaries and webGUID, and returns False
    ''' when not authenticated or on error.
    ''' </summary>
    Public Function GetWebSite(Optional ByRef dicSubSites As Dictionary(Of String, cField) = Nothing, Optional ByRef dicLists As Dictionary(Of String, cField) = Nothing, Optional ByVal blnAddParentSite As Boolean = True, Optional ByRef webGUID As String = "", Optional ByVal intListType As Integer = 0) As Boolean
        On Error GoTo ErrorHandler

        If blnAuthenticated = True Then
            Return objCSOM.GetWebSite(dicSubSites, dicLists, blnAddParentSite, webGUID, intListType)
        Else

        End If

        Exit Function

ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.GetWebSite")

    End Function

    ''' <summary>
    ''' Lists the site's lists, excluding document libraries, as cField entries keyed by view URL.
    ''' On error it returns Nothing rather than the partly filled dictionary.
    ''' </summary>
    Public Function GetAllLists(ByVal strSiteURL As String, Optional ByVal intListType As Integer = 0, Optional ByVal FilterListName As String = "") As Dictionary(Of String, cField)
        On Error GoTo ErrorHandler

        Dim dicFields As New Dictionary(Of String, cField)

        Dim objLists As ListCollection
        Dim objList As List
        Dim bProcess As Boolean

        Dim field As cField
        Dim intListTemplateType As Integer = 0
        Dim ret As Boolean = True

        ' Retargets this connection and cCSOM to strSiteURL, and the change stays in effect for
        ' all later calls.
        ServerPath = strSiteURL

        If blnAuthenticated = True Then
            objLists = objCSOM.GetListCollection(ret, FilterListName)

            If ret = True Then
                If objLists IsNot Nothing Then
                    For Each objList In objLists

                        bProcess = True

                        ' An intListType of 0 keeps every list, and any other value keeps only
                        ' lists whose BaseTemplate equals it, so 5 keeps template-5 lists and
                        ' drops the rest. Document libraries are dropped in both cases.
                        intListTemplateType = objList.BaseTemplate
                        If intListTemplateType = intListType And intListType <> 0 Then
                            bProcess = True
                        Else
                            bProcess = False
                        End If
                        If intListType = 0 Then
                            bProcess = True
                        End If
                        If objList.BaseType = BaseType.DocumentLibrary Then
                            bProcess = False
                        End If

                        If bProcess = True Then
                            field = New cField
                            field.sName = objList.Title
                            field.GUID = objList.Id.ToString("B")
                            ' The key is the lower-cased site path, passed through
                            ' fncClearEndSlash, followed by the relative default view URL; when
                            ' two lists give the same key, the first one is kept.
                            field.sURL = fncClearEndSlash(LCase(ServerPath)) & GetListViewURLRelative(objList.DefaultViewUrl)

                            If Not dicFields.ContainsKey(field.sURL) Then
                                dicFields.Add(field.sURL, field)
                            End If


                        End If


                    Next

                End If
            End If


        End If

        Return dicFields

        Exit Function
ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.GrabAllLists")
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the current list's visible, writable fields keyed by InternalName, or an empty set
    ''' when not authenticated. blnProceed is passed ByRef to cCSOM.GetListFields.
    ''' </summary>
    Public Function GetListFields(ByRef blnProceed As Boolean) As cSharePointFields

        On Error GoTo ErrorHandler

        Dim objSharePointFields As New cSharePointFields

        Dim objFieldCollection As FieldCollection = Nothing
        Dim objField As Microsoft.SharePoint.Client.Field
        Dim objListField As cSharePointField


        If blnAuthenticated = True Then

            Dim strList As String = ""
            If ListGUID <> "" Then
                strList = ListGUID
            Else
                strList = ListName
            End If

            objFieldCollection = objCSOM.GetListFields(strList, blnProceed)

            If Not objFieldCollection Is Nothing Then
                If objFieldCollection.Count > 0 Then
                    For Each objField In objFieldCollection

                        objListField = New cSharePointField
                        ' Every field is converted, but only the fields that pass the filters
                        ' below are kept.
                        objListField.FromSPField(objField)

                        If objField.Hidden = False And objField.ReadOnlyField = False Then
                            If objField.Title <> "" Then
                                ' Also drops the ContentType field, the Version column and fields
                                ' of Computed or Calculated kind, and a repeated InternalName
                                ' keeps its first field.
                                If objField.InternalName <> "ContentType" And objField.Title <> "Version" And objField.FieldTypeKind <> FieldType.Computed And objField.FieldTypeKind <> FieldType.Calculated Then
                                    If Not objSharePointFields.dicList.ContainsKey(objField.InternalName) Then
                                        objSharePointFields.dicList.Add(objField.InternalName, objListField)
                                    End If
                                End If
                            End If
                        End If

                    Next

                End If
            End If

        Else

        End If

        objFieldCollection = Nothing
        objField = Nothing
        objListField = Nothing

        Return objSharePointFields

        Exit Function

ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.GrabListFields")
        Exit Function

    End Function
    ''' <summary>
    ''' The parameters shadow the ListGUID and ListName fields, so this looks up the list passed in
    ''' rather than the connection's own list, and the GUID is used when it is not empty. The local
    ''' blnProceed result is discarded, and Nothing is returned when not authenticated.
    ''' </summary>
    Public Function GetListInfo(ByVal ListGUID As String, Optional ByVal ListName As String = "") As Microsoft.SharePoint.Client.List


        On Error GoTo ErrorHandler

        Dim objList As List
        Dim blnProceed As Boolean = False


        Dim strList As String
        If ListGUID <> "" Then
            strList = ListGUID
        Else
            strList = ListName
        End If

        If blnAuthenticated = True Then
			objList = objCSOM.GetList(strList, blnProceed)
            Return objList
		Else

		End If

		Exit Function

ErrorHandler:
		subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.GrabListInfo")
        Exit Function


    End Function

    ''' <summary>
    ''' Passes the view fields and query XML to cCSOM for the current list and returns Nothing when
    ''' not authenticated.
    ''' </summary>
    Public Function GetListItems(ByVal ViewFields As List(Of String), ByVal strQueryXML As String, ByRef blnProceed As Boolean) As IEnumerable(Of ListItem)

        Dim objItems As IEnumerable(Of Microsoft.SharePoint.Client.ListItem) = Nothing

        On Error GoTo ErrorHandler


        If blnAuthenticated = True Then

            Dim strList As String = ""
            If ListGUID <> "" Then
                strList = ListGUID
            Else
                strList = ListName
            End If

            objItems = objCSOM.GetListItems(strList, ViewFields, strQueryXML, blnProceed)


        Else

        End If

        Return objItems

        Exit Function
ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.GrabListItems")
        Exit Function

    End Function

    ''' <summary>
    ''' Same as GetListItems but returns a List and passes blnFurtherQueryAction and
    ''' blnSkipMaxIDCheck straight through to cCSOM.GetListItems2.
    ''' </summary>
    Public Function GetListItems2(ByVal ViewFields As List(Of String), ByVal strQueryXML As String, ByRef blnProceed As Boolean, ByRef blnFurtherQueryAction As Boolean, Optional ByVal blnSkipMaxIDCheck As Boolean = False) As List(Of ListItem)

        Dim objItems As List(Of Microsoft.SharePoint.Client.ListItem) = Nothing

        On Error GoTo ErrorHandler


        If blnAuthenticated = True Then

            Dim strList As String = ""
            If ListGUID <> "" Then
                strList = ListGUID
            Else
                strList = ListName
            End If

            objItems = objCSOM.GetListItems2(strList, ViewFields, strQueryXML, blnProceed, blnFurtherQueryAction, blnSkipMaxIDCheck)


        Else

        End If

        Return objItems

        Exit Function
ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.GrabListItems2")
        Exit Function

    End Function

    ''' <summary>
    ''' Both user calls delegate to cCSOM when authenticated, and return Nothing otherwise or on
    ''' error.
    ''' </summary>
    Public Function GetAllSharePointUsers() As IEnumerable(Of ListItem)
        On Error GoTo ErrorHandler

        If blnAuthenticated = True Then
            Return objCSOM.GetAllSharePointUsers()
        Else

        End If

        Exit Function

ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.GetAllSharePointUsers")

    End Function

    Public Function ImportUsersFromSharePoint() As IEnumerable(Of ListItem)
        On Error GoTo ErrorHandler

        If blnAuthenticated = True Then
            Return objCSOM.ImportUsersFromSharePoint()
        Else

        End If

        Exit Function

ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SharePointObject.ImportUsersFromSharePoint")
        Exit Function

    End Function
End Class
