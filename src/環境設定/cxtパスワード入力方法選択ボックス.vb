' Lets the user pick between asking for the cxt password each time and using the default one. Each
' entry pairs an enum value with display text shown through ToString.
Namespace 環境設定
	Public Enum cxtパスワード入力方法型
		確認
		自動
	End Enum

	Partial Public Class cxtパスワード入力方法選択ボックス
		Inherits CustomComboBox

		Public Sub New()
			InitializeComponent()
		End Sub

		''' <summary>
		''' Must run before the property is read, because with nothing selected the getter
		''' dereferences Nothing and throws.
		''' </summary>
		Public Sub 初期化する()
			Items.Clear()
			Items.Add(New 項目(cxtパスワード入力方法型.確認, "毎回パスワードを確認する"))
			Items.Add(New 項目(cxtパスワード入力方法型.自動, "既定のパスワードを自動で使う"))
			選択されたcxtパスワード入力方法 = cxtパスワード入力方法型.確認
		End Sub

		<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
		Public Property 選択されたcxtパスワード入力方法() As cxtパスワード入力方法型
			Get
				Return DirectCast(Me.SelectedItem, 項目).値
			End Get
			Set(value As cxtパスワード入力方法型)
				' Selects the first item whose value matches. If none matches, the current
				' selection is left as it is.
				For Each item As 項目 In Items
					If item.値 = value Then
						Me.SelectedItem = item
						Return
					End If
				Next
			End Set
		End Property

		Private Class 項目
			Public 値 As cxtパスワード入力方法型
			Private 表示 As String

			Public Overrides Function ToString() As String
				Return 表示
			End Function

			Public Sub New(ByVal 値 As cxtパスワード入力方法型, ByVal 表示 As String)
				Me.値 = 値
				Me.表示 = 表示
			End Sub

		End Class
	End Class
End Namespace
