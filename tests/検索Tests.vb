Imports TextEditor.文書

''' <summary>A 文書フォーム as the program builds it, with its text and selection.</summary>
Friend Module 検索テスト補助

    ''' <summary>A 文書フォーム built as 文書フォーム管理クラス builds it, holding 本文 with 開始..終了 selected.</summary>
    Function 文書を開く(ByVal 本文 As String, ByVal 開始 As Integer, ByVal 終了 As Integer) As 文書フォーム
        ' The text is set before the selection, so 開始 and 終了 are offsets into 本文, such as 0..3,
        ' and not into an empty document.
        Dim フォーム = 文書フォームを作る("")
        編集欄(フォーム).Document.Text = 本文
        編集欄(フォーム).Document.SetSelection(開始, 終了)
        Return フォーム
    End Function

    ''' <summary>
    ''' Joins start and end with a hyphen, so a selection from 4 to 7 reads "4-7" and each assertion
    ''' compares a single string.
    ''' </summary>
    Function 選択範囲(ByVal フォーム As 文書フォーム) As String
        Dim 開始, 終了 As Integer
        編集欄(フォーム).Document.GetSelection(開始, 終了)
        Return 開始 & "-" & 終了
    End Function

End Module

''' <summary>検索 > 検索 (Ctrl+F): the modeless search dialog on the document.</summary>
Public Class 検索ダイアログTests

    ''' <summary>
    ''' With case ignored, "abc" is found at 0, 4 and 8. From the selected 0-3, next search goes to
    ''' 4-7 and then 8-11, and previous search returns to 4-7. Matches are marked only while the
    ''' dialog is open.
    ''' </summary>
    <Fact>
    Public Sub 選択した語を次と前に検索し開いている間すべてに印を付ける()
        設定クラス.ロードする()
        設定クラス.データ.検索ダイアログ_大文字と小文字を区別するか = False
        設定クラス.データ.検索ダイアログ_正規表現を使用するか = False
        Using フォーム = 文書を開く("abc ABC abc", 0, 3)
            実行する(フォーム, "act検索")
            Dim ダイアログ = CType(非公開(フォーム, "dlg検索"), Form)
            Dim 文書 = 編集欄(フォーム).Document
            Assert.Equal("abc", 非公開(ダイアログ, "txt検索文字列").Text)
            ' Offset 4 lies inside "ABC", which is marked as soon as the dialog opens, before any
            ' button is pressed.
            Assert.True(文書.IsMarked(4, 編集ボックス.マークID型.検索結果))
            押す(ダイアログ, "btn次を検索")
            Assert.Equal("4-7", 選択範囲(フォーム))
            押す(ダイアログ, "btn次を検索")
            Assert.Equal("8-11", 選択範囲(フォーム))
            押す(ダイアログ, "btn前を検索")
            Assert.Equal("4-7", 選択範囲(フォーム))
            押す(ダイアログ, "btn閉じる")
            Assert.False(ダイアログ.Visible)
            ' Closing hides the dialog and clears the marks with it.
            Assert.False(文書.IsMarked(4, 編集ボックス.マークID型.検索結果))
        End Using
    End Sub

    ''' <summary>
    ''' The literal "a.c", with case respected, matches only at 4. With regular expressions on, "."
    ''' matches any character, so "abc" at 8 is found. "ABC" at 0 is found only once case is turned
    ''' off.
    ''' </summary>
    <Fact>
    Public Sub 大文字小文字と正規表現を切り替え見つからなければ選択を残す()
        設定クラス.ロードする()
        設定クラス.データ.検索ダイアログ_検索文字列 = "a.c"
        設定クラス.データ.検索ダイアログ_大文字と小文字を区別するか = True
        設定クラス.データ.検索ダイアログ_正規表現を使用するか = False
        Using フォーム = 文書を開く("ABC a.c abc", 0, 0)
            実行する(フォーム, "act検索")
            Dim ダイアログ = CType(非公開(フォーム, "dlg検索"), Form)
            押す(ダイアログ, "btn次を検索")
            Assert.Equal("4-7", 選択範囲(フォーム))
            押す(ダイアログ, "btn次を検索")
            ' The literal pattern occurs only once, so the second search leaves the selection at
            ' 4-7.
            Assert.Equal("4-7", 選択範囲(フォーム))
            非公開(ダイアログ, "chk正規表現を使用する").Checked = True
            押す(ダイアログ, "btn次を検索")
            ' Searching on from 7, the regular expression "a.c" finds "abc" at 8-11.
            Assert.Equal("8-11", 選択範囲(フォーム))
            非公開(ダイアログ, "chk大文字と小文字を区別する").Checked = False
            編集欄(フォーム).Document.SetSelection(3, 3)
            押す(ダイアログ, "btn前を検索")
            ' With the caret at 3 and case ignored, searching back finds "ABC" at 0-3.
            Assert.Equal("0-3", 選択範囲(フォーム))
            非公開(ダイアログ, "txt検索文字列").Text = "a("
            押す(ダイアログ, "btn次を検索")
            ' "a(" does not parse as a regular expression, and the search leaves the selection as
            ' it was.
            Assert.Equal("0-3", 選択範囲(フォーム))
        End Using
    End Sub

End Class

''' <summary>検索 > 置換 (Ctrl+H): replace one, replace all, in the whole text or the selection.</summary>
Public Class 置換ダイアログTests

    ''' <summary>
    ''' "$1ow" keeps the captured "c", so "cat" becomes "cow" and "hat" never matches.
    ''' Replace-and-next replaces the match at 0-3 and then selects the next one.
    ''' </summary>
    <Fact>
    Public Sub 置換して次を検索しすべて置換する()
        設定クラス.ロードする()
        設定クラス.データ.置換ダイアログ_検索文字列 = "(c)at"
        設定クラス.データ.置換ダイアログ_置換文字列 = "$1ow"
        設定クラス.データ.置換ダイアログ_正規表現を使用するか = True
        Using フォーム = 文書を開く("cat hat cat cat", 0, 0)
            実行する(フォーム, "act置換")
            Dim ダイアログ = CType(非公開(フォーム, "dlg置換"), Form)
            Dim 文書 = 編集欄(フォーム).Document
            押す(ダイアログ, "btn次を検索")
            Assert.Equal("0-3", 選択範囲(フォーム))
            押す(ダイアログ, "btn置換して次に")
            Assert.Equal("cow hat cat cat", 文書.Text)
            ' "cow" has the same length as "cat", so the third word is still at 8-11.
            Assert.Equal("8-11", 選択範囲(フォーム))
            押す(ダイアログ, "btnすべて置換")
            Assert.Equal("cow hat cow cow", 文書.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Selection 0..8 covers "a1", its CRLF, "b2" and its CRLF, and stops at the head of "c3".
    ''' "$2$1" swaps each letter with the digit after it.
    ''' </summary>
    <Fact>
    Public Sub 複数行の選択は選択範囲だけを正規表現で置換する()
        設定クラス.ロードする()
        設定クラス.データ.置換ダイアログ_検索文字列 = "([a-z])(\d)"
        設定クラス.データ.置換ダイアログ_置換文字列 = "$2$1"
        設定クラス.データ.置換ダイアログ_正規表現を使用するか = True
        Using フォーム = 文書を開く("a1" & vbCrLf & "b2" & vbCrLf & "c3", 0, 8)
            実行する(フォーム, "act置換")
            Dim ダイアログ = CType(非公開(フォーム, "dlg置換"), Form)
            Assert.True(非公開(ダイアログ, "chk選択した範囲のみ").Checked)
            Assert.False(非公開(ダイアログ, "btn次を検索").Enabled)
            押す(ダイアログ, "btnすべて置換")
            ' "c3" starts where the selection ends, so it is left unchanged.
            Assert.Equal("1a" & vbCrLf & "2b" & vbCrLf & "c3", 編集欄(フォーム).Document.Text)
        End Using
    End Sub

    <Fact>
    Public Sub 誤った正規表現では何もせず空の一致もすべて置換し終える()
        設定クラス.ロードする()
        設定クラス.データ.置換ダイアログ_検索文字列 = "a("
        設定クラス.データ.置換ダイアログ_置換文字列 = "-"
        設定クラス.データ.置換ダイアログ_正規表現を使用するか = True
        Using フォーム = 文書を開く("ab", 0, 0)
            実行する(フォーム, "act置換")
            Dim ダイアログ = CType(非公開(フォーム, "dlg置換"), Form)
            ' With the invalid pattern "a(", none of the three buttons may throw or edit the text.
            For Each ボタン In {"btn次を検索", "btn前を検索", "btnすべて置換"}
                押す(ダイアログ, ボタン)
            Next
            Assert.Equal("ab", 編集欄(フォーム).Document.Text)
            ' An empty match moves the search one character on, as Regex.Replace does.
            非公開(ダイアログ, "txt検索文字列").Text = "x*"
            押す(ダイアログ, "btnすべて置換")
            ' "x*" matches the empty string at offsets 0, 1 and 2 of "ab", and each empty match
            ' takes a "-".
            Assert.Equal("-a-b-", 編集欄(フォーム).Document.Text)
        End Using
    End Sub

    <Fact>
    Public Sub 文字列どおりに大文字小文字を区別して文書全体を置換する()
        設定クラス.ロードする()
        設定クラス.データ.置換ダイアログ_検索文字列 = "A.b"
        設定クラス.データ.置換ダイアログ_置換文字列 = "X"
        設定クラス.データ.置換ダイアログ_大文字と小文字を区別するか = True
        設定クラス.データ.置換ダイアログ_正規表現を使用するか = False
        ' "A.b" matches only at 0 and 12: "a.b" differs in case, and "Axb" differs in its literal
        ' middle character.
        Using フォーム = 文書を開く("A.b a.b Axb A.b", 0, 0)
            実行する(フォーム, "act置換")
            押す(CType(非公開(フォーム, "dlg置換"), Form), "btnすべて置換")
            Assert.Equal("X a.b Axb X", 編集欄(フォーム).Document.Text)
        End Using
    End Sub

End Class

''' <summary>検索 > 定型置換する (F2) and Web検索 (F1).</summary>
Public Class 定型置換とWeb検索Tests

    <Fact>
    Public Sub 定型置換は設定のパターンで選択範囲を置換する()
        設定クラス.ロードする()
        Using フォーム = 文書を開く("x abc y", 2, 5)
            実行する(フォーム, "act定型置換する")
            ' With the settings as loaded, the selected "abc" becomes "\bd{abc}", and the new
            ' selection spans its eight characters, from 2 to 10.
            Assert.Equal("x \bd{abc} y", 編集欄(フォーム).Document.Text)
            Assert.Equal("2-10", 選択範囲(フォーム))
        End Using
    End Sub

    <Fact>
    Public Sub 定型置換のパターンが誤りならエラーを示し本文を残す()
        設定クラス.ロードする()
        設定クラス.データ.定型検索パターン = "(abc"
        ' Receives the caption of the message box shown while the action runs.
        Dim 見出し As String = Nothing
        Using フォーム = 文書を開く("x abc y", 2, 5)
            メッセージボックスの文(Sub() 実行する(フォーム, "act定型置換する"), 見出し)
            Assert.Equal("エラー", 見出し)
            Assert.Equal("x abc y", 編集欄(フォーム).Document.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Web検索は選択した語を設定のURLに入れて開く()
        ' Mono 6.8 first runs a URL as a file looked up on the PATH (its xdg-open fallback never
        ' runs), so a script at <dir>/https:/example.org/search?q=abc receives this search.
        設定クラス.ロードする()
        設定クラス.データ.Web検索のURL = "https://example.org/search?q=$$$"
        Dim 場所 = IO.Path.Combine(IO.Path.GetTempPath(), "web" & Guid.NewGuid().ToString("N"))
        Dim スクリプト = IO.Path.Combine(場所, "https:", "example.org", "search?q=abc")
        Dim ログ = IO.Path.Combine(場所, "log")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(スクリプト))
        ' The script writes $0, the path it was run by, to the log file.
        IO.File.WriteAllText(スクリプト, "#!/bin/sh" & vbLf & "echo ""$0"" > '" & ログ & "'" & vbLf)
        Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("chmod", "+x """ & スクリプト & """") With {.UseShellExecute = False}).WaitForExit()
        Dim 元のPATH = Environment.GetEnvironmentVariable("PATH")
        ' The folder goes first on the PATH, separated by ":", so the URL resolves to the script.
        Environment.SetEnvironmentVariable("PATH", 場所 & ":" & 元のPATH)
        Try
            ' Offsets 5..8 select "abc", which replaces "$$$" in the configured URL.
            Using フォーム = 文書を開く("find abc now", 5, 8)
                実行する(フォーム, "actWeb検索")
            End Using
            待つ(Function() IO.File.Exists(ログ) AndAlso IO.File.ReadAllText(ログ) <> "", 10)
            ' Trim drops the newline that echo writes. EndsWith allows for the folder prefix that
            ' $0 carries before the URL.
            Assert.EndsWith("https://example.org/search?q=abc", IO.File.ReadAllText(ログ).Trim())
        Finally
            ' The PATH is restored and the folder removed recursively, even when an assertion
            ' fails.
            Environment.SetEnvironmentVariable("PATH", 元のPATH)
            IO.Directory.Delete(場所, True)
        End Try
    End Sub

End Class
