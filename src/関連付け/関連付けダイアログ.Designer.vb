Imports System.Runtime.InteropServices

Namespace 関連付け
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 関連付けダイアログ
    Inherits 共有ダイアログ

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        pnl拡張子 = New 拡張子コンテナー()
        tab関連付け = New CustomTabControl()
        pge関連付け = New System.Windows.Forms.TabPage()
        btnリセットする = New CustomButton()
        btnOK = New CustomButton()
        btnキャンセル = New CustomButton()
        tab関連付け.SuspendLayout()
        pge関連付け.SuspendLayout()
        SuspendLayout()
        ' 
        ' pnl拡張子
        ' 
        pnl拡張子.AutoScroll = True
        pnl拡張子.Location = New System.Drawing.Point(22, 20)
        pnl拡張子.Name = "pnl拡張子"
        pnl拡張子.Size = New System.Drawing.Size(125, 100)
        pnl拡張子.TabIndex = 1
        ' 
        ' tab関連付け
        ' 
        tab関連付け.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        tab関連付け.Controls.Add(pge関連付け)
        tab関連付け.Location = New System.Drawing.Point(7, 8)
        tab関連付け.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        tab関連付け.Name = "tab関連付け"
        tab関連付け.SelectedIndex = 0
        tab関連付け.Size = New System.Drawing.Size(370, 311)
        tab関連付け.TabIndex = 2
        ' 
        ' pge関連付け
        ' 
        pge関連付け.Controls.Add(pnl拡張子)
        pge関連付け.Location = New System.Drawing.Point(4, 24)
        pge関連付け.Name = "pge関連付け"
        pge関連付け.Size = New System.Drawing.Size(362, 283)
        pge関連付け.TabIndex = 0
        pge関連付け.Text = "関連付けるファイルの種類"
        pge関連付け.UseVisualStyleBackColor = True
        ' 
        ' btnリセットする
        ' 
        btnリセットする.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        btnリセットする.Location = New System.Drawing.Point(8, 325)
        btnリセットする.Name = "btnリセットする"
        btnリセットする.Size = New System.Drawing.Size(80, 28)
        btnリセットする.TabIndex = 3
        btnリセットする.Text = "リセットする"
        btnリセットする.UseVisualStyleBackColor = True
        ' 
        ' btnOK
        ' 
        btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        btnOK.Location = New System.Drawing.Point(165, 325)
        btnOK.Name = "btnOK"
        btnOK.Size = New System.Drawing.Size(100, 28)
        btnOK.TabIndex = 0
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' btnキャンセル
        ' 
        btnキャンセル.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        btnキャンセル.Location = New System.Drawing.Point(271, 325)
        btnキャンセル.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        btnキャンセル.Name = "btnキャンセル"
        btnキャンセル.Size = New System.Drawing.Size(100, 28)
        btnキャンセル.TabIndex = 1
        btnキャンセル.Text = "キャンセル"
        btnキャンセル.UseVisualStyleBackColor = True
        ' 
        ' 関連付けダイアログ
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(96F, 96F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        ClientSize = New System.Drawing.Size(384, 361)
        Controls.Add(btnOK)
        Controls.Add(btnリセットする)
        Controls.Add(btnキャンセル)
        Controls.Add(tab関連付け)
        MaximizeBox = False
        MinimizeBox = False
        MinimumSize = New System.Drawing.Size(400, 260)
        Name = "関連付けダイアログ"
        Padding = New System.Windows.Forms.Padding(5)
        ShowIcon = False
        ShowInTaskbar = False
        SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Text = "ファイルの関連付け"
        tab関連付け.ResumeLayout(False)
        pge関連付け.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Private WithEvents pnl拡張子 As 拡張子コンテナー
    Private WithEvents tab関連付け As CustomTabControl
    Private WithEvents pge関連付け As System.Windows.Forms.TabPage
    Private WithEvents btnリセットする As CustomButton
    Private WithEvents btnOK As CustomButton
    Private WithEvents btnキャンセル As CustomButton
End Class
End Namespace
