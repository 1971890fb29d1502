''' <summary>
''' A split button: the button part runs a command and the drop-down part offers choices for it.
''' </summary>
Public Class 選択実行ボタン

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub 追加する(ByVal アイテム As ToolStripItem)
        DropDownItems.Add(アイテム)
    End Sub

    Public Sub 区切り線を追加する()
        DropDownItems.Add(New ToolStripSeparator)
    End Sub

End Class
