''' <summary>
''' Stand-in for the desktop's opener (xdg-open), which this machine lacks: the Manager opens web
''' pages and its manual through it (mGenericFunctions.subExecute). It opens nothing; it records
''' each address or file it is asked to open as a line of the file named by PELDENOR_OPENER_LOG,
''' or of opened.log beside itself.
''' </summary>
Module Opener

    Function Main(ByVal args As String()) As Integer
        Dim strLog As String = Environment.GetEnvironmentVariable("PELDENOR_OPENER_LOG")
        If String.IsNullOrEmpty(strLog) Then
            strLog = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "opened.log")
        End If
        If args.Length = 0 Then Return 1
        IO.File.AppendAllText(strLog, Join(args, " ") & Environment.NewLine)
        Return 0
    End Function

End Module
