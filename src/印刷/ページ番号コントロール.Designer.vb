Imports Microsoft.VisualBasic.CompilerServices

Namespace 印刷
<DesignerGenerated()> _
Partial Class ページ番号コントロール
    Inherits CustomUserControl

#Region "Windows フォーム デザイナーで生成されたコード "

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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtページ番号 = New 整数入力ボックス
        Me.btn前のページへ = New CustomButton
        Me.btn次のページへ = New CustomButton
        Me.lblページ番号 = New CustomLabel
        Me.pnl全体 = New CustomPanel
        Me.pnl全体.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtページ番号
        '
        Me.txtページ番号.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtページ番号.Enterキーで確定するか = True
        Me.txtページ番号.Location = New System.Drawing.Point(180, 0)
        Me.txtページ番号.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtページ番号.Name = "txtページ番号"
        Me.txtページ番号.Size = New System.Drawing.Size(50, 23)
        Me.txtページ番号.TabIndex = 2
        Me.txtページ番号.Text = "1"
        Me.txtページ番号.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtページ番号.テキスト変更確定イベントを発生するか = True
        Me.txtページ番号.既定値 = 1
        Me.txtページ番号.最小値 = 1
        '
        'btn前のページへ
        '
        Me.btn前のページへ.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btn前のページへ.Location = New System.Drawing.Point(127, 0)
        Me.btn前のページへ.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btn前のページへ.Name = "btn前のページへ"
        Me.btn前のページへ.Size = New System.Drawing.Size(50, 23)
        Me.btn前のページへ.TabIndex = 1
        Me.btn前のページへ.Text = "<<"
        Me.btn前のページへ.UseVisualStyleBackColor = True
        '
        'btn次のページへ
        '
        Me.btn次のページへ.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btn次のページへ.Location = New System.Drawing.Point(233, 0)
        Me.btn次のページへ.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btn次のページへ.Name = "btn次のページへ"
        Me.btn次のページへ.Size = New System.Drawing.Size(50, 23)
        Me.btn次のページへ.TabIndex = 3
        Me.btn次のページへ.Text = ">>"
        Me.btn次のページへ.UseVisualStyleBackColor = True
        '
        'lblページ番号
        '
        Me.lblページ番号.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblページ番号.AutoSize = True
        Me.lblページ番号.Location = New System.Drawing.Point(60, 4)
        Me.lblページ番号.Name = "lblページ番号"
        Me.lblページ番号.Size = New System.Drawing.Size(61, 15)
        Me.lblページ番号.TabIndex = 0
        Me.lblページ番号.Text = "ページ番号"
        '
        'pnl全体
        '
        Me.pnl全体.Controls.Add(Me.lblページ番号)
        Me.pnl全体.Controls.Add(Me.txtページ番号)
        Me.pnl全体.Controls.Add(Me.btn前のページへ)
        Me.pnl全体.Controls.Add(Me.btn次のページへ)
        Me.pnl全体.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl全体.Location = New System.Drawing.Point(0, 0)
        Me.pnl全体.Name = "pnl全体"
        Me.pnl全体.Size = New System.Drawing.Size(283, 23)
        Me.pnl全体.TabIndex = 4
        '
        'ページ番号コントロール
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.pnl全体)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ページ番号コントロール"
        Me.Size = New System.Drawing.Size(283, 23)
        Me.pnl全体.ResumeLayout(False)
        Me.pnl全体.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

    Private WithEvents txtページ番号 As 整数入力ボックス
    Private WithEvents btn前のページへ As CustomButton
    Private WithEvents btn次のページへ As CustomButton
    Private WithEvents lblページ番号 As CustomLabel
    Private WithEvents pnl全体 As CustomPanel
End Class
End Namespace
