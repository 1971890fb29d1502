Namespace 分析
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 漢字コントロール
    Inherits TextEditor.CustomUserControl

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
        txt漢字 = New TextEditor.CustomTextBox()
        pnl全体 = New TextEditor.CustomPanel()
        pnl全体.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt漢字
        '
        txt漢字.Dock = System.Windows.Forms.DockStyle.Fill
        txt漢字.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        txt漢字.Location = New System.Drawing.Point(6, 6)
        txt漢字.Multiline = True
        txt漢字.Name = "txt漢字"
        txt漢字.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        txt漢字.Size = New System.Drawing.Size(388, 288)
        txt漢字.TabIndex = 0
        '
        'pnl全体
        '
        pnl全体.Controls.Add(txt漢字)
        pnl全体.Dock = System.Windows.Forms.DockStyle.Fill
        pnl全体.Location = New System.Drawing.Point(0, 0)
        pnl全体.Name = "pnl全体"
        pnl全体.Padding = New System.Windows.Forms.Padding(6)
        pnl全体.Size = New System.Drawing.Size(400, 300)
        pnl全体.TabIndex = 1
        '
        '漢字コントロール
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(pnl全体)
        Me.Name = "漢字コントロール"
        Me.Size = New System.Drawing.Size(400, 300)
        pnl全体.ResumeLayout(False)
        pnl全体.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents txt漢字 As CustomTextBox
    Private WithEvents pnl全体 As CustomPanel


End Class
End Namespace
