' Sets up the Julia editing mode. The constructor registers the .jl extension, the # line marker
' and the triple-quote start and end markers. 解析する colours keywords, constants, macros and strings
' in the given range, and then runs the comment pass last.
Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions
Imports Sgry.Azuki
Imports Sgry.Azuki.WinForms

Namespace 文書

	Public Class Julia編集クラス
		Inherits 編集モードクラス

		''' <summary>
		''' In a VB literal each doubled quote is one quote, so """""""" is three double quotes.
		''' </summary>
		Public Sub New()
			表示名 = "Julia"
			オートインデント = AutoIndentHooks.GenericHook
			拡張子の列挙 = New String() {".jl"}
			先頭記号 = "#"
			開始記号 = """"""""
			終了記号 = """"""""
			先頭の検出 = "#"
			開始の検出 = """"""""
			終了の検出 = """"""""
		End Sub

		Protected Overrides Sub 解析する(ByVal doc As Document, ByVal 開始位置 As Integer, ByVal 終了位置 As Integer)
			' コード本文を取得
			Dim str As String = doc.Text
			' 【キーワード】
			Dim keywordList As String() = New String() {
				"abstract",
				"baremodule",
				"break",
				"catch",
				"const",
				"continue",
				"do",
				"else",
				"elseif",
				"end",
				"export",
				"finally",
				"for",
				"function",
				"global",
				"let",
				"local",
				"if",
				"import",
				"in",
				"macro",
				"module",
				"mutable",
				"quote",
				"struct",
				"try",
				"type",
				"return",
				"using",
				"where",
				"while"
			}
			' The \b on each side stops matches inside longer words. In "endpoint", "end" is
			' followed by a word character, so it is not coloured.
			Dim reKeyword = New Regex("\b(" + String.Join("|", keywordList) + ")\b")
			' Passing a start and length limits the search to the range being analysed. That range
			' is treated as the whole input, so \b sees the range edges as boundaries.
			Dim keywordMatch As Match = reKeyword.Match(str, 開始位置, 終了位置 - 開始位置)
			While keywordMatch.Success
				適用する(doc, keywordMatch, CharClass.Keyword)
				keywordMatch = keywordMatch.NextMatch
			End While
			' 【定数】
			Dim constantList As String() = New String() {
				"false",
				"true",
				"nothing"
			}
			' Constants use Keyword2, so true, false and nothing can be styled apart from
			' keywords.
			Dim reConstant As New Regex("\b(" + String.Join("|", constantList) + ")\b")
			Dim constantMatch As Match = reConstant.Match(str, 開始位置, 終了位置 - 開始位置)
			While constantMatch.Success
				適用する(doc, constantMatch, CharClass.Keyword2)
				constantMatch = constantMatch.NextMatch
			End While
			' 【マクロ】
			Dim reMacro As Regex = New Regex("@\w+")
			' @\w+ takes the @ and the word characters after it. In "@time f(x)" only "@time" is
			' coloured.
			Dim macroMatch As Match = reMacro.Match(str, 開始位置, 終了位置 - 開始位置)
			While macroMatch.Success
				適用する(doc, macroMatch, CharClass.Macro)
				macroMatch = macroMatch.NextMatch
			End While
			' 【文字列】
			' There is no escape handling, so a string ends at the next quote. The lookahead
			' rejects a pair of quotes followed by a third.
			Dim reString As Regex = New Regex("""[^""]*?""(?!"")")
			Dim stringMatch As Match = reString.Match(str, 開始位置, 終了位置 - 開始位置)
			While stringMatch.Success
				適用する(doc, stringMatch, CharClass.String)
				stringMatch = stringMatch.NextMatch
			End While
			' コメントを解析
			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
