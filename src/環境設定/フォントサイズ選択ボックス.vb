' Offers a fixed list of point sizes from 8 to 18, with gaps above 12, and exposes the chosen size
' as an integer through 選択された整数値, hidden from the designer.
Namespace 環境設定
Public Class フォントサイズ選択ボックス

    Sub 初期化する()
        ' Clearing first lets this run again without duplicating sizes.
        Items.Clear()
        Items.Add(8)
        Items.Add(9)
        Items.Add(10)
        Items.Add(11)
        Items.Add(12)
        Items.Add(14)
        Items.Add(16)
        Items.Add(18)
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Property 選択されたフォントサイズ() As Integer
        Get
            Return 選択された整数値
        End Get
        Set(ByVal 値 As Integer)
            選択された整数値 = 値
        End Set
    End Property

End Class
End Namespace
