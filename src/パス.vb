' Looks up two filesystem paths: the .NET Framework 4.0 directory for the running process's
' architecture, and the executable of the browser registered to open http links. The browser
' lookup reads the open command from the classes root, first for the http protocol and then for
' the htmlfile type. It returns an empty string when no command is found or when the command can't
' be parsed.
Imports Microsoft.Build.Utilities
Imports Microsoft.Win32

Public Class パス

    Public Shared ReadOnly Property Frameworkフォルダー As String
        Get
            Return ToolLocationHelper.GetPathToDotNetFramework(TargetDotNetFrameworkVersion.Version40, DotNetFrameworkArchitecture.Current)
        End Get
    End Property

    Public Shared ReadOnly Property 既定のブラウザー As String
        Get
            Dim パス As String = ""
            ' Any registry error, including denied access, is caught here, so callers get an empty
            ' string rather than an exception.
            Try
                Using cls As RegistryKey = Registry.ClassesRoot
                    If cls Is Nothing Then Return パス
                    Dim cmd As String = ""
                    Using sbk As RegistryKey = cls.OpenSubKey("http\shell\open\command")
                        If sbk IsNot Nothing Then cmd = sbk.既定値を読む()
                    End Using
                    If cmd = "" Then
                        Using sbk As RegistryKey = cls.OpenSubKey("htmlfile\shell\open\command")
                            If sbk IsNot Nothing Then cmd = sbk.既定値を読む()
                        End Using
                    End If
                    If cmd = "" Then Return パス
                    cmd = cmd.Trim()
                    If cmd.Length = 0 Then Return パス
                    ' A quoted command yields the text between the first two quotes, e.g.
                    ' "C:\App\b.exe" "%1" gives C:\App\b.exe, and an unclosed quote leaves the
                    ' result empty. An unquoted command yields the text up to its first space, or
                    ' the whole command if it has no space.
                    If cmd(0) = """"c Then
                        Dim n As Integer = cmd.IndexOf(""""c, 1)
                        If n <> -1 Then
                            パス = cmd.Substring(1, n - 1)
                        End If
                    Else
                        Dim n As Integer = cmd.IndexOf(" "c)
                        If n <> -1 Then
                            パス = cmd.Substring(0, n)
                        Else
                            パス = cmd
                        End If
                    End If
                    Return パス
                End Using
            Catch ex As Exception
                Return パス
            End Try
        End Get
    End Property

End Class
