' Checks the editor's text for kanji outside a chosen grade and highlights them in the document.
' 初期化する must run before anything else, because it stores the editor reference that every later
' handler uses and restores the saved size, position and grade. The run button passes the editor
' text and grade to the list's 更新する, which returns the out-of-range kanji as one string. マークを更新する
' turns that string into a watch pattern so the editor marks each occurrence. Double-clicking an
' item selects its first occurrence, hiding the dialog clears the marks, and closing saves the
' geometry and grade.
Namespace 分析
Public Class 漢字チェックダイアログ

    ' テキスト編集機能への参照
    Private txt編集 As 文書.編集ボックス

    ' 漢字チェックダイアログを初期化して，使用できる状態にする
    Public Sub 初期化する(オーナーフォーム As CustomForm, txt編集 As 文書.編集ボックス)

        ' このフォームのオーナーを設定する
        Me.Owner = オーナーフォーム

        ' テキスト編集機能への参照を初期化
        Me.txt編集 = txt編集

        ' 学年選択ボックスを初期化
        Me.cbo学年.初期化する()

        ' 漢字チェックリストを初期化
        Me.lsv漢字.初期化する()

        ' サイズを設定
        If 設定クラス.データ.漢字チェックダイアログ_Size <> New Drawing.Size(-1, -1) Then
            ' A size of (-1, -1) is the marker for no saved size, so the designer size is kept.
            Me.Size = 設定クラス.データ.漢字チェックダイアログ_Size
        End If

        ' 位置を設定
        If 設定クラス.データ.漢字チェックダイアログ_Location = New Drawing.Point(-1, -1) Then
            ' With no saved position, the dialog is placed at the centre of its owner.
            Me.Location = オーナーの中央()
        Else
            Me.Location = 設定クラス.データ.漢字チェックダイアログ_Location
        End If

        ' 前回終了時の学年を復元
        Me.cbo学年.選択された学年 = 学年クラス.学年の列挙(設定クラス.データ.漢字チェックダイアログ_cbo学年_インデックス)

    End Sub

    ' 漢字チェックダイアログが現れたとき
    Private Sub 漢字チェックダイアログ_現れた(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.現れた

        ' 漢字チェックリストを空にして，案内文を表示
        Me.lsv漢字.Items.Clear()
        ' Each appearance drops earlier results, because the text may have changed while the
        ' dialog was hidden.
        Me.lbl説明.Text = "チェック実行ボタンをクリックしてください。"
        Me.btn更新.Text = "チェック実行"

    End Sub

    ' 漢字チェックダイアログが隠れたら
    Private Sub 漢字チェックダイアログ_隠れた(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.隠れた

        ' 文書に付けたマークを解除する
        Me.マークを解除する()

    End Sub

    ' 漢字チェックダイアログが消えたとき
    Private Sub 漢字チェックダイアログ_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' サイズ，位置，選択されていた学年を記録しておく
        設定クラス.データ.漢字チェックダイアログ_Location = Me.Location
        設定クラス.データ.漢字チェックダイアログ_Size = Me.Size
        設定クラス.データ.漢字チェックダイアログ_cbo学年_インデックス = Me.cbo学年.選択された学年.インデックス

    End Sub

    ' 閉じるボタンをクリックしたとき
    Private Sub btn閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn閉じる.Click

        ' フォームを閉じる
        Me.Close()

    End Sub

    ' マークを更新する
    Private Sub マークを更新する(範囲外の漢字 As String)

        ' すでに登録されたマークをすべて解除する
        Me.txt編集.Document.WatchPatterns.Unregister(文書.編集ボックス.マークID型.範囲外の漢字)
        ' Unregistering removes the pattern, and the Unmark call over the whole document, from 0
        ' to Length, clears marks with this ID that are already in the text.
        Me.txt編集.Document.Unmark(0, Me.txt編集.Document.Length, 文書.編集ボックス.マークID型.範囲外の漢字)

        ' Nothing or empty means there is nothing to mark, as when マークを解除する passes Nothing.
        ' Otherwise the string becomes a character class: "鬱薇" gives [鬱薇], so each single
        ' occurrence of either kanji matches, and Regex.Escape keeps special characters literal.
        If String.IsNullOrEmpty(範囲外の漢字) = False Then

            ' 文書中から範囲外の漢字を検索するための正規表現を生成する
            Dim 正規表現 As New System.Text.RegularExpressions.Regex("[" & System.Text.RegularExpressions.Regex.Escape(範囲外の漢字) & "]")

            ' 検索実行のためのオブジェクトを生成する
            Dim ウォッチパターン As New Sgry.Azuki.WatchPattern(文書.編集ボックス.マークID型.範囲外の漢字, 正規表現)

            ' 正規表現に合致する文字列にマークを付けるように登録する
            Me.txt編集.Document.WatchPatterns.Register(ウォッチパターン)

        End If

        ' 画面を再描画する
        Me.txt編集.Invalidate()

    End Sub

    ' マークを解除する
    Private Sub マークを解除する()

        ' マークを解除する
        マークを更新する(Nothing)

    End Sub

    ' 更新ボタンをクリックしたとき
    Private Sub btn更新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn更新.Click

        Dim 範囲外の漢字 As String
        ' The check and the marking share one Try block, so a failure in either shows the message.
        Try

            ' チェックを実行する
            範囲外の漢字 = Me.lsv漢字.更新する(Me.txt編集.Text, Me.cbo学年.選択された学年)

            ' 文書中に範囲外の漢字があった場合，その漢字にマークを付ける
            マークを更新する(範囲外の漢字)

        Catch ex As Exception

            ' エラーが起きた場合，例外メッセージを表示して，更新処理を中断する
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Leaving here keeps the label and button text from before the failed run.
            Exit Sub

        End Try

        ' An empty list means no kanji fell outside the grade, so the label and button keep their
        ' texts and an information box is shown instead.
        If Me.lsv漢字.Items.Count > 0 Then

            ' 「項目をダブルクリックすると該当箇所にジャンプします」という説明を表示する
            Me.lbl説明.Text = "項目をダブルクリックすると該当箇所にジャンプします。"
            ' After a successful run, the button becomes the way to rerun the check on edited
            ' text.
            Me.btn更新.Text = "更新する"

        Else

            ' 漢字が一つも抽出されなかった場合
            MessageBox.Show("範囲外の漢字はありませんでした。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

    ' 漢字がダブルクリックされたとき
    Private Sub lsv漢字_漢字の検索を要求された(漢字 As String) Handles lsv漢字.漢字の検索を要求された

        ' テキスト編集機能に検索を要求する
        Dim 結果 As Sgry.Azuki.SearchResult
        結果 = Me.txt編集.Document.FindNext(漢字, 0)

        ' Nothing means the kanji is no longer in the text, for example if it was edited out after
        ' the check.
        If 結果 Is Nothing Then

            ' 一致する結果がなかった場合，警告音を鳴らす
            System.Media.SystemSounds.Beep.Play()

        Else

            ' 見つかった箇所を選択して表示する
            Me.txt編集.Document.SetSelection(結果.Begin, 結果.End)
            ' Scrolls so the newly selected occurrence is visible.
            Me.txt編集.ScrollToCaret()

        End If

    End Sub

End Class
End Namespace
