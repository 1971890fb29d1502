Imports TextEditor.文書

''' <summary>Encodings and line endings: the rules that opening and saving rest on.</summary>
Public Class 文字コードと改行コードTests

    <Fact>
    Public Sub 改行コードは最初の改行で決まる()
        設定クラス.ロードする()
        ' Only the first break decides: here the LF comes before the CRLF, so the result is LF.
        Assert.Same(改行コードクラス.LF, 改行コードクラス.判定する("a" & vbLf & "b" & vbCrLf))
        ' A CRLF counts as one break, not as a CR followed by an LF.
        Assert.Same(改行コードクラス.CRLF, 改行コードクラス.判定する("a" & vbCrLf & "b" & vbLf))
        Assert.Same(改行コードクラス.CR, 改行コードクラス.判定する("a" & vbCr & "b"))
        ' A text with no break falls back to 既定の改行コード.
        Assert.Same(改行コードクラス.既定の改行コード, 改行コードクラス.判定する("改行なし"))
    End Sub

    ''' <summary>
    ''' The same sentence, mixing kanji, hiragana and katakana, is encoded in each code page, and
    ''' only its bytes are given to the detector.
    ''' </summary>
    <Theory>
    <InlineData(932, "日本語 (シフトJIS)")>
    <InlineData(51932, "日本語 (EUC)")>
    <InlineData(50220, "日本語 (JIS)")>
    <InlineData(65001, "UTF8 (BOM無)")>
    Public Sub 文字コードをバイト列から判定する(コードページ As Integer, 表示名 As String)
        設定クラス.ロードする()
        Dim 配列 = Text.Encoding.GetEncoding(コードページ).GetBytes("漢字とひらがなとカタカナの文章です。" & vbCrLf)
        Assert.Equal(表示名, 文字コードクラス.判定する(配列).表示名)
    End Sub

    <Fact>
    Public Sub BOMのある文字コードを判定する()
        設定クラス.ロードする()
        Dim 配列 = New Byte() {&HEF, &HBB, &HBF, &H61}
        Assert.Same(文字コードクラス.UTF8BOM, 文字コードクラス.判定する(配列))
        ' The third byte is not zero, so this reads as UTF-16 LE.
        Assert.Same(文字コードクラス.UTF16LEBOM, 文字コードクラス.判定する(New Byte() {&HFF, &HFE, &H61, 0}))
        ' These bytes begin like the UTF-16 LE case, so the detector has to look at the two bytes
        ' after them to choose UTF-32 LE.
        Assert.Same(文字コードクラス.UTF32LEBOM, 文字コードクラス.判定する(New Byte() {&HFF, &HFE, 0, 0}))
        Assert.Same(文字コードクラス.UTF16BEBOM, 文字コードクラス.判定する(New Byte() {&HFE, &HFF, 0, &H61}))
        Assert.Same(文字コードクラス.UTF32BEBOM, 文字コードクラス.判定する(New Byte() {0, 0, &HFE, &HFF}))
        ' No BOM and ASCII only (or nothing at all) reads as UTF-8.
        Assert.Same(文字コードクラス.UTF8, 文字コードクラス.判定する(New Byte() {&H61}))
    End Sub

End Class

''' <summary>The jobs of the document window, driven through its menu actions as 文書フォーム wires them.</summary>
Public Class 文書フォームTests

    ''' <summary>
    ''' Shift_JIS, code page 932, used both to write the test files and to build the bytes that
    ''' saves are compared with.
    ''' </summary>
    Private Shared ReadOnly SJIS As Text.Encoding = Text.Encoding.GetEncoding(932)

    Private Shared Sub 実行(f As 文書フォーム, 名前 As String)
        実行する(f, 名前)
        ' Pumps pending window messages, so the work the action leaves to the message loop is done
        ' before the caller asserts.
        Application.DoEvents()
    End Sub

    Friend Shared Function 一時ファイル(拡張子 As String, 内容 As Byte()) As String
        ' A GUID makes every name unique, and the bytes are written as given, so each test
        ' controls the encoding and the line ending exactly.
        Dim パス = IO.Path.Combine(IO.Path.GetTempPath(), "文書Tests-" & Guid.NewGuid().ToString("N") & 拡張子)
        IO.File.WriteAllBytes(パス, 内容)
        Return パス
    End Function

    ''' <summary>
    ''' Takes the windows in any order and skips any that are already disposed.
    ''' </summary>
    Friend Shared Sub 閉じる(ParamArray 窓() As 文書フォーム)
        For Each f In 窓
            If f.IsDisposed Then Continue For
            ' A modified document would ask whether to save, so No is queued first and Close goes
            ' on without saving.
            If 編集欄(f).改変されたか Then 次の問いに答える(DialogResult.No)
            f.Close()
            Application.DoEvents()
        Next
    End Sub

    <Fact>
    Public Sub 起動時のファイルと無題の文書を表示する()
        Dim パス = 一時ファイル(".txt", SJIS.GetBytes("日本語の文章" & vbCrLf & "2行目" & vbCrLf))
        Dim f = 管理クラスで開く(パス)
        Dim 無題 = 管理クラスで開く("")
        Try
            ' The Shift_JIS bytes come back as the original text, CRLFs included.
            Assert.Equal("日本語の文章" & vbCrLf & "2行目" & vbCrLf, 編集欄(f).Text)
            Assert.StartsWith(IO.Path.GetFileName(パス) & " - ", f.Text)
            ' 日本語の文章 and 2行目 make 9 characters, with the line breaks not counted. The caret starts
            ' at offset 0, so the label shows the first character, 日, with its code point.
            Assert.Equal("全9字    1字目    [日] 65E5", 非公開(Of テキスト情報ラベル)(f, "lblテキスト情報").Text)
            編集欄(f).Document.SetSelection(6, 6)
            ' Offset 6 is the CRLF after the first line, and the label shows the pair as one break
            ' with both code units.
            Assert.EndsWith("[CRLF] 000D+000A", 非公開(Of テキスト情報ラベル)(f, "lblテキスト情報").Text)
            Assert.Equal("日本語 (シフトJIS)", 非公開(Of 文字コード選択ボタン)(f, "btn文字コード").Text)
            Assert.Equal("CR+LF", 非公開(Of 改行コード選択ボタン)(f, "btn改行コード").Text)
            編集欄(f).Document.Replace("追加")
            ' A change adds " *" after the file name in the title.
            Assert.StartsWith(IO.Path.GetFileName(パス) & " * - ", f.Text)

            Assert.NotSame(f, 無題)
            Assert.Equal("", 編集欄(無題).Text)
            ' An untitled window has no file name, so its title lacks the " - " separator.
            Assert.DoesNotContain(" - ", 無題.Text)
            Assert.StartsWith("全0字", 非公開(Of テキスト情報ラベル)(無題, "lblテキスト情報").Text)
        Finally
            閉じる(f, 無題)
        End Try
    End Sub

    <Fact>
    Public Sub 開けないファイルでは無題の文書を表示し開いている文書は残す()
        Dim 無いパス = IO.Path.Combine(IO.Path.GetTempPath(), "文書Tests-" & Guid.NewGuid().ToString("N") & ".txt")
        ' The missing file is opened through the manager, and the message box text is captured
        ' rather than shown.
        Dim 文 = メッセージボックスの文(Sub() 管理クラスで開く(無いパス))
        ' The failed open still leaves an untitled window, which is found by its empty path.
        Dim f = 文書フォーム管理クラス.文書フォームを検索する("")
        Try
            Assert.Contains(IO.Path.GetFileName(無いパス), 文)
            Assert.True(f.Visible)
            Assert.Equal("", 編集欄(f).Text)
            アイドルにする(f)
            ' A failed open in a window that shows a document keeps that document.
            編集欄(f).Document.Replace("入力")
            ' ThrowsAny accepts an IOException or any type derived from it, such as a
            ' file-not-found error.
            Assert.ThrowsAny(Of IO.IOException)(Sub() 編集欄(f).ファイルを開く(無いパス))
            Assert.Equal("入力", 編集欄(f).Text)
            Assert.True(編集欄(f).改変されたか)
            アイドルにする(f)
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub 編集して保存すると元の文字コードと改行コードで書き戻す()
        ' EUC-JP with LF breaks and no final break, so the save has to keep both the encoding and
        ' the LF.
        Dim パス = 一時ファイル(".txt", Text.Encoding.GetEncoding(51932).GetBytes("一行目" & vbLf & "二行目"))
        Dim f = 管理クラスで開く(パス)
        Try
            Dim 箱 = 編集欄(f)
            箱.Document.SetSelection(箱.TextLength, 箱.TextLength)
            ' Enter, as the key reaches the editor.
            非公開を呼ぶ(箱, "ProcessCmdKey", New Message(), Keys.Enter)
            箱.Document.Replace("三行目")
            実行(f, "act保存")
            ' The key press inserted an LF, not a CRLF, because the document keeps the line ending
            ' it was opened with.
            Assert.Equal(Text.Encoding.GetEncoding(51932).GetBytes("一行目" & vbLf & "二行目" & vbLf & "三行目"), IO.File.ReadAllBytes(パス))
            Assert.False(箱.改変されたか)
            Assert.DoesNotContain("*", f.Text)
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub 開いているファイルを開くと新しい窓を作らない()
        Dim パス = 一時ファイル(".txt", SJIS.GetBytes("本文"))
        Dim f = 管理クラスで開く(パス)
        Dim 無題 = 管理クラスで開く("")
        Try
            ' Counted before the repeat open and the drop, so any extra window would show up in
            ' the total.
            Dim 窓の数 = Application.OpenForms.Count
            ' Opening a path that is already open returns the window that holds it.
            Assert.Same(f, 管理クラスで開く(パス))
            ' Dropped on another window, the file stays in the window that has it.
            Dim データ As New DataObject(DataFormats.FileDrop, New String() {パス})
            非公開を呼ぶ(無題, "OnDragDrop", New DragEventArgs(データ, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
            ' The drop leaves the untitled window without a file.
            Assert.Equal("", 無題.現在のファイルのフルパス名)
            Assert.Equal(窓の数, Application.OpenForms.Count)
        Finally
            閉じる(f, 無題)
        End Try
    End Sub

    <Fact>
    Public Sub ファイルを窓にドロップして開く()
        Dim パス = 一時ファイル(".txt", SJIS.GetBytes("落とした"))
        Dim f = 管理クラスで開く("")
        Try
            ' The drop lists a folder before the file, and only the file is opened.
            Dim データ As New DataObject(DataFormats.FileDrop, New String() {IO.Path.GetTempPath(), パス})
            Dim 入る As New DragEventArgs(データ, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
            非公開を呼ぶ(f, "OnDragEnter", 入る)
            ' DragEnter offers Copy, out of all the effects allowed.
            Assert.Equal(DragDropEffects.Copy, 入る.Effect)
            非公開を呼ぶ(f, "OnDragDrop", New DragEventArgs(データ, 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy))
            ' With the file not open anywhere else, the untitled window that received the drop
            ' takes it.
            Assert.Equal(パス, f.現在のファイルのフルパス名)
            Assert.Equal("落とした", 編集欄(f).Text)
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub 別の文字コードで読み直しステータスバーで文字コードを変えて保存する()
        Dim パス = 一時ファイル(".txt", Text.Encoding.GetEncoding(51932).GetBytes("漢字の文章です"))
        Dim f = 管理クラスで開く(パス)
        Try
            Dim 項目 = Function(集まり As ToolStripItemCollection, 文字コード As 文字コードクラス) 集まり.OfType(Of 文字コードアイテム)().First(Function(i) i.文字コード Is 文字コード)
            項目(非公開(Of 読み直し選択メニュー)(f, "mnu読み直す").DropDownItems, 文字コードクラス.ShiftJIS).PerformClick()
            ' EUC-JP bytes read as Shift_JIS do not give back the original text.
            Assert.NotEqual("漢字の文章です", 編集欄(f).Text)
            Assert.Equal("日本語 (シフトJIS)", 非公開(Of 文字コード選択ボタン)(f, "btn文字コード").Text)
            項目(非公開(Of 読み直し選択メニュー)(f, "mnu読み直す").DropDownItems, 文字コードクラス.EUC).PerformClick()
            Assert.Equal("漢字の文章です", 編集欄(f).Text)

            項目(非公開(Of 文字コード選択ボタン)(f, "btn文字コード").DropDownItems, 文字コードクラス.UTF8BOM).PerformClick()
            Assert.Contains(" * - ", f.Text)
            実行(f, "act保存")
            ' The save writes the three BOM bytes before the UTF-8 text.
            Assert.Equal(New Byte() {&HEF, &HBB, &HBF}.Concat(Text.Encoding.UTF8.GetBytes("漢字の文章です")), IO.File.ReadAllBytes(パス))

            ' Read again as UTF-8 with BOM, a file without one keeps its first character.
            IO.File.WriteAllText(パス, "漢字", New Text.UTF8Encoding(False))
            項目(非公開(Of 読み直し選択メニュー)(f, "mnu読み直す").DropDownItems, 文字コードクラス.UTF8BOM).PerformClick()
            ' With no BOM in the file, no bytes are dropped from its start.
            Assert.Equal("漢字", 編集欄(f).Text)
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub 改行コードを選んで統一する()
        ' Three different breaks, CRLF, CR and LF, in one file.
        Dim パス = 一時ファイル(".txt", SJIS.GetBytes("a" & vbCrLf & "b" & vbCr & "c" & vbLf & "d"))
        Dim f = 管理クラスで開く(パス)
        Try
            非公開(Of 改行コード選択ボタン)(f, "btn改行コード").DropDownItems.OfType(Of 改行コードアイテム)().First(Function(i) i.改行コード Is 改行コードクラス.LF).PerformClick()
            次の問いに答える(DialogResult.Cancel)
            実行(f, "act改行コードを統一する")
            ' Choosing LF changes nothing by itself, and answering Cancel to the unify question
            ' leaves every break as it was.
            Assert.Equal("a" & vbCrLf & "b" & vbCr & "c" & vbLf & "d", 編集欄(f).Text)
            次の問いに答える(DialogResult.OK)
            実行(f, "act改行コードを統一する")
            実行(f, "act保存")
            ' After OK and a save, every break on disk is an LF, still in Shift_JIS.
            Assert.Equal(SJIS.GetBytes("a" & vbLf & "b" & vbLf & "c" & vbLf & "d"), IO.File.ReadAllBytes(パス))
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub 編集メニューの操作()
        Dim f = 管理クラスで開く("")
        Try
            f.Show()
            Dim 箱 = 編集欄(f)
            箱.Focus()
            箱.Document.Replace("abc")
            アイドルにする(f)
            ' Once typing has been reported, undo is enabled, but copy is not, since nothing is
            ' selected.
            Assert.True(非公開(Of アクションクラス)(f, "act元に戻す").Enabled)
            Assert.False(非公開(Of アクションクラス)(f, "actコピー").Enabled)
            ' Select All from the context menu, as the user reaches it.
            非公開(Of コンテキストメニュー)(f, "stp編集ボックス").Items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text.StartsWith("すべて選択")).PerformClick()
            ' All three characters are selected.
            Assert.Equal(3, 箱.GetSelectedTextLength)
            アイドルにする(f)
            ' Copy becomes enabled only after an idle pass has updated the actions.
            Assert.True(非公開(Of アクションクラス)(f, "actコピー").Enabled)
            実行(f, "actコピー")
            Assert.Equal("abc", Clipboard.GetText())
            実行(f, "act削除")
            Assert.Equal("", 箱.Text)
            実行(f, "act元に戻す")
            Assert.Equal("abc", 箱.Text)
            実行(f, "actやり直す")
            Assert.Equal("", 箱.Text)
            実行(f, "act貼り付け")
            実行(f, "act貼り付け")
            ' Redo emptied the text, and two pastes of "abc" give "abcabc".
            Assert.Equal("abcabc", 箱.Text)
            実行(f, "actすべて選択")
            実行(f, "act切り取り")
            Assert.Equal("", 箱.Text)
            ' Cut put the whole selection on the clipboard.
            Assert.Equal("abcabc", Clipboard.GetText())
            実行(f, "act日付と時刻")
            ' The inserted stamp has a four-digit year, two-digit month, day, minutes and seconds,
            ' and a one- or two-digit hour.
            Assert.Matches("^\d{4}/\d\d/\d\d \d{1,2}:\d\d:\d\d$", 箱.Text)
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub 表示メニューの切り替えと拡大縮小()
        Dim f = 管理クラスで開く("")
        Try
            f.Show()
            Dim 箱 = 編集欄(f)
            実行(f, "act右端で折り返す")
            ' Each toggle starts from the default setting, so one run flips it.
            Assert.Equal(Not 設定クラス.既定のデータ.右端で折り返すか, 箱.WordWrap)
            実行(f, "act行番号")
            Assert.Equal(Not 設定クラス.既定のデータ.行番号を表示するか, 箱.ShowsLineNumber)
            実行(f, "actルーラー")
            Assert.Equal(Not 設定クラス.既定のデータ.ルーラーを表示するか, 箱.ShowsHRuler)
            実行(f, "actツールバー")
            Assert.Equal(Not 設定クラス.既定のデータ.ツールバーを表示するか, 非公開(Of ツールバー)(f, "stpツール").Visible)
            ' The toggle also updates the settings and the checked state of the action.
            Assert.Equal(設定クラス.データ.ツールバーを表示するか, 非公開(Of アクションクラス)(f, "actツールバー").Checked)
            実行(f, "actメッセージを常に表示する")
            ' The message pane is collapsed exactly when the messages are not set to always show.
            Assert.Equal(Not 設定クラス.データ.メッセージを常に表示するか, 非公開(Of CustomSplitContainer)(f, "splエディター").Panel2Collapsed)
            Dim 大きさ = 箱.FontInfo.Size
            実行(f, "act拡大する")
            ' Enlarging adds 1 pt: 10 pt shows 11pt.
            Assert.Equal((大きさ + 1) & "pt", 非公開(Of ツールラベル)(f, "lblフォントサイズ").Text)
            実行(f, "act縮小する")
            実行(f, "act縮小する")
            ' After one enlarge and two shrinks, the size is 1 pt below the start, compared to one
            ' decimal place.
            Assert.Equal(大きさ - 1, 箱.Font.SizeInPoints, 1)
            Assert.Equal((大きさ - 1) & "pt", 非公開(Of ツールラベル)(f, "lblフォントサイズ").Text)
        Finally
            閉じる(f)
            設定クラス.ロードする()
        End Try
    End Sub

    <Fact>
    Public Sub 変更した文書を閉じるときに保存を問う()
        Dim f = 管理クラスで開く("")
        Try
            f.Show()
            編集欄(f).Document.Replace("未保存")
            次の問いに答える(DialogResult.Cancel)
            ' Answering Cancel to the save question keeps the window open.
            f.Close()
            Application.DoEvents()
            Assert.False(f.IsDisposed)
            ' Yes, then Cancel in Save As: the window stays with its text.
            次の問いに答える(DialogResult.Yes)
            Dim 保存を取り消す As New Timer With {.Interval = 100}
            AddHandler 保存を取り消す.Tick, Sub()
                                           ' A modal window other than the message box is the Save
                                           ' As dialog, which is cancelled so the save does not
                                           ' happen.
                                           For Each 窓 In Application.OpenForms.Cast(Of Form).Where(Function(w) w.Modal AndAlso w.GetType().Name <> "MessageBoxForm").ToArray()
                                               保存を取り消す.Stop()
                                               窓.DialogResult = DialogResult.Cancel
                                           Next
                                       End Sub
            保存を取り消す.Start()
            f.Close()
            Application.DoEvents()
            保存を取り消す.Dispose()
            Assert.False(f.IsDisposed)
            ' The window and its unsaved text both remain.
            Assert.Equal("未保存", 編集欄(f).Text)
            ' The size is set just before the final close, so the closing window stores it in the
            ' settings.
            f.Size = New Size(600, 400)
            次の問いに答える(DialogResult.No)
            ' The last window closing ends the message loop, as in Main.
            Dim 止め As New Timer With {.Interval = 10000}
            ' Application.Run with no form returns only on ExitThread; this ten-second timer ends
            ' the loop if closing the last window does not.
            AddHandler 止め.Tick, Sub(s, e) Application.ExitThread()
            Dim 閉じ As New Timer With {.Interval = 200}
            ' The close runs inside the message loop started below, as it would in the running
            ' program.
            AddHandler 閉じ.Tick, Sub(s, e)
                                      閉じ.Stop()
                                      f.Close()
                                  End Sub
            止め.Start()
            閉じ.Start()
            Application.Run()
            止め.Stop()
            Assert.True(f.IsDisposed)
            ' The size set before the close has been saved into the settings.
            Assert.Equal(New Size(600, 400), 設定クラス.データ.文書フォーム_Size)
        Finally
            閉じる(f)
            設定クラス.ロードする()
        End Try
    End Sub

    <Fact>
    Public Sub 二つ目の起動からWM_COPYDATAで渡されたファイルを開く()
        Dim パス = 一時ファイル(".txt", SJIS.GetBytes("渡された"))
        Dim f = 管理クラスで開く("")
        ' Three pointer-sized slots for dwData, cbData and lpData; cbData sits in the second slot.
        Dim 構造 = Runtime.InteropServices.Marshal.AllocHGlobal(IntPtr.Size * 3)
        Dim 文字列 = Runtime.InteropServices.Marshal.StringToHGlobalUni(パス)
        Try
            ' COPYDATASTRUCT: dwData, cbData, lpData, as メインクラス sends it.
            Runtime.InteropServices.Marshal.WriteIntPtr(構造, 0, IntPtr.Zero)
            ' The byte count covers UTF-16 code units plus the terminating null: a 10-character
            ' path gives 22 bytes.
            Runtime.InteropServices.Marshal.WriteInt32(構造, IntPtr.Size, (パス.Length + 1) * 2)
            Runtime.InteropServices.Marshal.WriteIntPtr(構造, IntPtr.Size * 2, 文字列)
            ' The lParam points at the structure; wParam is zero here.
            Dim 通知 = Message.Create(f.Handle, &H4A, IntPtr.Zero, 構造)
            非公開を呼ぶ(f, "WndProc", 通知)
            Dim 新しい窓 = 文書フォーム管理クラス.文書フォームを検索する(パス)
            Assert.NotNull(新しい窓)
            ' The passed file gets a new window, even though f is untitled.
            Assert.NotSame(f, 新しい窓)
            Assert.Equal("渡された", 編集欄(新しい窓).Text)
            閉じる(新しい窓)
        Finally
            ' Both blocks come from Marshal allocations and are freed with FreeHGlobal once the
            ' window has read the path.
            Runtime.InteropServices.Marshal.FreeHGlobal(文字列)
            Runtime.InteropServices.Marshal.FreeHGlobal(構造)
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub ファイルの場所をエクスプローラーで開く()
        Dim パス = 一時ファイル(".txt", SJIS.GetBytes("場所"))
        ' GetTempFileName creates an empty file, so reading the log while waiting does not fail
        ' before the program writes to it.
        Dim ログ = IO.Path.GetTempFileName()
        Dim 元のPATH = Environment.GetEnvironmentVariable("PATH")
        ' The stand-in for explorer.exe, as the README's start command puts it on the PATH.
        Dim 代役 = stubsのパス("hosts", "bin", "Debug", "net48")
        ' The folder is put first on PATH, so its explorer.exe is found before any other.
        Environment.SetEnvironmentVariable("PATH", 代役 & IO.Path.PathSeparator & 元のPATH)
        Environment.SetEnvironmentVariable("HOST_STANDIN_LOG", ログ)
        Dim f = 管理クラスで開く(パス)
        Try
            アイドルにする(f)
            Assert.True(非公開(Of アクションクラス)(f, "actファイルの場所を開く").Enabled)
            実行(f, "actファイルの場所を開く")
            待つ(Function() IO.File.ReadAllText(ログ) <> "", 20)
            ' The log holds the program name, then "/select," joined straight to the path with no
            ' space, and a final LF.
            Assert.Equal("explorer.exe /select," & パス & vbLf, IO.File.ReadAllText(ログ))
        Finally
            ' PATH and the log variable are restored even on failure, so later tests start other
            ' programs normally.
            Environment.SetEnvironmentVariable("PATH", 元のPATH)
            Environment.SetEnvironmentVariable("HOST_STANDIN_LOG", Nothing)
            閉じる(f)
        End Try
    End Sub

End Class

''' <summary>Settings that the document window leaves behind and the next start reads back.</summary>
Public Class 設定Tests

    <Fact>
    Public Sub 設定はセーブしてロードすると戻る()
        設定クラス.ロードする()
        Try
            With 設定クラス.データ
                .文書フォーム_Size = New Size(640, 480)
                .文書フォーム_Location = New Point(12, 34)
                ' Flipping the current values makes the check hold whatever the saved settings
                ' were.
                .行番号を表示するか = Not .行番号を表示するか
                .右端で折り返すか = Not .右端で折り返すか
                .定型置換パターン = "一" & vbCrLf & "二"
            End With
            ' Keeps the old object, so the saved values can still be read after the reload.
            Dim 控え = 設定クラス.データ
            設定クラス.セーブする()
            設定クラス.ロードする()
            ' Loading replaces the data object, so a passing comparison comes from the file and
            ' not from the same instance.
            Assert.NotSame(控え, 設定クラス.データ)
            Assert.Equal(New Size(640, 480), 設定クラス.データ.文書フォーム_Size)
            Assert.Equal(New Point(12, 34), 設定クラス.データ.文書フォーム_Location)
            Assert.Equal(控え.行番号を表示するか, 設定クラス.データ.行番号を表示するか)
            Assert.Equal(控え.右端で折り返すか, 設定クラス.データ.右端で折り返すか)
            Assert.Equal("一" & vbCrLf & "二", 設定クラス.データ.定型置換パターン)
        Finally
            設定クラス.データ.文書フォーム_Size = 設定クラス.既定のデータ.文書フォーム_Size
            設定クラス.データ.文書フォーム_Location = 設定クラス.既定のデータ.文書フォーム_Location
            設定クラス.データ.行番号を表示するか = 設定クラス.既定のデータ.行番号を表示するか
            設定クラス.データ.右端で折り返すか = 設定クラス.既定のデータ.右端で折り返すか
            設定クラス.データ.定型置換パターン = 設定クラス.既定のデータ.定型置換パターン
            設定クラス.セーブする()
        End Try
    End Sub

End Class

''' <summary>The $-names that run commands expand from the file's path.</summary>
Public Class パスを展開するTests

    <Fact>
    Public Sub 名前の部分を展開する()
        ' For /home/u/doc/a.b.tex, $p is the folder, $b is a.b because only the last extension is
        ' removed, $n is the file name, $e is tex without the dot, and $f is the full path.
        Assert.Equal("/home/u/doc/a.b.pdf a.b.tex tex /home/u/doc/a.b.tex", "$p/$b.pdf $n $e $f".パスを展開する("/home/u/doc/a.b.tex"))
        ' An empty pattern yields Nothing rather than an empty string.
        Assert.Null("".パスを展開する("/a.txt"))
    End Sub

End Class
