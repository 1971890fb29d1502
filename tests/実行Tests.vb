Imports System.IO
Imports Microsoft.Win32
Imports TextEditor.文書

''' <summary>What the run tests share: settings with this machine's commands, F5, a runner called directly.</summary>
Friend NotInheritable Class 実行テスト補助

    ''' <summary>Loads the settings and points the commands at the Debian programs .ci/run installs.</summary>
    Shared Function 用意する() As String
        設定クラス.ロードする()
        With 設定クラス.データ
            .Pythonの命令 = "python3"
            .CSharpの命令 = "mcs"
            .pLaTeXの命令 = "platex"
            .dvipdfmxの命令 = "dvipdfmx"
            .Batchの命令 = "/bin/sh"
            .Batchの引数 = """$f"""
            .既定のLaTeXエンジン = "pLaTeX"
            .メッセージを常に表示するか = False
        End With
        Dim フォルダー = Path.Combine(Path.GetTempPath(), "実行Tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(フォルダー)
        設定クラス.データ.初期フォルダー = フォルダー
        Return フォルダー
    End Function

    Shared Function 出力(フォーム As 文書フォーム) As String
        Return 非公開(Of 出力ボックス)(フォーム, "txt出力").Text
    End Function

    ''' <summary>F5: runs the form's action and pumps until the runner has reported its end.</summary>
    Shared Function 実行して待つ(フォーム As 文書フォーム, Optional 秒 As Integer = 60) As String
        Dim 実行 = 非公開(Of アクションクラス)(フォーム, "act実行する")
        実行.実行する()
        Assert.True(待つ(Function() 出力(フォーム) <> "" AndAlso 実行.Enabled, 秒), "the run did not end: " & 出力(フォーム))
        Return 出力(フォーム)
    End Function

    ''' <summary>Calls a runner directly and collects its messages until it ends.</summary>
    Shared Function 直接実行する(実行 As 実行クラス, モード As 実行モードクラス, ファイル As String, 文字コード As 文字コードクラス) As String
        Dim 内容 As New Text.StringBuilder()
        Dim 終わり As New Threading.ManualResetEvent(False)
        AddHandler 実行.メッセージがあった, Sub(s) 内容.Append(s & vbCrLf)
        AddHandler 実行.終了した, Sub() 終わり.Set()
        実行.実行する(モード, ファイル, 文字コード, File.ReadAllText(ファイル, 文字コード.Encoding), False)
        Assert.True(終わり.WaitOne(60000), "the runner did not end")
        Return 内容.ToString()
    End Function

End Class

''' <summary>How a run mode is chosen: from the file name, or by hand in the menu and the toolbar button.</summary>
Public Class 実行モードTests

    <Fact>
    Public Sub texは既定のエンジンに知らない拡張子はブラウザーになる()
        実行テスト補助.用意する()
        設定クラス.データ.既定のLaTeXエンジン = "lualatex"
        Assert.Same(実行モードクラス.LuaLaTeX, 実行モードクラス.判定する("a.TEX"))
        Assert.Same(実行モードクラス.LuaLaTeX, 実行モードクラス.判定する("a.ltx"))
        設定クラス.データ.既定のLaTeXエンジン = "何か"
        Assert.Same(実行モードクラス.pLaTeX, 実行モードクラス.判定する("a.tex"))
        Assert.Same(実行モードクラス.upLaTeX, 実行モードクラス.判定する("a.uptex"))
        Assert.Same(実行モードクラス.Browser, 実行モードクラス.判定する("a.xyz"))
        Assert.Same(実行モードクラス.Browser, 実行モードクラス.判定する("README"))
    End Sub

    ''' <summary>A new document chooses Python in 実行 &gt; 実行モードの選択: the toolbar button follows,
    ''' and F5 saves it as untitled1.py in 初期フォルダー and runs it.</summary>
    <Fact>
    Public Sub メニューで選んだモードで無題の文書を保存して実行する()
        Dim フォルダー = 実行テスト補助.用意する()
        Dim フォーム = 文書フォームを作る("")
        Try
            編集欄(フォーム).Text = "print('untitled ran')"
            Dim メニュー = 非公開(Of 実行モード選択メニュー)(フォーム, "mnu実行モード")
            Dim ボタン = 非公開(Of 実行モード選択実行ボタン)(フォーム, "btn実行モード")
            Assert.Same(実行モードクラス.Browser, ボタン.選択された実行モード)
            メニュー.DropDownItems.OfType(Of 実行モードアイテム)().First(Function(i) i.実行モード Is 実行モードクラス.Python).PerformClick()
            Assert.Same(実行モードクラス.Python, ボタン.選択された実行モード)
            Assert.Equal("Python", ボタン.Text)

            Dim 出力 = 実行テスト補助.実行して待つ(フォーム)
            Assert.True(File.Exists(Path.Combine(フォルダー, "untitled1.py")))
            Assert.Contains("untitled ran", 出力)

            ' The toolbar button chooses back: the menu follows.
            ボタン.DropDownItems.OfType(Of 実行モードアイテム)().First(Function(i) i.実行モード Is 実行モードクラス.Perl).PerformClick()
            Assert.Same(実行モードクラス.Perl, メニュー.選択された実行モード)
        Finally
            フォーム.Dispose()
        End Try
    End Sub

End Class

''' <summary>Scripts (スクリプト実行クラス): output streams into the message pane, standard error follows.</summary>
Public Class スクリプト実行Tests

    <Fact>
    Public Sub Pythonファイルの出力がメッセージ欄に届き終われば隠れる()
        Dim フォルダー = 実行テスト補助.用意する()
        Dim ファイル = Path.Combine(フォルダー, "hello.py")
        File.WriteAllText(ファイル, "import sys" & vbLf & "print('hello from python')" & vbLf & "print('to stderr', file=sys.stderr)" & vbLf)
        Dim フォーム = 文書フォームを作る(ファイル)
        Try
            Assert.Same(実行モードクラス.Python, 非公開(Of 実行モード選択実行ボタン)(フォーム, "btn実行モード").選択された実行モード)
            Dim 分割 = 非公開(Of SplitContainer)(フォーム, "splエディター")
            Assert.True(分割.Panel2Collapsed)

            Dim 出力 = 実行テスト補助.実行して待つ(フォーム)
            Assert.False(分割.Panel2Collapsed)
            Assert.Matches("(?s)-------- 出力 --------\r\nhello from python\r\n-------- エラー --------\r\nto stderr\r\n-------- 終了 --------", 出力)
            Assert.True(待つ(Function() 分割.Panel2Collapsed, 10), "the pane did not hide after the run")
        Finally
            フォーム.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub 命令がなければそのエラーを伝える()
        Dim フォルダー = 実行テスト補助.用意する()
        設定クラス.データ.Pythonの命令 = "no-such-python-here"
        Dim ファイル = Path.Combine(フォルダー, "a.py")
        File.WriteAllText(ファイル, "print(1)")
        Dim 出力 = 実行テスト補助.直接実行する(New スクリプト実行クラス(), 実行モードクラス.Python, ファイル, 文字コードクラス.UTF8)
        ' The second line is the system's own message, e.g. "... Native error= Cannot find the specified file".
        Assert.Matches("""no-such-python-here"" のプロセスのエラーが発生しました。\r\n.*Cannot find the specified file", 出力)
        Assert.DoesNotContain("実行しました。", 出力)
    End Sub

End Class

''' <summary>Compile and run (コンパイル実行クラス): C# with Mono's mcs, then the built program runs.</summary>
Public Class コンパイル実行Tests

    <Fact>
    Public Sub CSharpファイルをコンパイルして実行する()
        Dim フォルダー = 実行テスト補助.用意する()
        Dim ファイル = Path.Combine(フォルダー, "prog.cs")
        File.WriteAllText(ファイル, "class P { static void Main() { System.IO.File.WriteAllText(""ran.txt"", ""ok""); } }")
        Dim フォーム = 文書フォームを作る(ファイル)
        Try
            Dim 出力 = 実行テスト補助.実行して待つ(フォーム)
            Assert.Contains("""" & ファイル & """ のコンパイルに成功しました。", 出力)
            Assert.True(待つ(Function() File.Exists(Path.Combine(フォルダー, "ran.txt")), 20), "the built program did not run: " & 出力)
        Finally
            フォーム.Dispose()
        End Try
    End Sub

End Class

''' <summary>LaTeX on this machine (LaTeX実行クラス): pLaTeX, dvipdfmx, -kanji, errors and warnings.</summary>
Public Class LaTeX実行Tests

    <Fact>
    Public Sub texファイルからPDFができDVIは消える()
        Dim フォルダー = 実行テスト補助.用意する()
        Dim ファイル = Path.Combine(フォルダー, "doc.tex")
        File.WriteAllText(ファイル, "\documentclass{jarticle}" & vbLf & "\begin{document}" & vbLf & "日本語の文書。" & vbLf & "\end{document}" & vbLf)
        Dim フォーム = 文書フォームを作る(ファイル)
        Try
            Dim 出力 = 実行テスト補助.実行して待つ(フォーム, 120)
            Assert.Contains("PDFを作成しました。", 出力)
            Assert.True(File.Exists(Path.Combine(フォルダー, "doc.pdf")), 出力)
            Assert.False(File.Exists(Path.Combine(フォルダー, "doc.dvi")))
        Finally
            フォーム.Dispose()
        End Try
    End Sub

    ''' <summary>A Shift_JIS file: -kanji=sjis is inserted before the file name, or replaces the one
    ''' in the arguments. Without it platex reads the bytes as UTF-8 and writes ^^ escapes.</summary>
    <Theory>
    <InlineData("-interaction=nonstopmode ""$f""")>
    <InlineData("-kanji=utf8 -interaction=nonstopmode ""$f""")>
    Public Sub kanjiにファイルの文字コードを指定する(引数 As String)
        Dim フォルダー = 実行テスト補助.用意する()
        設定クラス.データ.pLaTeXの引数 = 引数
        設定クラス.データ.メッセージに警告を含めるか = True
        Dim ファイル = Path.Combine(フォルダー, "sjis.tex")
        File.WriteAllText(ファイル, "\documentclass{jarticle}" & vbLf & "\typeout{Warning: 漢字}" & vbLf & "\begin{document}" & vbLf & "本文" & vbLf & "\end{document}" & vbLf, 文字コードクラス.ShiftJIS.Encoding)
        Dim 出力 = 実行テスト補助.直接実行する(New LaTeX実行クラス(), 実行モードクラス.pLaTeX, ファイル, 文字コードクラス.ShiftJIS)
        Assert.Contains("> 警告 : Warning: ", 出力)
        Assert.DoesNotContain("^^", 出力)
        Assert.Contains("(エラー 0，警告 1)", 出力)
        Assert.True(File.Exists(Path.ChangeExtension(ファイル, ".pdf")), 出力)
    End Sub

    <Fact>
    Public Sub エラーを数えてPDFにしない()
        Dim フォルダー = 実行テスト補助.用意する()
        Dim ファイル = Path.Combine(フォルダー, "bad.tex")
        File.WriteAllText(ファイル, "\documentclass{jarticle}" & vbLf & "\begin{document}" & vbLf & "\nosuchmacro x" & vbLf & "\end{document}" & vbLf)
        Dim 出力 = 実行テスト補助.直接実行する(New LaTeX実行クラス(), 実行モードクラス.pLaTeX, ファイル, 文字コードクラス.UTF8)
        Assert.Contains("> エラー(3) : Undefined control sequence. : \nosuchmacro", 出力)
        Assert.Contains("(エラー 1，警告 0)", 出力)
        Assert.Contains("LaTeXのコンパイルに失敗しました。", 出力)
        Assert.DoesNotContain("PDFのビルドを開始しました。", 出力)
    End Sub

End Class

''' <summary>Browser and Batch (起動実行クラス): the file is handed to the command set in settings.</summary>
Public Class 起動実行Tests

    <Fact>
    Public Sub バッチファイルを設定のシェルで実行し終わりを待つ()
        Dim フォルダー = 実行テスト補助.用意する()
        Dim ファイル = Path.Combine(フォルダー, "run.bat")
        File.WriteAllText(ファイル, "sleep 1; echo batch > ran.txt" & vbLf)
        Dim フォーム = 文書フォームを作る(ファイル)
        Try
            Dim 出力 = 実行テスト補助.実行して待つ(フォーム)
            Assert.Contains("命令 : /bin/sh", 出力)
            Assert.Contains("実行しました。", 出力)
            Assert.True(File.Exists(Path.Combine(フォルダー, "ran.txt")), "the run ended before the batch did")
        Finally
            フォーム.Dispose()
        End Try
    End Sub

End Class

''' <summary>F8: Adobe Reader is looked up in the registry's App Paths.</summary>
Public Class AdobeReaderTests

    Private Const キー = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\AcroRd32.exe"

    Private Shared Function PDFのある文書を開く() As 文書フォーム
        Dim フォルダー = 実行テスト補助.用意する()
        Dim ファイル = Path.Combine(フォルダー, "doc.tex")
        File.WriteAllText(ファイル, "x")
        File.WriteAllText(Path.ChangeExtension(ファイル, ".pdf"), "%PDF-1.4")
        Return 文書フォームを作る(ファイル)
    End Function

    Private Shared Sub F8(フォーム As 文書フォーム)
        非公開(Of アクションクラス)(フォーム, "actAdobeReaderで開く").実行する()
    End Sub

    <Fact>
    Public Sub 登録がなければインストールされていないと伝える()
        Registry.LocalMachine.DeleteSubKeyTree(キー, False)
        Dim フォーム = PDFのある文書を開く()
        Try
            Assert.Equal("Adobe Acrobat または Adobe Reader がインストールされていません。", メッセージボックスの文(Sub() F8(フォーム)))
        Finally
            フォーム.Dispose()
        End Try
    End Sub

    ''' <summary>The registry entry points at the viewer stand-in, which logs what it was given.</summary>
    <Fact>
    Public Sub 登録されたビューアーにPDFを渡す()
        Dim ビューアー = stubsのパス("hosts", "bin", "Debug", "net48", "AcroRd32.exe")
        Dim ログ = Path.GetTempFileName()
        File.Delete(ログ)
        Environment.SetEnvironmentVariable("HOST_STANDIN_LOG", ログ)
        Using k = Registry.LocalMachine.CreateSubKey(キー)
            k.SetValue("", ビューアー)
        End Using
        Dim フォーム = PDFのある文書を開く()
        Try
            Assert.Null(メッセージボックスの文(Sub() F8(フォーム)))
            Assert.True(待つ(Function() File.Exists(ログ) AndAlso File.ReadAllText(ログ) <> "", 20), "the viewer was not started")
            Assert.Equal("AcroRd32.exe " & Path.ChangeExtension(フォーム.現在のファイルのフルパス名, ".pdf"), File.ReadAllText(ログ).Trim())
        Finally
            フォーム.Dispose()
            Registry.LocalMachine.DeleteSubKeyTree(キー, False)
            Environment.SetEnvironmentVariable("HOST_STANDIN_LOG", Nothing)
        End Try
    End Sub

End Class
