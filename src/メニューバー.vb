''' <summary>
''' The menu bar of a document form. Each top-level menu is made from a group action.
''' </summary>
Public Class メニューバー

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Adds a top-level menu made from the action and returns it, so its own items can be added to it.
    ''' </summary>
    Public Function 追加する(ByVal アクション As アクションクラス) As メニューアイテム
        Dim アイテム As メニューアイテム = アクション.メニューアイテムを生成する()
        Items.Add(アイテム)
        Return アイテム
    End Function

End Class
