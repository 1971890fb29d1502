' Colors TeX configuration text in one range with regex passes for name=value assignments,
' $variables, font map lines and kanji font lines. Comment lines are left to the inherited
' コメントを解析する.
Namespace 文書

    Public Class TeXConfig編集クラス : Inherits 編集モードクラス

        ''' <summary>
        ''' 先頭の検出 accepts either # or %, while 先頭記号 holds only %.
        ''' </summary>
        Public Sub New()
            表示名 = "TeX設定"
            オートインデント = Nothing
            拡張子の列挙 = {".cnf", ".map", ".tcx"}
            先頭記号 = "%"
            開始記号 = Nothing
            終了記号 = Nothing
            先頭の検出 = "#|%"
            開始の検出 = Nothing
            終了の検出 = Nothing
        End Sub

        Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
            Dim 本文 = doc.Text
            Dim 一致 As Text.RegularExpressions.Match

            '変数代入
            Dim 変数代入 As New Text.RegularExpressions.Regex(
            "^[\t ]*(\S+?)[\t ]*[:=][\t ]*(.*?(\\(\r\n|\r|\n|.).*?)*)$",
            Text.RegularExpressions.RegexOptions.Multiline)
            一致 = 変数代入.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' The name is the shortest non-blank run before the first : or =. A backslash before a
            ' line break carries the value onto the next line: for TEXMF = a\ with b on the next
            ' line, group 2 spans a\ through b.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致.Groups(1), Sgry.Azuki.CharClass.Keyword1)
                編集モードクラス.適用する(doc, 一致.Groups(2), Sgry.Azuki.CharClass.S_Item)
                一致 = 一致.NextMatch()
            Loop

            '変数
            Dim 変数の検出 As New Text.RegularExpressions.Regex(
            "\$[A-Za-z]+")
            一致 = 変数の検出.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' Only ASCII letters follow $, so $VAR_2 colors just $VAR.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.Variable)
                一致 = 一致.NextMatch()
            Loop

            'Map
            Dim map As New Text.RegularExpressions.Regex(
            "^(\S+)[\t ]+(\S+)(.*?<\[?[\t ]*" &
            "(?<file>[\w\-]+\.(?i)(enc|pfa|pfb|ttf|otf)(?-i)))+",
            Text.RegularExpressions.RegexOptions.Multiline)
            一致 = map.Match(本文, 開始位置, 終了位置 - 開始位置)
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致.Groups(1), Sgry.Azuki.CharClass.TeX_Control)
                編集モードクラス.適用する(doc, 一致.Groups(2), Sgry.Azuki.CharClass.TeX_Parameter)
                ' Group file repeats once per <name.ext reference, so Captures holds every one:
                ' for ptmr8r Times-Roman <8r.enc <utmr8a.pfb they are 8r.enc and utmr8a.pfb.
                For Each m As Text.RegularExpressions.Capture In 一致.Groups("file").Captures
                    編集モードクラス.適用する(doc, m, Sgry.Azuki.CharClass.TeX_String)
                Next
                一致 = 一致.NextMatch()
            Loop

            'Kanji-Config-Updmap
            Dim ku As New Text.RegularExpressions.Regex(
            "^(\S+)[\t ]+(\S*[HV])[\t ]+!?(:\d:)?" &
            "(?<file>[\w\-,]+(?i)(\.ttf|\.ttc|\.otf|light|regular|medium|bold)(?-i))",
            Text.RegularExpressions.RegexOptions.Multiline)
            一致 = ku.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' The second field must end in H or V, and an optional ! and :digit: may come before
            ' the font name.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致.Groups(1), Sgry.Azuki.CharClass.TeX_Control)
                編集モードクラス.適用する(doc, 一致.Groups(2), Sgry.Azuki.CharClass.TeX_Parameter)
                編集モードクラス.適用する(doc, 一致.Groups("file"), Sgry.Azuki.CharClass.TeX_String)
                一致 = 一致.NextMatch()
            Loop

            コメントを解析する(doc, 開始位置, 終了位置)
        End Sub

    End Class
End Namespace
