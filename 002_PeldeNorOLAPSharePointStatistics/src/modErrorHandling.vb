''' <summary>
''' Shows error reports and opens prefilled Outlook messages. Error handlers pass a description, an
''' error number, an Erl value and a routine name to subGlobalErrorHandler. It adds the app version
''' and the OS and shows the text in a modal report form. subOpenEmail gets its Outlook object from
''' subGetOutlook, which caches it in oua for later calls. Each routine clears its own errors
''' instead of raising them to the caller.
''' </summary>
Module modErrorHandling

  ''' <summary>
  ''' Status text, which subGetOutlook sets before it tries to reach Outlook.
  ''' </summary>
  Public strErrorMessage As String

  ''' <summary>
  ''' Late-bound Outlook application object that subGetOutlook fills once and subOpenEmail then
  ''' uses; it stays set across calls.
  ''' </summary>
  Private oua As Object

  Public Sub subGlobalErrorHandler(ByVal strErrorDescription As String, ByVal intErrorNumber As Long, ByVal intErrorLine As Integer, ByVal strSubRoutine As String)
    Dim strError As String
    ' Read before On Error clears the caller's error.
    Dim strSource As String = Err.Source

    ' A failure while building or showing the report jumps to E1, which clears it and exits, so
    ' the handler never raises back into its caller.
    On Error GoTo E1
    Err.Clear()
    strError = "PeldeNor OLAP Statistics for Sharepoint: " & fncAppVersion() & vbCrLf
    strError &= ("At Line: " & intErrorLine & vbCrLf)
    strError &= ("In Function: " & strSubRoutine & vbCrLf)
    strError &= ("Source: " & strSource & vbCrLf)
    strError &= ("Exception Number: " & intErrorNumber & vbCrLf)
    strError &= ("Exception Description: " & strErrorDescription & vbCrLf)
    strError &= "OS:" & My.Computer.Info.OSVersion & " (" & My.Computer.Info.OSPlatform & ")" & vbCrLf & vbCrLf
    With frmErrorReport
      .lblBuild.Text = "Build " & fncAppVersion()
      .txtReport.Text = strError
      .ShowDialog()
    End With
E0:
    Exit Sub
E1:
    Err.Clear()
    Resume E0
  End Sub

  Public Sub subOpenEmail(strToSend As String)
    Dim objOutlook As Object

    On Error Resume Next

    subGetOutlook()

    ' With no Outlook object, nothing is shown and the given text is dropped.
    If Not (oua Is Nothing) Then
11180: objOutlook = oua.CreateItem(0)
11190: With objOutlook
11200:   .To = "errors@vendor.example"
11210:   .Subject = "Exception: PeldeNor OLAP Statistics for Sharepoint " & fncAppVersion()
11220:   .Body = strToSend
        On Error Resume Next
        .Save()
11230:   .Display()
        Err.Clear()
      End With
11250: objOutlook = Nothing
11270: If Err.Number <> 0 Then
11280:   MsgBox("Failed to send error email using MS Outlook!", MsgBoxStyle.Critical, "PeldeNor OLAP Statistics for Sharepoint")
      End If
    End If

    objOutlook = Nothing
  End Sub

  Public Function fncAppVersion() As String
    Return Application.ProductVersion
  End Function

  Public Sub subGetOutlook()

10:
    On Error Resume Next
20:
    strErrorMessage = "Attempting to start MS Outlook 2000 or later"
30:
    ' A cached object skips the whole search. Otherwise a running instance is tried first and then
    ' each versioned ProgID in turn. Each attempt runs only if the previous one left oua Nothing,
    ' because Resume Next turns a failed call into a fallthrough.
    If oua Is Nothing Then
40:   oua = GetObject(, "Outlook.Application")
50:   If oua Is Nothing Then
60:     oua = CreateObject("Outlook.Application.16")
70:     If oua Is Nothing Then
80:       oua = CreateObject("Outlook.Application.15")
90:       If oua Is Nothing Then
100:        oua = CreateObject("Outlook.Application.14")
110:        If oua Is Nothing Then
120:          oua = CreateObject("Outlook.Application.12")
130:          If oua Is Nothing Then
140:            oua = CreateObject("Outlook.Application.11")
150:            If oua Is Nothing Then
160:              oua = CreateObject("Outlook.Application.10")
170:              If oua Is Nothing Then
180:                oua = CreateObject("Outlook.Application.9")
190:                If oua Is Nothing Then
200:                  oua = CreateObject("Outlook.Application")
210:                  If oua Is Nothing Then
220:                  End If
230:                End If
240:              End If
250:            End If
260:          End If
270:        End If
280:      End If
290:    End If
300:  End If
310: End If
320:
    ' The last resort is the early-bound interop class. Once an object exists and has no active
    ' explorer, one is added on a default folder of the MAPI namespace if none exist, and the
    ' first explorer is activated.
    If oua Is Nothing Then
330:  On Error Resume Next
340:  oua = New Microsoft.Office.Interop.Outlook.Application
350: End If
360: If Not oua Is Nothing Then
370:  If oua.ActiveExplorer Is Nothing Then
380:    If (oua.Explorers.Count = 0) Then
390:      oua.Explorers.Add(oua.GetNamespace("MAPI").GetDefaultFolder(6))
400:    End If
410:    oua.Explorers.Item(1).Activate()
420:  End If
430:  Err.Clear()
440: End If
  End Sub

End Module
