Namespace 印刷
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 印刷ダイアログ
    Inherits TextEditor.個別ダイアログ

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.btn印刷する = New TextEditor.CustomButton()
        Me.btn閉じる = New TextEditor.CustomButton()
        Me.cboプリンター = New プリンター選択ボックス()
        Me.cbo用紙サイズ = New 用紙サイズ選択ボックス()
        Me.cbo用紙の向き = New 用紙の向き選択ボックス()
        Me.pnl左 = New TextEditor.CustomPanel()
        Me.lbl行間の単位 = New TextEditor.CustomLabel()
        Me.chk選択した範囲のみ = New TextEditor.CustomCheckBox()
        Me.txt行間 = New TextEditor.整数入力ボックス()
        Me.lbl行間 = New TextEditor.CustomLabel()
        Me.lblフォントサイズの単位 = New TextEditor.CustomLabel()
        Me.lblフォントサイズ = New TextEditor.CustomLabel()
        Me.lblフォント名 = New TextEditor.CustomLabel()
        Me.cboフォント名 = New フォント名選択ボックス()
        Me.cboフォントサイズ = New フォントサイズ選択ボックス()
        Me.grp余白 = New TextEditor.CustomGroupBox()
        Me.txt右余白 = New TextEditor.整数入力ボックス()
        Me.txt下余白 = New TextEditor.整数入力ボックス()
        Me.txt左余白 = New TextEditor.整数入力ボックス()
        Me.txt上余白 = New TextEditor.整数入力ボックス()
        Me.lbl右余白 = New TextEditor.CustomLabel()
        Me.lbl左余白 = New TextEditor.CustomLabel()
        Me.lbl上余白 = New TextEditor.CustomLabel()
        Me.lbl下余白 = New TextEditor.CustomLabel()
        Me.lbl用紙の向き = New TextEditor.CustomLabel()
        Me.lbl用紙サイズ = New TextEditor.CustomLabel()
        Me.lblプリンター = New TextEditor.CustomLabel()
        Me.cntページ番号 = New ページ番号コントロール()
        Me.prvプレビュー = New Hscl.PrintPreviewControl()
        Me.pnl左.SuspendLayout()
        Me.grp余白.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn印刷する
        '
        Me.btn印刷する.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn印刷する.Location = New System.Drawing.Point(355, 500)
        Me.btn印刷する.Name = "btn印刷する"
        Me.btn印刷する.Size = New System.Drawing.Size(100, 28)
        Me.btn印刷する.TabIndex = 0
        Me.btn印刷する.Text = "印刷する"
        Me.btn印刷する.UseVisualStyleBackColor = True
        '
        'btn閉じる
        '
        Me.btn閉じる.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn閉じる.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn閉じる.Location = New System.Drawing.Point(461, 500)
        Me.btn閉じる.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(100, 28)
        Me.btn閉じる.TabIndex = 1
        Me.btn閉じる.Text = "閉じる"
        Me.btn閉じる.UseVisualStyleBackColor = True
        '
        'cboプリンター
        '
        Me.cboプリンター.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboプリンター.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboプリンター.Location = New System.Drawing.Point(3, 27)
        Me.cboプリンター.MaximumSize = New System.Drawing.Size(350, 0)
        Me.cboプリンター.Name = "cboプリンター"
        Me.cboプリンター.Size = New System.Drawing.Size(200, 23)
        Me.cboプリンター.TabIndex = 1
        '
        'cbo用紙サイズ
        '
        Me.cbo用紙サイズ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo用紙サイズ.Location = New System.Drawing.Point(3, 78)
        Me.cbo用紙サイズ.Name = "cbo用紙サイズ"
        Me.cbo用紙サイズ.Size = New System.Drawing.Size(150, 23)
        Me.cbo用紙サイズ.TabIndex = 3
        '
        'cbo用紙の向き
        '
        Me.cbo用紙の向き.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo用紙の向き.Location = New System.Drawing.Point(3, 129)
        Me.cbo用紙の向き.Name = "cbo用紙の向き"
        Me.cbo用紙の向き.Size = New System.Drawing.Size(69, 23)
        Me.cbo用紙の向き.TabIndex = 5
        '
        'pnl左
        '
        Me.pnl左.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnl左.Controls.Add(Me.lbl行間の単位)
        Me.pnl左.Controls.Add(Me.chk選択した範囲のみ)
        Me.pnl左.Controls.Add(Me.txt行間)
        Me.pnl左.Controls.Add(Me.lbl行間)
        Me.pnl左.Controls.Add(Me.lblフォントサイズの単位)
        Me.pnl左.Controls.Add(Me.lblフォントサイズ)
        Me.pnl左.Controls.Add(Me.lblフォント名)
        Me.pnl左.Controls.Add(Me.cboフォント名)
        Me.pnl左.Controls.Add(Me.cboフォントサイズ)
        Me.pnl左.Controls.Add(Me.grp余白)
        Me.pnl左.Controls.Add(Me.lbl用紙の向き)
        Me.pnl左.Controls.Add(Me.lbl用紙サイズ)
        Me.pnl左.Controls.Add(Me.lblプリンター)
        Me.pnl左.Controls.Add(Me.cbo用紙の向き)
        Me.pnl左.Controls.Add(Me.cboプリンター)
        Me.pnl左.Controls.Add(Me.cbo用紙サイズ)
        Me.pnl左.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnl左.Location = New System.Drawing.Point(8, 8)
        Me.pnl左.Name = "pnl左"
        Me.pnl左.Size = New System.Drawing.Size(208, 520)
        Me.pnl左.TabIndex = 2
        '
        'lbl行間の単位
        '
        Me.lbl行間の単位.AutoSize = True
        Me.lbl行間の単位.Location = New System.Drawing.Point(75, 399)
        Me.lbl行間の単位.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lbl行間の単位.Name = "lbl行間の単位"
        Me.lbl行間の単位.Size = New System.Drawing.Size(43, 15)
        Me.lbl行間の単位.TabIndex = 15
        Me.lbl行間の単位.Text = "ポイント"
        '
        'chk選択した範囲のみ
        '
        Me.chk選択した範囲のみ.AutoSize = True
        Me.chk選択した範囲のみ.Location = New System.Drawing.Point(4, 432)
        Me.chk選択した範囲のみ.Name = "chk選択した範囲のみ"
        Me.chk選択した範囲のみ.Size = New System.Drawing.Size(156, 19)
        Me.chk選択した範囲のみ.TabIndex = 14
        Me.chk選択した範囲のみ.Text = "選択した範囲のみ印刷する"
        Me.chk選択した範囲のみ.UseVisualStyleBackColor = True
        '
        'txt行間
        '
        Me.txt行間.Enterキーで確定するか = True
        Me.txt行間.Location = New System.Drawing.Point(3, 396)
        Me.txt行間.Name = "txt行間"
        Me.txt行間.Size = New System.Drawing.Size(69, 23)
        Me.txt行間.TabIndex = 13
        Me.txt行間.最小値 = -100
        Me.txt行間.正の数に符号を付けるか = True
        '
        'lbl行間
        '
        Me.lbl行間.AutoSize = True
        Me.lbl行間.Location = New System.Drawing.Point(3, 377)
        Me.lbl行間.Margin = New System.Windows.Forms.Padding(3, 6, 3, 1)
        Me.lbl行間.Name = "lbl行間"
        Me.lbl行間.Size = New System.Drawing.Size(65, 15)
        Me.lbl行間.TabIndex = 12
        Me.lbl行間.Text = "行間の調整"
        '
        'lblフォントサイズの単位
        '
        Me.lblフォントサイズの単位.AutoSize = True
        Me.lblフォントサイズの単位.Location = New System.Drawing.Point(75, 348)
        Me.lblフォントサイズの単位.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblフォントサイズの単位.Name = "lblフォントサイズの単位"
        Me.lblフォントサイズの単位.Size = New System.Drawing.Size(43, 15)
        Me.lblフォントサイズの単位.TabIndex = 11
        Me.lblフォントサイズの単位.Text = "ポイント"
        '
        'lblフォントサイズ
        '
        Me.lblフォントサイズ.AutoSize = True
        Me.lblフォントサイズ.Location = New System.Drawing.Point(3, 326)
        Me.lblフォントサイズ.Margin = New System.Windows.Forms.Padding(3, 6, 3, 1)
        Me.lblフォントサイズ.Name = "lblフォントサイズ"
        Me.lblフォントサイズ.Size = New System.Drawing.Size(69, 15)
        Me.lblフォントサイズ.TabIndex = 9
        Me.lblフォントサイズ.Text = "フォントサイズ"
        '
        'lblフォント名
        '
        Me.lblフォント名.AutoSize = True
        Me.lblフォント名.Location = New System.Drawing.Point(3, 275)
        Me.lblフォント名.Margin = New System.Windows.Forms.Padding(3, 6, 3, 1)
        Me.lblフォント名.Name = "lblフォント名"
        Me.lblフォント名.Size = New System.Drawing.Size(40, 15)
        Me.lblフォント名.TabIndex = 7
        Me.lblフォント名.Text = "フォント"
        '
        'cboフォント名
        '
        Me.cboフォント名.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboフォント名.Location = New System.Drawing.Point(3, 294)
        Me.cboフォント名.Name = "cboフォント名"
        Me.cboフォント名.Size = New System.Drawing.Size(200, 23)
        Me.cboフォント名.TabIndex = 8
        '
        'cboフォントサイズ
        '
        Me.cboフォントサイズ.Enterキーで確定するか = True
        Me.cboフォントサイズ.Location = New System.Drawing.Point(3, 345)
        Me.cboフォントサイズ.Name = "cboフォントサイズ"
        Me.cboフォントサイズ.Size = New System.Drawing.Size(69, 23)
        Me.cboフォントサイズ.TabIndex = 10
        Me.cboフォントサイズ.Text = "8"
        Me.cboフォントサイズ.既定値 = 10
        Me.cboフォントサイズ.最小値 = 8
        '
        'grp余白
        '
        Me.grp余白.Controls.Add(Me.txt右余白)
        Me.grp余白.Controls.Add(Me.txt下余白)
        Me.grp余白.Controls.Add(Me.txt左余白)
        Me.grp余白.Controls.Add(Me.txt上余白)
        Me.grp余白.Controls.Add(Me.lbl右余白)
        Me.grp余白.Controls.Add(Me.lbl左余白)
        Me.grp余白.Controls.Add(Me.lbl上余白)
        Me.grp余白.Controls.Add(Me.lbl下余白)
        Me.grp余白.Location = New System.Drawing.Point(3, 168)
        Me.grp余白.Name = "grp余白"
        Me.grp余白.Size = New System.Drawing.Size(202, 96)
        Me.grp余白.TabIndex = 6
        Me.grp余白.TabStop = False
        Me.grp余白.Text = "余白 (mm)"
        '
        'txt右余白
        '
        Me.txt右余白.Enterキーで確定するか = True
        Me.txt右余白.Location = New System.Drawing.Point(126, 59)
        Me.txt右余白.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.txt右余白.Name = "txt右余白"
        Me.txt右余白.Size = New System.Drawing.Size(55, 23)
        Me.txt右余白.TabIndex = 7
        '
        'txt下余白
        '
        Me.txt下余白.Enterキーで確定するか = True
        Me.txt下余白.Location = New System.Drawing.Point(126, 27)
        Me.txt下余白.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.txt下余白.Name = "txt下余白"
        Me.txt下余白.Size = New System.Drawing.Size(55, 23)
        Me.txt下余白.TabIndex = 3
        '
        'txt左余白
        '
        Me.txt左余白.Enterキーで確定するか = True
        Me.txt左余白.Location = New System.Drawing.Point(33, 59)
        Me.txt左余白.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.txt左余白.Name = "txt左余白"
        Me.txt左余白.Size = New System.Drawing.Size(55, 23)
        Me.txt左余白.TabIndex = 5
        '
        'txt上余白
        '
        Me.txt上余白.Enterキーで確定するか = True
        Me.txt上余白.Location = New System.Drawing.Point(33, 27)
        Me.txt上余白.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.txt上余白.Name = "txt上余白"
        Me.txt上余白.Size = New System.Drawing.Size(55, 23)
        Me.txt上余白.TabIndex = 1
        '
        'lbl右余白
        '
        Me.lbl右余白.AutoSize = True
        Me.lbl右余白.Location = New System.Drawing.Point(104, 62)
        Me.lbl右余白.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl右余白.Name = "lbl右余白"
        Me.lbl右余白.Size = New System.Drawing.Size(19, 15)
        Me.lbl右余白.TabIndex = 6
        Me.lbl右余白.Text = "右"
        '
        'lbl左余白
        '
        Me.lbl左余白.AutoSize = True
        Me.lbl左余白.Location = New System.Drawing.Point(11, 62)
        Me.lbl左余白.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl左余白.Name = "lbl左余白"
        Me.lbl左余白.Size = New System.Drawing.Size(19, 15)
        Me.lbl左余白.TabIndex = 4
        Me.lbl左余白.Text = "左"
        '
        'lbl上余白
        '
        Me.lbl上余白.AutoSize = True
        Me.lbl上余白.Location = New System.Drawing.Point(11, 30)
        Me.lbl上余白.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl上余白.Name = "lbl上余白"
        Me.lbl上余白.Size = New System.Drawing.Size(19, 15)
        Me.lbl上余白.TabIndex = 0
        Me.lbl上余白.Text = "上"
        '
        'lbl下余白
        '
        Me.lbl下余白.AutoSize = True
        Me.lbl下余白.Location = New System.Drawing.Point(104, 30)
        Me.lbl下余白.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl下余白.Name = "lbl下余白"
        Me.lbl下余白.Size = New System.Drawing.Size(19, 15)
        Me.lbl下余白.TabIndex = 2
        Me.lbl下余白.Text = "下"
        '
        'lbl用紙の向き
        '
        Me.lbl用紙の向き.AutoSize = True
        Me.lbl用紙の向き.Location = New System.Drawing.Point(3, 110)
        Me.lbl用紙の向き.Margin = New System.Windows.Forms.Padding(3, 6, 3, 1)
        Me.lbl用紙の向き.Name = "lbl用紙の向き"
        Me.lbl用紙の向き.Size = New System.Drawing.Size(62, 15)
        Me.lbl用紙の向き.TabIndex = 4
        Me.lbl用紙の向き.Text = "用紙の向き"
        '
        'lbl用紙サイズ
        '
        Me.lbl用紙サイズ.AutoSize = True
        Me.lbl用紙サイズ.Location = New System.Drawing.Point(3, 59)
        Me.lbl用紙サイズ.Margin = New System.Windows.Forms.Padding(3, 6, 3, 1)
        Me.lbl用紙サイズ.Name = "lbl用紙サイズ"
        Me.lbl用紙サイズ.Size = New System.Drawing.Size(60, 15)
        Me.lbl用紙サイズ.TabIndex = 2
        Me.lbl用紙サイズ.Text = "用紙サイズ"
        '
        'lblプリンター
        '
        Me.lblプリンター.AutoSize = True
        Me.lblプリンター.Location = New System.Drawing.Point(3, 8)
        Me.lblプリンター.Margin = New System.Windows.Forms.Padding(3, 6, 3, 1)
        Me.lblプリンター.Name = "lblプリンター"
        Me.lblプリンター.Size = New System.Drawing.Size(50, 15)
        Me.lblプリンター.TabIndex = 0
        Me.lblプリンター.Text = "プリンター"
        '
        'cntページ番号
        '
        Me.cntページ番号.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cntページ番号.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cntページ番号.Location = New System.Drawing.Point(320, 7)
        Me.cntページ番号.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cntページ番号.Name = "cntページ番号"
        Me.cntページ番号.Size = New System.Drawing.Size(246, 23)
        Me.cntページ番号.TabIndex = 3
        Me.cntページ番号.ページ番号 = 1
        '
        'prvプレビュー
        '
        Me.prvプレビュー.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prvプレビュー.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.prvプレビュー.ForeColor = System.Drawing.Color.White
        Me.prvプレビュー.Location = New System.Drawing.Point(222, 35)
        Me.prvプレビュー.Margin = New System.Windows.Forms.Padding(3, 3, 4, 4)
        Me.prvプレビュー.Name = "prvプレビュー"
        Me.prvプレビュー.Size = New System.Drawing.Size(343, 458)
        Me.prvプレビュー.TabIndex = 4
        Me.prvプレビュー.UseAntiAlias = True
        '
        '印刷ダイアログ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btn閉じる
        Me.ClientSize = New System.Drawing.Size(574, 536)
        Me.Controls.Add(Me.cntページ番号)
        Me.Controls.Add(Me.pnl左)
        Me.Controls.Add(Me.btn印刷する)
        Me.Controls.Add(Me.btn閉じる)
        Me.Controls.Add(Me.prvプレビュー)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "印刷ダイアログ"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "印刷設定"
        Me.pnl左.ResumeLayout(False)
        Me.pnl左.PerformLayout()
        Me.grp余白.ResumeLayout(False)
        Me.grp余白.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btn印刷する As TextEditor.CustomButton
    Private WithEvents btn閉じる As TextEditor.CustomButton
    Private WithEvents cboプリンター As プリンター選択ボックス
    Private WithEvents cbo用紙サイズ As 用紙サイズ選択ボックス
    Private WithEvents cbo用紙の向き As 用紙の向き選択ボックス
    Private WithEvents cntページ番号 As ページ番号コントロール
    Private WithEvents lbl用紙の向き As TextEditor.CustomLabel
    Private WithEvents lbl用紙サイズ As TextEditor.CustomLabel
    Private WithEvents lblプリンター As TextEditor.CustomLabel
    Private WithEvents grp余白 As TextEditor.CustomGroupBox
    Private WithEvents lbl右余白 As TextEditor.CustomLabel
    Private WithEvents lbl左余白 As TextEditor.CustomLabel
    Private WithEvents lbl上余白 As TextEditor.CustomLabel
    Private WithEvents lbl下余白 As TextEditor.CustomLabel
    Private WithEvents txt右余白 As TextEditor.整数入力ボックス
    Private WithEvents txt下余白 As TextEditor.整数入力ボックス
    Private WithEvents txt左余白 As TextEditor.整数入力ボックス
    Private WithEvents txt上余白 As TextEditor.整数入力ボックス
    Private WithEvents lblフォントサイズの単位 As TextEditor.CustomLabel
    Private WithEvents lblフォントサイズ As TextEditor.CustomLabel
    Private WithEvents lblフォント名 As TextEditor.CustomLabel
    Private WithEvents cboフォント名 As フォント名選択ボックス
    Private WithEvents cboフォントサイズ As フォントサイズ選択ボックス
    Private WithEvents txt行間 As TextEditor.整数入力ボックス
    Private WithEvents lbl行間 As TextEditor.CustomLabel
    Private WithEvents chk選択した範囲のみ As TextEditor.CustomCheckBox
    Private WithEvents prvプレビュー As Hscl.PrintPreviewControl
    Private WithEvents lbl行間の単位 As TextEditor.CustomLabel
    Private WithEvents pnl左 As TextEditor.CustomPanel
End Class
End Namespace
