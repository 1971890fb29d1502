Namespace 環境設定
	<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
	Partial Class コマンドコントロール
		Inherits CustomUserControl

		'コントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

		'Windows フォーム デザイナーで必要です。
		Private components As System.ComponentModel.IContainer

		'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
		'Windows フォーム デザイナーを使用して変更できます。  
		'コード エディターを使って変更しないでください。
		<System.Diagnostics.DebuggerStepThrough()> _
		Private Sub InitializeComponent()
			Me.components = New System.ComponentModel.Container()
			Me.ツールチップ = New System.Windows.Forms.ToolTip(Me.components)
			Me.btnリセット = New アイコンボタン()
			Me.btn参照 = New アイコンボタン()
			Me.lbl引数 = New CustomLabel()
			Me.lbl命令 = New CustomLabel()
			Me.txt引数 = New CustomTextBox()
			Me.txt命令 = New CustomTextBox()
			Me.lbl名前 = New CustomLabel()
			Me.SuspendLayout()
			'
			'btnリセット
			'
			Me.btnリセット.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.btnリセット.FlatAppearance.BorderColor = System.Drawing.SystemColors.ButtonHighlight
			Me.btnリセット.FlatAppearance.BorderSize = 0
			Me.btnリセット.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ButtonHighlight
			Me.btnリセット.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ButtonFace
			Me.btnリセット.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.btnリセット.Location = New System.Drawing.Point(471, 1)
			Me.btnリセット.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
			Me.btnリセット.Name = "btnリセット"
			Me.btnリセット.Size = New System.Drawing.Size(25, 25)
			Me.btnリセット.TabIndex = 15
			Me.btnリセット.Tag = "元に戻す.png"
			Me.ツールチップ.SetToolTip(Me.btnリセット, "既定値に戻す")
			Me.btnリセット.UseVisualStyleBackColor = True
			'
			'btn参照
			'
			Me.btn参照.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.btn参照.FlatAppearance.BorderColor = System.Drawing.SystemColors.ButtonHighlight
			Me.btn参照.FlatAppearance.BorderSize = 0
			Me.btn参照.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ButtonHighlight
			Me.btn参照.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ButtonFace
			Me.btn参照.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			Me.btn参照.Location = New System.Drawing.Point(446, 1)
			Me.btn参照.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
			Me.btn参照.Name = "btn参照"
			Me.btn参照.Size = New System.Drawing.Size(25, 25)
			Me.btn参照.TabIndex = 11
			Me.btn参照.Tag = "開く.png"
			Me.ツールチップ.SetToolTip(Me.btn参照, "コマンドを指定する")
			Me.btn参照.UseVisualStyleBackColor = True
			'
			'lbl引数
			'
			Me.lbl引数.AutoSize = True
			Me.lbl引数.Location = New System.Drawing.Point(73, 35)
			Me.lbl引数.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
			Me.lbl引数.Name = "lbl引数"
			Me.lbl引数.Size = New System.Drawing.Size(31, 15)
			Me.lbl引数.TabIndex = 14
			Me.lbl引数.Text = "引数"
			'
			'lbl命令
			'
			Me.lbl命令.AutoSize = True
			Me.lbl命令.Location = New System.Drawing.Point(73, 6)
			Me.lbl命令.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
			Me.lbl命令.Name = "lbl命令"
			Me.lbl命令.Size = New System.Drawing.Size(31, 15)
			Me.lbl命令.TabIndex = 13
			Me.lbl命令.Text = "命令"
			'
			'txt引数
			'
			Me.txt引数.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
						Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.txt引数.Location = New System.Drawing.Point(107, 32)
			Me.txt引数.Name = "txt引数"
			Me.txt引数.Size = New System.Drawing.Size(336, 23)
			Me.txt引数.TabIndex = 12
			'
			'txt命令
			'
			Me.txt命令.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
						Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.txt命令.Location = New System.Drawing.Point(107, 3)
			Me.txt命令.Name = "txt命令"
			Me.txt命令.Size = New System.Drawing.Size(336, 23)
			Me.txt命令.TabIndex = 10
			'
			'lbl名前
			'
			Me.lbl名前.AutoSize = True
			Me.lbl名前.Location = New System.Drawing.Point(3, 6)
			Me.lbl名前.Name = "lbl名前"
			Me.lbl名前.Size = New System.Drawing.Size(31, 15)
			Me.lbl名前.TabIndex = 9
			Me.lbl名前.Text = "名前"
			'
			'コマンドコントロール
			'
			Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
			Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
			Me.Controls.Add(Me.btnリセット)
			Me.Controls.Add(Me.lbl引数)
			Me.Controls.Add(Me.lbl命令)
			Me.Controls.Add(Me.txt引数)
			Me.Controls.Add(Me.btn参照)
			Me.Controls.Add(Me.txt命令)
			Me.Controls.Add(Me.lbl名前)
			Me.Margin = New System.Windows.Forms.Padding(0)
			Me.Name = "コマンドコントロール"
			Me.Size = New System.Drawing.Size(500, 58)
			Me.ResumeLayout(False)
			Me.PerformLayout()

		End Sub
		Private WithEvents lbl引数 As CustomLabel
		Private WithEvents lbl命令 As CustomLabel
		Private WithEvents txt引数 As CustomTextBox
		Private WithEvents btn参照 As アイコンボタン
		Private WithEvents txt命令 As CustomTextBox
		Private WithEvents lbl名前 As CustomLabel
		Private WithEvents ツールチップ As System.Windows.Forms.ToolTip
		Private WithEvents btnリセット As アイコンボタン
	End Class
End Namespace
