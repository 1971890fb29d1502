' Two highlighting modes, one for TeX sources and one for TeX log files, each an 編集モードクラス subclass
' whose constructor sets its display name, file extensions, indent hook and comment patterns. Each
' 解析する runs a fixed series of regex passes over 開始位置 to 終了位置 of doc.Text and hands the matched
' ranges with a character class to 適用する, so where two passes cover the same characters the later
' one is applied last. The source mode calls コメントを解析する part way through, then reads the resulting
' classes to skip embedded code inside comments, and passes embedded code ranges to 編集モードクラス.Lua.
Option Strict On

Namespace 文書
	Public Class LaTeX編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			Me.表示名 = "LaTeX"
			Me.オートインデント = Sgry.Azuki.AutoIndentHooks.GenericHook
			Me.拡張子の列挙 = New String() {
				".tex", ".ptex", ".uptex", ".luatex", ".xetex", ".sty", ".cls", ".dtx", ".ins", ".ltx", ".aux", ".toc", ".idx", ".ind", ".fd", ".cfg", ".def"
			}

			Me.先頭記号 = "%"
			Me.開始記号 = Nothing
			Me.終了記号 = Nothing
			' A '%' after an odd number of backslashes is a character, as in 50\%.
			Me.先頭の検出 = "(?<=(?:^|[^\\])(?:\\\\)*)%"
			Me.開始の検出 = Nothing
			Me.終了の検出 = Nothing
		End Sub

		''' <summary>
		''' Passes run in this order: math, control words, definitions, environments, line breaks,
		''' '&amp;', comments, then embedded code and '%#' lines. For example \alpha inside $\alpha$
		''' is first given the math class and then matched again by the control-word pass, which
		''' applies Literal06 over it.
		''' </summary>
		Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)
			Dim text As String = doc.Text

			' Singleline lets a $...$ pair span line breaks; the lazy .*? closes at the next '$'. A
			' '$' after an odd number of backslashes, as in \$5, is a character.
			Dim inlineMath As New System.Text.RegularExpressions.Regex("(?<=(?:^|[^\\])(?:\\\\)*)\$.*?(?<=(?:^|[^\\])(?:\\\\)*)\$", System.Text.RegularExpressions.RegexOptions.Singleline)
			Dim inlineMathMatch As System.Text.RegularExpressions.Match = inlineMath.Match(text, 開始位置, 終了位置 - 開始位置)
			While inlineMathMatch.Success
				適用する(doc, inlineMathMatch, Sgry.Azuki.CharClass.LatexEquation)
				inlineMathMatch = inlineMathMatch.NextMatch()
			End While

			' A control word is a backslash plus letters or '@', so \@ifnextchar is one match,
			' while a digit or other symbol ends it, as in \section2 giving \section.
			Dim identifier As New System.Text.RegularExpressions.Regex("\\[@a-zA-Z]+")
			Dim identifierMatch As System.Text.RegularExpressions.Match = identifier.Match(text, 開始位置, 終了位置 - 開始位置)
			While identifierMatch.Success
				適用する(doc, identifierMatch, Sgry.Azuki.CharClass.Literal06)
				identifierMatch = identifierMatch.NextMatch()
			End While

			' The trailing \W keeps \define or \default out of the match, and only group 1 is
			' coloured, so the character after the name keeps its class.
			Dim user As New System.Text.RegularExpressions.Regex("(\\[egx]?def)\W")
			Dim userMatch As System.Text.RegularExpressions.Match = user.Match(text, 開始位置, 終了位置 - 開始位置)
			While userMatch.Success
				適用する(doc, userMatch.Groups.Item(1), Sgry.Azuki.CharClass.Keyword11)
				userMatch = userMatch.NextMatch()
			End While

			' Without Singleline the lazy .+? stops at the first '}' on the same line, so
			' \begin{align*} is one match and a name broken across lines is not matched.
			Dim envbegin As New System.Text.RegularExpressions.Regex("\\begin{.+?}|\\end{.+?}")
			Dim envbeginMatch As System.Text.RegularExpressions.Match = envbegin.Match(text, 開始位置, 終了位置 - 開始位置)
			While envbeginMatch.Success
				適用する(doc, envbeginMatch, Sgry.Azuki.CharClass.EscapeSequence)
				envbeginMatch = envbeginMatch.NextMatch()
			End While

			' Matches \\ with an optional bracketed argument, as in \\[2pt], which is coloured as
			' one span.
			Dim linebreak As New System.Text.RegularExpressions.Regex("\\\\(\[.+?\])?")
			Dim linebreakMatch As System.Text.RegularExpressions.Match = linebreak.Match(text, 開始位置, 終了位置 - 開始位置)
			While linebreakMatch.Success
				適用する(doc, linebreakMatch, Sgry.Azuki.CharClass.Error)
				linebreakMatch = linebreakMatch.NextMatch()
			End While

			' Every '&' in the range is matched, whether or not a backslash comes before it.
			Dim alignchar As New System.Text.RegularExpressions.Regex("&")
			Dim aligncharMatch As System.Text.RegularExpressions.Match = alignchar.Match(text, 開始位置, 終了位置 - 開始位置)
			While aligncharMatch.Success
				適用する(doc, aligncharMatch, Sgry.Azuki.CharClass.Error)
				aligncharMatch = aligncharMatch.NextMatch()
			End While

			コメントを解析する(doc, 開始位置, 終了位置)

			' luacode環境は分けて処理
			Dim luacode As New System.Text.RegularExpressions.Regex("\\begin{(\w*luacode\w*\*?)}(.*?)\\end{\1}", System.Text.RegularExpressions.RegexOptions.Singleline)
			' Group 1 takes the environment name with an optional '*', and \end{\1} must repeat it
			' exactly, so \begin{luacode*} closes only at \end{luacode*}; Singleline lets the body
			' in group 2 span lines.
			Dim luacodeMatch As System.Text.RegularExpressions.Match = luacode.Match(text, 開始位置, 終了位置 - 開始位置)
			While luacodeMatch.Success
				' Comments are already classified at this point, so a block whose \begin sits
				' after a '%' is skipped; otherwise the body is reset to Normal before the
				' embedded pass so the TeX classes from earlier passes do not remain under it.
				If doc.GetCharClass(luacodeMatch.Index) <> Sgry.Azuki.CharClass.Comment Then
					適用する(doc, luacodeMatch.Groups(2), Sgry.Azuki.CharClass.Normal)
					編集モードクラス.Lua.埋め込みを解析する(doc, luacodeMatch.Groups(2).Index, luacodeMatch.Groups(2).Index + luacodeMatch.Groups(2).Length)
				End If
				luacodeMatch = luacodeMatch.NextMatch()
			End While

			' Only the opening '{' is matched; the end of the argument is found by the brace count
			' below, because nested braces cannot be paired by this regex.
			Dim directlua As New System.Text.RegularExpressions.Regex("\\(directlua|luadirect|luaexec){", System.Text.RegularExpressions.RegexOptions.Singleline)
			Dim directluaMatch As System.Text.RegularExpressions.Match = directlua.Match(text, 開始位置, 終了位置 - 開始位置)
			While directluaMatch.Success
				If doc.GetCharClass(directluaMatch.Index) <> Sgry.Azuki.CharClass.Comment Then
					' \directlua引数の終端を探す
					Dim depth As Integer = 1
					Dim i As Integer = directluaMatch.Index + directluaMatch.Length
					While depth > 0 AndAlso i < 終了位置
						Select Case text(i)
							Case "{"c
								depth += 1
							Case "}"c
								depth -= 1
						End Select
						i += 1
					End While
					' 終端は'}'も含める
					If depth = 0 Then
						適用する(doc, directluaMatch.Index + directluaMatch.Length, i, Sgry.Azuki.CharClass.Normal)
						編集モードクラス.Lua.埋め込みを解析する(doc, directluaMatch.Index + directluaMatch.Length, i)
					End If
				End If
				directluaMatch = directluaMatch.NextMatch()
			End While

			' Runs after the comment pass, so a line from '%#' to its end gets PreProcessor
			' applied over the class its '%' produced; with Multiline the lazy .*? stops at the
			' first line end.
			Dim luamain As New System.Text.RegularExpressions.Regex("%#.*?$", System.Text.RegularExpressions.RegexOptions.Multiline)
			Dim luamainMatch As System.Text.RegularExpressions.Match = luamain.Match(text, 開始位置, 終了位置 - 開始位置)
			While luamainMatch.Success
				適用する(doc, luamainMatch, Sgry.Azuki.CharClass.PreProcessor)
				luamainMatch = luamainMatch.NextMatch()
			End While
		End Sub
	End Class

	''' <summary>
	''' The log mode sets every comment pattern to Nothing, and its 解析する does not call コメントを解析する.
	''' </summary>
	Public Class LaTeXLog編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			Me.表示名 = "LaTeXログ"
			Me.オートインデント = Nothing
			Me.拡張子の列挙 = New String() {
				".log"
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

			' Only group 1, a label at the very start of a line, is coloured, e.g. "LaTeX Font
			' Info:" or "File:"; the lazy quantifiers stop at the first colon that completes the
			' label.
			Dim info As New System.Text.RegularExpressions.Regex("^(LaTeX.+?Info:|Package.*?:|Document\ Class:|File:)", System.Text.RegularExpressions.RegexOptions.Multiline)
			Dim infoMatch As System.Text.RegularExpressions.Match = info.Match(text, 開始位置, 終了位置 - 開始位置)
			While infoMatch.Success
				適用する(doc, infoMatch.Groups.Item(1), Sgry.Azuki.CharClass.Var10)
				infoMatch = infoMatch.NextMatch()
			End While

			' Trailing digits are part of the match here, so \foo12 is one span.
			Dim identifier As New System.Text.RegularExpressions.Regex("\\[@a-zA-Z]+\d*")
			Dim identifierMatch As System.Text.RegularExpressions.Match = identifier.Match(text, 開始位置, 終了位置 - 開始位置)
			While identifierMatch.Success
				適用する(doc, identifierMatch, Sgry.Azuki.CharClass.Literal06)
				identifierMatch = identifierMatch.NextMatch()
			End While

			' Only a lowercase drive letter with forward slashes matches, and the path must fill
			' the rest of the line, as in "(c:/tex/a.sty"; group 1 leaves out the leading '('.
			Dim filename As New System.Text.RegularExpressions.Regex("^\(([a-z]:(/.+)+)$", System.Text.RegularExpressions.RegexOptions.Multiline)
			Dim filenameMatch As System.Text.RegularExpressions.Match = filename.Match(text, 開始位置, 終了位置 - 開始位置)
			While filenameMatch.Success
				適用する(doc, filenameMatch.Groups.Item(1), Sgry.Azuki.CharClass.EmphasizedText01)
				filenameMatch = filenameMatch.NextMatch()
			End While

			' Lines starting with '!', or with "l." then a number and a space such as "l.12 \foo",
			' are coloured whole as error lines.
			Dim errors As New System.Text.RegularExpressions.Regex("^(!.*|l\.\d+\ .*)$", System.Text.RegularExpressions.RegexOptions.Multiline)
			Dim errorMatch As System.Text.RegularExpressions.Match = errors.Match(text, 開始位置, 終了位置 - 開始位置)
			While errorMatch.Success
				適用する(doc, errorMatch.Groups.Item(1), Sgry.Azuki.CharClass.ErrorLine)
				errorMatch = errorMatch.NextMatch()
			End While

			' Runs last, so a whole line containing "Warning:" gets WarnLine applied over any
			' label or control word found on it earlier.
			Dim warnings As New System.Text.RegularExpressions.Regex("^.*Warning:.*$", System.Text.RegularExpressions.RegexOptions.Multiline)
			Dim warningMatch As System.Text.RegularExpressions.Match = warnings.Match(text, 開始位置, 終了位置 - 開始位置)
			While warningMatch.Success
				適用する(doc, warningMatch, Sgry.Azuki.CharClass.WarnLine)
				warningMatch = warningMatch.NextMatch()
			End While
		End Sub
	End Class
End Namespace
