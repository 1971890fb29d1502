Namespace 分析
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 読みやすさの評価ダイアログ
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
        Me.btn閉じる = New TextEditor.CustomButton()
        Me.lsv評価 = New TextEditor.分析.読みやすさの結果リスト()
        Me.btn更新 = New TextEditor.CustomButton()
        Me.lbl説明 = New TextEditor.CustomLabel()
        Me.btn説明 = New TextEditor.CustomButton()
        Me.SuspendLayout()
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
        'lsv評価
        '
        Me.lsv評価.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsv評価.FullRowSelect = True
        Me.lsv評価.Location = New System.Drawing.Point(8, 37)
        Me.lsv評価.Name = "lsv評価"
        Me.lsv評価.Size = New System.Drawing.Size(268, 282)
        Me.lsv評価.TabIndex = 4
        Me.lsv評価.UseCompatibleStateImageBehavior = False
        Me.lsv評価.View = System.Windows.Forms.View.Details
        Me.lsv評価.プロンプト = "ここに結果を表示します。"
        Me.lsv評価.プロンプトを表示するか = True
        '
        'btn更新
        '
        Me.btn更新.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn更新.Location = New System.Drawing.Point(80, 325)
        Me.btn更新.Name = "btn更新"
        Me.btn更新.Size = New System.Drawing.Size(100, 28)
        Me.btn更新.TabIndex = 0
        Me.btn更新.Text = "更新する"
        Me.btn更新.UseVisualStyleBackColor = True
        '
        'lbl説明
        '
        Me.lbl説明.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl説明.AutoSize = True
        Me.lbl説明.Location = New System.Drawing.Point(8, 12)
        Me.lbl説明.Margin = New System.Windows.Forms.Padding(3, 7, 3, 7)
        Me.lbl説明.Name = "lbl説明"
        Me.lbl説明.Size = New System.Drawing.Size(181, 15)
        Me.lbl説明.TabIndex = 2
        Me.lbl説明.Text = "文字数から読みやすさを評価します。"
        '
        'btn説明
        '
        Me.btn説明.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn説明.Location = New System.Drawing.Point(222, 8)
        Me.btn説明.Name = "btn説明"
        Me.btn説明.Size = New System.Drawing.Size(54, 23)
        Me.btn説明.TabIndex = 3
        Me.btn説明.Text = "説明"
        Me.btn説明.UseVisualStyleBackColor = True
        '
        '読みやすさの評価ダイアログ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btn閉じる
        Me.ClientSize = New System.Drawing.Size(284, 361)
        Me.Controls.Add(Me.btn説明)
        Me.Controls.Add(Me.lbl説明)
        Me.Controls.Add(Me.btn更新)
        Me.Controls.Add(Me.lsv評価)
        Me.Controls.Add(Me.btn閉じる)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 250)
        Me.Name = "読みやすさの評価ダイアログ"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "読みやすさの評価"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btn閉じる As CustomButton
    Private WithEvents lsv評価 As 読みやすさの結果リスト
    Private WithEvents btn更新 As CustomButton
    Private WithEvents lbl説明 As TextEditor.CustomLabel
    Private WithEvents btn説明 As CustomButton

End Class
End Namespace
