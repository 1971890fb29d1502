''' <summary>
''' A list view column header whose two constructors set the caption and a width passed through
''' Misc.ScaleX, optionally adding text alignment; each constructor also sets AutoScaleMode.Dpi on
''' one ContainerControl that all instances share.
''' </summary>
Public Class CustomColumnHeader
    Inherits System.Windows.Forms.ColumnHeader

    Shared cc As New ContainerControl

    Public Sub New(ByVal テキスト As String, ByVal 幅 As Integer)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        '
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        cc.AutoScaleMode = AutoScaleMode.Dpi
        Text = テキスト
        Width = Misc.ScaleX(幅)
    End Sub

    Public Sub New(ByVal テキスト As String, ByVal 幅 As Integer, ByVal 寄せ As HorizontalAlignment)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        '
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        cc.AutoScaleMode = AutoScaleMode.Dpi
        Text = テキスト
        Width = Misc.ScaleX(幅)
        TextAlign = 寄せ
    End Sub
End Class
