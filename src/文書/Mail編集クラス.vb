' Mail highlighting mode with no comment syntax: 解析する colours header names, then quoted lines by
' depth, then mail addresses and URLs, taking the last two patterns from the shared 正規表現
' definitions. Header names are searched for only before the first blank line in the range.
Option Strict On

Namespace 文書
	Public Class Mail編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			Me.表示名 = "メール"
			Me.オートインデント = Nothing
			Me.拡張子の列挙 = New String() {
				".mdr", ".eml", ".mai"
			}

			Me.先頭記号 = Nothing
			Me.開始記号 = Nothing
			Me.終了記号 = Nothing
			Me.先頭の検出 = Nothing
			Me.開始の検出 = Nothing
			Me.終了の検出 = Nothing
		End Sub

		Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			Dim text As String = doc.Text

			' ヘッダー
			Dim headerCheck As New System.Text.RegularExpressions.Regex("(\r?\n){2}")
			Dim headerMatch As System.Text.RegularExpressions.Match = headerCheck.Match(text, 開始位置, 終了位置 - 開始位置)
			If headerMatch.Success() Then
				Dim header As New System.Text.RegularExpressions.Regex("^([a-zA-Z\-]+):", System.Text.RegularExpressions.RegexOptions.Multiline)
				' The search length ends at that blank line, so a "Name:" line in the body is not
				' taken as a header.
				Dim headerNameMatch As System.Text.RegularExpressions.Match = header.Match(text, 開始位置, headerMatch.Index - 開始位置)
				While headerNameMatch.Success
					適用する(doc, headerNameMatch.Groups.Item(1), Sgry.Azuki.CharClass.Keyword06)
					headerNameMatch = headerNameMatch.NextMatch()
				End While
			End If

			' 引用文
			Dim citation As New System.Text.RegularExpressions.Regex("^(([\t \u3000]*>){1,3}).*$", System.Text.RegularExpressions.RegexOptions.Multiline)
			Dim citationMatch As System.Text.RegularExpressions.Match = citation.Match(text, 開始位置, 終了位置 - 開始位置)
			While citationMatch.Success
				' Group 1 holds one to three '>' with any tabs, spaces or ideographic spaces
				' between them; a line starting ">>>>" still matches with three in group 1 and
				' gets DocComment.
				Select Case (拡張メソッド.現れる回数を数える(citationMatch.Groups(1).Value, ">"c))
					Case 1
						適用する(doc, citationMatch, Sgry.Azuki.CharClass.LineNumber)
					Case 2
						適用する(doc, citationMatch, Sgry.Azuki.CharClass.CommentTag)
					Case 3
						適用する(doc, citationMatch, Sgry.Azuki.CharClass.DocComment)
				End Select
				citationMatch = citationMatch.NextMatch()
			End While

			' メールアドレス
			Dim mailMatch As System.Text.RegularExpressions.Match = 正規表現.メールアドレス.Match(text, 開始位置, 終了位置 - 開始位置)
			While mailMatch.Success
				適用する(doc, mailMatch, Sgry.Azuki.CharClass.Literal04)
				mailMatch = mailMatch.NextMatch()
			End While
			' URL
			Dim urlMatch As System.Text.RegularExpressions.Match = 正規表現.URL.Match(text, 開始位置, 終了位置 - 開始位置)
			While urlMatch.Success
				適用する(doc, urlMatch, Sgry.Azuki.CharClass.Literal05)
				urlMatch = urlMatch.NextMatch()
			End While
		End Sub
	End Class
End Namespace
