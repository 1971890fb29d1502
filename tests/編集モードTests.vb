Imports Sgry.Azuki
Imports TextEditor.文書

''' <summary>Edit boxes and document forms as the program builds them, and the classes they hold.</summary>
Friend Module 編集モードテスト補助

    ''' <summary>An edit box that has opened a file with this name and text.</summary>
    Function ファイルとして開く(ByVal ファイル名 As String, ByVal 本文 As String) As 編集ボックス
        設定クラス.ロードする()
        ' The file name's extension is what the edit box reads when it chooses its edit mode on
        ' opening.
        Dim パス = IO.Path.Combine(IO.Path.GetTempPath(), ファイル名)
        IO.File.WriteAllText(パス, 本文)
        Dim 編集 As New 編集ボックス
        編集.初期化する()
        編集.ファイルを開く(パス)
        Return 編集
    End Function

    ''' <summary>A new document form, as 文書フォーム管理クラス builds it, with 本文 in plain mode.</summary>
    Function 本文の文書フォームを作る(ByVal 本文 As String) As 文書フォーム
        設定クラス.ロードする()
        Dim フォーム = 文書フォームを作る("")
        編集欄(フォーム).Document.Text = 本文
        Return フォーム
    End Function

    ''' <summary>The classes of the characters of 部分 (its first occurrence from 位置), joined by ",".</summary>
    Function 分類(ByVal doc As Document, ByVal 部分 As String, Optional ByVal 位置 As Integer = 0) As String
        ' Finds 部分 by ordinal search from 位置, takes each of its characters' classes and drops
        ' repeats. A run of one class reads as a single name such as "Comment", and a mixed run
        ' lists each class once.
        Dim 先頭 = doc.Text.IndexOf(部分, 位置, StringComparison.Ordinal)
        Return String.Join(",", Enumerable.Range(先頭, 部分.Length).Select(Function(i) doc.GetCharClass(i)).Distinct())
    End Function

End Module

