' Perl highlighting mode: 解析する colours keywords, then $ and @ variables, then quoted strings, and
' calls コメントを解析する last, with '#' as the line comment marker set in the constructor.
Option Strict On

Namespace 文書
	Public Class Perl編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			Me.表示名 = "Perl"
			Me.オートインデント = Sgry.Azuki.AutoIndentHooks.GenericHook
			Me.拡張子の列挙 = New String() {
				".pl", ".pm"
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
				"close", "continue", "die", "do", "eval", "for", "foreach", "goto", "if", "last", "my",
				"new", "next", "open", "our", "package", "print", "ref", "return", "struct", "sub", "undef",
				"unless", "until", "use", "while"
			}
			Dim keyword As New System.Text.RegularExpressions.Regex("\b(" & String.Join("|"c, words) & ")\b")
			Dim keywordMatch As System.Text.RegularExpressions.Match = keyword.Match(text, 開始位置, 終了位置 - 開始位置)
			While keywordMatch.Success
				適用する(doc, keywordMatch, Sgry.Azuki.CharClass.Keyword02)
				keywordMatch = keywordMatch.NextMatch()
			End While

			' An optional leading backslash and a second '$' are part of the match, so "$x",
			' "@list", "$$ref" and "\@arr" are each one span.
			Dim variable As New System.Text.RegularExpressions.Regex("\\?[\$@]\$?\w+\b")
			Dim variableMatch As System.Text.RegularExpressions.Match = variable.Match(text, 開始位置, 終了位置 - 開始位置)
			While variableMatch.Success
				適用する(doc, variableMatch, Sgry.Azuki.CharClass.Var09)
				variableMatch = variableMatch.NextMatch()
			End While

			' A backslash pair never ends the string and an unescaped line end stops the match, so
			' 'it\'s' is one literal and a quote left open on its line is not coloured.
			Dim literalString As New System.Text.RegularExpressions.Regex("(['""])(?:\\.|[^\\\n])*?\1")
			Dim literalStringMatch As System.Text.RegularExpressions.Match = literalString.Match(text, 開始位置, 終了位置 - 開始位置)
			While literalStringMatch.Success
				適用する(doc, literalStringMatch, Sgry.Azuki.CharClass.Literal01)
				literalStringMatch = literalStringMatch.NextMatch()
			End While

			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
