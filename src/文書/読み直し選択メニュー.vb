' Menu offering one sub-item per character encoding; clicking one raises 読み直しが実行された with that
' item's encoding, and no checked state is kept.
Namespace 文書
    Public Class 読み直し選択メニュー
        Public Sub New(ByVal アクション As アクションクラス)
            InitializeComponent()

            Me.Text = アクション.テキスト & "(&" & アクション.アクセスキー & ")"
            Me.Image = 画像クラス.画像16x16(アクション.画像名)
            アクション.追加する(Me)

            For Each 選択アイテム As 文字コードアイテム In 文字コードクラス.アイテムを作成する
                追加する(選択アイテム)
                AddHandler 選択アイテム.Click, AddressOf mnu読み直し_Click
            Next
        End Sub
        Private Sub mnu読み直し_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim 選択アイテム As 文字コードアイテム = sender
            RaiseEvent 読み直しが実行された(選択アイテム.文字コード)
        End Sub
        Public Event 読み直しが実行された(ByVal 文字コード As 文字コードクラス)

    End Class
End Namespace
