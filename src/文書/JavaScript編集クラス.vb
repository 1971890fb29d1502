' Colours JavaScript in a range with regex passes for keywords, literal constants, each '$' and
' brace, and string or template literals with their ${...} parts, then runs the shared comment
' pass.
Imports System.Text.RegularExpressions
Imports Sgry.Azuki

Namespace 文書
	Public Class JavaScript編集クラス
		Inherits 編集モードクラス
		Public Sub New()
			表示名 = "JavaScript"
			オートインデント = AutoIndentHooks.CHook
			拡張子の列挙 = {".js"}
			先頭記号 = "//"
			開始記号 = "/*"
			終了記号 = "*/"
			先頭の検出 = "//"
			開始の検出 = "/\*"
			終了の検出 = "\*/"
		End Sub
		''' <summary>
		''' Exposes the protected analysis so callers outside this class can colour a given range of
		''' a document as JavaScript.
		''' </summary>
		Public Sub 埋め込みを解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			解析する(doc, 開始位置, 終了位置)
		End Sub
		Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			Dim text = doc.Text

			Dim 予約語群 = {
				"break", "case", "catch", "class", "const", "constructor", "continue", "debugger", "default", "delete",
				"do", "else", "enum", "export", "extends", "finally", "for", "function", "if", "implements",
				"import", "in", "instanceof", "interface", "let", "new", "of", "package", "private", "protected",
				"prototype", "public", "return", "static", "super", "switch", "this", "throw", "try", "typeof",
				"var", "void", "while", "with", "yield"
			}
			' Word boundaries keep keywords inside identifiers unmarked. They also let
			' "instanceof" match after the shorter "in" alternative fails its trailing \b.
			Dim 予約語 = New Regex("\b(" & String.Join("|", 予約語群) & ")\b")
			Dim 予約語の一致 As Match
			予約語の一致 = 予約語.Match(text, 開始位置, 終了位置 - 開始位置)
			While 予約語の一致.Success
				適用する(doc, 予約語の一致, Sgry.Azuki.CharClass.Keyword)
				予約語の一致 = 予約語の一致.NextMatch()
			End While

			Dim 定数群 = {
				"false", "null", "true", "undefined"
			}
			Dim 定数 = New Regex("\b(" & String.Join("|", 定数群) & ")\b")
			Dim 定数の一致 As Match
			定数の一致 = 定数.Match(text, 開始位置, 終了位置 - 開始位置)
			While 定数の一致.Success
				適用する(doc, 定数の一致, Sgry.Azuki.CharClass.Constant)
				定数の一致 = 定数の一致.NextMatch()
			End While

			Dim テンプレート開始 = New Regex("\$")
			Dim テンプレート開始の一致 As Match
			テンプレート開始の一致 = テンプレート開始.Match(text, 開始位置, 終了位置 - 開始位置)
			While テンプレート開始の一致.Success
				適用する(doc, テンプレート開始の一致, Sgry.Azuki.CharClass.TemplateStringSpecialSymbol)
				テンプレート開始の一致 = テンプレート開始の一致.NextMatch()
			End While

			Dim 波括弧 = New Regex("[{}]")
			Dim 波括弧の一致 As Match
			波括弧の一致 = 波括弧.Match(text, 開始位置, 終了位置 - 開始位置)
			While 波括弧の一致.Success
				適用する(doc, 波括弧の一致, Sgry.Azuki.CharClass.TemplateStringExpressionMarker)
				波括弧の一致 = 波括弧の一致.NextMatch()
			End While

			' A quoted string uses one quote kind for both ends and stays on one line, except for
			' a backslash line continuation. Singleline only affects the template branch, so a
			' backtick literal may span lines, and each ${...} in it is recorded as a capture of
			' group 2.
			Dim 文字列 = New Regex("(['""])(?:[^\r\n]|\\\r\n|\\\r|\\\n)*?\1|`.*?(?:(\${.*?}).*?)*`", RegexOptions.Singleline)
			Dim 文字列の一致 As Match
			文字列の一致 = 文字列.Match(text, 開始位置, 終了位置 - 開始位置)
			While 文字列の一致.Success
				適用する(doc, 文字列の一致, Sgry.Azuki.CharClass.String)

				If 文字列の一致.Groups(2).Success Then
					' Each capture is one ${...}: in `a${x}b${y}` that gives ${x} and ${y}.
					For Each m As Capture In 文字列の一致.Groups(2).Captures
						適用する(doc, m, Sgry.Azuki.CharClass.EmbeddedSource)
					Next
				End If
				文字列の一致 = 文字列の一致.NextMatch()
			End While

			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
