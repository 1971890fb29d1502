' Keeps one shared list of open document forms so that each path is shown in at most one form.
' Opening a path that is already open only focuses the existing form. A new form is shifted down
' and right until no listed form shares its location, shown, and then added to the list. Its close
' event removes it from the list and exits the application once the list is empty.
Imports TextEditor.システム

Namespace 文書
	Public Class 文書フォーム管理クラス

#Region "文書フォーム"
		Private Shared 文書フォームリスト As New List(Of 文書フォーム)

		Public Shared Function 文書フォームを検索する(ByVal ファイルのフルパス名 As String) As 文書フォーム
			For Each 文書フォーム In 文書フォームリスト
				' ToLower makes the match case-insensitive, so "C:\A.txt" finds a form showing
				' "c:\a.txt".
				If (文書フォーム.現在のファイルのフルパス名.ToLower = ファイルのフルパス名.ToLower) Then
					Return 文書フォーム
				End If
			Next 文書フォーム

			Return Nothing
		End Function

		Public Shared Sub 文書フォームを開く(ByVal ファイルのフルパス名 As String)
			Dim 文書フォーム = 文書フォームを検索する(ファイルのフルパス名)
			If (文書フォーム IsNot Nothing) Then
				'すでに文書フォームがあればそれを注目する
				文書フォーム.注目する()
				Exit Sub
			End If

			'新しい文書フォームを作成する
			文書フォーム = New 文書フォーム
			AddHandler 文書フォーム.FormClosed, AddressOf 文書フォーム_FormClosed
			AddHandler 文書フォーム.ファイルを開く要求を受信した, AddressOf 文書フォーム_ファイルを開く要求を受け取った
			文書フォーム.初期化する()

			'右下にずらす
			While 文書フォームリスト.Exists(Function(bf) bf.Location = 文書フォーム.Location)
				文書フォーム.Location += New System.Drawing.Size(Misc.ScaleX(16), Misc.ScaleY(16))
			End While

			文書フォーム.表示する(ファイルのフルパス名)
			文書フォームリスト.Add(文書フォーム)
		End Sub

		''' <summary>
		''' Open requests raised by a form come back through here, so they get the same duplicate
		''' check.
		''' </summary>
		Private Shared Sub 文書フォーム_ファイルを開く要求を受け取った(ByVal ファイルのフルパス名 As String)
			文書フォームを開く(ファイルのフルパス名)
		End Sub

		'文書フォームのFormClosedイベントハンドラー
		Private Shared Sub 文書フォーム_FormClosed(sender As Object, e As EventArgs)
			Dim 文書フォーム = CType(sender, 文書フォーム)

			' Both handlers attached in 文書フォームを開く are detached before the form leaves the list.
			RemoveHandler 文書フォーム.FormClosed, AddressOf 文書フォーム_FormClosed
			RemoveHandler 文書フォーム.ファイルを開く要求を受信した, AddressOf 文書フォーム_ファイルを開く要求を受け取った
			文書フォームリスト.Remove(文書フォーム)

			' The application exits once the last form has closed.
			If (文書フォームリスト.Count = 0) Then
				Application.Exit()
			End If
		End Sub

		Public Shared Sub すべての文書フォームに環境設定の適用を促す()
			For Each 文書フォーム In 文書フォームリスト
				文書フォーム.環境設定を適用する()
			Next 文書フォーム
		End Sub
#End Region

	End Class '文書フォーム管理クラス
End Namespace
