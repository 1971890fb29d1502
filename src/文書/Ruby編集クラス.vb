' Colors Ruby source by running regex passes over one range of the document text and passing each
' match, with a CharClass, to 編集モードクラス.適用する. The passes run in this order: keywords, $ and @
' variables, symbols, quoted strings, =begin blocks, and lastly the inherited コメントを解析する for #
' comments.
Namespace 文書

    Public Class Ruby編集クラス : Inherits 編集モードクラス

        ''' <summary>
        ''' Block markers stay Nothing, so =begin blocks are matched by a regex in 解析する instead.
        ''' </summary>
        Public Sub New()
            表示名 = "Ruby"
            オートインデント = Sgry.Azuki.AutoIndentHooks.GenericHook
            拡張子の列挙 = {".rb", ".rbw"}
            先頭記号 = "#"
            開始記号 = Nothing
            終了記号 = Nothing
            先頭の検出 = "#"
            開始の検出 = Nothing
            終了の検出 = Nothing
        End Sub

        ''' <summary>
        ''' Each pass searches only 終了位置 - 開始位置 characters starting at 開始位置, so the range must lie
        ''' inside the text. Match indexes still count from the start of 本文.
        ''' </summary>
        Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
            Dim 本文 = doc.Text
            Dim 一致 As Text.RegularExpressions.Match

            'キーワード
            Dim kwd = New String() {
            "BEGIN", "class", "ensure", "nil", "self", "when", "END", "def",
            "false", "not", "super", "while", "alias", "defined\?", "for", "or",
            "then", "yield", "and", "do", "if", "redo", "true", "__LINE__",
            "begin", "else", "in", "rescue", "undef", "__FILE__", "break", "elsif",
            "module", "retry", "unless", "__ENCODING__", "case", "end", "next", "return",
            "until"}
            ' Word boundaries keep keywords from matching inside longer names: "end" is found in
            ' "x end" but not in "endpoint". (?!\w) ends "defined?" too, which \b would not.
            Dim キーワードの検出 As New Text.RegularExpressions.Regex(
            "\b(" & String.Join("|", kwd) & ")(?!\w)")
            一致 = キーワードの検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.Syntax1)
                一致 = 一致.NextMatch()
            Loop

            '変数
            Dim 変数の検出 As New Text.RegularExpressions.Regex(
            "(\$|@@?)\w+")
            一致 = 変数の検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' @@? takes both @ signs when present, so @@count is one match rather than @ plus
            ' @count.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.Variable)
                一致 = 一致.NextMatch()
            Loop

            'シンボル
            Dim シンボルの検出 As New Text.RegularExpressions.Regex(
            ":\w+|\w+:")
            一致 = シンボルの検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.Attribute)
                一致 = 一致.NextMatch()
            Loop

            '文字列リテラル
            Dim 文字列リテラル As New Text.RegularExpressions.Regex(
            "(['""]).*?(\\.+?)*\1")
            一致 = 文字列リテラル.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' The captured quote must close the string, and . stops at line ends. A backslash pair
            ' lets the match continue, so "a\"b" is taken whole.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.S_Quote)
                一致 = 一致.NextMatch()
            Loop

            'コメントブロック
            Dim コメントブロック As New Text.RegularExpressions.Regex(
            "(^=begin)(.*?)(^=end)",
            Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.Singleline)
            一致 = コメントブロック.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' Multiline anchors =begin and =end at line starts, and Singleline lets the body cross
            ' lines. The lazy body ends at the first =end.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致.Groups(1), Sgry.Azuki.CharClass.C_Line)
                編集モードクラス.適用する(doc, 一致.Groups(2), Sgry.Azuki.CharClass.C_Block_0)
                編集モードクラス.適用する(doc, 一致.Groups(3), Sgry.Azuki.CharClass.C_Block_1)
                一致 = 一致.NextMatch()
            Loop

            コメントを解析する(doc, 開始位置, 終了位置)
        End Sub

    End Class
End Namespace
