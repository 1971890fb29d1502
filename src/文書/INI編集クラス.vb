' Colours INI text in a range with regex passes for section headers, key names and values, then
' runs the shared comment pass.
Imports System.Text.RegularExpressions

Namespace 文書
	Public Class INI編集クラス
		Inherits 編集モードクラス
		Public Sub New()
			表示名 = "INIファイル"
			オートインデント = Nothing
			拡張子の列挙 = {".ini", ".inf", ".reg"}
			先頭記号 = ";"
			開始記号 = Nothing
			終了記号 = Nothing
			先頭の検出 = ";"
			開始の検出 = Nothing
			終了の検出 = Nothing
		End Sub
		Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			Dim text = doc.Text

			Dim セクション = New Regex("^\s*(\[.*?\])", RegexOptions.Multiline)
			Dim セクションの一致 = セクション.Match(text, 開始位置, 終了位置 - 開始位置)
			While セクションの一致.Success
				適用する(doc, セクションの一致.Groups(1), Sgry.Azuki.CharClass.RegionName)
				セクションの一致 = セクションの一致.NextMatch()
			End While

			' The lazy group stops at the first '=', so "k = a=b" yields the key "k".
			Dim 名 = New Regex("^\s*(.+?)\s*=", RegexOptions.Multiline)
			Dim 名の一致 = 名.Match(text, 開始位置, 終了位置 - 開始位置)
			While 名の一致.Success
				適用する(doc, 名の一致.Groups(1), Sgry.Azuki.CharClass.ClassOrLabel)
				名の一致 = 名の一致.NextMatch()
			End While

			' The greedy group takes everything after the first '=' to the end of the line, so "k
			' = a=b" gives the value "a=b". The scan then resumes past it, so the inner '=' starts
			' no match.
			Dim 値 = New Regex("=\s*(.+)\s*$", RegexOptions.Multiline)
			Dim 値の一致 = 値.Match(text, 開始位置, 終了位置 - 開始位置)
			While 値の一致.Success
				適用する(doc, 値の一致.Groups(1), Sgry.Azuki.CharClass.Value)
				値の一致 = 値の一致.NextMatch()
			End While

			コメントを解析する(doc, 開始位置, 終了位置)
		End Sub
	End Class
End Namespace
