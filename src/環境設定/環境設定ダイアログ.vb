' Edits the shared settings held in 設定クラス.データ: on load it copies each value into the dialog's
' controls, and on OK it copies the controls back into the same fields and asks every document
' form to apply the new settings. Cancel only closes, so nothing the user changed reaches
' 設定クラス.データ. The command panel reads and writes its own share of the settings through ロードする and
' セーブする, which sit at the same point in both sequences. The custom combo boxes are initialized
' with 初期化する before any selected value is assigned to them.
Option Strict On
Option Explicit On

Imports TextEditor.文書

Namespace 環境設定
Public Class 環境設定ダイアログ

    Private Sub 環境設定ダイアログ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pnlコマンド.Dock = DockStyle.Fill
        ' The panel fills the form and is initialized here; its stored values are loaded later by
        ' ロードする, after the display and text settings.
        pnlコマンド.初期化する()

        cboフォント名.初期化する()
        cboフォントサイズ.初期化する()
        cbo既定のLaTeXエンジン.初期化する()
        cbo既定の文字コード.初期化する()
        cbo既定の改行コード.初期化する()

        ' Adds a single candidate address; the saved address is later assigned through Text, so a
        ' value that is not in this list still appears.
        cboサーバーのアドレス.Items.Add("localhost")

        ' Adds one candidate port as an Integer item; the saved port is assigned later through
        ' 選択された整数値.
        cboサーバーのポート番号.Items.Add(57012)

        cboフォント名.選択されたフォント名 = 設定クラス.データ.フォント名
        cboフォントサイズ.選択されたフォントサイズ = 設定クラス.データ.フォントの初期サイズ
        updタブ幅.選択された値 = 設定クラス.データ.タブ幅
        upd行間.選択された値 = 設定クラス.データ.行間
        chk改行を表示する.Checked = 設定クラス.データ.改行を表示するか
        chkEOFを表示する.Checked = 設定クラス.データ.EOFを表示するか
        chkタブを表示する.Checked = 設定クラス.データ.タブを表示するか
        chk全角スペースを表示する.Checked = 設定クラス.データ.全角スペースを表示するか
        chk半角スペースを表示する.Checked = 設定クラス.データ.半角スペースを表示するか
        chkツールバーを表示する.Checked = 設定クラス.データ.ツールバーを表示するか
        chk右端で折り返す.Checked = 設定クラス.データ.右端で折り返すか
        chk行番号を表示する.Checked = 設定クラス.データ.行番号を表示するか
        chkルーラーを表示する.Checked = 設定クラス.データ.ルーラーを表示するか
        chkカーソル行に下線を表示する.Checked = 設定クラス.データ.カーソル行に下線を表示するか
        chk対応する括弧を強調する.Checked = 設定クラス.データ.対応する括弧を強調するか
        chk行の変更状況を表示する.Checked = 設定クラス.データ.行の変更状況を表示するか
        chkメッセージを常に表示する.Checked = 設定クラス.データ.メッセージを常に表示するか

        txt定型検索パターン.Text = 設定クラス.データ.定型検索パターン
        txt定型置換パターン.Text = 設定クラス.データ.定型置換パターン
        txtWeb検索のURL.Text = 設定クラス.データ.Web検索のURL

        ' Mirrors pnlコマンド.セーブする in the OK handler, so the panel loads and saves at the same point
        ' in the sequence.
        pnlコマンド.ロードする()

        chkリモートで実行する.Checked = 設定クラス.データ.LaTeXをリモートで実行するか
        cboサーバーのアドレス.Text = 設定クラス.データ.サーバーのアドレス
        cboサーバーのポート番号.選択された整数値 = 設定クラス.データ.サーバーのポート番号
        txtパスワード.Text = 設定クラス.データ.パスワード
        chkDVIファイルを削除する.Checked = 設定クラス.データ.DVIファイルを削除するか
        chkメッセージに警告を含める.Checked = 設定クラス.データ.メッセージに警告を含めるか
        chkkanjiにファイルの文字コードを指定する.Checked = 設定クラス.データ.kanjiにファイルの文字コードを指定するか
        cbo既定のLaTeXエンジン.選択された表示名 = 設定クラス.データ.既定のLaTeXエンジン

        txt初期フォルダー.Text = 設定クラス.データ.初期フォルダー
        cbo既定の文字コード.選択された表示名 = 設定クラス.データ.既定の文字コード
        cbo既定の改行コード.選択された表示名 = 設定クラス.データ.既定の改行コード

    End Sub

    ''' <summary>
    ''' Writes the controls back in the same grouping as the load handler, and every field is
    ''' assigned before the document forms are notified, so each form sees the complete new
    ''' settings.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        設定クラス.データ.フォント名 = cboフォント名.選択されたフォント名
        設定クラス.データ.フォントの初期サイズ = cboフォントサイズ.選択されたフォントサイズ
        設定クラス.データ.タブ幅 = updタブ幅.選択された値
        設定クラス.データ.行間 = upd行間.選択された値
        設定クラス.データ.改行を表示するか = chk改行を表示する.Checked
        設定クラス.データ.EOFを表示するか = chkEOFを表示する.Checked
        設定クラス.データ.タブを表示するか = chkタブを表示する.Checked
        設定クラス.データ.全角スペースを表示するか = chk全角スペースを表示する.Checked
        設定クラス.データ.半角スペースを表示するか = chk半角スペースを表示する.Checked
        設定クラス.データ.ツールバーを表示するか = chkツールバーを表示する.Checked
        設定クラス.データ.右端で折り返すか = chk右端で折り返す.Checked
        設定クラス.データ.行番号を表示するか = chk行番号を表示する.Checked
        設定クラス.データ.ルーラーを表示するか = chkルーラーを表示する.Checked
        設定クラス.データ.カーソル行に下線を表示するか = chkカーソル行に下線を表示する.Checked
        設定クラス.データ.対応する括弧を強調するか = chk対応する括弧を強調する.Checked
        設定クラス.データ.行の変更状況を表示するか = chk行の変更状況を表示する.Checked
        設定クラス.データ.メッセージを常に表示するか = chkメッセージを常に表示する.Checked

        設定クラス.データ.定型検索パターン = txt定型検索パターン.Text
        設定クラス.データ.定型置換パターン = txt定型置換パターン.Text
        設定クラス.データ.Web検索のURL = txtWeb検索のURL.Text

        ' Lets the command panel store its own values into the settings, matching ロードする at load
        ' time.
        pnlコマンド.セーブする()

        設定クラス.データ.LaTeXをリモートで実行するか = chkリモートで実行する.Checked
        設定クラス.データ.サーバーのアドレス = cboサーバーのアドレス.Text
        設定クラス.データ.サーバーのポート番号 = cboサーバーのポート番号.選択された整数値
        設定クラス.データ.パスワード = txtパスワード.Text
        設定クラス.データ.DVIファイルを削除するか = chkDVIファイルを削除する.Checked
        設定クラス.データ.メッセージに警告を含めるか = chkメッセージに警告を含める.Checked
        設定クラス.データ.kanjiにファイルの文字コードを指定するか = chkkanjiにファイルの文字コードを指定する.Checked
        設定クラス.データ.既定のLaTeXエンジン = cbo既定のLaTeXエンジン.選択された表示名

        設定クラス.データ.初期フォルダー = txt初期フォルダー.Text
        設定クラス.データ.既定の文字コード = cbo既定の文字コード.選択された表示名
        設定クラス.データ.既定の改行コード = cbo既定の改行コード.選択された表示名

        文書フォーム管理クラス.すべての文書フォームに環境設定の適用を促す()

        ' Closes the dialog only after the settings are stored and every document form has been
        ' asked to apply them.
        MyBase.Close()

    End Sub

    ''' <summary>
    ''' Discards the user's edits: the controls were never written back, so 設定クラス.データ keeps its
    ''' previous values.
    ''' </summary>
    Private Sub btnキャンセル_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click

        MyBase.Close()

    End Sub

    Private Sub btn初期フォルダー_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn初期フォルダー.Click

        ' The Using block disposes of the folder dialog even if ShowDialog throws.
        Using dlog As New FolderBrowserDialog

            dlog.Description = "フォルダーを選択してください。プログラムはこのフォルダーにファイルを作成しますので，ファイルを作成する権限のあるフォルダーを選択するようにしてください。"
            ' Opens the browser at the folder currently typed in the text box.
            dlog.SelectedPath = txt初期フォルダー.Text

            ' Only an OK result replaces the text, so cancelling the folder dialog leaves the
            ' earlier path in place.
            If dlog.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                txt初期フォルダー.Text = dlog.SelectedPath

            End If

        End Using

    End Sub

    Private Sub btn引数の説明_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn引数の説明.Click

        ' Shows fixed help text about the file variables allowed in command arguments; it changes
        ' no settings.
        MessageBox.Show("コマンドの引数にはファイル変数を指定できます。" & vbNewLine & _
                        "(ファイルが c:\folder\document.txt の場合の例)" & vbNewLine & vbNewLine & _
                        "$f : ファイルのフルパス名 (c:\folder\document.txt)" & vbNewLine & _
                        "$n : ファイル名のみ (document.txt)" & vbNewLine & _
                        "$b : ファイル名の本体部分 (document)" & vbNewLine & _
                        "$e : ファイルの拡張子 (txt)" & vbNewLine & _
                        "$p : ファイルのパス (c:\folder)", _
                        "引数の説明", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
End Class
End Namespace
