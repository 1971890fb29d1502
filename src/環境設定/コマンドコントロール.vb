' Editor row for one command. 初期化する keeps the command object and lays out the browse and reset
' buttons. ロードする copies the command's program and arguments into the text boxes, and セーブする writes
' the edits back. Edits stay local until セーブする.
Option Explicit On
Option Strict On

Namespace 環境設定
	Public Class コマンドコントロール
		Inherits CustomUserControl

		Private コマンドの控え As 文書.コマンドクラス

		Public Sub 初期化する(ByVal コマンド As 文書.コマンドクラス)

			' save
			コマンドの控え = コマンド

			' control
			lbl名前.Text = コマンド.表示名

			' Both buttons are squares as tall as the text box, the browse button 5 scaled units
			' to its right, the reset button 2 more past it.
			btn参照.初期化する(New Point(txt命令.Left + txt命令.Width + Misc.ScaleX(5), txt命令.Top), New Size(txt命令.Height, txt命令.Height))
			btnリセット.初期化する(New Point(txt命令.Left + txt命令.Width + Misc.ScaleX(5) + btn参照.Width + Misc.ScaleX(2), txt命令.Top), New Size(txt命令.Height, txt命令.Height))

		End Sub

		Public Sub ロードする()
			txt命令.Text = コマンドの控え.命令
			txt引数.Text = コマンドの控え.引数
		End Sub

		Public Sub セーブする()
			コマンドの控え.命令 = txt命令.Text
			コマンドの控え.引数 = txt引数.Text
		End Sub

		Private Sub btn参照_Click(sender As Object, e As System.EventArgs) Handles btn参照.Click
			Using ひらく参照ダイアログ As New OpenFileDialog
				ひらく参照ダイアログ.Title = "コマンドの指定"
				ひらく参照ダイアログ.Filter = "実行ファイル (*.exe)|*.exe|すべてのファイル (*.*)|*.*"
				ひらく参照ダイアログ.FilterIndex = 1
				' The dialog opens in the current program's folder only when that folder exists.
				Dim 実行ファイルのあるパス = IO.Path.GetDirectoryName(txt命令.Text)
				If IO.Directory.Exists(実行ファイルのあるパス) Then
					ひらく参照ダイアログ.InitialDirectory = 実行ファイルのあるパス
				End If
				If ひらく参照ダイアログ.ShowDialog() = Windows.Forms.DialogResult.OK Then
					txt命令.Text = ひらく参照ダイアログ.FileName
				End If
			End Using
		End Sub

		Private Sub btnリセット_Click(sender As Object, e As EventArgs) Handles btnリセット.Click
			' Resets only the text boxes; the command changes on the next セーブする.
			txt命令.Text = コマンドの控え.既定の命令
			txt引数.Text = コマンドの控え.既定の引数
		End Sub

	End Class
End Namespace
