' Panel holding one コマンドコントロール per command, stacked in a column. ロードする and セーブする only reach
' controls created by 初期化する.
Namespace 環境設定
	Partial Public Class コマンドコンテナー
		Inherits CustomPanel

		Public Sub 初期化する()

			' One scaled 17-unit step serves as top offset and scroll margin; rows sit 65 scaled
			' units apart.
			Dim 項目の高さ As Integer = Misc.ScaleY(17)
			AutoScrollMargin = New Size(0, 項目の高さ)

			Controls.Clear()

			' every things
			Dim index As Integer = 0
			For Each コマンド As 文書.コマンドクラス In 文書.コマンドクラス.コマンドの列挙

				' Define
				Dim c As New コマンドコントロール

				' Insert
				c.Location = New Point(Misc.ScaleX(15), 項目の高さ + Misc.ScaleY(65) * index)
				c.初期化する(コマンド)
				Controls.Add(c)
				index += 1

			Next

		End Sub

		Public Sub ロードする()
			For Each c As コマンドコントロール In Controls
				c.ロードする()
			Next
		End Sub

		Public Sub セーブする()
			For Each c As コマンドコントロール In Controls
				c.セーブする()
			Next
		End Sub

	End Class
End Namespace
