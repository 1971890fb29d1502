Namespace 文書
	<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
	Partial Class パスワード入力ダイアログ
		Inherits CustomForm

		' フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
		<System.Diagnostics.DebuggerNonUserCode()> _
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			Try
				If disposing AndAlso components IsNot Nothing Then
					components.Dispose()
				End If
			Finally
				MyBase.Dispose(disposing)
			End Try
		End Sub

		'Windows フォーム デザイナで必要です。
		Private components As System.ComponentModel.IContainer

		'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
		'Windows フォーム デザイナを使用して変更できます。  
		'コード エディタを使って変更しないでください。
		<System.Diagnostics.DebuggerStepThrough()> _
		Private Sub InitializeComponent()
			Me.btn実行 = New TextEditor.CustomButton()
			Me.btnキャンセル = New TextEditor.CustomButton()
			Me.lblパスワード = New TextEditor.CustomLabel()
			Me.txtパスワード = New TextEditor.CustomTextBox()
			Me.lbl説明 = New TextEditor.CustomLabel()
			Me.pct鍵 = New TextEditor.CustomPictureBox()
			CType(Me.pct鍵, System.ComponentModel.ISupportInitialize).BeginInit()
			Me.SuspendLayout()
			'
			'btn実行
			'
			Me.btn実行.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.btn実行.Location = New System.Drawing.Point(164, 125)
			Me.btn実行.Name = "btn実行"
			Me.btn実行.Size = New System.Drawing.Size(109, 28)
			Me.btn実行.TabIndex = 0
			Me.btn実行.Text = "復号化して開く"
			Me.btn実行.UseVisualStyleBackColor = True
			'
			'btnキャンセル
			'
			Me.btnキャンセル.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.btnキャンセル.DialogResult = System.Windows.Forms.DialogResult.Cancel
			Me.btnキャンセル.Location = New System.Drawing.Point(279, 125)
			Me.btnキャンセル.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
			Me.btnキャンセル.Name = "btnキャンセル"
			Me.btnキャンセル.Size = New System.Drawing.Size(91, 28)
			Me.btnキャンセル.TabIndex = 1
			Me.btnキャンセル.Text = "キャンセル"
			Me.btnキャンセル.UseVisualStyleBackColor = True
			'
			'lblパスワード
			'
			Me.lblパスワード.AutoSize = True
			Me.lblパスワード.Location = New System.Drawing.Point(74, 69)
			Me.lblパスワード.Margin = New System.Windows.Forms.Padding(0)
			Me.lblパスワード.Name = "lblパスワード"
			Me.lblパスワード.Size = New System.Drawing.Size(53, 15)
			Me.lblパスワード.TabIndex = 3
			Me.lblパスワード.Text = "パスワード"
			Me.lblパスワード.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			'
			'txtパスワード
			'
			Me.txtパスワード.Location = New System.Drawing.Point(130, 66)
			Me.txtパスワード.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
			Me.txtパスワード.Name = "txtパスワード"
			Me.txtパスワード.Size = New System.Drawing.Size(184, 23)
			Me.txtパスワード.TabIndex = 4
			'
			'lbl説明
			'
			Me.lbl説明.Location = New System.Drawing.Point(74, 20)
			Me.lbl説明.Margin = New System.Windows.Forms.Padding(0, 15, 3, 0)
			Me.lbl説明.Name = "lbl説明"
			Me.lbl説明.Size = New System.Drawing.Size(240, 34)
			Me.lbl説明.TabIndex = 2
			Me.lbl説明.Text = "cxtファイルの内容は暗号化されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "復号化するためのパ" & _
				"スワードを入力してください。"
			'
			'pct鍵
			'
			Me.pct鍵.Location = New System.Drawing.Point(15, 15)
			Me.pct鍵.Name = "pct鍵"
			Me.pct鍵.Size = New System.Drawing.Size(48, 48)
			Me.pct鍵.TabIndex = 5
			Me.pct鍵.TabStop = False
			'
			'パスワード入力ダイアログ
			'
			Me.AcceptButton = Me.btn実行
			Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
			Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
			Me.CancelButton = Me.btnキャンセル
			Me.ClientSize = New System.Drawing.Size(380, 161)
			Me.Controls.Add(Me.pct鍵)
			Me.Controls.Add(Me.lbl説明)
			Me.Controls.Add(Me.txtパスワード)
			Me.Controls.Add(Me.lblパスワード)
			Me.Controls.Add(Me.btn実行)
			Me.Controls.Add(Me.btnキャンセル)
			Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
			Me.MaximizeBox = False
			Me.MinimizeBox = False
			Me.Name = "パスワード入力ダイアログ"
			Me.Padding = New System.Windows.Forms.Padding(5)
			Me.ShowIcon = False
			Me.Text = "cxtファイルを開く"
			CType(Me.pct鍵, System.ComponentModel.ISupportInitialize).EndInit()
			Me.ResumeLayout(False)
			Me.PerformLayout()

		End Sub
		Private WithEvents btn実行 As CustomButton
		Private WithEvents btnキャンセル As CustomButton
		Private WithEvents lblパスワード As CustomLabel
		Private WithEvents txtパスワード As CustomTextBox
		Private WithEvents lbl説明 As CustomLabel
		Private WithEvents pct鍵 As CustomPictureBox
	End Class
End Namespace
