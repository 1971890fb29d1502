' Runs external tools for an edited document and works out text encodings. LaTeX runs either
' through a remote server client or in a local process, while the compile-and-run and script
' runners always use local processes. Each local run starts a background thread that receives a
' small argument object. That thread calls 開始を通知する first, reports progress through メッセージを通知する, and
' calls 終了を通知する in a Finally block, so every Return inside the Try still signals completion.
' 文字コードクラス holds a fixed set of encodings and maps kanji option names to them. It guesses a byte
' array's encoding from a BOM, then from byte-pattern counts, then from the configured default.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace 文書


    ''' <summary>
    ''' LaTeX runner. It either sends the job with a comma-separated option string to a TeX server,
    ''' or runs the engine locally and then converts DVI to PDF when the engine produces DVI.
    ''' </summary>
    Public Class LaTeX実行クラス
        Inherits 実行クラス

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Chooses the remote or local path from the flag. Only the remote path uses the document
        ''' text, because it scans the text for %#upload and %#repeat directives.
        ''' </summary>
        Public Overrides Sub 実行する(ByVal 実行モード As TextEditor.文書.実行モードクラス, ByVal TeXファイルのフルパス名 As String, ByVal 文字コード As TextEditor.文書.文字コードクラス, ByVal テキスト As String, ByVal リモートで実行するか As Boolean)
            If リモートで実行するか Then
                リモートで実行する(実行モード, TeXファイルのフルパス名, 文字コード, テキスト)
            Else
                ローカルで実行する(実行モード, TeXファイルのフルパス名, 文字コード)
            End If
        End Sub


