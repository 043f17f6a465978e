''' <summary>
''' The Manager's shared state: the SharePoint connections, the saved settings and the paths of the
''' current export.
''' </summary>
Public Module mVariables

    ''' <summary>
    ''' The connection of the site tree (fMain.LoadSite, ExpandSite).
    ''' </summary>
    Public objSharePointNavigation As cSharePointConnection
    ''' <summary>
    ''' The connection of the open list, made once and then repointed (fMain.LoadSPList).
    ''' </summary>
    Public objSharePointList As cSharePointConnection

    ''' <summary>
    ''' The window layout; read at start, saved when fMain closes.
    ''' </summary>
    Public objUISettings As New cUISettings
    ''' <summary>
    ''' The licence text stored in the registry.
    ''' </summary>
    Public objSettings As New cSettings

    ''' <summary>
    ''' The Access file of the running export or statistics.
    ''' </summary>
    Public strFullAccessFilePath As String = ""
    ''' <summary>
    ''' The key of the list's saved field choice: the site URL without its end slash, "/", the list
    ''' name.
    ''' </summary>
    Public strFullRegistryPath As String = ""

    ''' <summary>
    ''' The list template asked for when a site is read; 0 takes every list.
    ''' </summary>
    Public intListType As Integer = 0

    ''' <summary>
    ''' Reads, at start, what fMain_Load shows: the bitness, the saved layout and the licence state.
    ''' </summary>
    Public Sub subReadSettings()
        Bit64App = IsCurrentAppRunningIn64Bit()
        objUISettings.ReadMainFormUIValues()
        subCheckLicense()
    End Sub

End Module
