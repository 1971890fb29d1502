' Evaluates how readable the editor's text is and lists the results. 初期化する sets the owner, stores
' the editor reference, prepares the result list and restores the saved size and position. It must
' run before the run button is used, because the click handler reads the text through that
' reference. Each appearance clears the list and restores the run label. A click passes the whole
' text to the list's 更新する and relabels the button for updating. Closing saves the size and
' position, and the explanation button shows how characters and sentences are counted.
Namespace 分析
Public Class 読みやすさの評価ダイアログ

    ' テキスト編集機能への参照
    Private txt編集 As 文書.編集ボックス

    ' 読みやすさの評価ダイアログを初期化して，使用できる状態にする
    Public Sub 初期化する(オーナーフォーム As CustomForm, txt編集 As 文書.編集ボックス)

        ' このフォームのオーナーを設定する
        Me.Owner = オーナーフォーム

        ' テキスト編集機能への参照を初期化
        Me.txt編集 = txt編集

        ' 読みやすさの結果リストを初期化
        Me.lsv評価.初期化する()

        ' サイズを設定
        If 設定クラス.データ.読みやすさの評価ダイアログ_Size <> New Drawing.Size(-1, -1) Then
            ' A size of (-1, -1) means no size has been saved yet, so the designer size stays.
            Me.Size = 設定クラス.データ.読みやすさの評価ダイアログ_Size
        End If

        ' 位置を設定
        If 設定クラス.データ.読みやすさの評価ダイアログ_Location = New Drawing.Point(-1, -1) Then
            ' With no saved position yet, the dialog is centred on its owner.
            Me.Location = オーナーの中央()
        Else
            ' A saved position is restored as it is.
            Me.Location = 設定クラス.データ.読みやすさの評価ダイアログ_Location
        End If

    End Sub

    ' 読みやすさの評価ダイアログが現れたとき
    Private Sub 読みやすさの評価ダイアログ_現れた(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.現れた

        ' 読みやすさの結果リストを空にする
        Me.lsv評価.Items.Clear()
        ' The label goes back to run because the previous results were just cleared.
        Me.btn更新.Text = "実行する"

    End Sub


    ' 読みやすさの評価ダイアログが消えたとき
    Private Sub 読みやすさの評価ダイアログ_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' サイズ，位置を記録しておく
        設定クラス.データ.読みやすさの評価ダイアログ_Location = Me.Location
        設定クラス.データ.読みやすさの評価ダイアログ_Size = Me.Size

    End Sub

    ' 閉じるボタンをクリックしたとき
    Private Sub btn閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn閉じる.Click

        ' フォームを閉じる
        Me.Close()

    End Sub

    ' 更新ボタンをクリックしたとき
    Private Sub btn更新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn更新.Click

        ' 読みやすさを評価する
        Me.lsv評価.更新する(Me.txt編集.Text)
        ' After the first run the same button re-evaluates the current text.
        Me.btn更新.Text = "更新する"

    End Sub

    ' 説明ボタンをクリックしたとき
    Private Sub btn説明_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn説明.Click
        ' This message is explanatory text only and changes nothing in the evaluation.
        MessageBox.Show("・ 文の区切りは句点「。」，ピリオド「．」，改行です。" & vbCrLf &
                        "・ 句読点は読点「、」，コンマ「，」，句点「。」，ピリオド「．」，改行です。" & vbCrLf &
                        "・ 段落の区切りは改行です。引用文や会話文のための改行も段落区切りにカウントされます。" & vbCrLf &
                        "・ 和文字とは，漢字，ひらがな，カタカナのことです。" & vbCrLf &
                        "・ 英数文字とは，アルファベット，数字のことです。" & vbCrLf &
                        "・ スペースは文字数に含みません。" & vbCrLf &
                        "・ 適正値はあくまで目安です。文章の種類（論文，教科書，マニュアル等）や対象読者によって適正値は異なります。", "説明", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
End Namespace
