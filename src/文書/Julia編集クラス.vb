Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions
Imports Sgry.Azuki
Imports Sgry.Azuki.WinForms

Namespace 文書

	Public Class Julia編集クラス
		Inherits 編集モードクラス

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

		''' <summary>
		''' Passes run keywords, constants, macros, strings, then comments. Each search covers only
		''' the given range, treated as if it were the whole text.
		''' </summary>
		Protected Overrides Sub 解析する(ByVal doc As Document, ByVal 開始位置 As Integer, ByVal 終了位置 As Integer)
			' コード本文を取得
			Dim str As String = doc.Text
			' 【キーワード】
			Dim keywordDetected As Integer = 0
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
			' The \b on each side keeps "end" from matching inside "append". It also lets "else"
			' fail on "elseif" so the longer alternative matches.
			Dim reKeyword = New Regex("\b(" + String.Join("|", keywordList) + ")\b")
			Dim mt As Match = reKeyword.Match(str, 開始位置, 終了位置 - 開始位置)
			While mt.Success
				適用する(doc, mt, CharClass.Keyword)
				mt = mt.NextMatch
			End While
			' 【定数】
			Dim constantDetected As Integer = 0
			Dim constantList As String() = New String() {
				"false",
				"true",
				"nothing"
			}
			Dim reConstant As New Regex("\b(" + String.Join("|", constantList) + ")\b")
			Dim mt2 As Match = reConstant.Match(str, 開始位置, 終了位置 - 開始位置)
			While mt2.Success
				適用する(doc, mt2, CharClass.Keyword2)
				mt2 = mt2.NextMatch
			End While
			' 【マクロ】
			Dim macroDetected As Integer = 0
			Dim reMacro As Regex = New Regex("@\w+")
			Dim mt3 As Match = reMacro.Match(str, 開始位置, 終了位置 - 開始位置)
			While mt3.Success
				適用する(doc, mt3, CharClass.Macro)
				mt3 = mt3.NextMatch
			End While
			' 【文字列】
			Dim stringDetected As Integer = 0
			' There is no escape handling, so a string ends at the next quote. The lookahead
			' rejects a pair of quotes followed by a third.
			Dim reString As Regex = New Regex("""[^""]*?""(?!"")")
			Dim mt5 As Match = reString.Match(str, 開始位置, 終了位置 - 開始位置)
			While mt5.Success
				適用する(doc, mt5, CharClass.String)
				mt5 = mt5.NextMatch
			End While
			' コメントを解析
			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
