' Colours JSON in a range: the literals false, null and true, double-quoted strings, and keys. No
' comment symbols are set, and no comment pass runs.
Imports System.Text.RegularExpressions
Imports Sgry.Azuki

Namespace 文書
	Public Class JSON編集クラス
		Inherits 編集モードクラス
		Public Sub New()
			表示名 = "JSON"
			オートインデント = AutoIndentHooks.CHook
			拡張子の列挙 = {".json"}
			先頭記号 = Nothing
			開始記号 = Nothing
			終了記号 = Nothing
			先頭の検出 = Nothing
			開始の検出 = Nothing
			終了の検出 = Nothing
		End Sub
		Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			Dim text = doc.Text

			Dim 定数群 = {
				"false", "null", "true"
			}
			Dim 定数 = New Regex("\b(" & String.Join("|", 定数群) & ")\b")
			Dim 定数の一致 = 定数.Match(text, 開始位置, 終了位置 - 開始位置)
			While 定数の一致.Success
				適用する(doc, 定数の一致, Sgry.Azuki.CharClass.Constant)
				定数の一致 = 定数の一致.NextMatch()
			End While

			' A string opens and closes with the same '"' captured as group 1, skips backslash
			' escapes such as \", and cannot cross a newline.
			Dim 文字列 = New Regex("("")(?:\\.|[^\\\n])*?\1")
			Dim 文字列の一致 = 文字列.Match(text, 開始位置, 終了位置 - 開始位置)
			While 文字列の一致.Success
				適用する(doc, 文字列の一致, Sgry.Azuki.CharClass.String)
				文字列の一致 = 文字列の一致.NextMatch()
			End While

			' Group 1 keeps the key's quotes, e.g. "id" in "id" : 1.
			Dim 名 = New Regex("(("")(?:\\.|[^\\\n])*?\2)\s*:")
			Dim 名の一致 = 名.Match(text, 開始位置, 終了位置 - 開始位置)
			While 名の一致.Success
				適用する(doc, 名の一致.Groups(1), Sgry.Azuki.CharClass.ClassOrLabel)
				名の一致 = 名の一致.NextMatch()
			End While
		End Sub
	End Class
End Namespace
