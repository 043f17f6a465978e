' Wraps Windows registry access for the programs: the general functions turn a RegistryHive value
' into its root key, open the named subkey and then read, write or test it. The setting helpers
' build on them and always work under HKEY_CURRENT_USER, below the Software\PeldeNor\OSS path
' built by fncSettingKey. The field helpers add one more layer, turning a list path into a section
' name so that each list keeps its own "Fields" value. Reads report problems through an ErrInfo
' text, and writes report them through a Boolean result.
Imports Microsoft.Win32

Module mRegistry

    ''' <summary>
    ''' Returns True only after the value has been set. A hive with no Case below leaves ParentKey
    ''' Nothing, so the function skips the write and returns its default of False. Any exception,
    ''' such as being denied write access to LocalMachine, also gives False.
    ''' </summary>
    Public Function WriteToRegistry(ParentKeyHive As RegistryHive, SubKeyName As String, ValueName As String, Value As Object) As Boolean
        Dim AstCurrentCodeLineStepID As Integer = 10
        Dim ParentKey As RegistryKey
        Dim WriteKey As RegistryKey
        Dim ErrInfo As String

        AstCurrentCodeLineStepID = 20
        ErrInfo = ""
        AstCurrentCodeLineStepID = 30
        ParentKey = Nothing
        AstCurrentCodeLineStepID = 40

        AstCurrentCodeLineStepID = 50
        Try

            AstCurrentCodeLineStepID = 60
            ' Maps the enum to the matching static root key of Microsoft.Win32.Registry; only
            ' these six hives are handled.
            Select Case ParentKeyHive
                Case RegistryHive.ClassesRoot
                    AstCurrentCodeLineStepID = 70
                    ParentKey = Registry.ClassesRoot
                    AstCurrentCodeLineStepID = 80
                Case RegistryHive.CurrentConfig
                    AstCurrentCodeLineStepID = 90
                    ParentKey = Registry.CurrentConfig
                    AstCurrentCodeLineStepID = 100
                Case RegistryHive.CurrentUser
                    AstCurrentCodeLineStepID = 110
                    ParentKey = Registry.CurrentUser
                    AstCurrentCodeLineStepID = 120
                Case RegistryHive.LocalMachine
                    AstCurrentCodeLineStepID = 130
                    ParentKey = Registry.LocalMachine
                    AstCurrentCodeLineStepID = 140
                Case RegistryHive.PerformanceData
                    AstCurrentCodeLineStepID = 150
                    ParentKey = Registry.PerformanceData
                    AstCurrentCodeLineStepID = 160
                Case RegistryHive.Users
                    AstCurrentCodeLineStepID = 170
                    ParentKey = Registry.Users
                    AstCurrentCodeLineStepID = 180
            End Select

            AstCurrentCodeLineStepID = 190
            If Not ParentKey Is Nothing Then
                AstCurrentCodeLineStepID = 200


                ' Opens the key for writing, passing True, and gets Nothing when it does not
                ' exist. CreateSubKey then makes the whole path, including any missing parent
                ' keys.
                WriteKey = ParentKey.OpenSubKey(SubKeyName, True)
                AstCurrentCodeLineStepID = 210
                If WriteKey Is Nothing Then
                    AstCurrentCodeLineStepID = 220
                    WriteKey = ParentKey.CreateSubKey(SubKeyName)
                    AstCurrentCodeLineStepID = 230
                End If
                AstCurrentCodeLineStepID = 240
                ' SetValue picks the registry value kind from the runtime type of Value, so a
                ' String is stored as a string value.
                WriteKey.SetValue(ValueName, Value)
                WriteKey.Close()
                AstCurrentCodeLineStepID = 250

                WriteToRegistry = True
                AstCurrentCodeLineStepID = 260

            End If
            AstCurrentCodeLineStepID = 270

        Catch ex As Exception
            AstCurrentCodeLineStepID = 280
            WriteToRegistry = False
            AstCurrentCodeLineStepID = 290
        End Try
        AstCurrentCodeLineStepID = 300
        Return WriteToRegistry


    End Function
    ''' <summary>
    ''' Returns the value as text, or "" when the key or value is missing. ErrInfo returns the
    ''' exception message, or a "not found" note when the result is empty and no error was recorded.
    ''' </summary>
    Public Function ReadFromRegistry(Hive As RegistryHive, Key As String, ValueName As String, Optional ByRef ErrInfo As String = "") As String
        Dim VbKey As RegistryKey
        Dim AstCurrentCodeLineStepID As Integer = 10

        VbKey = Nothing
        AstCurrentCodeLineStepID = 20
        Dim VbSubKey As RegistryKey
        VbSubKey = Nothing
        AstCurrentCodeLineStepID = 30
        ReadFromRegistry = ""
        AstCurrentCodeLineStepID = 40
        ' A hive with no Case leaves VbKey Nothing. OpenSubKey then throws inside the inner Try,
        ' and the message ends up in ErrInfo.
        Select Case Hive

            Case RegistryHive.ClassesRoot
                AstCurrentCodeLineStepID = 50
                VbKey = Registry.ClassesRoot
                AstCurrentCodeLineStepID = 60
            Case RegistryHive.CurrentConfig
                AstCurrentCodeLineStepID = 70
                VbKey = Registry.CurrentConfig
                AstCurrentCodeLineStepID = 80
            Case RegistryHive.CurrentUser
                AstCurrentCodeLineStepID = 90
                VbKey = Registry.CurrentUser
                AstCurrentCodeLineStepID = 100
            Case RegistryHive.LocalMachine
                AstCurrentCodeLineStepID = 110
                VbKey = Registry.LocalMachine
                AstCurrentCodeLineStepID = 120
            Case RegistryHive.PerformanceData
                AstCurrentCodeLineStepID = 130
                VbKey = Registry.PerformanceData
                AstCurrentCodeLineStepID = 140
            Case RegistryHive.Users
                AstCurrentCodeLineStepID = 150
                VbKey = Registry.Users
                AstCurrentCodeLineStepID = 160
        End Select

        AstCurrentCodeLineStepID = 170
        Try
            Try

                AstCurrentCodeLineStepID = 180
                VbSubKey = VbKey.OpenSubKey(Key)
                AstCurrentCodeLineStepID = 190
                If Not VbSubKey Is Nothing Then
                    AstCurrentCodeLineStepID = 200
                    ' CStr(Nothing) gives "" when ValueName is absent. A numeric value is turned
                    ' into its text form.
                    ReadFromRegistry = CStr(VbSubKey.GetValue(ValueName))
                    VbSubKey.Close()
                    AstCurrentCodeLineStepID = 210
                End If
                AstCurrentCodeLineStepID = 220
            Catch ex As Exception
                AstCurrentCodeLineStepID = 230
                ErrInfo = ex.Message
                AstCurrentCodeLineStepID = 240
            End Try
        Finally
            AstCurrentCodeLineStepID = 250
            ' The test reads the incoming ErrInfo, so a caller passing a non-empty text does not
            ' get the note. A stored empty string is treated the same as a missing value.
            If ErrInfo = "" And ReadFromRegistry = "" Then
                AstCurrentCodeLineStepID = 260
                ErrInfo = "No value found for requested registry key"
                AstCurrentCodeLineStepID = 270
            End If
            AstCurrentCodeLineStepID = 280
        End Try
        AstCurrentCodeLineStepID = 290
        Return ReadFromRegistry
    End Function

    ''' <summary>
    ''' Opens the key read-only and closes it at once. There is no Try here, so an unhandled hive
    ''' (MainKey Nothing) or an access error throws to the caller instead of returning False.
    ''' </summary>
    Public Function KeyExists(Hive As RegistryHive, Key As String) As Boolean
        Dim MainKey As RegistryKey = Nothing
        Dim SubKey As RegistryKey = Nothing
        Dim value As String = ""
        Select Case Hive
            Case RegistryHive.ClassesRoot
                MainKey = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig
                MainKey = Registry.CurrentConfig
            Case RegistryHive.CurrentUser
                MainKey = Registry.CurrentUser
            Case RegistryHive.LocalMachine
                MainKey = Registry.LocalMachine
            Case RegistryHive.PerformanceData
                MainKey = Registry.PerformanceData
            Case RegistryHive.Users
                MainKey = Registry.Users
        End Select


        SubKey = MainKey.OpenSubKey(Key)
        If Not SubKey Is Nothing Then
            SubKey.Close()
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Reads a setting of the programs under HKCU Software\PeldeNor\OSS\&lt;section&gt; (the key itself
    ''' when the section is ""). A missing or empty value gives strDefault.
    ''' </summary>
    Public Function ReadSettingFromRegistry(strSection As String, strName As String, strDefault As String) As String
        ' The "" literal fills the ByRef ErrInfo, so the error text is dropped. Any empty result,
        ' whether from a missing key, a missing value or an error, falls back to strDefault.
        Dim strValue As String = ReadFromRegistry(RegistryHive.CurrentUser, fncSettingKey(strSection), strName, "")
        If strValue = "" Then strValue = strDefault
        Return strValue
    End Function

    Public Function WriteSettingToRegistry(strSection As String, strName As String, strValue As String) As Boolean
        ' Creates the key path on first use. Returns False when the write fails.
        Return WriteToRegistry(RegistryHive.CurrentUser, fncSettingKey(strSection), strName, strValue)
    End Function

    Private Function fncSettingKey(strSection As String) As String
        ' Example: section "" gives "Software\PeldeNor\OSS", and "Lists" gives
        ' "Software\PeldeNor\OSS\Lists".
        If strSection = "" Then Return "Software\PeldeNor\OSS"
        Return "Software\PeldeNor\OSS\" & strSection
    End Function

    ''' <summary>
    ''' The field choice of a list (cSharePointFields.ToStringRecord) is value "Fields" under
    ''' Software\PeldeNor\OSS\&lt;EncodeFolderPath of the list's path&gt;, where the Statistics program reads it.
    ''' </summary>
    Public Function ReadFieldsFromRegistry(strListPath As String) As String
        ' The empty default means "" comes back both when no choice has been stored and when the
        ' read fails.
        Return ReadSettingFromRegistry(EncodeFolderPath(strListPath), "Fields", "")
    End Function

    Public Function WriteFieldsToRegistry(strListPath As String, strFields As String) As Boolean
        ' Stores strFields as a string value under the same key that ReadFieldsFromRegistry reads,
        ' creating the key if needed.
        Return WriteSettingToRegistry(EncodeFolderPath(strListPath), "Fields", strFields)
    End Function

End Module
