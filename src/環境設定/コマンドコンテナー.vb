Namespace 環境設定
	Partial Public Class コマンドコンテナー
		Inherits CustomPanel

		Public Sub 初期化する()

			Dim 項目の高さ As Integer = Misc.ScaleY(17)
			' Leaves one item height of scroll space below the last command.
			AutoScrollMargin = New Size(0, 項目の高さ)

			Controls.Clear()

			' every things
			Dim 覆う点 As Integer = 0
			' Each row sits 65 scaled pixels below the previous, e.g. third row at y = 17 + 130 at
			' 96 DPI.
			For Each コマンド As 文書.コマンドクラス In 文書.コマンドクラス.コマンドの列挙

				' Define
				Dim こもんどこんとろーる As New コマンドコントロール

				' Insert
				こもんどこんとろーる.Location = New Point(Misc.ScaleX(15), 項目の高さ + Misc.ScaleY(65) * 覆う点)
				こもんどこんとろーる.初期化する(コマンド)
				Controls.Add(こもんどこんとろーる)
				覆う点 += 1

			Next

		End Sub

		Public Sub ロードする()
			' The loop casts every child, so Controls must hold only コマンドコントロール.
			For Each こもんどこんとろーる As コマンドコントロール In Controls
				こもんどこんとろーる.ロードする()
			Next
		End Sub

		Public Sub セーブする()
			For Each こもんどこんとろーる As コマンドコントロール In Controls
				こもんどこんとろーる.セーブする()
			Next
		End Sub

	End Class
End Namespace
