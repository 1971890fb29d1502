' Reads and writes the Julia command and arguments in the shared settings data, and takes the
' defaults from the default settings.
Namespace 文書

	Public Class Juliaコマンドクラス
		Inherits コマンドクラス

		Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
			MyBase.New(表示名, 出力の文字コード)
		End Sub

		''' <summary>
		''' The setter writes straight into 設定クラス.データ, so other readers of the settings see the new
		''' command.
		''' </summary>
		Public Overrides Property 命令 As String
			Get
				Return 設定クラス.データ.Juliaの命令
			End Get
			Set(ByVal value As String)
				設定クラス.データ.Juliaの命令 = value
			End Set
		End Property

		Public Overrides Property 引数 As String
			Get
				Return 設定クラス.データ.Juliaの引数
			End Get
			Set(ByVal value As String)
				設定クラス.データ.Juliaの引数 = value
			End Set
		End Property

		Public Overrides ReadOnly Property 既定の命令 As String
			Get
				Return 設定クラス.既定のデータ.Juliaの命令
			End Get
		End Property

		Public Overrides ReadOnly Property 既定の引数 As String
			Get
				Return 設定クラス.既定のデータ.Juliaの引数
			End Get
		End Property
	End Class
End Namespace
