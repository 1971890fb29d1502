' Plain text mode: no indent hook or comment pattern is set, and its 解析する does nothing, so this
' mode adds no highlighting.
Option Strict On
Option Explicit On

Namespace 文書
	Public Class Plain編集クラス
		Inherits 編集モードクラス

		Public Sub New()
			Me.表示名 = "プレーン"
			Me.オートインデント = Nothing
			Me.拡張子の列挙 = New String() {
				".txt"
			}
			Me.先頭記号 = Nothing
			Me.開始記号 = Nothing
			Me.終了記号 = Nothing
			Me.先頭の検出 = Nothing
			Me.開始の検出 = Nothing
			Me.終了の検出 = Nothing
		End Sub

		Protected Overrides Sub 解析する(doc As Sgry.Azuki.Document, 開始位置 As Integer, 終了位置 As Integer)

		End Sub
	End Class
End Namespace
