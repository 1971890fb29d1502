' Shows a modal password prompt whose caption, text and button colours depend on whether 区分 is 暗号化
' or 復号化. A saved default password is filled in and focus goes to the run button. The buttons only
' set DialogResult, which closes the dialog; callers then read 入力されたパスワード.
Namespace 文書
	Public Class パスワード入力ダイアログ
		Public Sub New()

			' この呼び出しはデザイナーで必要です。
			InitializeComponent()

			' InitializeComponent() 呼び出しの後で初期化を追加します。

		End Sub

		Public Enum 区分型
			暗号化
			復号化
		End Enum
		Public Function 表示する(ByVal 区分 As 区分型) As DialogResult
			pct鍵.表示する(画像クラス.画像(画像クラス.サイズ型.サイズ48x48, "鍵.png"))
			Me.Select

			Select Case 区分
				Case 区分型.暗号化
					Me.Text = "cxtファイルに保存"
					lbl説明.Text = "現在の内容を暗号化して保存します。" & vbCrLf & "暗号化するためのパスワードを入力してください。"
					btn実行.Text = "暗号化して保存"
					btn実行.ForeColor = Color.White
					btn実行.BackColor = Color.FromArgb(63, 130, 193)
				Case 区分型.復号化
					Me.Text = "cxtファイルを開く"
					lbl説明.Text = "cxtファイルの内容は暗号化されています。" & vbCrLf & "復号化するためのパスワードを入力してください。"
					btn実行.Text = "復号化して開く"
					btn実行.ForeColor = Color.White
					btn実行.BackColor = Color.FromArgb(204, 108, 30)
			End Select

			If String.IsNullOrEmpty(設定クラス.データ.既定のcxtパスワード) Then
				Me.ActiveControl = txtパスワード
			Else
				txtパスワード.Text = 設定クラス.データ.既定のcxtパスワード
				Me.ActiveControl = btn実行
			End If

			' With no active form there is no parent to centre on, so the dialog centres on screen
			' and gets its own taskbar button.
			If Form.ActiveForm Is Nothing Then
				Me.StartPosition = FormStartPosition.CenterScreen
				Me.ShowInTaskbar = True
			Else
				Me.StartPosition = FormStartPosition.CenterParent
				Me.ShowInTaskbar = False
			End If

			Return ShowDialog(Form.ActiveForm)
		End Function

		Private Sub パスワード入力ダイアログ_Shown(sender As Object, e As EventArgs) Handles Me.Shown
			Me.TopMost = True
			Me.Activate()
			' TopMost brings the dialog to the front, and BeginInvoke clears it after the current
			' message so it does not stay above other windows.
			Me.BeginInvoke(New MethodInvoker(Sub() Me.TopMost = False))
		End Sub

		Private Sub btn実行_Click(sender As Object, e As EventArgs) Handles btn実行.Click
			Me.DialogResult = DialogResult.OK
		End Sub

		Private Sub btnキャンセル_Click(sender As Object, e As EventArgs) Handles btnキャンセル.Click
			Me.DialogResult = DialogResult.Cancel
		End Sub

		Public ReadOnly Property 入力されたパスワード As String
			Get
				Return txtパスワード.Text
			End Get
		End Property
	End Class
End Namespace
