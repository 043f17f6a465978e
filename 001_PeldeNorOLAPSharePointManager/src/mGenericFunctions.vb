''' <summary>
''' The Manager's general helpers. fncClearEndSlash, fNZ and EncodeFolderPath are in modGlobal,
''' which both programs share.
''' </summary>
Public Module mGenericFunctions

    ''' <summary>
    ''' A random whole number from intLow to intHigh, both included.
    ''' </summary>
    Public Function GetRandom(ByVal intLow As Integer, ByVal intHigh As Integer) As Integer
        Randomize()
        Return CInt(Int((intHigh - intLow + 1) * Rnd() + intLow))
    End Function

    ''' <summary>
    ''' Opens strFile: a web page or file with the desktop's opener, or a program of the Manager's
    ''' folder named without ".exe" (the Statistics program) with strParams as its command line.
    ''' Under Mono such a program is run with mono.
    ''' </summary>
    Public Sub subExecute(ByVal strFile As String, Optional ByVal strParams As String = "")
        On Error GoTo L0

        Dim strExe As String = fncClearEndSlash(System.AppDomain.CurrentDomain.BaseDirectory) & System.IO.Path.DirectorySeparatorChar & strFile & ".exe"

        If System.IO.File.Exists(strExe) Then
            If Type.GetType("Mono.Runtime") IsNot Nothing Then
                ' Mono splits the arguments as a shell does, so they are quoted to keep their backslashes.
                Process.Start("mono", """" & strExe & """ """ & strParams & """")
            Else
                Process.Start(strExe, strParams)
            End If
        ElseIf Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' Mono's shell execute opens nothing here, so the desktop's opener is called by name.
            Process.Start(New ProcessStartInfo("xdg-open", """" & strFile & """") With {.UseShellExecute = False})
        Else
            Process.Start(New ProcessStartInfo(strFile, strParams) With {.UseShellExecute = True})
        End If

        Exit Sub
L0:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "mGenericFunctions.subExecute")
    End Sub

    ''' <summary>
    ''' Ends the program.
    ''' </summary>
    Public Sub subEnd()
        End
    End Sub

End Module
