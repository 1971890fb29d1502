Namespace 検索
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 置換ダイアログ
    Inherits 個別ダイアログ

    'Form is overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl検索文字列 = New TextEditor.CustomLabel()
        Me.lbl置換文字列 = New TextEditor.CustomLabel()
        Me.btn閉じる = New TextEditor.CustomButton()
        Me.btn置換して次に = New TextEditor.CustomButton()
        Me.txt検索文字列 = New TextEditor.CustomTextBox()
        Me.btn次を検索 = New TextEditor.CustomButton()
        Me.txt置換文字列 = New TextEditor.CustomTextBox()
        Me.btnすべて置換 = New TextEditor.CustomButton()
        Me.chk正規表現を使用する = New TextEditor.CustomCheckBox()
        Me.chk大文字と小文字を区別する = New TextEditor.CustomCheckBox()
        Me.chk選択した範囲のみ = New TextEditor.CustomCheckBox()
        Me.btn前を検索 = New TextEditor.CustomButton()
        Me.SuspendLayout()
        '
        'lbl検索文字列
        '
        Me.lbl検索文字列.AutoSize = True
        Me.lbl検索文字列.Location = New System.Drawing.Point(11, 14)
        Me.lbl検索文字列.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl検索文字列.Name = "lbl検索文字列"
        Me.lbl検索文字列.Size = New System.Drawing.Size(86, 15)
        Me.lbl検索文字列.TabIndex = 0
        Me.lbl検索文字列.Text = "検索する文字列"
        '
        'lbl置換文字列
        '
        Me.lbl置換文字列.AutoSize = True
        Me.lbl置換文字列.Location = New System.Drawing.Point(8, 43)
        Me.lbl置換文字列.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl置換文字列.Name = "lbl置換文字列"
        Me.lbl置換文字列.Size = New System.Drawing.Size(89, 15)
        Me.lbl置換文字列.TabIndex = 2
        Me.lbl置換文字列.Text = "置換後の文字列"
        '
        'btn閉じる
        '
        Me.btn閉じる.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn閉じる.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn閉じる.Location = New System.Drawing.Point(300, 110)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(99, 28)
        Me.btn閉じる.TabIndex = 11
        Me.btn閉じる.Text = "閉じる"
        '
        'btn置換して次に
        '
        Me.btn置換して次に.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn置換して次に.Location = New System.Drawing.Point(300, 42)
        Me.btn置換して次に.Name = "btn置換して次に"
        Me.btn置換して次に.Size = New System.Drawing.Size(99, 28)
        Me.btn置換して次に.TabIndex = 9
        Me.btn置換して次に.Text = "置換する"
        '
        'txt検索文字列
        '
        Me.txt検索文字列.Location = New System.Drawing.Point(100, 11)
        Me.txt検索文字列.Name = "txt検索文字列"
        Me.txt検索文字列.Size = New System.Drawing.Size(186, 23)
        Me.txt検索文字列.TabIndex = 1
        '
        'btn次を検索
        '
        Me.btn次を検索.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn次を検索.Location = New System.Drawing.Point(349, 8)
        Me.btn次を検索.Name = "btn次を検索"
        Me.btn次を検索.Size = New System.Drawing.Size(50, 28)
        Me.btn次を検索.TabIndex = 8
        Me.btn次を検索.Text = "次へ"
        '
        'txt置換文字列
        '
        Me.txt置換文字列.Location = New System.Drawing.Point(100, 40)
        Me.txt置換文字列.Name = "txt置換文字列"
        Me.txt置換文字列.Size = New System.Drawing.Size(186, 23)
        Me.txt置換文字列.TabIndex = 3
        '
        'btnすべて置換
        '
        Me.btnすべて置換.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnすべて置換.Location = New System.Drawing.Point(300, 76)
        Me.btnすべて置換.Name = "btnすべて置換"
        Me.btnすべて置換.Size = New System.Drawing.Size(99, 28)
        Me.btnすべて置換.TabIndex = 10
        Me.btnすべて置換.Text = "すべて置換する"
        '
        'chk正規表現を使用する
        '
        Me.chk正規表現を使用する.AutoSize = True
        Me.chk正規表現を使用する.Location = New System.Drawing.Point(100, 94)
        Me.chk正規表現を使用する.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.chk正規表現を使用する.Name = "chk正規表現を使用する"
        Me.chk正規表現を使用する.Size = New System.Drawing.Size(126, 19)
        Me.chk正規表現を使用する.TabIndex = 5
        Me.chk正規表現を使用する.Text = "正規表現を使用する"
        Me.chk正規表現を使用する.UseVisualStyleBackColor = True
        '
        'chk大文字と小文字を区別する
        '
        Me.chk大文字と小文字を区別する.AutoSize = True
        Me.chk大文字と小文字を区別する.Location = New System.Drawing.Point(100, 72)
        Me.chk大文字と小文字を区別する.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.chk大文字と小文字を区別する.Name = "chk大文字と小文字を区別する"
        Me.chk大文字と小文字を区別する.Size = New System.Drawing.Size(158, 19)
        Me.chk大文字と小文字を区別する.TabIndex = 4
        Me.chk大文字と小文字を区別する.Text = "大文字と小文字を区別する"
        Me.chk大文字と小文字を区別する.UseVisualStyleBackColor = True
        '
        'chk選択した範囲のみ
        '
        Me.chk選択した範囲のみ.AutoSize = True
        Me.chk選択した範囲のみ.Location = New System.Drawing.Point(100, 116)
        Me.chk選択した範囲のみ.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.chk選択した範囲のみ.Name = "chk選択した範囲のみ"
        Me.chk選択した範囲のみ.Size = New System.Drawing.Size(113, 19)
        Me.chk選択した範囲のみ.TabIndex = 6
        Me.chk選択した範囲のみ.Text = "選択した範囲のみ"
        Me.chk選択した範囲のみ.UseVisualStyleBackColor = True
        '
        'btn前を検索
        '
        Me.btn前を検索.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn前を検索.Location = New System.Drawing.Point(300, 8)
        Me.btn前を検索.Name = "btn前を検索"
        Me.btn前を検索.Size = New System.Drawing.Size(50, 28)
        Me.btn前を検索.TabIndex = 7
        Me.btn前を検索.Text = "前へ"
        '
        '置換ダイアログ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btn閉じる
        Me.ClientSize = New System.Drawing.Size(407, 147)
        Me.Controls.Add(Me.btn前を検索)
        Me.Controls.Add(Me.chk選択した範囲のみ)
        Me.Controls.Add(Me.chk正規表現を使用する)
        Me.Controls.Add(Me.chk大文字と小文字を区別する)
        Me.Controls.Add(Me.btnすべて置換)
        Me.Controls.Add(Me.txt置換文字列)
        Me.Controls.Add(Me.lbl置換文字列)
        Me.Controls.Add(Me.btn次を検索)
        Me.Controls.Add(Me.txt検索文字列)
        Me.Controls.Add(Me.btn閉じる)
        Me.Controls.Add(Me.btn置換して次に)
        Me.Controls.Add(Me.lbl検索文字列)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "置換ダイアログ"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "置換"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btn閉じる As TextEditor.CustomButton
    Private WithEvents btn置換して次に As TextEditor.CustomButton
    Private WithEvents txt検索文字列 As TextEditor.CustomTextBox
    Private WithEvents btn次を検索 As TextEditor.CustomButton
    Private WithEvents txt置換文字列 As TextEditor.CustomTextBox
    Private WithEvents btnすべて置換 As TextEditor.CustomButton
    Private WithEvents chk正規表現を使用する As TextEditor.CustomCheckBox
    Private WithEvents chk大文字と小文字を区別する As TextEditor.CustomCheckBox
    Private WithEvents chk選択した範囲のみ As TextEditor.CustomCheckBox
    Private WithEvents btn前を検索 As TextEditor.CustomButton
    Private WithEvents lbl検索文字列 As TextEditor.CustomLabel
    Private WithEvents lbl置換文字列 As TextEditor.CustomLabel
End Class
End Namespace
