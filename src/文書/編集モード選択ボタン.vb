' Drop-down button listing the edit modes; the checked item is the active mode and the button
' shows its text. Clicking an item selects it and only afterwards raises 編集モードが変更された.
Namespace 文書
    Public Class 編集モード選択ボタン
        Public Sub New()
            InitializeComponent()
            ToolTipText = "編集モード"
            DropDownItems.AddRange(編集モードクラス.アイテムを作成する().ToArray)
            ' The loop and the property both treat every drop-down item as a 編集モードアイテム, so items
            ' of any other type would make the conversion fail.
            For Each mnu編集モード As 編集モードアイテム In DropDownItems
                AddHandler mnu編集モード.Click, AddressOf mnu編集モード_Click
            Next
        End Sub


        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property 選択された編集モード() As 編集モードクラス
            Get
                For Each mnu編集モード As 編集モードアイテム In DropDownItems
                    If mnu編集モード.Checked Then
                        Return mnu編集モード.編集モード
                    End If
                Next
                Return Nothing
            End Get
            Set(ByVal value As 編集モードクラス)
                ' Checks just the item carrying the identical mode instance and copies its text;
                ' when no item matches, all end up unchecked and Text stays as it was.
                For Each mnu編集モード As 編集モードアイテム In DropDownItems
                    If mnu編集モード.編集モード Is value Then
                        mnu編集モード.Checked = True
                        Me.Text = mnu編集モード.Text
                    Else
                        mnu編集モード.Checked = False
                    End If
                Next
            End Set
        End Property
        Private Sub mnu編集モード_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim mnu編集モード As 編集モードアイテム = sender
            選択された編集モード = mnu編集モード.編集モード
            RaiseEvent 編集モードが変更された(sender, e)
        End Sub
        Public Event 編集モードが変更された(ByVal sender As Object, ByVal e As EventArgs)

    End Class
End Namespace
