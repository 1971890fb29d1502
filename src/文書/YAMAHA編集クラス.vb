' Colors router configuration text in one range: each line's first word, on/off, numbers, IPv4 and
' MAC addresses (both as MAC_Digit) and double-quoted strings. # comments are then handled by
' コメントを解析する.
Namespace 文書

    Public Class YAMAHA編集クラス : Inherits 編集モードクラス

        Public Sub New()
            表示名 = "YAMAHAルーター設定"
            オートインデント = Sgry.Azuki.AutoIndentHooks.GenericHook
            拡張子の列挙 = {".rtfg"}
            先頭記号 = "#"
            開始記号 = Nothing
            終了記号 = Nothing
            先頭の検出 = "#"
            開始の検出 = Nothing
            終了の検出 = Nothing
        End Sub

        Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
            Dim 本文 = doc.Text
            Dim 一致 As Text.RegularExpressions.Match

            'コマンド
            Dim コマンドの検出 As New Text.RegularExpressions.Regex(
            "^\s*?(\S+?)(?=\s)",
            Text.RegularExpressions.RegexOptions.Multiline)
            一致 = コマンドの検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' The lookahead needs whitespace after the word, so a word that ends the searched
            ' range with nothing after it is not matched.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致.Groups(1), Sgry.Azuki.CharClass.Syntax1)
                一致 = 一致.NextMatch()
            Loop

            '論理値
            Dim 論理値 = {"off", "on"}
            Dim 論理値の検出 As New Text.RegularExpressions.Regex(
            "\b(" & String.Join("|", 論理値) & ")\b")
            一致 = 論理値の検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.Boolean_Kwd)
                一致 = 一致.NextMatch()
            Loop

            '数値
            Dim 数値の検出 As New Text.RegularExpressions.Regex(
            "(?<=[\s=,])\d+?(?=[\s,])")
            一致 = 数値の検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' A number needs a space, = or comma before it and a space or comma after it. In
            ' mtu=1500 followed by a space it matches 1500, while digits followed by a dot fail
            ' the lookahead.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.Number)
                一致 = 一致.NextMatch()
            Loop

            'IPv4アドレス
            Dim IPv4アドレスの検出 As New Text.RegularExpressions.Regex(
            "\b\d{1,3}\.\d{1,3}\.\d{1,3}\.\d{1,3}(?:/\d{1,2})?\b")
            一致 = IPv4アドレスの検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' \d{1,3} limits each part by length only, and an optional /nn suffix is included in
            ' the match.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.MAC_Digit)
                一致 = 一致.NextMatch()
            Loop

            'MACアドレス
            Dim MACアドレスの検出 As New Text.RegularExpressions.Regex(
            "\b\w{1,2}([:-])\w{1,2}\1\w{1,2}\1\w{1,2}\1\w{1,2}\1\w{1,2}\b")
            一致 = MACアドレスの検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' The backreference forces one separator throughout, so groups joined by a mix of :
            ' and - are not matched.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.MAC_Digit)
                一致 = 一致.NextMatch()
            Loop

            '文字列リテラル
            '文字列リテラル中の"は""でエスケープされる
            Dim 文字列リテラル As New Text.RegularExpressions.Regex(
            "("").*?("""".*?)*\1")
            一致 = 文字列リテラル.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' A doubled quote keeps the match going, so "a""b" is matched whole rather than ending
            ' at the inner pair.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.S_Quote)
                一致 = 一致.NextMatch()
            Loop

            コメントを解析する(doc, 開始位置, 終了位置)
        End Sub

    End Class
End Namespace
