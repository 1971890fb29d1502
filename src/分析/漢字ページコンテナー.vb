' Holds one tab page per grade and moves kanji text between those pages and a 漢字データクラス indexed by
' grade. 初期化する must run first, because the other methods cast every tab page to 漢字ページ.
Namespace 分析
Public Class 漢字ページコンテナー

    Sub 初期化する()
        For Each 学年 In 学年クラス.学年の列挙
            Dim ページ As New 漢字ページ(学年)
            TabPages.Add(ページ)
        Next
    End Sub

    Sub ロードする()
        Dim 漢字データ As New 漢字データクラス
        ' Falls back to the defaults when saved data will not load; if both fail, the error is
        ' shown and the pages are filled from whatever the data object holds.
        If Not 漢字データ.ロードする Then
            If Not 漢字データ.既定値をロードする Then
                MessageBox.Show("漢字データファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        For Each ページ As 漢字ページ In TabPages
            ページ.漢字 = 漢字データ(ページ.学年)
        Next
    End Sub

    Sub セーブする()
        Dim 漢字データ As New 漢字データクラス
        For Each ページ As 漢字ページ In TabPages
            漢字データ(ページ.学年) = ページ.漢字
        Next
        漢字データ.セーブする()
    End Sub

    ''' <summary>
    ''' Skips saved data and loads only the defaults.
    ''' </summary>
    Sub リセットする()
        Dim 漢字データ As New 漢字データクラス
        If Not 漢字データ.既定値をロードする Then
            MessageBox.Show("漢字データファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        For Each ページ As 漢字ページ In TabPages
            ページ.漢字 = 漢字データ(ページ.学年)
        Next
    End Sub

End Class
End Namespace
