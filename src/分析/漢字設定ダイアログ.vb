Namespace 分析
''' <summary>
''' Edits the kanji of each grade. OK saves the user's lists, キャンセル closes without saving and
''' リセットする puts the shipped defaults into the pages, saved only by OK.
''' </summary>
Public Class 漢字設定ダイアログ

    Private Sub 漢字設定ダイアログ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tab漢字.初期化する()
        tab漢字.ロードする()
    End Sub

    Private Sub btnリセットする_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnリセットする.Click
        tab漢字.リセットする()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        tab漢字.セーブする()
        Me.Close()
    End Sub

    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click
        Me.Close()
    End Sub

End Class
End Namespace
