<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class バージョン情報ダイアログ
    Inherits CustomForm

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl名前 = New TextEditor.CustomLabel()
        Me.lblバージョン = New TextEditor.CustomLabel()
        Me.lbl著作権 = New TextEditor.CustomLabel()
        Me.btn閉じる = New TextEditor.CustomButton()
        Me.SuspendLayout()
        '
        'lbl名前
        '
        Me.lbl名前.AutoSize = True
        Me.lbl名前.Location = New System.Drawing.Point(16, 16)
        Me.lbl名前.Name = "lbl名前"
        Me.lbl名前.TabIndex = 0
        '
        'lblバージョン
        '
        Me.lblバージョン.AutoSize = True
        Me.lblバージョン.Location = New System.Drawing.Point(16, 44)
        Me.lblバージョン.Name = "lblバージョン"
        Me.lblバージョン.TabIndex = 1
        '
        'lbl著作権
        '
        Me.lbl著作権.AutoSize = True
        Me.lbl著作権.Location = New System.Drawing.Point(16, 72)
        Me.lbl著作権.Name = "lbl著作権"
        Me.lbl著作権.TabIndex = 2
        '
        'btn閉じる
        '
        Me.btn閉じる.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn閉じる.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn閉じる.Location = New System.Drawing.Point(199, 108)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(85, 28)
        Me.btn閉じる.TabIndex = 3
        Me.btn閉じる.Text = "閉じる"
        '
        'バージョン情報ダイアログ
        '
        Me.AcceptButton = Me.btn閉じる
        Me.CancelButton = Me.btn閉じる
        Me.ClientSize = New System.Drawing.Size(296, 148)
        Me.Controls.Add(Me.lbl名前)
        Me.Controls.Add(Me.lblバージョン)
        Me.Controls.Add(Me.lbl著作権)
        Me.Controls.Add(Me.btn閉じる)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "バージョン情報ダイアログ"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "バージョン情報"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lbl名前 As CustomLabel
    Private WithEvents lblバージョン As CustomLabel
    Private WithEvents lbl著作権 As CustomLabel
    Private WithEvents btn閉じる As CustomButton

End Class
