' Returns the text with \r, \n and \t turned into CR, LF and tab. A doubled backslash keeps the
' sequence literal, so \\n comes out as the two characters \n.
Imports System.Text.RegularExpressions

Namespace 検索
	Public Partial Class 置換文字列入力ボックス
		Inherits CustomTextBox

		Public Sub New()
			InitializeComponent()
		End Sub

		Public ReadOnly Property 制御文字に対応した文字列() As String
			Get
				Dim s As String = Me.Text
				s = Regex.Replace(s, "(?<!\\)\\r", ControlChars.Cr)
				s = Regex.Replace(s, "(?<!\\)\\n", ControlChars.Lf)
				s = Regex.Replace(s, "(?<!\\)\\t", ControlChars.Tab)
				s = Regex.Replace(s, "\\\\r", "\r")
				s = Regex.Replace(s, "\\\\n", "\n")
				s = Regex.Replace(s, "\\\\t", "\t")
				Return s
			End Get
		End Property

	End Class
End Namespace
