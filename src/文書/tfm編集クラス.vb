Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions
Imports Sgry.Azuki
Imports Sgry.Azuki.WinForms

Namespace 文書

	Public Class tfm編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			表示名 = "tfm"
			オートインデント = AutoIndentHooks.GenericHook
			拡張子の列挙 = New String() {".tfm"}
			先頭記号 = Nothing
			開始記号 = "(COMMENT "
			終了記号 = ")"
			先頭の検出 = Nothing
			開始の検出 = "\(COMMENT "
			終了の検出 = "\)"
		End Sub

		Protected Overrides Sub 解析する(ByVal doc As Document, ByVal 開始位置 As Integer, ByVal 終了位置 As Integer)
			' コード本文を取得
			Dim str As String = doc.Text

			' 【命令】
			' Only group 1 is coloured, which leaves the opening parenthesis for the bracket pass.
			Dim reCommand As New Regex("\((\w+)")
			Dim commandMatch As Match = reCommand.Match(str, 開始位置, 終了位置 - 開始位置)
			While commandMatch.Success
				適用する(doc, commandMatch.Groups(1), CharClass.Property)
				commandMatch = commandMatch.NextMatch
			End While

			' 【文字フラグ】
			' The lookbehind skips a letter that follows a lone C, such as the R in "C R". It
			' cannot see text before the range start.
			Dim reCharFlag As New Regex("(?<!\bC\s+)\b[RDOHC]\b")
			Dim charFlagMatch As Match = reCharFlag.Match(str, 開始位置, 終了位置 - 開始位置)
			While charFlagMatch.Success
				適用する(doc, charFlagMatch.Groups(0), CharClass.Type)
				charFlagMatch = charFlagMatch.NextMatch
			End While

			' 【括弧】
			Dim reBracket As New Regex("[\(\)]")
			Dim bracketMatch As Match = reBracket.Match(str, 開始位置, 終了位置 - 開始位置)
			While bracketMatch.Success
				適用する(doc, bracketMatch, CharClass.Bracket)
				bracketMatch = bracketMatch.NextMatch
			End While

			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
