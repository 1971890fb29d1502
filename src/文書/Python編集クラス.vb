' Python highlighting mode with '#' line comments and the library's Python auto-indent hook. 解析する
' applies passes in this order: keywords, the constants False, None and True, class and def names,
' single-line strings, triple-quoted strings, and finally コメントを解析する, each applying its class after
' the earlier ones.
Option Strict On
Option Explicit On

Namespace 文書
	Public Class Python編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			Me.表示名 = "Python"
			Me.オートインデント = Sgry.Azuki.AutoIndentHooks.PythonHook
			Me.拡張子の列挙 = New String() {
				".py"
			}

			Me.先頭記号 = "#"
			Me.開始記号 = Nothing
			Me.終了記号 = Nothing
			Me.先頭の検出 = "#"
			Me.開始の検出 = Nothing
			Me.終了の検出 = Nothing
		End Sub

		Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			Dim text As String = doc.Text

			Dim words As String() = New String() {
				"and", "as", "assert", "break", "continue", "del", "elif", "else", "except", "finally", "for", "from",
				"global", "if", "import", "in", "is", "lambda", "nonlocal", "not", "or", "pass", "raise", "return", "try",
				"while", "with", "yield"
			}
			Dim keyword As New System.Text.RegularExpressions.Regex("\b(" & String.Join("|"c, words) & ")\b")
			Dim keywordMatch As System.Text.RegularExpressions.Match = keyword.Match(text, 開始位置, 終了位置 - 開始位置)
			While keywordMatch.Success
				適用する(doc, keywordMatch, Sgry.Azuki.CharClass.Keyword02)
				keywordMatch = keywordMatch.NextMatch()
			End While

			Dim constantWords As String() = New String() {
				"False", "None", "True"
			}
			' The constants are matched apart from words so they get Keyword03 rather than
			' Keyword02.
			Dim constant As New System.Text.RegularExpressions.Regex("\b(" & String.Join("|"c, constantWords) & ")\b")
			Dim constantMatch As System.Text.RegularExpressions.Match = constant.Match(text, 開始位置, 終了位置 - 開始位置)
			While constantMatch.Success
				適用する(doc, constantMatch, Sgry.Azuki.CharClass.Keyword03)
				constantMatch = constantMatch.NextMatch()
			End While

			' "class" is not in words, so group 1 gives it the keyword class here and group 2
			' gives the name Var08; "class Foo(Base)" colours Foo.
			Dim classname As New System.Text.RegularExpressions.Regex("(class)\s+(\w+)")
			Dim classnameMatch As System.Text.RegularExpressions.Match = classname.Match(text, 開始位置, 終了位置 - 開始位置)
			While classnameMatch.Success
				適用する(doc, classnameMatch.Groups(1), Sgry.Azuki.CharClass.Keyword02)
				適用する(doc, classnameMatch.Groups(2), Sgry.Azuki.CharClass.Var08)
				classnameMatch = classnameMatch.NextMatch()
			End While

			' Likewise "def" is not in words, so "def run(self)" gets Keyword02 on def and Var07
			' on run.
			Dim defname As New System.Text.RegularExpressions.Regex("(def)\s+(\w+)")
			Dim defnameMatch As System.Text.RegularExpressions.Match = defname.Match(text, 開始位置, 終了位置 - 開始位置)
			While defnameMatch.Success
				適用する(doc, defnameMatch.Groups(1), Sgry.Azuki.CharClass.Keyword02)
				適用する(doc, defnameMatch.Groups(2), Sgry.Azuki.CharClass.Var07)
				defnameMatch = defnameMatch.NextMatch()
			End While

			' A backslash pair, including backslash plus line end, stays inside the string; an
			' unescaped newline stops the match, so a quote left open on its line is not coloured.
			Dim shortstring As New System.Text.RegularExpressions.Regex("(['""])(?:\\(?:\r\n|\r|\n|.)|[^\\\n])*?\1")
			Dim shortstringMatch As System.Text.RegularExpressions.Match = shortstring.Match(text, 開始位置, 終了位置 - 開始位置)
			While shortstringMatch.Success
				適用する(doc, shortstringMatch, Sgry.Azuki.CharClass.Literal01)
				shortstringMatch = shortstringMatch.NextMatch()
			End While

			' Runs after the short-string pass, which reads ''' as an empty string followed by a
			' quote; applying the triple-quoted span afterwards gives the whole block the literal
			' class, across lines because of Singleline.
			Dim longstring As New System.Text.RegularExpressions.Regex("('''|"""""").*?\1", System.Text.RegularExpressions.RegexOptions.Singleline)
			Dim longstringMatch As System.Text.RegularExpressions.Match = longstring.Match(text, 開始位置, 終了位置 - 開始位置)
			While longstringMatch.Success
				適用する(doc, longstringMatch, Sgry.Azuki.CharClass.Literal01)
				longstringMatch = longstringMatch.NextMatch()
			End While

			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
