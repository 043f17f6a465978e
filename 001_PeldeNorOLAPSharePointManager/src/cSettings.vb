''' <summary>
''' Keeps the license XML. ReadSettings loads the "linfo" setting and runs it through fncDecrypt
''' when it is not empty. WriteRegLicense keeps the XML in memory and stores it through fncEncrypt.
''' Errors are cleared and not reported.
''' </summary>
Public Class cSettings

	Public strLicenseXML As String


	Public Sub ReadSettings()

		On Error Resume Next

		strLicenseXML = ReadSettingFromRegistry("", "linfo", "")

		If strLicenseXML <> "" Then
			strLicenseXML = fncDecrypt(strLicenseXML)
		End If

		Err.Clear()
		Exit Sub

ErrorHandler:
		subGlobalErrorHandler(Err.Description, Err.Number, Erl, "ReadSettings")


	End Sub

	Public Sub WriteRegLicense(ByVal strXML As String)

		On Error Resume Next

		strLicenseXML = strXML
		WriteSettingToRegistry("", "linfo", fncEncrypt(strXML))

		Err.Clear()
		Exit Sub

ErrorHandler:
		subGlobalErrorHandler(Err.Description, Err.Number, Erl, "WriteRegLicense")

	End Sub


End Class
