' Plain stand-in for desktop programs that this machine does not have: Windows Explorer
' (explorer.exe /select,<file>), Adobe Reader (AcroRd32.exe <file>) and the desktop's URL opener
' (xdg-open <url>: Mono 6.x looks it up on the PATH for a URL but, by a fault of its own, never
' starts it: mono/mono#19836). It opens nothing: it writes the name it was
' started under and its arguments to standard output and, when HOST_STANDIN_LOG is set, appends
' the same line to that file, so a person or a test can see what the program asked the host to do.
Module HostStandIn

    Function Main(ByVal 引数() As String) As Integer
        ' The scripts named after the hosts pass the name they were started under.
        Dim 名前 As String = Environment.GetEnvironmentVariable("HOST_STANDIN_NAME")
        If String.IsNullOrEmpty(名前) Then 名前 = IO.Path.GetFileName(Environment.GetCommandLineArgs()(0))
        Dim 行 As String = 名前 & " " & String.Join(" ", 引数)
        Console.WriteLine(行)
        Dim ログ As String = Environment.GetEnvironmentVariable("HOST_STANDIN_LOG")
        If Not String.IsNullOrEmpty(ログ) Then
            IO.File.AppendAllText(ログ, 行 & vbLf)
        End If
        Return 0
    End Function

End Module
