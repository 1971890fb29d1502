' Stand-in for the TcpTeX server, the remote LaTeX host that TcpTeXLibrary's client talks to. The
' real server cannot be had; this plain console program does the same job with the TeX Live
' commands of the local run in LaTeX実行クラス (platex/uplatex then dvipdfmx, lualatex, xelatex).
'
' Usage: mono TcpTeXServer.exe PORT [PASSWORD]
'   Listens on 127.0.0.1:PORT only. PASSWORD, when given, is the shell-escape password: a request
'   whose shellpw equals it runs with -shell-escape; a request with another shellpw is refused; a
'   request without one runs without shell escape. With no PASSWORD configured, shell escape is
'   never granted and a shellpw sent by the client is ignored.
'
' Wire protocol: described once, at the top of stubs/TcpTeX/クライアントクラス.vb.

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace TcpTeXServer

    Public Module サーバー

        Private パスワード As String = Nothing

        Public Function Main(ByVal args As String()) As Integer
            Dim ポート番号 As Integer
            If args.Length < 1 OrElse Not Integer.TryParse(args(0), ポート番号) Then
                Console.Error.WriteLine("Usage: mono TcpTeXServer.exe PORT [PASSWORD]")
                Return 2
            End If
            If args.Length >= 2 AndAlso args(1) <> "" Then
                パスワード = args(1)
            End If

            Dim listener As New TcpListener(IPAddress.Loopback, ポート番号)
            listener.Start()
            Console.WriteLine("TcpTeXServer: listening on 127.0.0.1:{0}{1}", ポート番号, If(パスワード Is Nothing, "", " (shell escape with password)"))

            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                Dim th As New Thread(Sub() 要求を処理する(client))
                th.IsBackground = True
                th.Start()
            Loop
        End Function

        Private Sub 要求を処理する(ByVal client As TcpClient)
            Dim 作業フォルダ As String = Path.Combine(Path.GetTempPath(), "TcpTeX-" & Guid.NewGuid().ToString("N"))
            Try
                Using client
                    Using stream As NetworkStream = client.GetStream()
                        Dim reader As New BinaryReader(stream, New UTF8Encoding(False))
                        Dim 返信 As New 返信クラス(New BinaryWriter(stream, New UTF8Encoding(False)))
                        Try
                            Directory.CreateDirectory(作業フォルダ)
                            Dim オプション As String = ""
                            Dim TeXファイル名 As String = Nothing
                            Do
                                Dim 種類 As Char = ChrW(reader.ReadByte())
                                Dim 内容 As Byte() = reader.ReadBytes(reader.ReadInt32())
                                Select Case 種類
                                    Case "O"c
                                        オプション = Encoding.UTF8.GetString(内容)
                                    Case "T"c
                                        TeXファイル名 = ファイルを保存する(作業フォルダ, 内容)
                                    Case "U"c
                                        ファイルを保存する(作業フォルダ, 内容)
                                    Case "E"c
                                        Exit Do
                                End Select
                            Loop
                            Console.WriteLine("TcpTeXServer: {0} {1}", TeXファイル名, オプション)

                            If TeXファイル名 Is Nothing Then
                                返信.メッセージ("TeXファイルが送られていません。")
                            Else
                                実行する(作業フォルダ, TeXファイル名, オプション, 返信)
                            End If
                        Catch ex As Exception When Not TypeOf ex Is IOException
                            返信.メッセージ("サーバーでエラーが発生しました。" & vbCrLf & ex.Message)
                        End Try
                        返信.送る("E"c, New Byte() {})
                    End Using
                End Using
            Catch ex As Exception
                Console.Error.WriteLine("TcpTeXServer: " & ex.Message)
            Finally
                Try
                    If Directory.Exists(作業フォルダ) Then Directory.Delete(作業フォルダ, True)
                Catch ex As Exception
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' Writes a file payload into the working folder and returns its name. A name that would
        ''' land outside the folder is refused.
        ''' </summary>
        Private Function ファイルを保存する(ByVal 作業フォルダ As String, ByVal 内容 As Byte()) As String
            Dim 名前の長さ As Integer = BitConverter.ToInt32(内容, 0)
            Dim 名前 As String = Encoding.UTF8.GetString(内容, 4, 名前の長さ)
            Dim フルパス名 As String = Path.GetFullPath(Path.Combine(作業フォルダ, 名前.Replace("\"c, "/"c)))
            If Not フルパス名.StartsWith(作業フォルダ & Path.DirectorySeparatorChar) Then
                Throw New InvalidDataException(String.Format("""{0}"" は作業フォルダの外を指しています。", 名前))
            End If
            Directory.CreateDirectory(Path.GetDirectoryName(フルパス名))
            Using fs As New FileStream(フルパス名, FileMode.Create)
                fs.Write(内容, 4 + 名前の長さ, 内容.Length - 4 - 名前の長さ)
            End Using
            Return 名前
        End Function

        Private Sub 実行する(ByVal 作業フォルダ As String, ByVal TeXファイル名 As String, ByVal オプション As String, ByVal 返信 As 返信クラス)
            Dim 設定 As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each 項目 As String In オプション.Split(","c)
                Dim i As Integer = 項目.IndexOf("="c)
                If i > 0 Then 設定(項目.Substring(0, i).Trim()) = 項目.Substring(i + 1)
            Next

            Dim エンジン As String = If(設定.ContainsKey("engine"), 設定("engine").ToLower(), "platex")
            If Not {"platex", "uplatex", "lualatex", "xelatex"}.Contains(エンジン) Then
                返信.メッセージ(String.Format("エンジン ""{0}"" はこのサーバーでは使えません。", エンジン))
                Return
            End If
            Dim DVIを経由するか As Boolean = (エンジン = "platex" OrElse エンジン = "uplatex")

            Dim 回数 As Integer = 1
            If 設定.ContainsKey("repeat") AndAlso Not (Integer.TryParse(設定("repeat"), 回数) AndAlso 1 <= 回数 AndAlso 回数 <= 5) Then
                返信.メッセージ("repeatの指定は1以上5以下の整数にしてください。")
                Return
            End If

            Dim シェルエスケープ As Boolean = False
            If パスワード IsNot Nothing AndAlso 設定.ContainsKey("shellpw") Then
                If 設定("shellpw") <> パスワード Then
                    返信.メッセージ("パスワードが違います。実行を中止しました。")
                    Return
                End If
                シェルエスケープ = True
            End If

            Dim 警告を含めるか As Boolean = 設定.ContainsKey("warning") AndAlso 設定("warning") = "1"

            ' Only pLaTeX and upLaTeX take -kanji; their log file is then written in that code.
            ' TeX Live writes the console in the locale's code, UTF-8 here, whatever -kanji says.
            Dim 出力の文字コード As Encoding = New UTF8Encoding(False)
            Dim ログの文字コード As Encoding = 出力の文字コード
            Dim 引数 As String = "-interaction=nonstopmode "
            If DVIを経由するか AndAlso 設定.ContainsKey("kanji") Then
                引数 &= "-kanji=" & 設定("kanji") & " "
                ログの文字コード = 文字コード(設定("kanji"))
            End If
            If シェルエスケープ Then 引数 &= "-shell-escape "
            引数 &= """" & TeXファイル名 & """"

            Dim ベース名 As String = Path.Combine(作業フォルダ, Path.GetFileNameWithoutExtension(TeXファイル名))
            Dim 成功したか As Boolean = True
            For i As Integer = 1 To 回数
                返信.メッセージ(String.Format("LaTeXのコンパイルを開始しました。({0}/{1})", i, 回数))
                Dim 終了コード As Integer = プロセスを実行する(作業フォルダ, エンジン, 引数, 出力の文字コード, 警告を含めるか, 返信)
                If 終了コード <> 0 Then
                    返信.メッセージ(If(終了コード < 0, "", "LaTeXのコンパイルに失敗しました。"))
                    成功したか = False
                    Exit For
                End If
            Next

            If 成功したか AndAlso DVIを経由するか Then
                If File.Exists(ベース名 & ".dvi") Then
                    返信.メッセージ("PDFのビルドを開始しました。")
                    プロセスを実行する(作業フォルダ, "dvipdfmx", String.Format("-o ""{0}.pdf"" ""{0}.dvi""", Path.GetFileName(ベース名)), New UTF8Encoding(False), True, 返信)
                Else
                    返信.メッセージ("DVIの作成に失敗しました。")
                End If
            End If

            If File.Exists(ベース名 & ".log") Then
                返信.送る("L"c, Encoding.UTF8.GetBytes(ログの文字コード.GetString(File.ReadAllBytes(ベース名 & ".log"))))
            End If

            If 成功したか AndAlso File.Exists(ベース名 & ".pdf") Then
                返信.メッセージ("PDFを作成しました。")
                返信.送る("P"c, File.ReadAllBytes(ベース名 & ".pdf"))
            Else
                返信.メッセージ("PDFは作成されませんでした。")
            End If
        End Sub

        ''' <summary>
        ''' Runs one command in the working folder and sends its output and error lines as
        ''' messages; lines with "Warning:" only when they are wanted. Returns the exit code, or -1
        ''' when the command could not be started.
        ''' </summary>
        Private Function プロセスを実行する(ByVal 作業フォルダ As String, ByVal 命令 As String, ByVal 引数 As String, ByVal 出力の文字コード As Encoding, ByVal 警告を含めるか As Boolean, ByVal 返信 As 返信クラス) As Integer
            Dim 行を送る As DataReceivedEventHandler =
                Sub(sender, e)
                    If e.Data IsNot Nothing AndAlso (警告を含めるか OrElse Not e.Data.Contains("Warning:")) Then
                        返信.メッセージ(e.Data)
                    End If
                End Sub
            Using p As New Process()
                p.StartInfo.WorkingDirectory = 作業フォルダ
                p.StartInfo.FileName = 命令
                p.StartInfo.Arguments = 引数
                p.StartInfo.UseShellExecute = False
                p.StartInfo.RedirectStandardInput = True
                p.StartInfo.RedirectStandardOutput = True
                p.StartInfo.RedirectStandardError = True
                p.StartInfo.StandardOutputEncoding = 出力の文字コード
                p.StartInfo.StandardErrorEncoding = 出力の文字コード
                AddHandler p.OutputDataReceived, 行を送る
                AddHandler p.ErrorDataReceived, 行を送る
                Try
                    p.Start()
                Catch ex As Exception
                    返信.メッセージ(String.Format("""{0}"" のプロセスを起動できません。", 命令) & vbCrLf & ex.Message)
                    Return -1
                End Try
                p.StandardInput.Close()
                p.BeginOutputReadLine()
                p.BeginErrorReadLine()
                p.WaitForExit()
                Return p.ExitCode
            End Using
        End Function

        ''' <summary>
        ''' The encoding a -kanji name stands for; UTF-8 for utf8 and for names this runtime lacks.
        ''' </summary>
        Private Function 文字コード(ByVal kanji名 As String) As Encoding
            Try
                Select Case kanji名.ToLower()
                    Case "sjis" : Return Encoding.GetEncoding(932)
                    Case "euc" : Return Encoding.GetEncoding(51932)
                    Case "jis" : Return Encoding.GetEncoding(50220)
                End Select
            Catch ex As Exception
            End Try
            Return New UTF8Encoding(False)
        End Function

        ''' <summary>
        ''' Writes reply frames; output and error lines arrive on two threads, so each frame is
        ''' written whole under a lock.
        ''' </summary>
        Private Class 返信クラス
            Private ReadOnly writer As BinaryWriter

            Public Sub New(ByVal writer As BinaryWriter)
                Me.writer = writer
            End Sub

            Public Sub メッセージ(ByVal 内容 As String)
                If 内容 <> "" Then 送る("M"c, Encoding.UTF8.GetBytes(内容))
            End Sub

            Public Sub 送る(ByVal 種類 As Char, ByVal 内容 As Byte())
                SyncLock writer
                    writer.Write(CByte(AscW(種類)))
                    writer.Write(内容.Length)
                    writer.Write(内容)
                    writer.Flush()
                End SyncLock
            End Sub
        End Class

    End Module

End Namespace
