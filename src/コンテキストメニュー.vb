''' <summary>
''' A context menu built from actions and separators.
''' </summary>
Public Class コンテキストメニュー

    ''' <summary>
    ''' The container disposes the menu with the form that owns it.
    ''' </summary>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Adds a new menu item made from the action.
    ''' </summary>
    Public Sub 追加する(ByVal アクション As アクションクラス)
        Items.Add(アクション.メニューアイテムを生成する())
    End Sub

    Public Sub 区切り線を追加する()
        Items.Add(New ToolStripSeparator)
    End Sub

End Class
