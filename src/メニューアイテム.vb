''' <summary>
''' A menu item that builds its drop-down from actions, ready-made items and separators.
''' </summary>
Public Class メニューアイテム

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Adds a new menu item made from the action.
    ''' </summary>
    Public Sub 追加する(ByVal アクション As アクションクラス)
        DropDownItems.Add(アクション.メニューアイテムを生成する())
    End Sub

    Public Sub 追加する(ByVal アイテム As ToolStripItem)
        DropDownItems.Add(アイテム)
    End Sub

    Public Sub 区切り線を追加する()
        DropDownItems.Add(New ToolStripSeparator)
    End Sub

End Class
