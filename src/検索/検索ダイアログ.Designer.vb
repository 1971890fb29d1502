Namespace 検索
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 検索ダイアログ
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
        Me.lbl検索文字列 = New TextEditor.CustomLabel
        Me.btn閉じる = New TextEditor.CustomButton
        Me.txt検索文字列 = New TextEditor.CustomTextBox
        Me.chk大文字と小文字を区別する = New TextEditor.CustomCheckBox
        Me.chk正規表現を使用する = New TextEditor.CustomCheckBox
        Me.btn前を検索 = New TextEditor.CustomButton
        Me.btn次を検索 = New TextEditor.CustomButton
        Me.SuspendLayout()
        '
        'lbl検索文字列
        '
        Me.lbl検索文字列.AutoSize = True
        Me.lbl検索文字列.Location = New System.Drawing.Point(11, 14)
        Me.lbl検索文字列.Name = "lbl検索文字列"
        Me.lbl検索文字列.Size = New System.Drawing.Size(86, 15)
        Me.lbl検索文字列.TabIndex = 0
        Me.lbl検索文字列.Text = "検索する文字列"
        '
        'btn閉じる
        '
        Me.btn閉じる.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn閉じる.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn閉じる.Location = New System.Drawing.Point(300, 42)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(99, 28)
        Me.btn閉じる.TabIndex = 6
        Me.btn閉じる.Text = "閉じる"
        '
        'txt検索文字列
        '
        Me.txt検索文字列.Location = New System.Drawing.Point(100, 11)
        Me.txt検索文字列.Name = "txt検索文字列"
        Me.txt検索文字列.Size = New System.Drawing.Size(186, 23)
        Me.txt検索文字列.TabIndex = 1
        '
        'chk大文字と小文字を区別する
        '
        Me.chk大文字と小文字を区別する.AutoSize = True
        Me.chk大文字と小文字を区別する.Location = New System.Drawing.Point(100, 43)
        Me.chk大文字と小文字を区別する.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.chk大文字と小文字を区別する.Name = "chk大文字と小文字を区別する"
        Me.chk大文字と小文字を区別する.Size = New System.Drawing.Size(158, 19)
        Me.chk大文字と小文字を区別する.TabIndex = 2
        Me.chk大文字と小文字を区別する.Text = "大文字と小文字を区別する"
        Me.chk大文字と小文字を区別する.UseVisualStyleBackColor = True
        '
        'chk正規表現を使用する
        '
        Me.chk正規表現を使用する.AutoSize = True
        Me.chk正規表現を使用する.Location = New System.Drawing.Point(100, 65)
        Me.chk正規表現を使用する.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.chk正規表現を使用する.Name = "chk正規表現を使用する"
        Me.chk正規表現を使用する.Size = New System.Drawing.Size(126, 19)
        Me.chk正規表現を使用する.TabIndex = 3
        Me.chk正規表現を使用する.Text = "正規表現を使用する"
        Me.chk正規表現を使用する.UseVisualStyleBackColor = True
        '
        'btn前を検索
        '
        Me.btn前を検索.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn前を検索.Location = New System.Drawing.Point(300, 8)
        Me.btn前を検索.Name = "btn前を検索"
        Me.btn前を検索.Size = New System.Drawing.Size(50, 28)
        Me.btn前を検索.TabIndex = 9
        Me.btn前を検索.Text = "前へ"
        '
        'btn次を検索
        '
        Me.btn次を検索.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn次を検索.Location = New System.Drawing.Point(349, 8)
        Me.btn次を検索.Name = "btn次を検索"
        Me.btn次を検索.Size = New System.Drawing.Size(50, 28)
        Me.btn次を検索.TabIndex = 10
        Me.btn次を検索.Text = "次へ"
        '
        '検索ダイアログ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btn閉じる
        Me.ClientSize = New System.Drawing.Size(407, 107)
        Me.Controls.Add(Me.btn前を検索)
        Me.Controls.Add(Me.btn次を検索)
        Me.Controls.Add(Me.chk正規表現を使用する)
        Me.Controls.Add(Me.chk大文字と小文字を区別する)
        Me.Controls.Add(Me.txt検索文字列)
        Me.Controls.Add(Me.btn閉じる)
        Me.Controls.Add(Me.lbl検索文字列)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "検索ダイアログ"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "検索"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btn閉じる As TextEditor.CustomButton
    Private WithEvents txt検索文字列 As TextEditor.CustomTextBox
    Private WithEvents chk大文字と小文字を区別する As TextEditor.CustomCheckBox
    Private WithEvents chk正規表現を使用する As TextEditor.CustomCheckBox
    Private WithEvents btn前を検索 As TextEditor.CustomButton
    Private WithEvents btn次を検索 As TextEditor.CustomButton
    Private WithEvents lbl検索文字列 As TextEditor.CustomLabel

End Class
End Namespace