#Region "リモートで実行"

        ''' <summary>
        ''' サーバーに接続し、TeXを実行する。
        ''' </summary>
        ''' <param name="実行モード"></param>
        ''' <param name="TeXファイルのフルパス名"></param>
        ''' <remarks></remarks>
        Private Sub リモートで実行する(
                ByVal 実行モード As TextEditor.文書.実行モードクラス,
                ByVal TeXファイルのフルパス名 As String,
                ByVal 文字コード As TextEditor.文書.文字コードクラス,
                ByVal テキスト As String)

            ' オプションの作成
            Dim [option] As New StringBuilder()

            ' エンジン名
            [option].AppendFormat("engine={0},", 実行モード.表示名)

            ' 文字コード
            If 設定クラス.データ.kanjiにファイルの文字コードを指定するか Then
                ' kanji名 is Nothing for the UTF-16 and UTF-32 entries, so no kanji option is sent
                ' for those encodings even when the setting is on.
                If Not (文字コード.kanji名 Is Nothing) Then
                    [option].AppendFormat("kanji={0},", 文字コード.kanji名)
                End If
            End If

            ' 追加アップロード
            For Each mc As Match In Regex.Matches(テキスト, "%#upload\s+""(?<value>[^,]+?)""")
                ' Each %#upload "name" directive in the text adds one upload entry. The pattern
                ' excludes commas because a comma would split the option string; for example,
                ' %#upload "fig.eps" yields upload=fig.eps,.
                Dim アップロードするファイル名 As String = mc.Groups("value").Value
                ' The upload name is resolved relative to the TeX file's folder, so a name like
                ' img/a.png is checked beside the source file.
                Dim フルパス名 As String = Path.Combine(Path.GetDirectoryName(TeXファイルのフルパス名), アップロードするファイル名)
                If File.Exists(フルパス名) Then
                    [option].AppendFormat("upload={0},", アップロードするファイル名)
                Else
                    メッセージを通知する(String.Format("""{0}"" は存在しません。", アップロードするファイル名))
                    終了を通知する()
                    ' There is no Finally on this path, so 終了を通知する was called explicitly just
                    ' above; the job is abandoned before any connection is made.
                    Return
                End If
            Next

            ' 繰り返し実行回数
            Dim m As System.Text.RegularExpressions.Match = Regex.Match(テキスト, "%#repeat\s+(?<value>\d+?)\s")
            ' Only the first %#repeat directive counts, and the number must be followed by
            ' whitespace; for example, "%#repeat 3" followed by a newline gives 3, but "%#repeat
            ' 3" at the very end of the text does not match.
            If m.Success Then
                Dim n As Integer = CInt(m.Groups("value").Value)
                ' Values outside 1..5 stop the run with a message. For example, %#repeat 0 or
                ' %#repeat 6 is rejected, and nothing is sent.
                If (n < 1 OrElse n > 5) Then
                    メッセージを通知する("repeatの指定は1以上5以下の整数にしてください。")
                    終了を通知する()
                    Return
                Else
                    ' A valid count becomes, for example, repeat=2, in the option string.
                    [option].AppendFormat("repeat={0},", n)
                End If
            End If

            ' パスワード
            Dim パスワード As String = 設定クラス.データ.パスワード
            ' The password is sent only when it is non-blank and contains no comma, since a comma
            ' would break the comma-separated option format.
            If Not String.IsNullOrWhiteSpace(パスワード) AndAlso Not パスワード.Contains(",") Then
                [option].AppendFormat("shellpw={0},", パスワード)
            End If

            ' 警告を含めるかどうか
            If 設定クラス.データ.メッセージに警告を含めるか Then
                ' Some warning entry is always appended, so the server receives an explicit 1 or 0
                ' either way.
                [option].AppendFormat("warning=1,")
            Else
                [option].AppendFormat("warning=0,")
            End If

            ' サーバーに接続
            Dim client As New TcpTeXLibrary.クライアントクラス(AddressOf 開始を通知する, AddressOf メッセージを通知する, AddressOf 終了を通知する, AddressOf ログを通知する)

            ' TeX用サーバーに接続し、そこでTeXを実行する
            Dim server As String = 設定クラス.データ.サーバーのアドレス
            ' By this point the option string looks like "engine=<mode display
            ' name>,repeat=2,warning=0,", including its trailing comma.
            Dim port As Integer = 設定クラス.データ.サーバーのポート番号
            ' The four callbacks passed to the client constructor are how the remote run reports
            ' start, messages, end and log output back to this class.
            client.実行する(server, port, TeXファイルのフルパス名, [option].ToString)

        End Sub

        ''' <summary>
        ''' 終了を通知する
        ''' </summary>
        ''' <param name="受信したPDFファイルのフルパス名"></param>
        ''' <remarks></remarks>
        Protected Overloads Sub 終了を通知する(ByVal 受信したPDFファイルのフルパス名 As String)
            終了を通知する()
        End Sub

#End Region

#Region "ローカルで実行"

        ''' <summary>
        ''' 新しいスレッドを立て，そのスレッド上でTeXを実行する．
        ''' </summary>
        ''' <param name="実行モード"></param>
        ''' <param name="TeXファイルのフルパス名"></param>
        ''' <remarks></remarks>
        Private Sub ローカルで実行する(ByVal 実行モード As TextEditor.文書.実行モードクラス, ByVal TeXファイルのフルパス名 As String, ByVal 文字コード As TextEditor.文書.文字コードクラス)
            ' A background thread keeps the editor responsive and does not keep the process alive
            ' if the application exits during a compile.
            Dim th As New System.Threading.Thread(AddressOf 別スレッドで実行する)
            th.IsBackground = True

            ' Thread.Start accepts a single Object, so the command, path and encoding are bundled
            ' into one argument instance.
            Dim ThreadArgument As New スレッド引数クラス
            ThreadArgument.コマンド = 実行モード.コマンド
            ThreadArgument.TeXファイルのフルパス名 = TeXファイルのフルパス名
            ThreadArgument.文字コード = 文字コード

            th.Start(ThreadArgument)
        End Sub

        ''' <summary>
        ''' エディタの本体とは別のスレッドでTeXのコンパイルを行う．
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <remarks></remarks>
        Private Sub 別スレッドで実行する(ByVal obj As Object)
            開始を通知する()

            Try
                ' Paths are derived from the source path. For example, C:\doc\a.tex gives
                ' C:\doc\a.dvi and C:\doc\a.pdf, with C:\doc as the working folder.
                Dim ThreadArgument As スレッド引数クラス = DirectCast(obj, スレッド引数クラス)
                Dim TeXファイルのフルパス名 As String = ThreadArgument.TeXファイルのフルパス名
                Dim DVIファイルのフルパス名 As String = Path.ChangeExtension(TeXファイルのフルパス名, ".dvi")
                Dim PDFファイルのフルパス名 As String = Path.ChangeExtension(TeXファイルのフルパス名, ".pdf")
                Dim 作業フォルダ As String = Path.GetDirectoryName(TeXファイルのフルパス名)

                Dim 命令 As String = ThreadArgument.コマンド.命令
                ' Backslashes become forward slashes before the command's argument template is
                ' expanded, so C:\doc\a.tex is passed as C:/doc/a.tex.
                Dim 引数 As String = ThreadArgument.コマンド.引数.パスを展開する(TeXファイルのフルパス名.Replace("\"c, "/"c))
                ' Starts with the command's own output encoding; the pLaTeX and upLaTeX branch
                ' below may replace it.
                Dim 出力の文字コード As 文字コードクラス = ThreadArgument.コマンド.出力の文字コード


                ' Only pLaTeX and upLaTeX take a -kanji option; other engines keep their arguments
                ' and output encoding unchanged.
                If TypeOf ThreadArgument.コマンド Is pLaTeXコマンドクラス OrElse TypeOf ThreadArgument.コマンド Is upLaTeXコマンドクラス Then
                    If 設定クラス.データ.kanjiにファイルの文字コードを指定するか Then
                        ' An existing -kanji value is overwritten; otherwise -kanji is inserted
                        ' after the leading options. For example, "-interaction=nonstopmode a.tex"
                        ' with a Shift_JIS file becomes "-interaction=nonstopmode -kanji=sjis
                        ' a.tex". The console output is then decoded with the same encoding passed
                        ' to -kanji.
                        If Regex.IsMatch(引数, "-kanji=\S+") Then
                            引数 = Regex.Replace(引数, "-kanji=\S+", "-kanji=" & ThreadArgument.文字コード.kanji名)
                        Else
                            引数 = Regex.Replace(引数, "(?<option>(-\S+\s+)*)(?<file>.+)", "${option}-kanji=" & ThreadArgument.文字コード.kanji名 & " ${file}")
                        End If
                        出力の文字コード = ThreadArgument.文字コード
                    Else
                        ' When the setting is off, a -kanji already written in the argument
                        ' template still decides how the console output is decoded; an unknown
                        ' name leaves the command's default encoding.
                        Dim m As Match = Regex.Match(引数, "-kanji=(?<name>\S+)")
                        If m.Success Then
                            Dim code As 文字コードクラス = 文字コードクラス.kanji名から判定する(m.Groups("name").Value)
                            If code IsNot Nothing Then
                                出力の文字コード = code
                            End If
                        End If
                    End If
                End If

                If TypeOf ThreadArgument.コマンド Is pLaTeXコマンドクラス OrElse TypeOf ThreadArgument.コマンド Is upLaTeXコマンドクラス Then
                    Try
                        ' Removing the old DVI first means the File.Exists check after compiling
                        ' proves that this run produced it. Deleting a missing file does not
                        ' throw, so only a locked or protected file reaches the Catch.
                        System.IO.File.Delete(DVIファイルのフルパス名)
                    Catch ex As Exception
                        メッセージを通知する("指定されたDVIファイルへの書き込みができません。")
                        ' Returning here still runs the outer Finally, so the end notification is
                        ' sent.
                        Return
                    End Try
                End If

                Try
                    ' The same reasoning applies to the PDF: a stale PDF must not be reported as
                    ' this run's result.
                    System.IO.File.Delete(PDFファイルのフルパス名)
                Catch ex As Exception
                    メッセージを通知する("指定されたPDFファイルへの書き込みができません。")
                    Return
                End Try



                ' The counts are filled while the log is read and are reported in the summary
                ' message. Any error count above zero marks the compile as failed.
                Dim log_warning_counter As Integer = 0
                Dim log_error_counter As Integer = 0

                Try

                    Using p As New System.Diagnostics.Process

                        p.StartInfo.WorkingDirectory = 作業フォルダ
                        p.StartInfo.FileName = 命令
                        p.StartInfo.Arguments = 引数
                        p.StartInfo.UseShellExecute = False
                        ' Only standard output is captured and parsed. No input is redirected, so
                        ' the engine must not wait for console input.
                        p.StartInfo.RedirectStandardOutput = True
                        p.StartInfo.RedirectStandardInput = False
                        p.StartInfo.StandardOutputEncoding = 出力の文字コード.Encoding
                        p.StartInfo.CreateNoWindow = True
                        If Not p.Start Then
                            メッセージを通知する("""" & 命令 & """ のプロセスを起動できません。")
                            Return
                        End If

                        メッセージを通知する("LaTeXのコンパイルを開始しました。")

                        Dim line As String
                        ' An error line starting with "!" is held here until the following
                        ' "l.<number>" line supplies its source line number. Both are then
                        ' reported as one message.
                        Dim latest_error As String = ""
                        Do
                            line = p.StandardOutput.ReadLine
                            If line Is Nothing Then
                                Exit Do
                            End If

                            ' 警告数のカウント
                            If line.Contains("Warning:") Then
                                ' Every line containing "Warning:" is counted, but it is only
                                ' echoed when the user setting asks for warnings.
                                log_warning_counter += 1
                                If 設定クラス.データ.メッセージに警告を含めるか Then
                                    メッセージを通知する("> 警告 : " & line)
                                End If
                            End If

                            ' エラー数のカウント
                            If line.Length > 3 AndAlso line.Substring(0, 1) = "!" Then
                                ' The "!" prefix marks a TeX error. Lines of three characters or
                                ' fewer are skipped so that Substring(2) below has text to take.
                                log_error_counter += 1
                                ' If a previous error never got an "l." line, it is flushed
                                ' without a line number before the new one replaces it.
                                If latest_error <> "" Then
                                    メッセージを通知する("> エラー : " & latest_error)
                                End If
                                ' Drops the "! " prefix. For example, "! Undefined control
                                ' sequence." is stored as "Undefined control sequence.".
                                latest_error = line.Substring(2)
                            End If
                            ' For "l.12 \foo", IndexOf(" ") is 4, so line_number is Substring(2,
                            ' 2) = "12" and other is Substring(5) = "\foo".
                            If line.Length > 3 AndAlso line.Substring(0, 2) = "l." Then
                                Dim line_number As String = line.Substring(2, line.IndexOf(" "c) - 2)
                                Dim other As String = line.Substring(line.IndexOf(" "c) + 1)
                                メッセージを通知する("> エラー(" & line_number & ") : " & latest_error & " : " & other)
                                ' Clearing the pending error means the next "l." line without a
                                ' preceding "!" reports an empty message.
                                latest_error = ""
                            End If
                        Loop

                        ' The loop ends at end of output, and WaitForExit then lets the process
                        ' finish before the file checks that follow.
                        p.WaitForExit()

                        p.Close()
                    End Using

                Catch ex As Exception
                    メッセージを通知する("""" & 命令 & """ のプロセスのエラーが発生しました。" & vbCrLf & ex.Message)
                    Return
                End Try

                メッセージを通知する(String.Format("LaTeXのコンパイルを終了しました。 (エラー {0}，警告 {1})", log_error_counter, log_warning_counter))

                ' Any "!" line fails the whole run, even if a DVI or PDF was still written, and
                ' dvipdfmx is then not started.
                If log_error_counter > 0 Then
                    メッセージを通知する("LaTeXのコンパイルに失敗しました。")
                    Return
                End If

                ' Select Case True runs the first case whose condition is True. Commands that are
                ' neither DVI engines nor LuaLaTeX match no case and fall through to the final
                ' check, which they also skip.
                Select Case True
                    Case TypeOf ThreadArgument.コマンド Is pLaTeXコマンドクラス OrElse TypeOf ThreadArgument.コマンド Is upLaTeXコマンドクラス
                        ' A DVI engine that reported no errors but left no DVI is treated as
                        ' failed.
                        If File.Exists(DVIファイルのフルパス名) Then
                            ' DVIが作成できているならば、dvipdfmxを起動する
                        Else
                            メッセージを通知する("DVIの作成に失敗しました。")
                            Return
                        End If

                    Case TypeOf ThreadArgument.コマンド Is LuaLaTeXコマンドクラス
                        ' LuaLaTeX writes the PDF directly, so its existence ends the run
                        ' successfully.
                        If File.Exists(PDFファイルのフルパス名) Then
                            ' PDFが作成できているならば終了する
                            メッセージを通知する("PDFを作成しました。" & vbCrLf & PDFファイルのフルパス名)
                        Else
                            メッセージを通知する("PDFの作成に失敗しました。")
                            Return
                        End If

                End Select

                ' Second stage for DVI engines: the shared dvipdfmx command is run in the same
                ' folder with its own argument template, expanded from the same slash-converted
                ' source path.
                If TypeOf ThreadArgument.コマンド Is pLaTeXコマンドクラス OrElse TypeOf ThreadArgument.コマンド Is upLaTeXコマンドクラス Then
                    Dim dvipdfmxの命令 As String = コマンドクラス.dvipdfmx.命令
                    Dim dvipdfmxの引数 As String = コマンドクラス.dvipdfmx.引数.パスを展開する(TeXファイルのフルパス名.Replace("\"c, "/"c))
                    Dim error_message As String = ""
                    Try

                        Using p As New System.Diagnostics.Process

                            p.StartInfo.WorkingDirectory = 作業フォルダ
                            p.StartInfo.FileName = dvipdfmxの命令
                            p.StartInfo.Arguments = dvipdfmxの引数
                            p.StartInfo.UseShellExecute = False
                            ' Only standard error is redirected; the summary line scanned below is
                            ' read from it.
                            p.StartInfo.RedirectStandardError = True
                            p.StartInfo.StandardErrorEncoding = コマンドクラス.dvipdfmx.出力の文字コード.Encoding
                            p.StartInfo.CreateNoWindow = True
                            If Not p.Start Then
                                メッセージを通知する("""" & dvipdfmxの命令 & """ のプロセスを起動できません。")
                                Return
                            End If

                            メッセージを通知する("PDFのビルドを開始しました。")

                            ' Reading all of standard error before WaitForExit ensures the whole
                            ' text is collected before the process is waited on.
                            error_message = p.StandardError.ReadToEnd

                            p.WaitForExit()

                            p.Close()
                        End Using

                    Catch ex As Exception
                        メッセージを通知する("""" & dvipdfmxの命令 & """ のプロセスのエラーが発生しました。" & vbCrLf & ex.Message)
                        Return

                    End Try

                    ' Keeps the last line containing "written" and shows it in the success
                    ' message; it stays empty if no such line appears.
                    Dim written_msg As String = ""
                    Dim reader As New System.IO.StringReader(error_message)
                    ' Peek returns -1 at the end of the captured text, which ends the loop.
                    Do While reader.Peek() > -1
                        Dim line As String = reader.ReadLine()
                        If line.Contains("written") Then
                            written_msg = line
                        End If
                    Loop

                    ' Success is judged only by the PDF's existence, because the old PDF was
                    ' deleted earlier in this run.
                    If File.Exists(PDFファイルのフルパス名) Then
                        メッセージを通知する("PDFを作成しました。(" & written_msg & ")" & vbCrLf & PDFファイルのフルパス名)
                    Else
                        メッセージを通知する("ビルド時のエラーです。PDFの作成に失敗しました。" & vbCrLf)
                    End If

                    ' The intermediate DVI is removed only on request, and only after dvipdfmx has
                    ' run.
                    If 設定クラス.データ.DVIファイルを削除するか Then
                        File.Delete(DVIファイルのフルパス名)
                    End If
                End If

            Finally
                終了を通知する()
            End Try
        End Sub

        ''' <summary>
        ''' Data handed to the worker thread: the command to run, the source path, and the
        ''' document's encoding used for -kanji.
        ''' </summary>
        Private Class スレッド引数クラス
            Public コマンド As TextEditor.文書.コマンドクラス
            Public TeXファイルのフルパス名 As String
            Public 文字コード As 文字コードクラス
        End Class


#End Region

    End Class


    ''' <summary>
    ''' コンパイル実行クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class コンパイル実行クラス
        Inherits 実行クラス

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Ignores the encoding, text and remote flag: this runner always compiles locally and then
        ''' launches the result.
        ''' </summary>
        Public Overrides Sub 実行する(ByVal 実行モード As TextEditor.文書.実行モードクラス, ByVal ファイルのフルパス名 As String, ByVal 文字コード As TextEditor.文書.文字コードクラス, ByVal テキスト As String, ByVal リモートで実行するか As Boolean)
            実行する(実行モード, ファイルのフルパス名)
        End Sub

        ''' <summary>
        ''' 新しいスレッドを立て，そのスレッド上でコンパイル実行する
        ''' </summary>
        ''' <param name="実行モード"></param>
        ''' <param name="ファイルのフルパス名"></param>
        ''' <remarks></remarks>
        Private Overloads Sub 実行する(ByVal 実行モード As TextEditor.文書.実行モードクラス, ByVal ファイルのフルパス名 As String)
            ' Same thread pattern as the LaTeX runner: a background thread with one bundled
            ' argument object.
            Dim th As New System.Threading.Thread(AddressOf 別スレッドで実行する)
            th.IsBackground = True

            Dim ThreadArgument As New スレッド引数クラス
            ThreadArgument.コマンド = 実行モード.コマンド
            ThreadArgument.ファイルのフルパス名 = ファイルのフルパス名

            th.Start(ThreadArgument)
        End Sub

        ''' <summary>
        ''' エディタの本体とは別のスレッドでコンパイル実行する
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <remarks></remarks>
        Private Sub 別スレッドで実行する(ByVal obj As Object)
            開始を通知する()

            Try
                Dim ThreadArgument As スレッド引数クラス = DirectCast(obj, スレッド引数クラス)
                Dim ファイルのフルパス名 As String = ThreadArgument.ファイルのフルパス名
                Dim 命令 As String = ThreadArgument.コマンド.命令
                ' Unlike the LaTeX path, the source path is expanded with its backslashes
                ' unchanged.
                Dim 引数 As String = ThreadArgument.コマンド.引数.パスを展開する(ファイルのフルパス名)
                ' The expected program sits next to the source with an .exe extension; for
                ' example, C:\src\hello.c is expected to produce C:\src\hello.exe.
                Dim 実行ファイル名のフルパス名 As String = Path.ChangeExtension(ファイルのフルパス名, ".exe")
                Dim 作業フォルダ As String = Path.GetDirectoryName(ファイルのフルパス名)

                Try
                    ' Deleting the old program first lets its existence after compiling prove that
                    ' this compile produced it.
                    System.IO.File.Delete(実行ファイル名のフルパス名)
                Catch ex As Exception
                    メッセージを通知する("""" & 実行ファイル名のフルパス名 & """ を削除できません。")
                    Return
                End Try

                Try

                    Using p As New System.Diagnostics.Process

                        p.StartInfo.WorkingDirectory = 作業フォルダ
                        p.StartInfo.FileName = 命令
                        p.StartInfo.Arguments = 引数
                        p.StartInfo.UseShellExecute = False
                        ' Only standard output is captured; standard error is not redirected, so
                        ' compiler messages written there do not reach the message callback.
                        p.StartInfo.RedirectStandardOutput = True
                        p.StartInfo.RedirectStandardError = False
                        p.StartInfo.RedirectStandardInput = False

                        p.StartInfo.StandardOutputEncoding = ThreadArgument.コマンド.出力の文字コード.Encoding

                        p.StartInfo.CreateNoWindow = True

                        メッセージを通知する("命令 : " & 命令)
                        メッセージを通知する("引数 : " & 引数)

                        If Not p.Start() Then
                            メッセージを通知する("""" & 命令 & """ のプロセスを起動できません。")
                            Return
                        End If

                        メッセージを通知する("実行しました。")

                        ' All output is read before WaitForExit. Trailing whitespace is trimmed
                        ' and one line break is added so the message ends cleanly.
                        Dim result As String = p.StandardOutput.ReadToEnd
                        result = result.TrimEnd() & vbCrLf
                        メッセージを通知する(result)

                        p.WaitForExit()
                        p.Close()
                    End Using

                Catch ex As Exception
                    メッセージを通知する("""" & 命令 & """ のプロセスのエラーが発生しました。" & vbCrLf & ex.Message)
                    Return
                End Try

                ' ファイルの存在を確認する
                If System.IO.File.Exists(実行ファイル名のフルパス名) Then
                    メッセージを通知する("""" & ファイルのフルパス名 & """ のコンパイルに成功しました。")
                Else
                    メッセージを通知する("""" & ファイルのフルパス名 & """ のコンパイルに失敗しました。")
                    ' A missing program after compiling ends the run; the Finally block still
                    ' sends the end notification.
                    Return
                End If

                ' 実行する
                Try

                    ' The built program is launched through the shell in its own visible window,
                    ' unlike the hidden, redirected compiler process.
                    Using p As New System.Diagnostics.Process
                        p.StartInfo.WorkingDirectory = 作業フォルダ
                        p.StartInfo.FileName = 実行ファイル名のフルパス名
                        p.StartInfo.UseShellExecute = True
                        p.StartInfo.CreateNoWindow = False

                        メッセージを通知する("""" & 実行ファイル名のフルパス名 & """ を実行します。")

                        If Not p.Start() Then
                            メッセージを通知する("""" & 実行ファイル名のフルパス名 & """ のプロセスを起動できません。")
                            Return
                        End If

                        ' Close releases this handle without waiting, so the launched program
                        ' keeps running after the worker thread finishes.
                        p.Close()
                    End Using

                Catch ex As Exception
                    メッセージを通知する("""" & 実行ファイル名のフルパス名 & """ のプロセスのエラーが発生しました。" & vbCrLf & ex.Message)
                    Return
                End Try


            Finally
                終了を通知する()
            End Try

        End Sub

        ''' <summary>
        ''' Data handed to the worker thread for one compile-and-run.
        ''' </summary>
        Private Class スレッド引数クラス
            Public コマンド As コマンドクラス
            Public ファイルのフルパス名 As String
        End Class

    End Class


    ''' <summary>
    ''' スクリプト実行クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class スクリプト実行クラス
        Inherits 実行クラス

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Ignores the encoding, text and remote flag: scripts always run locally.
        ''' </summary>
        Public Overrides Sub 実行する(ByVal 実行モード As TextEditor.文書.実行モードクラス, ByVal ファイルのフルパス名 As String, ByVal 文字コード As TextEditor.文書.文字コードクラス, ByVal テキスト As String, ByVal リモートで実行するか As Boolean)
            実行する(実行モード, ファイルのフルパス名)
        End Sub

        ''' <summary>
        ''' 新しいスレッドを立て，そのスレッド上でスクリプトを実行する
        ''' </summary>
        ''' <param name="実行モード"></param>
        ''' <param name="ファイルのフルパス名"></param>
        ''' <remarks></remarks>
        Private Overloads Sub 実行する(ByVal 実行モード As TextEditor.文書.実行モードクラス, ByVal ファイルのフルパス名 As String)
            ' Same background-thread pattern as the other runners.
            Dim th As New System.Threading.Thread(AddressOf 別スレッドで実行する)
            th.IsBackground = True

            Dim ThreadArgument As New スレッド引数クラス
            ThreadArgument.コマンド = 実行モード.コマンド
            ThreadArgument.ファイルのフルパス名 = ファイルのフルパス名

            th.Start(ThreadArgument)
        End Sub

        ''' <summary>
        ''' エディタの本体とは別のスレッドでスクリプトを実行する
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <remarks></remarks>
        Private Sub 別スレッドで実行する(ByVal obj As Object)
            開始を通知する()

            Try
                Dim ThreadArgument As スレッド引数クラス = DirectCast(obj, スレッド引数クラス)
                Dim ファイルのフルパス名 As String = ThreadArgument.ファイルのフルパス名
                Dim 命令 As String = ThreadArgument.コマンド.命令
                Dim 引数 As String = ThreadArgument.コマンド.引数.パスを展開する(ファイルのフルパス名)
                Dim 作業フォルダ As String = Path.GetDirectoryName(ファイルのフルパス名)


                Try

                    Using p As New System.Diagnostics.Process

                        p.StartInfo.WorkingDirectory = 作業フォルダ
                        p.StartInfo.FileName = 命令
                        p.StartInfo.Arguments = 引数
                        p.StartInfo.UseShellExecute = False
                        p.StartInfo.RedirectStandardOutput = True
                        p.StartInfo.RedirectStandardError = True
                        p.StartInfo.RedirectStandardInput = False

                        ' Both redirected streams use the command's output encoding.
                        p.StartInfo.StandardOutputEncoding = ThreadArgument.コマンド.出力の文字コード.Encoding
                        p.StartInfo.StandardErrorEncoding = ThreadArgument.コマンド.出力の文字コード.Encoding

                        p.StartInfo.CreateNoWindow = True

                        ' Output is read asynchronously through events. The shared fields 最初の出力か
                        ' and エラーの蓄積 are reset just below, before Start, so a previous run's state
                        ' does not leak into this one.
                        AddHandler p.OutputDataReceived, AddressOf 出力があった
                        AddHandler p.ErrorDataReceived, AddressOf エラーがあった
                        エラーの蓄積.Clear()
                        最初の出力か = True

                        メッセージを通知する("命令 : " & 命令)
                        メッセージを通知する("引数 : " & 引数)

                        If Not p.Start() Then
                            メッセージを通知する("""" & 命令 & """ のプロセスを起動できません。")
                            Return
                        End If

                        メッセージを通知する("実行しました。")

                        ' Asynchronous reading can only begin after Start. Output lines are
                        ' reported as they arrive, while error lines are only collected.
                        p.BeginOutputReadLine()
                        p.BeginErrorReadLine()

                        ' When streams are read asynchronously, this parameterless WaitForExit
                        ' also waits for both redirected streams to reach end of file. All handler
                        ' calls therefore finish before the collected errors are shown below.
                        p.WaitForExit()

                        ' The handlers are detached before the accumulated errors are printed, so
                        ' no late event can add to them.
                        RemoveHandler p.OutputDataReceived, AddressOf 出力があった
                        RemoveHandler p.ErrorDataReceived, AddressOf エラーがあった

                        ' Error output is shown as one block after all normal output, rather than
                        ' interleaved with it.
                        If エラーの蓄積.Length > 0 Then
                            メッセージを通知する("-------- エラー --------")
                            メッセージを通知する(エラーの蓄積.ToString.TrimEnd)
                        End If

                        メッセージを通知する("-------- 終了 --------")

                        p.Close()
                    End Using

                Catch ex As Exception
                    メッセージを通知する("""" & 命令 & """ のプロセスのエラーが発生しました。" & vbCrLf & ex.Message)
                    Return
                End Try

            Finally
                終了を通知する()
            End Try

        End Sub

        ''' <summary>
        ''' Instance state shared between the worker thread and the output handlers; it holds valid
        ''' data for one run at a time.
        ''' </summary>
        Private 最初の出力か As Boolean
        Private エラーの蓄積 As New StringBuilder

        ''' <summary>
        ''' A null Data value marks the end of the stream and is ignored. The output header is
        ''' printed once, before the first real line.
        ''' </summary>
        Private Sub 出力があった(sender As Object, e As System.Diagnostics.DataReceivedEventArgs)
            If e.Data IsNot Nothing Then
                If 最初の出力か Then
                    メッセージを通知する("-------- 出力 --------")
                    最初の出力か = False
                End If
                メッセージを通知する(e.Data)
            End If
        End Sub

        ''' <summary>
        ''' Standard error lines are buffered instead of shown, one line per AppendLine.
        ''' </summary>
        Private Sub エラーがあった(sender As Object, e As System.Diagnostics.DataReceivedEventArgs)
            If e.Data IsNot Nothing Then
                エラーの蓄積.AppendLine(e.Data)
            End If
        End Sub

        Private Class スレッド引数クラス
            Public コマンド As コマンドクラス
            Public ファイルのフルパス名 As String
        End Class

    End Class

    ''' <summary>
    ''' 文字コードクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class 文字コードクラス

        ''' <summary>
        ''' Fixed shared encodings. The UTF-16 and UTF-32 entries have no kanji name, and both UTF-8
        ''' variants share the name "utf8".
        ''' </summary>
        Public Shared UTF8 As New 文字コードクラス("UTF8 (BOM無)", "utf8", New UTF8Encoding(False))
        Public Shared UTF8BOM As New 文字コードクラス("UTF8 (BOM有)", "utf8", New UTF8Encoding(True))
        Public Shared UTF16LEBOM As New 文字コードクラス("UTF16LE (BOM有)", Nothing, New UnicodeEncoding(False, True))
        Public Shared UTF16BEBOM As New 文字コードクラス("UTF16BE (BOM有)", Nothing, New UnicodeEncoding(True, True))
        Public Shared UTF32LEBOM As New 文字コードクラス("UTF32LE (BOM有)", Nothing, New UTF32Encoding(False, True))
        Public Shared UTF32BEBOM As New 文字コードクラス("UTF32BE (BOM有)", Nothing, New UTF32Encoding(True, True))
        Public Shared ShiftJIS As New 文字コードクラス("日本語 (シフトJIS)", "sjis", System.Text.Encoding.GetEncoding(932))
        Public Shared JIS As New 文字コードクラス("日本語 (JIS)", "jis", System.Text.Encoding.GetEncoding(50220))
        Public Shared EUC As New 文字コードクラス("日本語 (EUC)", "euc", System.Text.Encoding.GetEncoding(51932))


        ''' <summary>
        ''' システムに登録されている全ての文字コードを表す列挙します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property 文字コードの列挙() As 文字コードクラス()
            Get
                ' Builds a new array on each call. Its order sets the list order shown to users
                ' and the priority of name lookups.
                Return New 文字コードクラス() {UTF8, UTF8BOM, UTF16LEBOM, UTF16BEBOM, UTF32LEBOM, UTF32BEBOM, ShiftJIS, JIS, EUC}
            End Get
        End Property


        ''' <summary>
        ''' Matches the configured default by display name; if no entry matches, it falls back to
        ''' UTF-8 without BOM.
        ''' </summary>
        Public Shared ReadOnly Property 既定の文字コード() As 文字コードクラス
            Get
                For Each c As 文字コードクラス In 文字コードの列挙
                    If c.表示名 = 設定クラス.データ.既定の文字コード Then
                        Return c
                    End If
                Next
                Return UTF8
            End Get
        End Property

        ''' <summary>
        ''' Builds one list item per known encoding, using the display name as the item text.
        ''' </summary>
        Public Shared Function アイテムを作成する() As System.Collections.Generic.List(Of 文字コードアイテム)
            Dim list As New System.Collections.Generic.List(Of 文字コードアイテム)
            For Each 文字コード As 文字コードクラス In 文字コードの列挙
                Dim item As New 文字コードアイテム()
                item.文字コード = 文字コード
                item.Text = 文字コード.表示名
                list.Add(item)
            Next
            Return list
        End Function


        ''' <summary>
        ''' Case-insensitive match against entries that have a kanji name. The first match wins, so
        ''' "UTF8" returns the BOM-less UTF-8 entry, not UTF8BOM.
        ''' </summary>
        Public Shared Function kanji名から判定する(ByVal kanji名 As String) As 文字コードクラス
            For Each item As 文字コードクラス In 文字コードの列挙.Where(Function(e) (e.kanji名 IsNot Nothing))
                If kanji名.ToLower = item.kanji名.ToLower Then
                    Return item
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' バイト列を評価し文字コードを判断します。
        ''' </summary>
        ''' <param name="配列">判断するバイト列を指定します。</param>
        ''' <returns>BOMまたは推測から文字コードを判断します。判断できない場合は、既定の文字コードが返ります。</returns>
        ''' <remarks></remarks>
        Public Shared Function 判定する(ByVal 配列 As Byte()) As 文字コードクラス
            ' Decision order: a BOM wins, then the byte-pattern guess, then the configured
            ' default. A ShiftJIS-looking file with a UTF-8 BOM is therefore still UTF-8.
            Dim code As 文字コードクラス = BOMから文字コードを判別する(配列)
            If code Is Nothing Then
                code = 文字コードを推測する(配列)
                If code Is Nothing Then
                    code = 既定の文字コード
                End If
            End If
            Return code
        End Function

        ''' <summary>
        ''' BOMの情報から文字コードを判別します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function BOMから文字コードを判別する(ByVal 配列 As Byte()) As 文字コードクラス
            ' Arrays shorter than two bytes cannot carry any BOM. The later length checks let each
            ' longer BOM be tested only when enough bytes exist.
            If 配列.Length < 2 Then
                Return Nothing
            End If

            ' FE FF marks UTF-16 big-endian.
            If 配列(0) = 254 AndAlso 配列(1) = 255 Then
                Return 文字コードクラス.UTF16BEBOM

            ElseIf 配列(0) = 255 AndAlso 配列(1) = 254 Then
                ' FF FE followed by 00 00 is taken as UTF-32 little-endian; otherwise it is UTF-16
                ' little-endian. For example, FF FE 41 00 gives UTF-16LE.
                If 4 <= 配列.Length AndAlso 配列(2) = 0 AndAlso 配列(3) = 0 Then
                    Return 文字コードクラス.UTF32LEBOM
                Else
                    Return 文字コードクラス.UTF16LEBOM
                End If

            End If


            If 配列.Length < 3 Then
                Return Nothing
            End If

            ' EF BB BF is the UTF-8 BOM.
            If 配列(0) = 239 AndAlso 配列(1) = 187 AndAlso 配列(2) = 191 Then
                Return 文字コードクラス.UTF8BOM
            End If


            If 配列.Length < 4 Then
                Return Nothing
            End If

            ' 00 00 FE FF marks UTF-32 big-endian. It cannot clash with the checks above, which
            ' need a first byte of FE, FF or EF.
            If 配列(0) = 0 AndAlso 配列(1) = 0 AndAlso 配列(2) = 254 AndAlso 配列(3) = 255 Then
                Return 文字コードクラス.UTF32BEBOM
            End If


            ' No BOM recognised, so the caller goes on to guessing.
            Return Nothing
        End Function

        ''' <summary>
        ''' バイト列を評価し文字コードを推測します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function 文字コードを推測する(ByVal 配列 As Byte()) As 文字コードクラス
            ' Guesses an encoding from byte patterns. It returns Nothing when the counts tie, so
            ' the caller falls back to the default.
            Dim 長さ As Integer = 配列.Length

            ' JIS
            Dim i As Integer
            Dim b1 As Byte
            Dim b2 As Byte
            Dim b3 As Byte
            Dim b4 As Byte

            ' まず、 ASCII範囲をチェックする。
            ' ESC または ASCII範囲でないものを発見した場合、ASCIIのみではない。
            Dim ASCIIのみか As Boolean = True
            ' ESC (0x1B) counts as non-ASCII here because JIS text is pure 7-bit apart from its
            ' escape sequences.
            For i = 0 To 長さ - 1
                b1 = 配列(i)
                If b1 = &H1B OrElse &H80 <= b1 Then
                    ASCIIのみか = False
                    Exit For
                End If
            Next

            ' Text with only ASCII bytes, including an empty array, is treated as UTF-8 without
            ' BOM.
            If ASCIIのみか Then
                ' ASCIIのみの場合、UTF8で処理をする。
                Return 文字コードクラス.UTF8
            End If


            '・JIS
            '　次のようになっていればJISの可能性が高い
            '　ESC <文字> <文字> が表れている
            '　ただし、<文字> <文字> がASCII範囲内
            For i = 0 To 長さ - 3

                ' エスケープシーケンス、2バイト文字などがあるか
                b1 = 配列(i)
                ' The loop runs to 長さ - 3, so i + 2 is always in range; arrays shorter than three
                ' bytes skip JIS detection.
                b2 = 配列(i + 1)
                b3 = 配列(i + 2)

                'ESC $ @ : JIS.78
                'ESC $ B : JIS.83
                If b1 = &H1B AndAlso b2 = &H24 Then
                    ' ESC $ @ or ESC $ B switches to a two-byte JIS set.
                    If b3 = &H40 OrElse b3 = &H42 Then
                        Return 文字コードクラス.JIS
                    End If
                End If

                'ESC ( B : ASCII
                'ESC ( J : JIS-ROMAN
                '(ESC ( I : JIS.59-Katakana)
                If b1 = &H1B AndAlso b2 = &H28 Then
                    ' ESC ( B or ESC ( J switches back to a single-byte set, which is also enough
                    ' to return JIS.
                    If b3 = &H42 OrElse b3 = &H4A Then
                        Return 文字コードクラス.JIS
                    End If
                End If


                If b1 = &H1B AndAlso b2 = &H28 AndAlso b3 = &H49 Then
                    Return 文字コードクラス.JIS
                End If

                ' The fourth byte is read only when it exists, which needs i to be at most 長さ - 4.
                If i < 長さ - 3 Then
                    b4 = 配列(i + 3)

                    'ESC $ ( D : JIS.90
                    If b1 = &H1B AndAlso b2 = &H24 AndAlso b3 = &H28 AndAlso b4 = &H44 Then
                        ' ESC $ ( D is a four-byte JIS escape.
                        Return 文字コードクラス.JIS
                    End If

                    'ESC & @ ESC $ B : JIS.83, JIS.78
                    If i < 長さ - 5 Then
                        ' The six-byte ESC & @ ESC $ B form is checked only when i + 5 is inside
                        ' the array.
                        If b1 = &H1B AndAlso b2 = &H26 AndAlso b3 = &H40 AndAlso b4 = &H1B AndAlso 配列(i + 4) = &H24 AndAlso 配列(i + 5) = &H42 Then
                            Return 文字コードクラス.JIS
                        End If
                    End If
                End If
            Next

            '・Shift_JIS
            '　0x81-0x9F, 0xE0-0xFC[を1バイト目とする2バイト文字]が表れたならばShift_JISの可能性が高い。
            Dim cntShiftJIS As Integer = 0
            ' Counts bytes that form valid Shift_JIS lead and trail pairs. For example, 82 A0 has
            ' a lead in 81-9F and a trail in 80-FC, so it adds 2.
            For i = 0 To 長さ - 2

                b1 = 配列(i)
                b2 = 配列(i + 1)

                If (&H81 <= b1 AndAlso b1 <= &H9F) OrElse (&HE0 <= b1 AndAlso b1 <= &HFC) Then
                    ' b1がShift_JISの全角文字の始まりの条件を満たしている場合

                    If (&H40 <= b2 AndAlso b2 <= &H7E) OrElse (&H80 <= b2 AndAlso b2 <= &HFC) Then
                        ' b2がShift_JISの全角文字の終わりになったときに、これらをカウントする。

                        cntShiftJIS += 2
                        ' Changing the loop variable skips the trail byte, so the For step then
                        ' moves past the whole pair.
                        i += 1

                    End If
                End If
            Next

            '・EUC
            '　0xA1-0xFE[を2バイト合わせてEUCの全角文字1文字とする]、
            '　0x8E, 0xA1-0xDF[を2バイト合わせてEUCの半角カナ1文字とする]、
            '　0x8F 0xA1-0xFE 0xA1-0xFE[を3バイト合わせてEUCの補助漢字1文字とする]
            '　などが表れれば、EUCの可能性が高い。

            Dim cntEUC As Integer = 0
            ' Counts bytes that fit EUC patterns. For example, A4 A2 adds 2, 8E B1 adds 2, and 8F
            ' B0 A1 adds 3.
            For i = 0 To 配列.Length - 2

                b1 = 配列(i)
                b2 = 配列(i + 1)

                If (&HA1 <= b1 AndAlso b1 <= &HFE) AndAlso (&HA1 <= b2 AndAlso b2 <= &HFE) Then
                    ' [を2バイト合わせてEUCの全角文字1文字とする]

                    cntEUC += 2
                    ' Skips the second byte of a matched two-byte character.
                    i += 1

                ElseIf (b1 = &H8E) AndAlso (&HA1 <= b2 AndAlso b2 <= &HDF) Then
                    ' [を2バイト合わせてEUCの半角カナ1文字とする]

                    cntEUC += 2
                    i += 1

                ElseIf i < 長さ - 2 Then
                    ' The three-byte form is tried only when a third byte exists and neither
                    ' two-byte form matched.
                    b3 = 配列(i + 2)

                    ' 0x8F 0xA1-0xFE 0xA1-0xFE[を3バイト合わせてEUCの補助漢字1文字とする]
                    If (b1 = &H8F) AndAlso (&HA1 <= b2 AndAlso b2 <= &HFE) AndAlso (&HA1 <= b3 AndAlso b3 <= &HFE) Then

                        cntEUC += 3
                        ' Skips both following bytes of a three-byte character.
                        i += 2
                    End If
                End If
            Next

            '・UTF-8
            '　110x xxxx 10xx xxxx[を2バイト合わせてUTF-8の1文字とする]、
            '　1110 xxxx 10xx xxxx 10xx xxxx[を3バイト合わせてUTF-8の1文字とする]などが表れれば、UTF-8の可能性が高い。

            Dim cntUTF8 As Integer = 0

            ' Counts bytes forming two-byte (C0-DF lead) or three-byte (E0-EF lead) UTF-8
            ' sequences. Longer sequences are not counted.
            For i = 0 To 配列.Length - 2

                b1 = 配列(i)
                b2 = 配列(i + 1)

                ' The two-byte form is tried first. A three-byte lead (E0-EF) cannot match it, so
                ' the ElseIf still sees those leads.
                If (&HC0 <= b1 AndAlso b1 <= &HDF) AndAlso (&H80 <= b2 AndAlso b2 <= &HBF) Then
                    ' [を2バイト合わせてUTF-8の1文字とする]

                    cntUTF8 += 2
                    i += 1

                ElseIf i < 長さ - 2 Then
                    b3 = 配列(i + 2)

                    ' For example, E3 81 82 has a lead in E0-EF and two continuation bytes, so it
                    ' adds 3.
                    If (&HE0 <= b1 AndAlso b1 <= &HEF) AndAlso (&H80 <= b2 AndAlso b2 <= &HBF) AndAlso (&H80 <= b3 AndAlso b3 <= &HBF) Then
                        ' [を3バイト合わせてUTF-8の1文字とする]

                        cntUTF8 += 3
                        i += 2

                    End If

                End If
            Next


            ' 最もカウントの多かったものに決定する
            If cntEUC > cntShiftJIS AndAlso cntEUC > cntUTF8 Then
                ' Each encoding wins only by beating both others strictly. Equal top counts fall
                ' through to Nothing.
                Return 文字コードクラス.EUC
            End If

            If cntShiftJIS > cntEUC AndAlso cntShiftJIS > cntUTF8 Then
                Return 文字コードクラス.ShiftJIS
            End If

            ' For example, with E3 81 82: Shift_JIS reads E3 81 as a pair (2), EUC finds nothing
            ' (0), and UTF-8 finds one three-byte sequence (3), so UTF-8 is returned.
            If cntUTF8 > cntEUC AndAlso cntUTF8 > cntShiftJIS Then
                Return 文字コードクラス.UTF8
            End If

            ' Reached on a tie, including all counts being zero for non-ASCII bytes that match no
            ' pattern.
            Return Nothing
        End Function

        ''' <summary>
        ''' 表示名 is shown to users and matched against the default-encoding setting.
        ''' </summary>
        Public 表示名 As String
        ''' <summary>
        ''' kanji名 is the value used in -kanji and kanji= options; it is Nothing where no such name
        ''' exists.
        ''' </summary>
        Public kanji名 As String
        ''' <summary>
        ''' Encoding is used to decode process output and, elsewhere, document bytes.
        ''' </summary>
        Public Encoding As Encoding

        ''' <summary>
        ''' Stores the three values as given; instances are normally the shared entries above.
        ''' </summary>
        Public Sub New(ByVal 表示名 As String, ByVal kanji名 As String, ByVal Encoding As Encoding)
            Me.表示名 = 表示名
            Me.kanji名 = kanji名
            Me.Encoding = Encoding
        End Sub

    End Class

End Namespace
