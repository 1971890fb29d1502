Namespace 分析
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 漢字設定ダイアログ
    Inherits 共有ダイアログ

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
        Me.tab漢字 = New TextEditor.分析.漢字ページコンテナー()
        Me.btnリセットする = New TextEditor.CustomButton()
        Me.btnOK = New TextEditor.CustomButton()
        Me.btnキャンセル = New TextEditor.CustomButton()
        Me.SuspendLayout()
        '
        'tab漢字
        '
        Me.tab漢字.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tab漢字.Location = New System.Drawing.Point(7, 8)
        Me.tab漢字.Name = "tab漢字"
        Me.tab漢字.Size = New System.Drawing.Size(470, 311)
        Me.tab漢字.TabIndex = 2
        '
        'btnリセットする
        '
        Me.btnリセットする.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnリセットする.Location = New System.Drawing.Point(8, 325)
        Me.btnリセットする.Name = "btnリセットする"
        Me.btnリセットする.Size = New System.Drawing.Size(80, 28)
        Me.btnリセットする.TabIndex = 3
        Me.btnリセットする.Text = "リセットする"
        Me.btnリセットする.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(265, 325)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 28)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnキャンセル.Location = New System.Drawing.Point(371, 325)
        Me.btnキャンセル.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(100, 28)
        Me.btnキャンセル.TabIndex = 1
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        '漢字設定ダイアログ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnキャンセル
        Me.ClientSize = New System.Drawing.Size(484, 361)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnリセットする)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.tab漢字)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 260)
        Me.Name = "漢字設定ダイアログ"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "学年別漢字設定"
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents tab漢字 As 漢字ページコンテナー
    Private WithEvents btnリセットする As CustomButton
    Private WithEvents btnOK As CustomButton
    Private WithEvents btnキャンセル As CustomButton
End Class
End Namespace
