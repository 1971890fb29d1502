' An Azuki-based editor control that registers marking IDs and colours, applies view settings from
' 設定クラス.データ, and owns both the current file and the Azuki Document. Starting new or opening a file
' replaces the Document, reattaches the dirty-state handler, and re-derives the edit mode and line
' ending. The edit mode decides which watch patterns mark mail addresses and URLs, along with the
' auto-indent hook and the highlighter; clicking a marked span while the hand cursor shows
' launches it. The modified state combines Document dirtiness with an encoding change on the file,
' and an event is raised when it flips.
Imports TextEditor.既定値
Imports TextEditor.操作
Imports TextEditor.設定
Imports TextEditor.入出力
Imports TextEditor.正規表現
Imports Sgry.Azuki

Namespace 文書
Partial Public Class 編集ボックス
    Inherits CustomAzukiControl

    ''' <summary>
    ''' Members take values 0 to 3 in declaration order and are passed to Azuki as marking IDs, so
    ''' reordering or inserting members changes the IDs that 初期化する registers and that later marks
    ''' and watch patterns use.
    ''' </summary>
    Public Enum マークID型 As Integer
        検索結果
        範囲外の漢字
        メールアドレス
        URL
    End Enum

#Region "初期化"
    ''' <summary>
    ''' Registers each of the four marking IDs with its name and decoration, then sets foreground
    ''' and background colours per CharClass on the view's colour scheme.
    ''' </summary>
    Public Sub 初期化する()
        'マークIDの登録('Azuki'の中では'0'からの連番じゃないといけない)
        Marking.Register(New MarkingInfo(CType(マークID型.検索結果, Integer), "検索結果のマーク"))
        Marking.Register(New MarkingInfo(CType(マークID型.範囲外の漢字, Integer), "漢字チェックの結果のマーク"))
        ' Only the mail and URL marks get the hand cursor; OnMouseClick treats that cursor as the
        ' sign that the pointer is over one of them.
        Marking.Register(New MarkingInfo(CType(マークID型.メールアドレス, Integer), "メールアドレスのマーク", MouseCursor.Hand))
        Marking.Register(New MarkingInfo(CType(マークID型.URL, Integer), "URLのマーク", MouseCursor.Hand))

        'マーク色設定
        With View.ColorScheme
            .SetMarkingDecoration(CType(マークID型.検索結果, Integer), New OutlineTextDecoration(Color.Magenta))
            .SetMarkingDecoration(CType(マークID型.範囲外の漢字, Integer), New OutlineTextDecoration(Color.Magenta))
            ' These underlines use LineStyle.None with a transparent colour, so mail and URL marks
            ' add no visible decoration of their own.
            .SetMarkingDecoration(CType(マークID型.メールアドレス, Integer), New UnderlineTextDecoration(LineStyle.None, Color.Transparent))
            .SetMarkingDecoration(CType(マークID型.URL, Integer), New UnderlineTextDecoration(LineStyle.None, Color.Transparent))

            .SetColor(CharClass.SgmlEntity, Color.SaddleBrown, Color.White)
            .SetColor(CharClass.SgmlTagName, Color.RoyalBlue, Color.White)
            .SetColor(CharClass.SgmlTagAttrName, Color.Purple, Color.White)
            .SetColor(CharClass.SgmlTagAttrValue, Color.Crimson, Color.White)
            .SetColor(CharClass.PHPVariable, Color.Sienna, Color.White)
            .SetColor(CharClass.Tag, Color.MediumSlateBlue, Color.White)
            .SetColor(CharClass.SelfDefinedTagName, Color.Chocolate, Color.White)
            .SetColor(CharClass.SelfDefinedTagAttrName, Color.DarkCyan, Color.White)
            .SetColor(CharClass.SelfDefinedStartTag, Color.Chocolate, Color.White)
            .SetColor(CharClass.SelfDefinedEndTag, Color.SeaGreen, Color.White)
            ' Character and CustomColorString are the only classes drawn inverted, white on a
            ' coloured background; every other class uses a white background.
            .SetColor(CharClass.Character, Color.White, Color.Crimson)
            .SetColor(CharClass.CharacterEscape, Color.Chocolate, Color.White)
            .SetColor(CharClass.Number, Color.Firebrick, Color.White)
            .SetColor(CharClass.HexNumber, Color.Firebrick, Color.White)
            .SetColor(CharClass.BinaryNumber, Color.Firebrick, Color.White)
            .SetColor(CharClass.OctalNumber, Color.Firebrick, Color.White)
            .SetColor(CharClass.NumericKeyword, Color.Firebrick, Color.White)
            .SetColor(CharClass.TimeSpan, Color.Firebrick, Color.White)
            .SetColor(CharClass.SystemVariable, Color.BlueViolet, Color.White)
            .SetColor(CharClass.Comment, Color.Blue, Color.White)
            .SetColor(CharClass.MultiLineComment, Color.FromArgb(41, 99, 143), Color.White)
            .SetColor(CharClass.DocumentComment, Color.DarkCyan, Color.White)
            .SetColor(CharClass.CommentXmlTag, Color.MediumBlue, Color.White)
            .SetColor(CharClass.CommentXmlAttrName, Color.DarkMagenta, Color.White)
            .SetColor(CharClass.CommentReference, Color.Teal, Color.White)
            .SetColor(CharClass.CpuInstOperand, Color.ForestGreen, Color.White)
            .SetColor(CharClass.Symbol, Color.Black, Color.White)
            .SetColor(CharClass.Keyword, Color.DarkMagenta, Color.White)
            .SetColor(CharClass.CStyleEscSeq, Color.IndianRed, Color.White)
            .SetColor(CharClass.Url, Color.Teal, Color.White)
            .SetColor(CharClass.CommentAnnotation, Color.RoyalBlue, Color.White)
            .SetColor(CharClass.Annotation, Color.MediumBlue, Color.White)
            .SetColor(CharClass.Regex, Color.Teal, Color.White)
            .SetColor(CharClass.DocumentCommentKeyword, Color.OliveDrab, Color.White)
            .SetColor(CharClass.String, Color.FromArgb(163, 21, 21), Color.White)
            .SetColor(CharClass.RubyCharacter, Color.SteelBlue, Color.White)
            .SetColor(CharClass.RubyParenthesis, Color.DarkOrchid, Color.White)
            .SetColor(CharClass.StringEscChar, Color.Blue, Color.White)
            .SetColor(CharClass.StringMultiLine, Color.ForestGreen, Color.White)
            .SetColor(CharClass.StringUnterminated, Color.RoyalBlue, Color.White)
            .SetColor(CharClass.PreProcessorKeyword, Color.Purple, Color.White)
            .SetColor(CharClass.PreProcessorNamespace, Color.DarkCyan, Color.White)
            .SetColor(CharClass.PreProcessorOthers, Color.Gray, Color.White)
            .SetColor(CharClass.CustomColorString, Color.White, Color.RoyalBlue)
            .SetColor(CharClass.PukiwikiTte, Color.ForestGreen, Color.White)
            .SetColor(CharClass.PukiwikiH1, Color.SaddleBrown, Color.White)
            .SetColor(CharClass.PukiwikiH2, Color.BlueViolet, Color.White)
            .SetColor(CharClass.PukiwikiH3, Color.MediumVioletRed, Color.White)
            .SetColor(CharClass.PukiwikiH4, Color.Chocolate, Color.White)
            .SetColor(CharClass.PukiwikiH5, Color.OrangeRed, Color.White)
            .SetColor(CharClass.PukiwikiH6, Color.DarkCyan, Color.White)
            .SetColor(CharClass.PukiwikiStrong, Color.ForestGreen, Color.White)
            .SetColor(CharClass.PukiwikiEm, Color.ForestGreen, Color.White)
            .SetColor(CharClass.PukiwikiDel, Color.ForestGreen, Color.White)
            .SetColor(CharClass.PukiwikiIns, Color.ForestGreen, Color.White)
            .SetColor(CharClass.PukiwikiSup, Color.ForestGreen, Color.White)
            .SetColor(CharClass.PukiwikiSub, Color.MediumBlue, Color.White)
            .SetColor(CharClass.PukiwikiEmphasized, Color.DarkOrchid, Color.White)
            .SetColor(CharClass.PukiwikiImportant, Color.Chocolate, Color.White)
        End With
    End Sub


    Public Sub ビューを更新する()
        ' Redraw is suspended while many view properties change, and the Finally block resumes it
        ' even if reading a setting throws.
        SuspendRedraw()
        Try
            With View
                'フォント
                .FontInfo.Name = 設定クラス.データ.フォント名
                'タブ幅
                .TabWidth = 設定クラス.データ.タブ幅
                '行間
                .LinePadding = 設定クラス.データ.行間
            End With

            '右端で折り返す
            If 設定クラス.データ.右端で折り返すか Then
                ' Wrapped mode hides the horizontal scrollbar and then updates the view width;
                ' unwrapped mode shows the scrollbar again.
                ViewType = Sgry.Azuki.ViewType.WrappedProportional
                MyBase.ShowsHScrollBar = False
                ビューの幅を更新する()
            Else
                ViewType = Sgry.Azuki.ViewType.Proportional
                MyBase.ShowsHScrollBar = True
            End If
            '行番号を表示する
            ShowsLineNumber = 設定クラス.データ.行番号を表示するか
            '測定バーを表示する
            ShowsHRuler = 設定クラス.データ.ルーラーを表示するか
            'カーソル行に下線を表示する
            View.HighlightsCurrentLine = 設定クラス.データ.カーソル行に下線を表示するか
            '対応する括弧を強調する
            View.HighlightsMatchedBracket = 設定クラス.データ.対応する括弧を強調するか
            '改変された行にマークをつける
            View.ShowsDirtBar = 設定クラス.データ.行の変更状況を表示するか
            '行末記号を表示する
            View.DrawsEolCode = 設定クラス.データ.改行を表示するか
            'ファイルの終端記号を表示する
            View.DrawsEofMark = 設定クラス.データ.EOFを表示するか
            'タブ記号を表示する
            View.DrawsTab = 設定クラス.データ.タブを表示するか
            '全角空白記号を表示する
            View.DrawsFullWidthSpace = 設定クラス.データ.全角スペースを表示するか
            '半角空白記号を表示する
            View.DrawsSpace = 設定クラス.データ.半角スペースを表示するか


            ' A narrower left margin of 2 is used when a line-number or dirt-bar column is already
            ' shown, and 4 otherwise.
            If ShowsLineNumber OrElse ShowsDirtBar Then
                LeftMargin = 2
            Else
                LeftMargin = 4
            End If
        Finally
            ResumeRedraw()
        End Try
    End Sub

#End Region

#Region "新規作成、開く、保存する"
    ''' <summary>
    ''' Stays Nothing until 新規に開始する or ファイルを開く runs, and the properties below dereference it, so one
    ''' of those must be called first.
    ''' </summary>
    Private 現在のファイル As ファイルクラス

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property 現在のファイルのフルパス名() As String
        Get
            Return 現在のファイル.フルパス名
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ファイルを開いているか() As Boolean
        Get
            Return 現在のファイル.開いているか
        End Get
    End Property

    ''' <summary>
    ''' The handler is attached to each new Document instance, so it is added again here. The mode
    ''' and line-ending fields are set directly and then applied explicitly, which bypasses the
    ''' setters' same-instance checks so the fresh Document always receives them.
    ''' </summary>
    Public Sub 新規に開始する()
        現在のファイル = New ファイルクラス
        MyBase.Document = New Document
        AddHandler MyBase.Document.DirtyStateChanged, AddressOf DirtyStateChanged

        編集モードの控え = 編集モードクラス.既定の編集モード
        編集モードを更新する()
        改行コードの控え = 改行コードクラス.既定の改行コード
        改行コードを更新する()
    End Sub

    Public Sub ファイルを開く(ByVal ファイルのフルパス名 As String)
        ファイルを開く(ファイルのフルパス名, Nothing)
    End Sub

    Public Sub ファイルを開く(ByVal ファイルのフルパス名 As String, ByVal 文字コード As 文字コードクラス)
        ' The file is read before anything is replaced, so a failed open keeps the current document.
        Dim 開いたファイル As New ファイルクラス
        Dim 開いたテキスト As String = 開いたファイル.開く(ファイルのフルパス名, 文字コード)
        現在のファイル = 開いたファイル
        MyBase.Document = New Document
        MyBase.Document.Text = 開いたテキスト
        ' Clearing the dirty flag and the history after loading makes the loaded text count as
        ' unmodified, and it means undo cannot go back to an empty document.
        MyBase.Document.IsDirty = False
        MyBase.Document.ClearHistory()
        AddHandler MyBase.Document.DirtyStateChanged, AddressOf DirtyStateChanged

        編集モードの控え = 編集モードクラス.判定する(ファイルのフルパス名)
        編集モードを更新する()
        改行コードの控え = 改行コードクラス.判定する(Text)
        改行コードを更新する()
    End Sub

    ''' <summary>
    ''' The edit mode is re-derived from the target path through the setter, which refreshes marks
    ''' and highlighting only when the derived instance differs. Clearing IsDirty then marks the
    ''' saved content as unmodified.
    ''' </summary>
    Public Sub ファイルに保存する(ByVal 保存先のファイルのフルパス名 As String)
        現在のファイル.保存する(保存先のファイルのフルパス名, MyBase.Document.Text)
        編集モード = 編集モードクラス.判定する(保存先のファイルのフルパス名)
        MyBase.Document.IsDirty = False
    End Sub
#End Region

#Region "ファイルが改変されたとき"

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property 改変されたか() As Boolean
        Get
            ' True if either the Document has unsaved edits or the file's encoding was changed.
            ' Changing only the encoding of an unedited file therefore makes it true.
            Return MyBase.Document.IsDirty OrElse 現在のファイル.文字コードが変更されたか
        End Get
    End Property

    Private Sub DirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        改変状況が変わったイベントを発行する()
    End Sub

    Private Sub 改変状況が変わったイベントを発行する()
        RaiseEvent 改変状況が変わった()
    End Sub

    Public Event 改変状況が変わった()
#End Region

#Region "文字コード"
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 文字コード() As 文字コードクラス
        Get
            Return 現在のファイル.文字コード
        End Get
        Set(ByVal value As 文字コードクラス)
            ' The combined state is compared before and after, so the event fires only when the
            ' encoding change actually flips 改変されたか; a document that is already dirty raises
            ' nothing.
            Dim 変更前の改変状況 As Boolean = 改変されたか
            現在のファイル.文字コード = value
            If 変更前の改変状況 <> 改変されたか Then
                改変状況が変わったイベントを発行する()
            End If
        End Set
    End Property
#End Region

#Region "編集モード"
    Private 編集モードの控え As 編集モードクラス

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 編集モード() As 編集モードクラス
        Get
            Return 編集モードの控え
        End Get
        Set(ByVal value As 編集モードクラス)
            ' Comparison is by reference, so assigning the current instance again skips the
            ' refresh.
            If 編集モード IsNot value Then
                編集モードの控え = value
                編集モードを更新する()
            End If
        End Set
    End Property
    Private Sub 編集モードを更新する()
        'メールアドレス、URLのマークを編集モードに応じて設定する
        Dim 消去するマークIDたち As 編集ボックス.マークID型() = {
            編集ボックス.マークID型.メールアドレス,
            編集ボックス.マークID型.URL}
        ' Existing mail and URL watch patterns are unregistered, and their marks are removed over
        ' the whole document, so switching to a mode without them leaves no stale clickable spans.
        For Each マークID As Integer In 消去するマークIDたち
            If MyBase.Document.WatchPatterns.IsRegistered(マークID) Then
                MyBase.Document.WatchPatterns.Unregister(マークID)
                MyBase.Document.Unmark(0, MyBase.Document.Length, マークID)
            End If
        Next

        ' Only the Mail and Markdown modes watch for addresses and URLs, using patterns taken from
        ' 正規表現.
        If 編集モード Is 編集モードクラス.Mail OrElse 編集モード Is 編集モードクラス.Markdown Then
            Dim メールアドレスのマーク As New WatchPattern(マークID型.メールアドレス, 正規表現.メールアドレス)
            MyBase.Document.WatchPatterns.Register(メールアドレスのマーク)
            Dim URLのマーク As New WatchPattern(マークID型.URL, 正規表現.URL)
            MyBase.Document.WatchPatterns.Register(URLのマーク)
        End If

        'オートインデント時の処理を設定する
        MyBase.AutoIndentHook = 編集モード.オートインデント
        'ハイライターを設定する
        MyBase.Document.Highlighter = 編集モード.ハイライター
        'ビューを再描画する
        MyBase.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The hand cursor appears only over the mail or URL marks registered with
        ' MouseCursor.Hand. Indices at or beyond the document length are skipped before any marks
        ' are queried.
        If Me.Cursor = Cursors.Hand Then
            Dim インデックス As Integer = GetIndexFromPosition(e.Location)
            If インデックス < MyBase.Document.Length Then
                If MyBase.Document.IsMarked(インデックス, マークID型.メールアドレス) Then
                    Dim メールアドレス As String = MyBase.Document.GetMarkedText(インデックス, マークID型.メールアドレス)
                    If メールアドレス IsNot Nothing Then
                        ' The mailto: prefix lets the shell hand the address to the mail handler,
                        ' while a URL is passed to Process.Start unchanged.
                        System.Diagnostics.Process.Start("mailto:" & メールアドレス)
                    End If
                ElseIf MyBase.Document.IsMarked(インデックス, マークID型.URL) Then
                    Dim URL As String = MyBase.Document.GetMarkedText(インデックス, マークID型.URL)
                    If URL IsNot Nothing Then
                        System.Diagnostics.Process.Start(URL)
                    End If
                End If
            End If
        End If

        ' The base handler runs whether or not a link was launched.
        MyBase.OnMouseClick(e)
    End Sub
#End Region

#Region "改行コード"
    Private 改行コードの控え As 改行コードクラス

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 改行コード() As 改行コードクラス
        Get
            Return 改行コードの控え
        End Get
        Set(ByVal value As 改行コードクラス)
            If 改行コード IsNot value Then
                改行コードの控え = value
                改行コードを更新する()
            End If
        End Set
    End Property
    Private Sub 改行コードを更新する()
        ' Sets the Document's EolCode to the chosen string, without converting existing line
        ' breaks; 改行コードを統一する does that conversion.
        MyBase.Document.EolCode = 改行コード.改行文字列
    End Sub

    ''' <summary>
    ''' Replaces every CRLF, CR or LF with 改行コード.改行文字列. The \r\n alternative is tried first, so CRLF
    ''' counts as one break rather than a CR followed by an LF.
    ''' </summary>
    Public Sub 改行コードを統一する()
        '各行の改行文字の文字列を新しい改行記号の文字列で置換する
        Dim 次の位置 As Integer = 0
        Dim 文末 As Integer = MyBase.Document.Length
        Dim 正規表現 As New System.Text.RegularExpressions.Regex("\r\n|\r|\n")
        Dim 検索結果 As SearchResult = MyBase.Document.FindNext(正規表現, 次の位置)
        Do While 検索結果 IsNot Nothing AndAlso 検索結果.End <= 文末
            ' Match.Result treats the string as a substitution pattern; a plain CR or LF contains
            ' no $ and comes back unchanged.
            Dim 新しい改行文字列 As String = 検索結果.Match.Result(改行コード.改行文字列)
            ' The search resumes just past the inserted text so the replacement is not matched
            ' again, and 文末 shifts by the change in length. Converting CRLF to LF at Begin 10 and
            ' End 12 resumes at 11 and lowers 文末 by 1.
            MyBase.Document.Replace(新しい改行文字列, 検索結果.Begin, 検索結果.End)
            次の位置 = 検索結果.Begin + 新しい改行文字列.Length
            文末 += 新しい改行文字列.Length - (検索結果.End - 検索結果.Begin)
            検索結果 = MyBase.Document.FindNext(正規表現, 次の位置)
        Loop
    End Sub
#End Region

#Region "コメントにする、コメントを外す"

    Public Sub コメントにする()
        編集モード.コメントにする(MyBase.Document)
    End Sub

    Public Sub コメントを解除する()
        編集モード.コメントを解除する(MyBase.Document)
    End Sub

    Public ReadOnly Property コメント可能か() As Boolean
        Get
            Return 編集モード.コメント可能か
        End Get
    End Property

#End Region

    Public Sub 日付と時刻を挿入する()
        ' Replaces the current selection with the local time, formatted as year/month/day with the
        ' hour in 24-hour form and no leading zero.
        MyBase.Document.Replace(Now.ToString("yyyy/MM/dd H:mm:ss"))
    End Sub

    ''' <summary>
    ''' The regex runs only on the selected text. An invalid pattern or replacement shows an error
    ''' and leaves the document untouched; otherwise the replaced text is selected afterwards.
    ''' Selecting "a-b" with pattern "-" and replacement "_" yields "a_b", selected across 3
    ''' characters from the original start.
    ''' </summary>
    Public Sub 選択範囲を置換する(ByVal 検索パターン As String, ByVal 置換パターン As String)
        With MyBase.Document
            Dim 選択開始位置 As Integer, 選択終了位置 As Integer
            ' With an empty selection, start equals end and the regex runs on an empty string, so
            ' a pattern that matches empty input inserts the replacement at that position.
            .GetSelection(選択開始位置, 選択終了位置)
            Dim 選択文字列 As String = .GetTextInRange(選択開始位置, 選択終了位置)
            Dim 置換後文字列 As String
            Try
                Dim 正規表現 As New System.Text.RegularExpressions.Regex(検索パターン)
                置換後文字列 = 正規表現.Replace(選択文字列, 置換パターン)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("定型置換の指定にエラーがあります。" & vbCrLf & ex.Message, "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Exit Sub
            End Try
            .Replace(置換後文字列, 選択開始位置, 選択終了位置)
            .SetSelection(選択開始位置, 選択開始位置 + 置換後文字列.Length)
        End With
    End Sub

End Class
End Namespace
