' Drop-down button listing the line-break kinds; the checked item is the current selection and the
' button's Text mirrors it. A click sets the selection and then raises 改行コードが変更された.
Namespace 文書
    Public Class 改行コード選択ボタン
        Public Sub New()
            InitializeComponent()
            ToolTipText = "改行コード"
            DropDownItems.AddRange(改行コードクラス.アイテムを作成する().ToArray)
            ' Every drop-down item must be a 改行コードアイテム, because this loop and the property convert
            ' each item to that type.
            For Each mnu改行コード As 改行コードアイテム In DropDownItems
                AddHandler mnu改行コード.Click, AddressOf mnu改行コード_Click
            Next
        End Sub


        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property 選択された改行コード() As 改行コードクラス
            Get
                For Each mnu改行コード As 改行コードアイテム In DropDownItems
                    If mnu改行コード.Checked Then
                        Return mnu改行コード.改行コード
                    End If
                Next
                Return Nothing
            End Get
            Set(ByVal value As 改行コードクラス)
                ' Only the item holding the same instance is checked and its text shown; if value
                ' matches no item, all are unchecked and Text keeps its previous value.
                For Each mnu改行コード As 改行コードアイテム In DropDownItems
                    If mnu改行コード.改行コード Is value Then
                        mnu改行コード.Checked = True
                        Me.Text = mnu改行コード.Text
                    Else
                        mnu改行コード.Checked = False
                    End If
                Next
            End Set
        End Property
        Private Sub mnu改行コード_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim mnu改行コード As 改行コードアイテム = sender
            選択された改行コード = mnu改行コード.改行コード
            RaiseEvent 改行コードが変更された(sender, e)
        End Sub
        Public Event 改行コードが変更された(ByVal sender As Object, ByVal e As EventArgs)

    End Class
End Namespace
