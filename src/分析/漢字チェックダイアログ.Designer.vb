Namespace 分析
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 漢字チェックダイアログ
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
        Me.lbl説明 = New TextEditor.CustomLabel()
        Me.btn閉じる = New TextEditor.CustomButton()
        Me.lsv漢字 = New TextEditor.分析.漢字チェックリスト()
        Me.btn更新 = New TextEditor.CustomButton()
        Me.cbo学年 = New TextEditor.学年選択ボックス()
        Me.lbl許可レベル = New TextEditor.CustomLabel()
        Me.SuspendLayout()
        '
        'lbl説明
        '
        Me.lbl説明.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl説明.AutoSize = True
        Me.lbl説明.Location = New System.Drawing.Point(8, 301)
        Me.lbl説明.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lbl説明.Name = "lbl説明"
        Me.lbl説明.Size = New System.Drawing.Size(31, 15)
        Me.lbl説明.TabIndex = 4
        Me.lbl説明.Text = "説明"
        '
        'btn閉じる
        '
        Me.btn閉じる.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn閉じる.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn閉じる.Location = New System.Drawing.Point(186, 325)
        Me.btn閉じる.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(85, 28)
        Me.btn閉じる.TabIndex = 1
        Me.btn閉じる.Text = "閉じる"
        '
        'lsv漢字
        '
        Me.lsv漢字.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsv漢字.FullRowSelect = True
        Me.lsv漢字.Location = New System.Drawing.Point(8, 42)
        Me.lsv漢字.Name = "lsv漢字"
        Me.lsv漢字.Size = New System.Drawing.Size(268, 250)
        Me.lsv漢字.TabIndex = 3
        Me.lsv漢字.UseCompatibleStateImageBehavior = False
        Me.lsv漢字.View = System.Windows.Forms.View.Details
        Me.lsv漢字.プロンプト = "ここにチェックの結果を表示します。"
        Me.lsv漢字.プロンプトを表示するか = True
        '
        'btn更新
        '
        Me.btn更新.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn更新.Location = New System.Drawing.Point(80, 325)
        Me.btn更新.Margin = New System.Windows.Forms.Padding(3, 3, 3, 5)
        Me.btn更新.Name = "btn更新"
        Me.btn更新.Size = New System.Drawing.Size(100, 28)
        Me.btn更新.TabIndex = 0
        Me.btn更新.Text = "更新する"
        Me.btn更新.UseVisualStyleBackColor = True
        '
        'cbo学年
        '
        Me.cbo学年.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo学年.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo学年.Location = New System.Drawing.Point(85, 11)
        Me.cbo学年.Margin = New System.Windows.Forms.Padding(3, 3, 3, 5)
        Me.cbo学年.Name = "cbo学年"
        Me.cbo学年.Size = New System.Drawing.Size(134, 23)
        Me.cbo学年.TabIndex = 2
        '
        'lbl許可レベル
        '
        Me.lbl許可レベル.AutoSize = True
        Me.lbl許可レベル.Location = New System.Drawing.Point(8, 14)
        Me.lbl許可レベル.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl許可レベル.Name = "lbl許可レベル"
        Me.lbl許可レベル.Size = New System.Drawing.Size(74, 15)
        Me.lbl許可レベル.TabIndex = 5
        Me.lbl許可レベル.Text = "許可する漢字"
        '
        '漢字チェックダイアログ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btn閉じる
        Me.ClientSize = New System.Drawing.Size(284, 361)
        Me.Controls.Add(Me.lbl許可レベル)
        Me.Controls.Add(Me.lbl説明)
        Me.Controls.Add(Me.cbo学年)
        Me.Controls.Add(Me.btn更新)
        Me.Controls.Add(Me.lsv漢字)
        Me.Controls.Add(Me.btn閉じる)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 250)
        Me.Name = "漢字チェックダイアログ"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "学年別漢字チェック"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btn閉じる As CustomButton
    Private WithEvents lsv漢字 As 漢字チェックリスト
    Private WithEvents btn更新 As CustomButton
    Private WithEvents cbo学年 As 学年選択ボックス
    Private WithEvents lbl説明 As CustomLabel
    Private WithEvents lbl許可レベル As TextEditor.CustomLabel
End Class
End Namespace
