Imports System.Text.RegularExpressions

Namespace 正規表現
''' <summary>
''' Patterns that find e-mail addresses and http, https and ftp URLs in text. The pattern texts carry
''' no anchors, so callers may wrap them, as Markdown does with its angle brackets.
''' </summary>
Public Module リンクの正規表現

    ''' <summary>
    ''' ASCII only, so Japanese text touching an address is not taken in. For example, in
    ''' "連絡はfoo@example.jpまで" the match is "foo@example.jp".
    ''' </summary>
    Public Const メールアドレスパターン As String = "[A-Za-z0-9._%+\-]+@[A-Za-z0-9\-]+(?:\.[A-Za-z0-9\-]+)+"

    ''' <summary>
    ''' Stops at parentheses, brackets, angle brackets, quotes and spaces, so a URL inside a
    ''' Markdown link or between &lt; and &gt; ends before the closing mark.
    ''' </summary>
    Public Const URLパターン As String = "(?:https?|ftp)://[A-Za-z0-9\-._~:/?#@!$&*+,;=%]+"

    Public ReadOnly メールアドレス As New Regex(メールアドレスパターン)

    Public ReadOnly URL As New Regex(URLパターン)

End Module
End Namespace
