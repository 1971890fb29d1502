Namespace 文書

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 文書フォーム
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim FontInfo1 As Sgry.Azuki.FontInfo = New Sgry.Azuki.FontInfo()
        Dim FontInfo2 As Sgry.Azuki.FontInfo = New Sgry.Azuki.FontInfo()
        Me.txt出力 = New 出力ボックス()
        Me.splエディター = New CustomSplitContainer()
        Me.txt編集 = New 編集ボックス()
        Me.stp編集ボックス = New コンテキストメニュー(Me.components)
        Me.stpメニュー = New メニューバー()
        Me.stpステータス = New ステータスバー()
        Me.stpツール = New ツールバー()
        Me.tmrメッセージを隠す = New System.Windows.Forms.Timer(Me.components)
        CType(Me.splエディター, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splエディター.Panel1.SuspendLayout()
        Me.splエディター.Panel2.SuspendLayout()
        Me.splエディター.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt出力
        '
        Me.txt出力.BackColor = System.Drawing.SystemColors.Window
        Me.txt出力.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt出力.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt出力.DrawingOption = CType(830, Sgry.Azuki.DrawingOption)
        Me.txt出力.FirstVisibleLine = 0
        Me.txt出力.Font = New System.Drawing.Font("Meiryo UI", 10.0!)
        FontInfo1.Name = "Meiryo UI"
        FontInfo1.Size = 10
        FontInfo1.Style = System.Drawing.FontStyle.Regular
        Me.txt出力.FontInfo = FontInfo1
        Me.txt出力.ForeColor = System.Drawing.Color.Black
        Me.txt出力.Location = New System.Drawing.Point(15, 15)
        Me.txt出力.Name = "txt出力"
        Me.txt出力.ScrollPos = New System.Drawing.Point(0, 0)
        Me.txt出力.Size = New System.Drawing.Size(263, 93)
        Me.txt出力.TabIndex = 0
        Me.txt出力.ViewWidth = 4137
        '
        'splエディター
        '
        Me.splエディター.BackColor = System.Drawing.Color.LightGray
        Me.splエディター.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splエディター.Location = New System.Drawing.Point(20, 70)
        Me.splエディター.Name = "splエディター"
        Me.splエディター.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splエディター.Panel1
        '
        Me.splエディター.Panel1.Controls.Add(Me.txt編集)
        '
        'splエディター.Panel2
        '
        Me.splエディター.Panel2.Controls.Add(Me.txt出力)
        Me.splエディター.Size = New System.Drawing.Size(366, 425)
        Me.splエディター.SplitterDistance = 260
        Me.splエディター.SplitterWidth = 6
        Me.splエディター.TabIndex = 0
        '
        'txt編集
        '
        Me.txt編集.BackColor = System.Drawing.SystemColors.Window
        Me.txt編集.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt編集.ContextMenuStrip = Me.stp編集ボックス
        Me.txt編集.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt編集.DrawingOption = CType(830, Sgry.Azuki.DrawingOption)
        Me.txt編集.FirstVisibleLine = 0
        Me.txt編集.Font = New System.Drawing.Font("Meiryo UI", 10.0!)
        FontInfo2.Name = "Meiryo UI"
        FontInfo2.Size = 10
        FontInfo2.Style = System.Drawing.FontStyle.Regular
        Me.txt編集.FontInfo = FontInfo2
        Me.txt編集.ForeColor = System.Drawing.Color.Black
        Me.txt編集.Location = New System.Drawing.Point(15, 15)
        Me.txt編集.Name = "txt編集"
        Me.txt編集.ScrollPos = New System.Drawing.Point(0, 0)
        Me.txt編集.Size = New System.Drawing.Size(263, 199)
        Me.txt編集.TabIndex = 1
        Me.txt編集.ViewWidth = 4137
        '
        'stp編集ボックス
        '
        Me.stp編集ボックス.Name = "ctlエディタメニュー"
        Me.stp編集ボックス.Size = New System.Drawing.Size(153, 26)
        '
        'stpメニュー
        '
        Me.stpメニュー.Location = New System.Drawing.Point(0, 0)
        Me.stpメニュー.Name = "stpメニュー"
        Me.stpメニュー.Padding = New System.Windows.Forms.Padding(0)
        Me.stpメニュー.Size = New System.Drawing.Size(784, 24)
        Me.stpメニュー.TabIndex = 3
        Me.stpメニュー.Text = "メニューバー"
        '
        'stpステータス
        '
        Me.stpステータス.Location = New System.Drawing.Point(0, 539)
        Me.stpステータス.Name = "stpステータス"
        Me.stpステータス.ShowItemToolTips = True
        Me.stpステータス.Size = New System.Drawing.Size(784, 22)
        Me.stpステータス.TabIndex = 4
        Me.stpステータス.Text = "ステータスバー"
        '
        'stpツール
        '
        Me.stpツール.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.stpツール.Location = New System.Drawing.Point(0, 24)
        Me.stpツール.Name = "stpツール"
        Me.stpツール.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.stpツール.Size = New System.Drawing.Size(784, 25)
        Me.stpツール.TabIndex = 5
        Me.stpツール.Text = "ツールバー"
        '
        '文書フォーム
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.splエディター)
        Me.Controls.Add(Me.stpステータス)
        Me.Controls.Add(Me.stpツール)
        Me.Controls.Add(Me.stpメニュー)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MainMenuStrip = Me.stpメニュー
        Me.Name = "文書フォーム"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "タイトル"
        Me.アイドルイベントを発生するか = True
        Me.splエディター.Panel1.ResumeLayout(False)
        Me.splエディター.Panel2.ResumeLayout(False)
        CType(Me.splエディター, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splエディター.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents splエディター As CustomSplitContainer
    Private WithEvents txt編集 As 編集ボックス
    Private WithEvents txt出力 As 出力ボックス
    Private WithEvents stpメニュー As メニューバー
    Private WithEvents stpツール As ツールバー
    Private WithEvents stpステータス As ステータスバー
    Private WithEvents stp編集ボックス As コンテキストメニュー
    Private WithEvents tmrメッセージを隠す As System.Windows.Forms.Timer

End Class

End Namespace
