''' <summary>
''' The tool bar of a document form. Actions are shown as image-only buttons.
''' </summary>
Public Class ツールバー

    ''' <summary>
    ''' ToolStrip has two constructors that take no arguments, so the base one is named here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Adds a new tool button made from the action.
    ''' </summary>
    Public Sub 追加する(ByVal アクション As アクションクラス)
        Items.Add(アクション.ツールボタンを生成する())
    End Sub

    Public Sub 追加する(ByVal アイテム As ToolStripItem)
        Items.Add(アイテム)
    End Sub

    Public Sub 区切り線を追加する()
        Items.Add(New ToolStripSeparator)
    End Sub

End Class
