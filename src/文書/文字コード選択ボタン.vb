' Drop-down button listing the character encodings; whichever item is checked is the current
' encoding, and its text is copied to the button. A click stores the choice first, then raises
' 文字コードが変更された.
Namespace 文書
    Public Class 文字コード選択ボタン
        Public Sub New()
            InitializeComponent()
            ToolTipText = "文字コード"
            DropDownItems.AddRange(文字コードクラス.アイテムを作成する().ToArray)
            ' Each drop-down item is converted to 文字コードアイテム here and in the property, so no other
            ' item type may be added.
            For Each mnu文字コード As 文字コードアイテム In DropDownItems
                AddHandler mnu文字コード.Click, AddressOf mnu文字コード_Click
            Next
        End Sub


        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property 選択された文字コード() As 文字コードクラス
            Get
                For Each mnu文字コード As 文字コードアイテム In DropDownItems
                    If mnu文字コード.Checked Then
                        Return mnu文字コード.文字コード
                    End If
                Next
                Return Nothing
            End Get
            Set(ByVal value As 文字コードクラス)
                ' The item whose encoding is the same instance gets checked and supplies the
                ' button text; a value found in no item unchecks everything and leaves Text
                ' unchanged.
                For Each mnu文字コード As 文字コードアイテム In DropDownItems
                    If mnu文字コード.文字コード Is value Then
                        mnu文字コード.Checked = True
                        Me.Text = mnu文字コード.Text
                    Else
                        mnu文字コード.Checked = False
                    End If
                Next
            End Set
        End Property
        Private Sub mnu文字コード_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim mnu文字コード As 文字コードアイテム = sender
            選択された文字コード = mnu文字コード.文字コード
            RaiseEvent 文字コードが変更された(sender, e)
        End Sub

        Public Event 文字コードが変更された(ByVal sender As Object, ByVal e As EventArgs)
    End Class
End Namespace
