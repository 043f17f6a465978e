Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The trial and registration state, worked out at start (subCheckLicense) from the registry.
''' </summary>
Public Module mLicense

    ''' <summary>
    ''' True while the program may be used: registered, or within the trial.
    ''' </summary>
    Public blnEval As Boolean = False
    Public blnRegistered As Boolean = False
    Public intRemainingdays As Integer = 0

    Public Const TRIAL_DAYS As Integer = 30

    ''' <summary>
    ''' Reads the stored licence and the trial's first day; the first start writes today as the
    ''' first day. A first day later than today (a clock set back) ends the trial.
    ''' </summary>
    Public Sub subCheckLicense()
        On Error GoTo L0

        objSettings.ReadSettings()
        blnRegistered = fncIsValidLicense(objSettings.strLicenseXML)

        Dim strFirstDay As String = ReadSettingFromRegistry("", "tinfo", "")
        Dim dtFirstDay As Date = Today

        If strFirstDay = "" Then
            WriteSettingToRegistry("", "tinfo", fncEncrypt(dtFirstDay.ToString("yyyy-MM-dd")))
        ElseIf Not Date.TryParseExact(fncDecrypt(strFirstDay), "yyyy-MM-dd", Nothing, Globalization.DateTimeStyles.None, dtFirstDay) Then
            dtFirstDay = Date.MinValue
        End If

        intRemainingdays = 0
        If dtFirstDay <= Today Then
            intRemainingdays = Math.Max(0, TRIAL_DAYS - CInt(DateDiff(DateInterval.Day, dtFirstDay, Today)))
        End If

        blnEval = blnRegistered Or intRemainingdays > 0

        Exit Sub
L0:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "mLicense.subCheckLicense")
    End Sub

    ''' <summary>
    ''' Stores an entered licence and registers the program, if the licence is valid.
    ''' </summary>
    Public Function fncRegister(ByVal strLicense As String) As Boolean
        If Not fncIsValidLicense(strLicense) Then Return False

        objSettings.WriteRegLicense(strLicense)
        blnRegistered = True
        blnEval = True
        Return True
    End Function

    ''' <summary>
    ''' A licence is checked against the maker's licence service, which this build can't reach:
    ''' the stand-in accepts no licence at all, so the program runs only as a trial.
    ''' </summary>
    Public Function fncIsValidLicense(ByVal strLicense As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Encrypts a setting (AES, key made from the user's name) into base64 text.
    ''' </summary>
    Public Function fncEncrypt(ByVal strText As String) As String
        Using objAes As Aes = fncSettingCipher()
            Dim arrBytes As Byte() = Encoding.UTF8.GetBytes(strText)
            Return Convert.ToBase64String(objAes.CreateEncryptor().TransformFinalBlock(arrBytes, 0, arrBytes.Length))
        End Using
    End Function

    ''' <summary>
    ''' The reverse of fncEncrypt; text it did not make gives "".
    ''' </summary>
    Public Function fncDecrypt(ByVal strText As String) As String
        Try
            Using objAes As Aes = fncSettingCipher()
                Dim arrBytes As Byte() = Convert.FromBase64String(strText)
                Return Encoding.UTF8.GetString(objAes.CreateDecryptor().TransformFinalBlock(arrBytes, 0, arrBytes.Length))
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function fncSettingCipher() As Aes
        Dim objAes As Aes = Aes.Create()
        Using objSha As SHA256 = SHA256.Create()
            Dim arrHash As Byte() = objSha.ComputeHash(Encoding.UTF8.GetBytes("PeldeNor OSS " & Environment.UserName))
            objAes.Key = arrHash
            objAes.IV = arrHash.Take(16).ToArray()
        End Using
        Return objAes
    End Function

End Module
