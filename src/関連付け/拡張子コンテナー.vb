' Fills a scrolling panel with one row control per built-in extension setting and forwards load,
' save and reset requests to each row. 初期化する builds the default list, lays the rows out top to
' bottom and hands each row its setting. The other three public methods walk the panel's child
' controls, which 初期化する replaces on every call. 初期化する must therefore run first for them to reach
' any rows.
Namespace 関連付け
Partial Public Class 拡張子コンテナー
    Inherits CustomPanel

    Public Sub 初期化する()
        ' margin is both the top offset of the first row and the scroll margin below the last, so
        ' the list gets equal padding at both ends.
        Dim margin = ScaleY(12)
        ' Scrolling is switched off while rows are added and turned back on at the end, so the
        ' scroll range is worked out from the finished set of rows.
        Me.AutoScroll = False
        Me.AutoScrollMargin = New Size(0, margin)

        ' Clearing first lets this run again without stacking a second set of rows; the old rows
        ' are disposed.
        Dim 古い行 = Me.Controls.Cast(Of Control)().ToArray()
        Me.Controls.Clear()
        For Each 行 In 古い行
            行.Dispose()
        Next
        ' A new list is built on each call, so a second run never shares setting objects with the
        ' rows it replaced.
        Dim 拡張子リスト = 既定のプロパティリストを作る()
        Dim index As Integer = 0
        For Each p In 拡張子リスト
            Dim c As New 拡張子コントロール
            ' Rows sit ScaleY(30) apart below the top margin; for example, the third row (index 2)
            ' goes at margin + 2 * ScaleY(30).
            c.Location = New Point(ScaleX(3), margin + ScaleY(30) * index)
            ' The width leaves a ScaleX(12) gap relative to the panel, and the left/right anchors
            ' keep that gap as the panel resizes; the height stays whatever the row control starts
            ' with.
            c.Size = New Size(Me.Width - ScaleX(12), c.Size.Height)
            c.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            c.初期化する(p)
            Me.Controls.Add(c)
            index += 1
        Next

        Me.AutoScroll = True
    End Sub

    Public Sub ロードする()
        ' The typed loop variable casts every child to 拡張子コントロール, so any other kind of control in
        ' the panel would raise InvalidCastException here and in the two loops below.
        For Each c As 拡張子コントロール In Me.Controls
            c.ロードする()
        Next
    End Sub

    Public Sub セーブする()
        ' Rows are saved one by one in panel order; if one row throws, the rows after it are not
        ' saved.
        For Each c As 拡張子コントロール In Me.Controls
            c.セーブする()
        Next
    End Sub

    ''' <summary>
    ''' With no rows yet, as before 初期化する has run, this loop and the two above do nothing.
    ''' </summary>
    Public Sub リセットする()
        For Each c As 拡張子コントロール In Me.Controls
            c.リセットする()
        Next
    End Sub

    ''' <summary>
    ''' Every entry starts disabled, uses "open" as its default verb and points at silver.ico; the
    ''' list order becomes the row order.
    ''' </summary>
    Private Function 既定のプロパティリストを作る() As List(Of 拡張子のプロパティクラス)
        ' Builds a path in an icon folder beside the executable; an executable in C:\App gives
        ' C:\App\icon\silver.ico.
        Dim アイコンの場所 = Function(s As String) As String
                                Return IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "icon", s)
                            End Function
        Dim リスト As New List(Of 拡張子のプロパティクラス)

        ' p is reused for every entry; each object is added to the list before p points at a new
        ' one, so the entries stay separate.
        Dim p As 拡張子のプロパティクラス

        p = New 拡張子のプロパティクラス(False, ".asp", "ASPファイル", アイコンの場所.Invoke("silver.ico"), "open")
        ' The one-argument overload gives this action the default command, which launches this
        ' executable on the file, and the title-based open label.
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".aspx", "ASP.NETページ", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".aux", "LaTeX補助ファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".bat", "バッチファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        ' Batch files also get a run verb whose command starts the file itself with all its
        ' arguments; its label comes from the run default, since only two arguments are passed.
        p.アクションを追加する("run", """%1"" %*")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".c", "Cソースファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".cls", "LaTeXクラスファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".cmd", "バッチファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        ' Uses the same pair of actions as .bat, so both batch extensions behave alike.
        p.アクションを追加する("run", """%1"" %*")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".cnf", "TeX設定ファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".cpp", "C++ソースファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".cs", "C#ソースファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".css", "スタイルシート", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".csv", "CSVファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".dpr", "Delphiプロジェクト", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".dtx", "LaTeXスタイルソース", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".eml", "メールファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".fd", "フォント定義ファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".h", "C/C++ヘッダーファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".hpp", "C++ヘッダーファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".hs", "Haskellスクリプトファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".htm", "HTMLファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        ' .htm and .html share a description but differ in extension, so their ファイルタイプ values stay
        ' distinct.
        p = New 拡張子のプロパティクラス(False, ".html", "HTMLファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".idx", "LaTeX索引ファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".ind", "LaTeX索引ファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".inf", "セットアップ情報", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)


        p = New 拡張子のプロパティクラス(False, ".ini", "設定情報ファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".ins", "LaTeXスタイル生成", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".jav", "Javaソースファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".java", "Javaソースファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".js", "JavaScriptファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".json", "JSONファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".log", "ログファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".ltx", "LaTeX文書", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".lua", "Luaスクリプトファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".luatex", "LuaLaTeX文書", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".mai", "メールファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".map", "フォントマップ", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".md", "Markdown文書", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".mdr", "草稿メールファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".pas", "Pascalソースファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".pl", "Perlスクリプトファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".pm", "Perlモジュールファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".ptex", "pLaTeX文書", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".py", "Pythonスクリプトファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".r", "Rスクリプトファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".rb", "Rubyスクリプトファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".reg", "レジストリファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".rtfg", "YAMAHAルーター設定", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".sql", "SQLファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".sty", "LaTeXスタイルファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".tex", "LaTeX文書", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".txt", "テキストファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        ' Passing all three arguments skips both defaults, so this edit action keeps the
        ' notepad.exe command and its own label instead of the title-based edit label.
        p.アクションを追加する("edit", "notepad.exe ""%1""", "メモ帳で開く(&E)")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".uptex", "upLaTeX文書", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".vb", "VBソースファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".vbs", "VBScriptファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".xetex", "XeLaTeX文書", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".xml", "XMLファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".xsd", "XSDファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)

        p = New 拡張子のプロパティクラス(False, ".xsl", "XSLファイル", アイコンの場所.Invoke("silver.ico"), "open")
        p.アクションを追加する("open")
        リスト.Add(p)


        ' Entries are in alphabetical order of extension, which is the order the rows appear in
        ' the panel.
        Return リスト
    End Function

End Class
End Namespace