''' <summary>Highlighting: the mode follows the extension, and each edit classifies the text again.</summary>
Public Class 編集モードの色分けTests

    <Fact>
    Public Sub Pythonのファイルは開くと色分けされ編集のたびに分類し直される()
        Dim 編集 = ファイルとして開く("色分け.py", "def f(x):" & vbLf & "    return x  # done" & vbLf)
        Dim doc = 編集.Document
        Assert.Same(編集モードクラス.Python, 編集.編集モード)
        Assert.Equal("Keyword02", 分類(doc, "def"))
        ' Starting at 3 skips the "f" in "def" and reaches the function name at 4.
        Assert.Equal("Var07", 分類(doc, "f", 3))
        Assert.Equal("Normal", 分類(doc, "(x):"))
        Assert.Equal("Keyword02", 分類(doc, "return"))
        Assert.Equal("Comment", 分類(doc, "# done"))
        ' A '#' typed at the head of the line turns the whole line into a comment.
        doc.Replace("#", 10, 10)
        Assert.Equal("Comment", 分類(doc, "#    return x  # done"))
        Assert.Equal("Keyword02", 分類(doc, "def"))
    End Sub

    <Fact>
    Public Sub 保存すると拡張子の編集モードに変わり知らない拡張子はプレーンになる()
        設定クラス.ロードする()
        Dim 編集 As New 編集ボックス
        編集.初期化する()
        編集.新規に開始する()
        編集.Document.Text = "x = 1 # c"
        ' A new document starts in the default mode, where "#" is not a comment.
        Assert.Same(編集モードクラス.既定の編集モード, 編集.編集モード)
        Assert.Equal("Normal", 分類(編集.Document, "# c"))

        Dim フォルダー = IO.Path.GetTempPath()
        編集.ファイルに保存する(IO.Path.Combine(フォルダー, "保存.PY"))
        ' The upper-case ".PY" still selects Python.
        Assert.Same(編集モードクラス.Python, 編集.編集モード)
        Assert.Equal("Comment", 分類(編集.Document, "# c"))

        編集.ファイルに保存する(IO.Path.Combine(フォルダー, "保存.py.不明"))
        ' Only the last extension counts: ".不明" is unknown, so the mode falls back and the whole
        ' line reads Normal again.
        Assert.Same(編集モードクラス.既定の編集モード, 編集.編集モード)
        Assert.Equal("Normal", 分類(編集.Document, "x = 1 # c"))
    End Sub

    <Fact>
    Public Sub LaTeXの中のLuaはLuaとして色分けされる()
        Dim 本文 = "\section{A} % c" & vbLf &
                   "\directlua{local s = ""x"" -- n}" & vbLf &
                   "\begin{luacode}" & vbLf & "if a then end" & vbLf & "\end{luacode}" & vbLf &
                   "% \directlua{local t}" & vbLf
        Dim doc = ファイルとして開く("埋め込み.tex", 本文).Document
        Assert.Equal("Literal06", 分類(doc, "\section"))
        Assert.Equal("Comment", 分類(doc, "% c"))
        Assert.Equal("Keyword02", 分類(doc, "local"))
        Assert.Equal("Literal01", 分類(doc, """x"""))
        Assert.Equal("Comment", 分類(doc, "-- n}"))
        ' The luacode markers get a class of their own, while the lines between them are classed
        ' as Lua.
        Assert.Equal("EscapeSequence", 分類(doc, "\begin{luacode}"))
        Assert.Equal("Keyword02", 分類(doc, "then"))
        ' Lua inside a LaTeX comment stays a comment.
        Assert.Equal("Comment", 分類(doc, "% \directlua{local t}"))
    End Sub

    <Fact>
    Public Sub ブロックコメントは同じ数の等号で閉じ閉じなければ終わりまで続く()
        ' "--[==[" is closed only by "]==]", so the "]]" inside does not end it. "--[[" on the
        ' second line has no closing "]]", so it runs across the line break to the end of the
        ' text.
        Dim doc = ファイルとして開く("コメント.lua", "x --[==[ ]] ]==] y -- z" & vbLf & "w --[[ open" & vbLf & "end").Document
        Assert.Equal("Comment", 分類(doc, "--[==[ ]] ]==]"))
        Assert.Equal("Normal", 分類(doc, " y "))
        Assert.Equal("Comment", 分類(doc, "-- z"))
        Assert.Equal("Normal", 分類(doc, "w "))
        Assert.Equal("Comment", 分類(doc, "--[[ open" & vbLf & "end"))
    End Sub

    <Fact>
    Public Sub 閉じない引用符の後に円記号が続いても色分けはすぐ終わる()
        ' The time limit turns a pattern that backtracks over the backslashes into a failure, not a hang.
        AppDomain.CurrentDomain.SetData("REGEX_DEFAULT_MATCH_TIMEOUT", TimeSpan.FromSeconds(5))
        Try
            For Each 拡張子 In {".lua", ".py", ".pl", ".json"}
                ' Each line holds a closed literal with an escaped quote, then an unclosed quote
                ' followed by 40 backslashes. Only the closed literal is checked.
                Dim doc = ファイルとして開く("円記号" & 拡張子, "x = ""a\""b"" ""C:" & New String("\"c, 40) & "x" & vbLf).Document
                ' JSON names its strings "String", and the other modes use "Literal01".
                Assert.Equal(If(拡張子 = ".json", "String", "Literal01"), 分類(doc, """a\""b"""))
            Next
        Finally
            ' The setting is cleared in Finally, even when an assertion fails.
            AppDomain.CurrentDomain.SetData("REGEX_DEFAULT_MATCH_TIMEOUT", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub LaTeXの円記号を付けたパーセントとドルは文字のまま()
        Dim doc = ファイルとして開く("円記号.tex", "50\% off, \$5 and \$10, $x$ \\% c" & vbLf).Document
        ' "\%" stays a percent sign rather than starting a comment, and "\$" stays a dollar sign
        ' rather than starting an equation.
        Assert.Equal("Normal", 分類(doc, "% off, "))
        Assert.Equal("Normal", 分類(doc, "5 and "))
        Assert.Equal("LatexEquation", 分類(doc, "$x$"))
        ' "\\" escapes itself, so the "%" after it does start a comment.
        Assert.Equal("Comment", 分類(doc, "% c"))
    End Sub

End Class

''' <summary>Comment and uncomment the selected lines (F4, Ctrl+F4).</summary>
Public Class 編集モードのコメントTests

    <Fact>
    Public Sub 選択した行をコメントにして解除すると元に戻る()
        Dim 本文 = "def f(x):" & vbLf & "    # square" & vbLf & "    return x" & vbLf
        Dim フォーム = 本文の文書フォームを作る(本文)
        Dim 編集 = 編集欄(フォーム)
        編集.編集モード = 編集モードクラス.Python
        ' From inside line 1 to the head of line 3: line 3 is left out.
        編集.Document.SetSelection(4, 23)
        実行する(フォーム, "actコメントにする")
        Assert.Equal("#def f(x):" & vbLf & "#    # square" & vbLf & "    return x" & vbLf, 編集.Document.Text)
        ' The selection then spans both changed lines, without the LF that ends the second.
        Assert.Equal("#def f(x):" & vbLf & "#    # square", 編集.GetSelectedText())
        実行する(フォーム, "actコメントを解除する")
        ' Uncommenting removes only the added "#", so "# square" survives as that line's own
        ' comment.
        Assert.Equal(本文, 編集.Document.Text)
    End Sub

    <Fact>
    Public Sub 囲む記号しかないモードは選択行を囲んで外す()
        Dim 本文 = "<a>" & vbCrLf & "  <b/>" & vbCrLf & "<c/>"
        Dim 編集 = ファイルとして開く("囲む.xml", 本文)
        編集.Document.SetSelection(1, 13)
        編集.コメントにする()
        ' "<a>" and its CRLF take 0..4, and "  <b/>" with its CRLF takes 5..12, so the selection
        ' ends at the head of "<c/>". "<!--" goes at the head of the first line and "-->" at the
        ' end of the second.
        Assert.Equal("<!--<a>" & vbCrLf & "  <b/>-->" & vbCrLf & "<c/>", 編集.Document.Text)
        編集.コメントを解除する()
        Assert.Equal(本文, 編集.Document.Text)
    End Sub

    <Fact>
    Public Sub 記号のないモードではコメントの操作が使えない()
        Dim フォーム = 本文の文書フォームを作る("a")
        Dim 編集 = 編集欄(フォーム)
        アイドルにする(フォーム)
        ' In plain mode the action is disabled, and calling コメントにする directly leaves the text as it
        ' is.
        Assert.False(非公開(Of アクションクラス)(フォーム, "actコメントにする").Enabled)
        編集.コメントにする()
        Assert.Equal("a", 編集.Document.Text)
        編集.編集モード = 編集モードクラス.tfm
        アイドルにする(フォーム)
        ' After switching to tfm, the uncomment action is enabled once アイドルにする has run again.
        Assert.True(非公開(Of アクションクラス)(フォーム, "actコメントを解除する").Enabled)
    End Sub

