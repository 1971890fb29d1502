' Markdown mode classifies each line by how it starts (blank, heading, quote, rule, list item,
' indented code or plain text), adjusts that type using the two lines before it, colours the whole
' line by type and level, then scans the text after any marker for inline spans. The loop covers
' every line from 0 to doc.LineCount - 1 and does not use 開始位置 or 終了位置. The type and level of the
' previous two lines are the only state carried between iterations, and they hold adjusted values,
' so a continuation can chain over many lines.
Option Strict On
Option Explicit On

Namespace 文書
	Public Class Markdown編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			Me.表示名 = "Markdown"
			Me.オートインデント = Sgry.Azuki.AutoIndentHooks.GenericHook
			Me.拡張子の列挙 = New String() {
				".md"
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

			' 正規表現の定義
			' 空白の行
			Dim blank As New System.Text.RegularExpressions.Regex("^[\t \u3000]*$")
			' ヘッダー
			Dim header As New System.Text.RegularExpressions.Regex("^ {0,3}(#{1,6}) ")
			' 引用文
			Dim blockquote As New System.Text.RegularExpressions.Regex("^([\t ]*>){1,3}")
			' 水平線
			Dim hr As New System.Text.RegularExpressions.Regex("^[\t ]*((\*[\t ]*){3,}|(-[\t ]*){3,}|(_[\t ]*){3,})$")
			' リスト項目
			Dim li As New System.Text.RegularExpressions.Regex("^([\t ]*)(\*|\+|-|\d+\.) ")
			' コードブロック
			Dim code As New System.Text.RegularExpressions.Regex("^( {4}| *\t)")
			' emなど
			Dim em As New System.Text.RegularExpressions.Regex("(_{1,3}|\*{1,3}).+?\1")
			' code
			Dim c As New System.Text.RegularExpressions.Regex("`.+?`")
			' リンクと画像
			Dim link As New System.Text.RegularExpressions.Regex("!?\[[^\]]+\](:|\([^\)]+\))?")
			' メールアドレス
			Dim mail As New System.Text.RegularExpressions.Regex("<?" & 正規表現.メールアドレスパターン & ">?")
			' URL
			Dim url As New System.Text.RegularExpressions.Regex("<?" & 正規表現.URLパターン & ">?")

			' Type and level of the line two back and the previous line.
			' Starting at 空 means the first line sees two blank lines before it.
			Dim prevPrevLineType As 行型 = 行型.空
			Dim prevLineType As 行型 = 行型.空
			Dim lineType As 行型 = 行型.空

			Dim prevPrevLvl As Integer = 0
			Dim prevLvl As Integer = 0
			Dim lvl As Integer = 0

			Dim m As System.Text.RegularExpressions.Match

			Dim lineHead, lineLength As Integer

			' Tests run in a fixed order and the first hit wins, so an indented "    - x" is a
			' list item rather than code because li is tried before code.
			For i As Integer = 0 To doc.LineCount - 1

				lineHead = doc.GetLineHeadIndex(i)
				lineLength = doc.GetLineLength(i)

				m = blank.Match(text, lineHead, lineLength)
				If m.Success Then
					lineType = 行型.空
					lvl = 0
				Else
					m = header.Match(text, lineHead, lineLength)
					If m.Success Then
						lineType = 行型.ヘッダー
						' The level is the number of '#', 1 to 6, so "## Title" gives 2.
						lvl = m.Groups(1).Value.Length
					Else
						m = blockquote.Match(text, lineHead, lineLength)
						If m.Success Then
							lineType = 行型.引用
							lvl = 拡張メソッド.現れる回数を数える(m.Value, ">"c)
						Else
							m = hr.Match(text, lineHead, lineLength)
							If m.Success Then
								lineType = 行型.水平線
								lvl = 0
							Else
								m = li.Match(text, lineHead, lineLength)
								If m.Success Then
									lineType = 行型.リスト
									' Tabs count as four columns and the level is indent \ 4 + 1:
									' "  - a" gives 2 \ 4 + 1 = 1, "    - a" gives 2, two tabs
									' give 3. A level of 4 or more gets no line colour below.
									lvl = m.Groups(1).Value.Replace(vbTab, Space(4)).Length \ 4 + 1
								Else
									m = code.Match(text, lineHead, lineLength)
									If m.Success Then
										lineType = 行型.コード
										lvl = 0
									Else
										lineType = 行型.一般
										lvl = 0
									End If
								End If
							End If
						End If
					End If
				End If

				' Inline scanning starts after the marker of a heading, quote or list match and
				' covers the whole line for plain text; all other types get length 0 and are not
				' scanned. This is set before the reclassification below, so a code line later
				' turned into a list continuation still gets no inline scan.
				Dim startIx, length As Integer
				Select Case lineType
					Case 行型.ヘッダー, 行型.引用, 行型.リスト
						startIx = lineHead + m.Value.Length
						length = lineLength - m.Value.Length
					Case 行型.一般
						startIx = lineHead
						length = lineLength
					Case Else
						startIx = 0
						length = 0
				End Select

				' リスト（第2段以降）判定
				If lineType = 行型.リスト AndAlso lvl > 1 AndAlso prevLineType <> 行型.リスト Then
					If prevLineType <> 行型.空 OrElse prevPrevLineType <> 行型.リスト Then
						lineType = 行型.コード
						lvl = 0
					End If
				End If


				' 折り返し表示を行末に描画した際の事後修正
				If (prevPrevLineType = 行型.リスト AndAlso prevLineType = 行型.空 AndAlso lineType = 行型.コード) _
					Then
					' For list, blank, then code, the code line belongs to the list item two lines
					' back: "- a", "", "    more" colours "more" as list level 1.
					lineType = prevPrevLineType
					lvl = prevPrevLvl
				End If

				' 継続リスト及び引用判定
				If (prevLineType = 行型.リスト AndAlso (lineType = 行型.一般 OrElse lineType = 行型.コード)) _
					OrElse (prevLineType = 行型.引用 AndAlso (lineType = 行型.一般 OrElse lineType = 行型.コード)) _
					OrElse (prevLineType = 行型.一般 AndAlso lineType = 行型.コード) _
					Then
					' A text or code line right after a list item or quote takes over its type and
					' level, and a code line after text becomes text, so "> q" followed by "more"
					' colours both lines as quote level 1.
					lineType = prevLineType
					lvl = prevLvl
				End If

				' 色の決定
				Dim color As Sgry.Azuki.CharClass? = Nothing
				Select Case lineType
					Case 行型.ヘッダー
						Select Case lvl
							Case 1
								color = Sgry.Azuki.CharClass.Heading1
							Case 2
								color = Sgry.Azuki.CharClass.Heading2
							Case 3
								color = Sgry.Azuki.CharClass.Heading3
							Case 4
								color = Sgry.Azuki.CharClass.Heading4
							Case 5
								color = Sgry.Azuki.CharClass.Heading5
							Case 6
								color = Sgry.Azuki.CharClass.Heading6
						End Select
					Case 行型.引用
						Select Case lvl
							Case 1
								color = Sgry.Azuki.CharClass.LineNumber
							Case 2
								color = Sgry.Azuki.CharClass.CommentTag
							Case 3
								color = Sgry.Azuki.CharClass.DocComment
						End Select
					Case 行型.水平線
						color = Sgry.Azuki.CharClass.WebTag
					Case 行型.コード
						color = Sgry.Azuki.CharClass.Code
					Case 行型.リスト
						Select Case lvl
							Case 1
								color = Sgry.Azuki.CharClass.List01
							Case 2
								color = Sgry.Azuki.CharClass.PreCompile
							Case 3
								color = Sgry.Azuki.CharClass.List03
						End Select
					Case Else

				End Select

				' No line colour is applied to blank or plain text lines, or to levels with no
				' case above.
				If color.HasValue Then
					適用する(doc, lineHead, lineHead + lineLength, color.Value)
				End If

				' Inline passes run over the same span in the order em, code, link, mail, URL, so
				' where they overlap the later class is applied last; "**a**" gets Literal07 and
				' `x` gets Code.
				If length > 0 Then
					' インライン要素
					' em他
					Dim emMatch As System.Text.RegularExpressions.Match = em.Match(text, startIx, length)
					While emMatch.Success
						適用する(doc, emMatch, Sgry.Azuki.CharClass.Literal07)
						emMatch = emMatch.NextMatch()
					End While
					' code
					Dim cMatch As System.Text.RegularExpressions.Match = c.Match(text, startIx, length)
					While cMatch.Success
						適用する(doc, cMatch, Sgry.Azuki.CharClass.Code)
						cMatch = cMatch.NextMatch()
					End While
					' リンクと画像
					Dim linkMatch As System.Text.RegularExpressions.Match = link.Match(text, startIx, length)
					While linkMatch.Success
						適用する(doc, linkMatch, Sgry.Azuki.CharClass.Literal08)
						linkMatch = linkMatch.NextMatch()
					End While
					' メールアドレス
					Dim mailMatch As System.Text.RegularExpressions.Match = mail.Match(text, startIx, length)
					While mailMatch.Success
						適用する(doc, mailMatch, Sgry.Azuki.CharClass.Literal04)
						mailMatch = mailMatch.NextMatch()
					End While
					' URL
					Dim urlMatch As System.Text.RegularExpressions.Match = url.Match(text, startIx, length)
					While urlMatch.Success
						適用する(doc, urlMatch, Sgry.Azuki.CharClass.Literal05)
						urlMatch = urlMatch.NextMatch()
					End While
				End If

				' The window shifts only after all adjustments, so the next line sees the adjusted
				' type and level of this one.
				prevPrevLineType = prevLineType
				prevLineType = lineType
				prevPrevLvl = prevLvl
				prevLvl = lvl
			Next i
		End Sub

		''' <summary>
		''' Line categories used only within this class to carry state from one line to the next.
		''' </summary>
		Private Enum 行型 As Integer
			''' <summary>
			''' 空の行
			''' </summary>
			空
			''' <summary>
			''' ヘッダー行
			''' </summary>
			ヘッダー
			''' <summary>
			''' 引用行
			''' </summary>
			引用
			''' <summary>
			''' 水平線
			''' </summary>
			水平線
			''' <summary>
			''' コードブロック
			''' </summary>
			コード
			''' <summary>
			''' リスト項目
			''' </summary>
			リスト
			''' <summary>
			''' その他
			''' </summary>
			一般
		End Enum

	End Class
End Namespace
