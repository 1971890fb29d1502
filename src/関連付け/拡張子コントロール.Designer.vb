Namespace 関連付け
Partial Class 拡張子コントロール
    Inherits CustomUserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        txtファイルの説明 = New CustomTextBox()
        chk拡張子 = New CustomCheckBox()
        cboアイコン = New アイコン選択ボックス()
        SuspendLayout()
        ' 
        ' txtファイルの説明
        ' 
        txtファイルの説明.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtファイルの説明.Location = New System.Drawing.Point(73, 5)
        txtファイルの説明.Name = "txtファイルの説明"
        txtファイルの説明.Size = New System.Drawing.Size(130, 16)
        txtファイルの説明.TabIndex = 1
        txtファイルの説明.プロンプト = "説明を入力してください"
        ' 
        ' chk拡張子
        ' 
        chk拡張子.AutoSize = True
        chk拡張子.Location = New System.Drawing.Point(5, 4)
        chk拡張子.Name = "chk拡張子"
        chk拡張子.Size = New System.Drawing.Size(62, 19)
        chk拡張子.TabIndex = 0
        chk拡張子.Text = "拡張子"
        chk拡張子.UseVisualStyleBackColor = True
        ' 
        ' cboアイコン
        ' 
        cboアイコン.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        cboアイコン.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        cboアイコン.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cboアイコン.Location = New System.Drawing.Point(209, 1)
        cboアイコン.MaxDropDownItems = 8
        cboアイコン.Name = "cboアイコン"
        cboアイコン.Size = New System.Drawing.Size(123, 24)
        cboアイコン.TabIndex = 2
        ' 
        ' 拡張子コントロール
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(96F, 96F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Controls.Add(cboアイコン)
        Controls.Add(txtファイルの説明)
        Controls.Add(chk拡張子)
        Margin = New System.Windows.Forms.Padding(0)
        Name = "拡張子コントロール"
        Size = New System.Drawing.Size(334, 27)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private WithEvents chk拡張子 As CustomCheckBox
    Private WithEvents txtファイルの説明 As CustomTextBox
    Private WithEvents cboアイコン As アイコン選択ボックス
End Class
End Namespace
