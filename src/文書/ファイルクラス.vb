Namespace 文書
	''' <summary>
	''' ドキュメントに対応するオープンされたファイルの情報を管理するクラス。
	''' </summary>
	Public Class ファイルクラス

		Private フルパス名の控え As String = ""
		Private 最初の文字コード As 文字コードクラス = 文字コードクラス.既定の文字コード
		''' <summary>
		''' Field initializers run in order, so a new instance starts with both encodings equal and
		''' reports no change.
		''' </summary>
		Private 現在の文字コード As 文字コードクラス = 最初の文字コード

		''' <summary>
		''' ドキュメントに対応するオープンされたファイルのフルパス名を取得する。
		''' </summary>
		Public ReadOnly Property フルパス名 As String
			Get
				Return フルパス名の控え
			End Get
		End Property

		''' <summary>
		''' ドキュメントに対応するオープンされたファイルがあるかどうかを取得する。
		''' </summary>
		Public ReadOnly Property 開いているか As Boolean
			Get
				Return フルパス名 <> ""
			End Get
		End Property

		''' <summary>
		''' 文字コードが「保存された文字コード」から変更されたかを示す値を取得する。
		''' </summary>
		''' <returns>文字コードが変更されたならTrue。それ以外ならFalse。</returns>
		Public ReadOnly Property 文字コードが変更されたか As Boolean
			Get
				' Compares instances, not values; saving makes the two the same instance again.
				Return 現在の文字コード IsNot 最初の文字コード
			End Get
		End Property

		Public Property 文字コード As 文字コードクラス
			Get
				Return 現在の文字コード
			End Get
			Set(value As 文字コードクラス)
				現在の文字コード = value
			End Set
		End Property

		''' <summary>
		''' ファイルからドキュメントにテキストを取り込む。
		''' </summary>
		''' <param name="ファイルのフルパス名">読み込むファイルのフルパス名。</param>
		''' <returns>読み込んだテキスト。</returns>
		Public Function 開く(ファイルのフルパス名 As String) As String
			Return 開く(ファイルのフルパス名, Nothing)
		End Function

		''' <summary>
		''' ファイルからドキュメントにテキストを取り込む。
		''' </summary>
		''' <param name="ファイルのフルパス名">読み込むファイルのフルパス名。</param>
		''' <param name="文字コード">読み込みに使用する文字コード。ファイルからその文字コードを判定しないときに指定する。</param>
		''' <returns>読み込んだテキスト。</returns>
		Public Function 開く(ファイルのフルパス名 As String, 文字コード As 文字コードクラス) As String

			フルパス名の控え = ファイルのフルパス名
			Dim 読み込まれた内容 As Byte() = IO.File.ReadAllBytes(ファイルのフルパス名)

			最初の文字コード = If(文字コード, 文字コードクラス.判定する(読み込まれた内容))
			現在の文字コード = 最初の文字コード

			' 現在の文字コードを使って、読み込まれた内容から、バイト順マークを除いて、文字列化する。
			Dim 現在のエンコード As Text.Encoding = 現在の文字コード.Encoding
			Dim バイト順マーク As Byte() = 現在のエンコード.GetPreamble
			Dim 先頭のバイト順マークの長さ As Integer = If(読み込まれた内容.Take(バイト順マーク.Length).SequenceEqual(バイト順マーク), バイト順マーク.Length, 0)
			' Skips the preamble only where the file starts with it, e.g. 3 bytes for UTF-8 with
			' BOM, decoding from index 3; a file read in such an encoding without it loses nothing.
			Return 現在のエンコード.GetString(読み込まれた内容, 先頭のバイト順マークの長さ, 読み込まれた内容.Length - 先頭のバイト順マークの長さ)

		End Function

		''' <summary>
		''' テキストをドキュメントからファイルに保存する。
		''' </summary>
		''' <param name="保存先のファイルのフルパス名">保存するファイルのフルパス名。</param>
		''' <param name="保存するテキスト">保存するテキスト。</param>
		Public Sub 保存する(保存先のファイルのフルパス名 As String, 保存するテキスト As String)
			' 現在の文字コードを使って、文字列を保存する。
			Dim 現在のエンコード As Text.Encoding = 現在の文字コード.Encoding
			' WriteAllText writes the encoding's preamble, which 開く skips when reading back.
			IO.File.WriteAllText(保存先のファイルのフルパス名, 保存するテキスト, 現在のエンコード)

			フルパス名の控え = 保存先のファイルのフルパス名
			最初の文字コード = 現在の文字コード
		End Sub

	End Class
End Namespace
