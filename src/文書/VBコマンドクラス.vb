' A コマンドクラス that keeps its command and arguments in the VB fields of 設定クラス.データ and takes its
' read-only defaults from 設定クラス.既定のデータ.
Namespace 文書
	Public Class VBコマンドクラス
		Inherits コマンドクラス

		Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
			MyBase.New(表示名, 出力の文字コード)

		End Sub

		''' <summary>
		''' Both accessors go through the shared settings object, so a change here is seen by every
		''' VBコマンドクラス instance.
		''' </summary>
		Public Overrides Property 命令() As String
			Get
				Return 設定クラス.データ.VBの命令
			End Get
			Set(ByVal value As String)
				設定クラス.データ.VBの命令 = value
			End Set
		End Property

		Public Overrides Property 引数() As String
			Get
				Return 設定クラス.データ.VBの引数
			End Get
			Set(ByVal value As String)
				設定クラス.データ.VBの引数 = value
			End Set
		End Property

		Public Overrides ReadOnly Property 既定の命令() As String
			Get
				Return 設定クラス.既定のデータ.VBの命令
			End Get
		End Property

		Public Overrides ReadOnly Property 既定の引数() As String
			Get
				Return 設定クラス.既定のデータ.VBの引数
			End Get
		End Property

	End Class 'VBコマンドクラス
End Namespace
