' Colors XML in one range: tags with their names, attributes and values, then &name; references,
' then CDATA sections, with <!-- --> comments left to コメントを解析する. Each tag is matched once, and two
' smaller regexes then run only over its inner text.
Namespace 文書

    Public Class XML編集クラス : Inherits 編集モードクラス

        Public Sub New()
            表示名 = "XML"
            オートインデント = Sgry.Azuki.AutoIndentHooks.GenericHook
            拡張子の列挙 = {".xml", ".xsd", ".xsl", ".manifest", ".hhc", ".hhk", ".resx",
                           ".vbproj", ".csproj", ".config", ".settings", ".myapp", ".sitemap", ".svg"}
            先頭記号 = Nothing
            開始記号 = "<!--"
            終了記号 = "-->"
            先頭の検出 = Nothing
            開始の検出 = "<!--"
            終了の検出 = "-->"
        End Sub

        Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
            Dim 本文 = doc.Text
            Dim 一致 As Text.RegularExpressions.Match

            'タグ
            Dim タグ As New Text.RegularExpressions.Regex(
            "(<\?|</|<)(.+?)(\?>|/>|>)",
            Text.RegularExpressions.RegexOptions.Singleline)
            Dim タグ名 As New Text.RegularExpressions.Regex("\S+")
            Dim タグの属性 As New Text.RegularExpressions.Regex("(\S+)\s*=\s*("".*?"")")
            一致 = タグ.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' Singleline lets a tag span lines, and the lazy inner part ends at the first ?>, />
            ' or >. For <a href="x">, group 1 is <, group 2 is a href="x" and group 3 is >.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致.Groups(1), Sgry.Azuki.CharClass.Tag)
                編集モードクラス.適用する(doc, 一致.Groups(3), Sgry.Azuki.CharClass.Tag)
                ' Searching only group 2's span keeps the name and attribute matches inside this
                ' tag. The first non-blank run is taken as the name.
                Dim タグ名の一致 = タグ名.Match(本文, 一致.Groups(2).Index, 一致.Groups(2).Length)
                If タグ名の一致.Success Then
                    編集モードクラス.適用する(doc, タグ名の一致, Sgry.Azuki.CharClass.Tag_Name)
                End If
                ' The pattern matches only double-quoted values, not single-quoted ones.
                Dim タグの属性の一致 = タグの属性.Match(本文, 一致.Groups(2).Index, 一致.Groups(2).Length)
                Do While タグの属性の一致.Success
                    編集モードクラス.適用する(doc, タグの属性の一致.Groups(1), Sgry.Azuki.CharClass.Tag_Attr)
                    編集モードクラス.適用する(doc, タグの属性の一致.Groups(2), Sgry.Azuki.CharClass.Tag_Value)
                    タグの属性の一致 = タグの属性の一致.NextMatch()
                Loop
                一致 = 一致.NextMatch()
            Loop

            '文字参照
            Dim 文字参照 As New Text.RegularExpressions.Regex("&\w+?;")
            一致 = 文字参照.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' \w excludes #, so named references such as &amp; match but numeric ones such as
            ' &#38; do not.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.Tag_Entity)
                一致 = 一致.NextMatch()
            Loop

            '文字データ置換
            Dim 文字データ置換 As New Text.RegularExpressions.Regex(
            "<!\[CDATA\[.*?\]\]>",
            Text.RegularExpressions.RegexOptions.Singleline)
            一致 = 文字データ置換.Match(本文, 開始位置, 終了位置 - 開始位置)
            ' Singleline lets a section span lines, and the lazy body ends at the first ]]>.
            Do While 一致.Success
                編集モードクラス.適用する(doc, 一致, Sgry.Azuki.CharClass.S_Embed)
                一致 = 一致.NextMatch()
            Loop

            コメントを解析する(doc, 開始位置, 終了位置)
        End Sub

    End Class
End Namespace
