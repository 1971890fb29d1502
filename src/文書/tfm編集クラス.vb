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
			Dim commandDetected As Integer = 0

			' Only group 1 is coloured, which leaves the opening parenthesis for the bracket pass.
			Dim reCommand As New Regex("\((\w+)")
			Dim mt As Match = reCommand.Match(str, 開始位置, 終了位置 - 開始位置)
			While mt.Success
				適用する(doc, mt.Groups(1), CharClass.Property)
				mt = mt.NextMatch
			End While

			' 【文字フラグ】
			Dim charFlagDetected As Integer = 0

			' The lookbehind skips a letter that follows a lone C, such as the R in "C R". It
			' cannot see text before the range start.
			Dim reCharFlag As New Regex("(?<!\bC\s+)\b[RDOHC]\b")
			Dim mt2 As Match = reCharFlag.Match(str, 開始位置, 終了位置 - 開始位置)
			While mt2.Success
				適用する(doc, mt2.Groups(0), CharClass.Type)
				mt2 = mt2.NextMatch
			End While

			' 【括弧】
			Dim bracketDetected As Integer = 0

			Dim reBracket As New Regex("[\(\)]")
			Dim mt5 As Match = reBracket.Match(str, 開始位置, 終了位置 - 開始位置)
			While mt5.Success
				適用する(doc, mt5, CharClass.Bracket)
				mt5 = mt5.NextMatch
			End While

			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
