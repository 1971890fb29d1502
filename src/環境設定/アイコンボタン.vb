' Button sized explicitly whose 16x16 icon is looked up by its Tag string.
Option Explicit On
Option Strict On

Namespace 環境設定
	Public Class アイコンボタン
		Inherits CustomButton

		Public Sub 初期化する(ByVal 位置 As Point, ByVal サイズ As Size)
			AutoSize = False
			Location = 位置
			Size = サイズ
			ImageList = 画像クラス.画像集16x16
			ImageKey = CStr(Tag)
		End Sub

	End Class
End Namespace