End Class

''' <summary>The edit-mode button in the status bar.</summary>
Public Class 編集モードの選択Tests

    <Fact>
    Public Sub 状態バーのボタンで選ぶとすぐに色分けし直される()
        Dim フォーム = 本文の文書フォームを作る("# c")
        Dim ボタン = 非公開(Of 編集モード選択ボタン)(フォーム, "btn編集モード")
        ' A new document is in plain mode, and the button shows "プレーン".
        Assert.Equal("プレーン", ボタン.Text)
        ボタン.DropDownItems.Cast(Of 編集モードアイテム).Single(Function(項目) 項目.編集モード Is 編集モードクラス.Python).PerformClick()
        Assert.Same(編集モードクラス.Python, 編集欄(フォーム).編集モード)
        Assert.Equal("Python", ボタン.Text)
        ' Choosing the item reclassifies the text at once, so "# c" becomes a comment without any
        ' edit.
        Assert.Equal("Comment", 分類(編集欄(フォーム).Document, "# c"))
    End Sub

End Class

''' <summary>Mail addresses and URLs in the Mail and Markdown modes.</summary>
Public Class 編集モードのリンクTests

    <Fact>
    Public Sub メールではアドレスとURLに印が付きほかのモードにすると消える()
        Dim 編集 = ファイルとして開く("リンク.eml", "See http://example.com/page now." & vbCrLf & "To user@example.org.")
        Dim doc = 編集.Document
        ' Offsets inside the spans, not at their heads, still yield the whole marked text.
        Dim URLの位置 = doc.Text.IndexOf("example.com")
        Dim アドレスの位置 = doc.Text.IndexOf("user@")
        Assert.Equal("http://example.com/page", doc.GetMarkedText(URLの位置, 文書.編集ボックス.マークID型.URL))
        ' The full stops after the URL and the address are left out of the marks.
        Assert.Equal("user@example.org", doc.GetMarkedText(アドレスの位置, 文書.編集ボックス.マークID型.メールアドレス))
        編集.編集モード = 編集モードクラス.Plain
        ' Switching to Plain removes both marks.
        Assert.False(doc.IsMarked(URLの位置, 文書.編集ボックス.マークID型.URL))
        Assert.False(doc.IsMarked(アドレスの位置, 文書.編集ボックス.マークID型.メールアドレス))
    End Sub

End Class

''' <summary>Enter indents the new line as the mode's auto-indent says.</summary>
Public Class 編集モードのオートインデントTests

    <Fact>
    Public Sub Enterで次の行をモードに合わせて字下げする()
        Dim 編集 = ファイルとして開く("字下げ.py", "  if x:")
        ' Enter is sent through ProcessCmdKey with an empty Message.
        Dim Enter = Sub() 非公開を呼ぶ(編集, "ProcessCmdKey", New Message(), Keys.Enter)
        編集.Document.SetSelection(7, 7)
        ' The line end is read from the document, so the expected text holds whatever EolCode is.
        Dim 改行 = 編集.Document.EolCode
        Enter()
        ' In Python mode the new line gets the two spaces of the line above plus a tab.
        Assert.Equal("  if x:" & 改行 & "  " & vbTab, 編集.Document.Text)
        編集.編集モード = 編集モードクラス.Plain
        Enter()
        ' In Plain mode Enter adds a bare line end with no indent.
        Assert.Equal("  if x:" & 改行 & "  " & vbTab & 改行, 編集.Document.Text)
    End Sub

End Class
