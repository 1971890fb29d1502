' Lua highlighting mode: the constructor sets comment patterns that tell -- line comments apart
' from --[[ ]] blocks, and 解析する colours keywords, labels and strings before calling コメントを解析する
' last. 埋め込みを解析する exposes the same parse for a sub-range, so another mode can colour code embedded
' in its own text.
Option Strict On

Namespace 文書
	Public Class Lua編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			Me.表示名 = "Lua"
			Me.オートインデント = Sgry.Azuki.AutoIndentHooks.GenericHook
			Me.拡張子の列挙 = New String() {
				".lua", ".tlu"
			}

			Me.先頭記号 = "--"
			Me.開始記号 = "--[["
			Me.終了記号 = "]]"
			' "--" counts as a line comment only when no long bracket such as [[ or [==[ follows,
			' since those open the block form handled by 開始の検出.
			Me.先頭の検出 = "^#|--(?!\[=*\[)"
			Me.開始の検出 = "--\[(=*)\["
			' \1 is the run of '=' captured by 開始の検出, so --[==[ pairs with ]==] and not with ]].
			Me.終了の検出 = "\]\1\]"
		End Sub

		''' <summary>
		''' Public, so other modes can run the protected 解析する on just 開始位置 to 終了位置 of their own
		''' document.
		''' </summary>
		Public Sub 埋め込みを解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			解析する(doc, 開始位置, 終了位置)
		End Sub

		Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			Dim text As String = doc.Text

			Dim words As String() = New String() {
				"and", "break", "do", "else", "elseif", "end", "false", "for", "function", "if", "in", "local", "nil", "not", "or", "repeat", "return", "then", "true", "until", "while"
			}
			' \b on both sides keeps words like "endif" or "format" from matching "end" or "for".
			Dim keyword As New System.Text.RegularExpressions.Regex("\b(" & String.Join("|"c, words) & ")\b")
			Dim keywordMatch As System.Text.RegularExpressions.Match = keyword.Match(text, 開始位置, 終了位置 - 開始位置)
			While keywordMatch.Success
				適用する(doc, keywordMatch, Sgry.Azuki.CharClass.Keyword02)
				keywordMatch = keywordMatch.NextMatch()
			End While

			Dim label As New System.Text.RegularExpressions.Regex("::\S+::")
			Dim labelMatch As System.Text.RegularExpressions.Match = label.Match(text, 開始位置, 終了位置 - 開始位置)
			While labelMatch.Success
				適用する(doc, labelMatch, Sgry.Azuki.CharClass.Var10)
				labelMatch = labelMatch.NextMatch()
			End While

			' A backslash pair, including backslash-newline, does not end the string, so "a\"b" is
			' one match. Each character is either a pair or a plain one, so a run of backslashes
			' is read one way only.
			Dim shortstring As New System.Text.RegularExpressions.Regex("$?(['""])(?:\\(?:\r\n|\r|\n|.)|[^\\\n])*?\1")
			Dim shortstringMatch As System.Text.RegularExpressions.Match = shortstring.Match(text, 開始位置, 終了位置 - 開始位置)
			While shortstringMatch.Success
				適用する(doc, shortstringMatch, Sgry.Azuki.CharClass.Literal01)
				shortstringMatch = shortstringMatch.NextMatch()
			End While

			' (?<!--) leaves --[[ blocks to the comment pass; Singleline lets [[...]] span lines,
			' and \1 makes [=[ close only at ]=].
			Dim longstring As New System.Text.RegularExpressions.Regex("(?<!--)\[(=*)\[.*?\]\1\]", System.Text.RegularExpressions.RegexOptions.Singleline)
			Dim longstringMatch As System.Text.RegularExpressions.Match = longstring.Match(text, 開始位置, 終了位置 - 開始位置)
			While longstringMatch.Success
				適用する(doc, longstringMatch, Sgry.Azuki.CharClass.Literal01)
				longstringMatch = longstringMatch.NextMatch()
			End While

			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
