''' <summary>
''' Resolves Windows special folder paths through the shell's SHGetFolderPath API. The CSIDL folder
''' ids, and the flag bits that may be Or-ed onto them, appear both as loose constants and as enums.
''' enuCSIDL holds every named id plus the flags, and enuCSIDLPhysical and enuCSIDLVirtual split
''' those ids between them. Only the physical enum carries the flags, and it is the type the path
''' functions take. GetSpecialFolderPath calls the API into a fixed buffer and trims the result, and
''' CreateSpecialFolderPath adds the create flag before delegating to it.
''' </summary>
Module modGetDefaultFolders

  ''' <summary>
  ''' Folder ids from the Windows CSIDL set, passed as nFolder to SHGetFolderPath.
  ''' </summary>
  Public Const kCSIDL_DESKTOP = &H0

  Public Const kCSIDL_INTERNET = &H1
  Public Const kCSIDL_PROGRAMS = &H2
  Public Const kCSIDL_CONTROLS = &H3
  Public Const kCSIDL_PRINTERS = &H4
  Public Const kCSIDL_PERSONAL = &H5
  Public Const kCSIDL_FAVORITES = &H6
  Public Const kCSIDL_STARTUP = &H7
  Public Const kCSIDL_RECENT = &H8
  Public Const kCSIDL_SENDTO = &H9
  Public Const kCSIDL_BITBUCKET = &HA
  Public Const kCSIDL_STARTMENU = &HB
  Public Const kCSIDL_MYDOCUMENTS = &HC
  Public Const kCSIDL_MYMUSIC = &HD
  Public Const kCSIDL_MYVIDEO = &HE
  ''' <summary>
  ''' Constants named only by their hex value fill gaps in the id sequence; none of the enums below
  ''' has a member for these values.
  ''' </summary>
  Public Const kCSIDL_0000000F = &HF
  Public Const kCSIDL_DESKTOPDIRECTORY = &H10
  Public Const kCSIDL_DRIVES = &H11
  Public Const kCSIDL_NETWORK = &H12
  Public Const kCSIDL_NETHOOD = &H13
  Public Const kCSIDL_FONTS = &H14
  Public Const kCSIDL_TEMPLATES = &H15
  Public Const kCSIDL_COMMON_STARTMENU = &H16
  Public Const kCSIDL_COMMON_PROGRAMS = &H17
  Public Const kCSIDL_COMMON_STARTUP = &H18
  Public Const kCSIDL_COMMON_DESKTOPDIRECTORY = &H19
  Public Const kCSIDL_APPDATA = &H1A
  Public Const kCSIDL_PRINTHOOD = &H1B
  Public Const kCSIDL_LOCAL_APPDATA = &H1C
  Public Const kCSIDL_ALTSTARTUP = &H1D
  Public Const kCSIDL_COMMON_ALTSTARTUP = &H1E
  Public Const kCSIDL_COMMON_FAVORITES = &H1F
  Public Const kCSIDL_INTERNET_CACHE = &H20
  Public Const kCSIDL_COOKIES = &H21
  Public Const kCSIDL_HISTORY = &H22
  Public Const kCSIDL_COMMON_APPDATA = &H23
  Public Const kCSIDL_WINDOWS = &H24
  Public Const kCSIDL_SYSTEM = &H25
  Public Const kCSIDL_PROGRAM_FILES = &H26
  Public Const kCSIDL_MYPICTURES = &H27
  Public Const kCSIDL_PROFILE = &H28
  Public Const kCSIDL_SYSTEMX86 = &H29
  Public Const kCSIDL_PROGRAM_FILESX86 = &H2A
  Public Const kCSIDL_PROGRAM_FILES_COMMON = &H2B
  Public Const kCSIDL_PROGRAM_FILES_COMMONX86 = &H2C
  Public Const kCSIDL_COMMON_TEMPLATES = &H2D
  Public Const kCSIDL_COMMON_DOCUMENTS = &H2E
  Public Const kCSIDL_COMMON_ADMINTOOLS = &H2F
  Public Const kCSIDL_ADMINTOOLS = &H30
  Public Const kCSIDL_CONNECTIONS = &H31
  Public Const kCSIDL_00000032 = &H32
  Public Const kCSIDL_00000033 = &H33
  Public Const kCSIDL_00000034 = &H34
  Public Const kCSIDL_COMMON_MUSIC = &H35
  Public Const kCSIDL_COMMON_PICTURES = &H36
  Public Const kCSIDL_COMMON_VIDEO = &H37
  Public Const kCSIDL_RESOURCES = &H38
  Public Const kCSIDL_RESOURCES_LOCALIZED = &H39
  Public Const kCSIDL_COMMON_OEM_LINKS = &H3A
  Public Const kCSIDL_CDBURN_AREA = &H3B
  Public Const kCSIDL_0000003C = &H3C
  Public Const kCSIDL_COMPUTERSNEARME = &H3D
  Public Const kCSIDL_PROFILES = &H3E
  Public Const kCSIDL_0000003F = &H3F

  ''' <summary>
  ''' Flag bits sit in the high byte, above every folder id (the largest is &amp;H3F), so a flag
  ''' Or-ed onto an id never changes the id. kKF_FLAG_MASK (&amp;HFF00) selects just the flag part.
  ''' </summary>
  Public Const kKF_FLAG_SIMPLE_IDLIST = &H100
  Public Const kKF_FLAG_NOT_PARENT_RELATIVE = &H200
  Public Const kKF_FLAG_DEFAULT_PATH = &H400
  Public Const kKF_FLAG_INIT = &H800
  Public Const kKF_FLAG_NO_ALIAS = &H1000
  Public Const kKF_FLAG_DONT_UNEXPAND = &H2000
  Public Const kKF_FLAG_DONT_VERIFY = &H4000
  Public Const kKF_FLAG_CREATE = &H8000
  Public Const kKF_FLAG_MASK = &HFF00

  ''' <summary>
  ''' Folder ids and flag bits share one type so they can be combined. For example, Personal
  ''' (&amp;H5) Or FlagCreate (&amp;H8000) gives &amp;H8005; And FlagMask recovers &amp;H8000, and
  ''' And &amp;HFF recovers &amp;H5.
  ''' </summary>
  Public Enum enuCSIDL
    Desktop = &H0
    Internet = &H1
    Programs = &H2
    Controls = &H3
    Printers = &H4
    Personal = &H5
    Favorites = &H6
    Startup = &H7
    Recent = &H8
    SendTo = &H9
    BitBucket = &HA
    StartMenu = &HB
    MyDocuments = &HC
    MyMusic = &HD
    MyVideo = &HE
    DesktopDirectory = &H10
    Drives = &H11
    Network = &H12
    Nethood = &H13
    Fonts = &H14
    Templates = &H15
    CommonStartMenu = &H16
    CommonPrograms = &H17
    CommonStartup = &H18
    CommonDesktopDirectory = &H19
    AppData = &H1A
    Printhood = &H1B
    LocalAppdata = &H1C
    AltStartup = &H1D
    CommonAltStartup = &H1E
    CommonFavorites = &H1F
    InternetCache = &H20
    Cookies = &H21
    History = &H22
    CommonAppData = &H23
    Windows = &H24
    System = &H25
    ProgramFiles = &H26
    MyPictures = &H27
    Profile = &H28
    SystemX86 = &H29
    ProgramFilesX86 = &H2A
    CommonProgramFiles = &H2B
    CommonProgramFilesX86 = &H2C
    CommonTemplates = &H2D
    CommonDocuments = &H2E
    CommonAdminTools = &H2F
    AdminTools = &H30
    Connections = &H31
    CommonMusic = &H35
    CommonPictures = &H36
    CommonVideo = &H37
    Resources = &H38
    ResourcesLocalized = &H39
    CommonOEMLinks = &H3A
    CDburnArea = &H3B
    ComputersNearMe = &H3D
    Profiles = &H3E

    FlagSimpleIDList = &H100
    FlagNotParentRelative = &H200
    FlagDefaultPath = &H400
    FlagInit = &H800
    FlagNoAlias = &H1000
    FlagDontExpand = &H2000
    FlagDontVerify = &H4000
    FlagCreate = &H8000
    FlagMask = &HFF00
  End Enum

  ''' <summary>
  ''' Lists by name every enuCSIDL id that is not in enuCSIDLVirtual, plus the same flag bits;
  ''' GetSpecialFolderPath and CreateSpecialFolderPath take this type.
  ''' </summary>
  Public Enum enuCSIDLPhysical
    AdminTools = &H30
    AltStartup = &H1D
    AppData = &H1A
    CDBurnArea = &H3B
    CommonAdminTools = &H2F
    CommonAltStartup = &H1E
    CommonAppData = &H23
    CommonDesktopDirectory = &H19
    CommonDocuments = &H2E
    CommonFavorites = &H1F
    CommonMusic = &H35
    CommonPictures = &H36
    CommonPrograms = &H17
    CommonProgramFiles = &H2B
    CommonProgramFilesX86 = &H2C
    CommonStartMenu = &H16
    CommonStartup = &H18
    CommonTemplates = &H2D
    CommonVideo = &H37
    Cookies = &H21
    Desktop = &H0
    DesktopDirectory = &H10
    Favorites = &H6
    Fonts = &H14
    History = &H22
    InternetCache = &H20
    LocalAppdata = &H1C
    MyDocuments = &HC
    MyMusic = &HD
    MyPictures = &H27
    MyVideo = &HE
    Nethood = &H13
    Personal = &H5
    Printhood = &H1B
    Profile = &H28
    Profiles = &H3E
    Programs = &H2
    ProgramFiles = &H26
    ProgramFilesX86 = &H2A
    Recent = &H8
    Resources = &H38
    ResourcesLocalized = &H39
    SendTo = &H9
    StartMenu = &HB
    Startup = &H7
    System = &H25
    SystemX86 = &H29
    Templates = &H15
    Windows = &H24

    FlagSimpleIDList = &H100
    FlagNotParentRelative = &H200
    FlagDefaultPath = &H400
    FlagInit = &H800
    FlagNoAlias = &H1000
    FlagDontExpand = &H2000
    FlagDontVerify = &H4000
    FlagCreate = &H8000
    FlagMask = &HFF00
  End Enum

  ''' <summary>
  ''' The remaining ids of enuCSIDL. No function in this module accepts this type, and it has no
  ''' flag members.
  ''' </summary>
  Public Enum enuCSIDLVirtual
    BitBucket = &HA
    CommonOEMLinks = &H3A
    ComputersNearMe = &H3D
    Connections = &H31
    Controls = &H3
    Drives = &H11
    Internet = &H1
    Network = &H12
    Printers = &H4
  End Enum

  ''' <summary>
  ''' The flag bits alone, with the same values as the kKF_FLAG constants.
  ''' </summary>
  Public Enum enuCSIDLFlags
    DefaultPath = &H400
    SimpleIDList = &H100
    NotParentRelative = &H200
    Init = &H800
    NoAlias = &H1000
    DontExpand = &H2000
    DontVerify = &H4000
    Create = &H8000
    Mask = &HFF00
  End Enum

  ''' <summary>
  ''' Binds the ANSI SHGetFolderPathA entry point. The return value is an HRESULT, where zero means
  ''' success, and the path is written into the string passed as lpszPath.
  ''' </summary>
  Public Declare Function SHELL32_GetFolderPath Lib "shell32.dll" Alias "SHGetFolderPathA" (ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByVal hToken As Integer, ByVal dwFlags As Integer, ByRef lpszPath As String) As Integer

  ''' <summary>
  ''' Adds FlagCreate so the shell also creates the folder when it is missing. For example, AppData
  ''' (&amp;H1A) becomes &amp;H801A before GetSpecialFolderPath is called.
  ''' </summary>
  Public Function CreateSpecialFolderPath(ByVal aSpecialFolder As enuCSIDLPhysical) As String
    Return GetSpecialFolderPath(aSpecialFolder Or enuCSIDLPhysical.FlagCreate)
  End Function

  Public Function GetSpecialFolderPath(ByVal aSpecialFolder As enuCSIDLPhysical) As String
    ' 260 spaces give the API room for a full MAX_PATH path.
    Dim aPath As String = Space(260)
    Dim aErrorCode As Integer

    aErrorCode = SHELL32_GetFolderPath(Nothing, aSpecialFolder, Nothing, Nothing, aPath)
    ' Any non-zero HRESULT converts to True here, so every failure returns an empty string.
    If aErrorCode Then Return ""
    ' The API ends the path with a NUL inside the padded buffer, and aErrorCode is reused to hold
    ' its position. For example, "C:\Data" puts the NUL at position 8, and Left keeps 7
    ' characters. With no NUL, the whole 260-character buffer is returned.
    aErrorCode = InStr(aPath, Chr(0))
    If aErrorCode > 0 Then Return Left(aPath, aErrorCode - 1) Else Return aPath
  End Function

End Module
