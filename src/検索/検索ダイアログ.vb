' A search dialog for an editor box that highlights every match of the current search text live
' and moves the selection to the next or previous match. 初期化する stores the editor box and restores
' the saved position and search settings; it must run before 表示する, because every other method uses
' that editor box. Each edit to the search text or a checkbox calls 状態を更新する, which re-registers a
' highlight pattern on the editor's document. The Find buttons run a separate regex search.
' Settings are saved on close, and highlights are removed when the dialog is hidden.
Imports System.Text.RegularExpressions

Namespace 検索
Public Class 検索ダイアログ
    Inherits 個別ダイアログ


    ''' <summary>
    ''' Editor box being searched and marked; set only by 初期化する.
    ''' </summary>
    Private txt編集 As 文書.編集ボックス


    '初期化する
    '==================================================================================================
    Public Sub 初期化する(ByVal オーナーフォーム As CustomForm, ByVal txt編集 As 文書.編集ボックス)
        'フォームのオーナーを設定する
        Owner = オーナーフォーム
        Me.txt編集 = txt編集
        '位置を復元する
        If 設定クラス.データ.検索ダイアログ_Location = New Point(-1, -1) Then
            Location = オーナーの中央
        Else
            Location = 設定クラス.データ.検索ダイアログ_Location
        End If
        ' Change events are suppressed while saved values are loaded, so 状態を更新する does not run once
        ' per control on half-loaded state.
        Me.変更イベントを発生するか = False
        Try
            txt検索文字列.Text = 設定クラス.データ.検索ダイアログ_検索文字列
            chk大文字と小文字を区別する.Checked = 設定クラス.データ.検索ダイアログ_大文字と小文字を区別するか
            chk正規表現を使用する.Checked = 設定クラス.データ.検索ダイアログ_正規表現を使用するか
        Finally
            Me.変更イベントを発生するか = True
        End Try
    End Sub
    Public Overrides Sub 表示する()
        Me.変更イベントを発生するか = False
        Try
            Dim 選択文字列 As String = txt編集.GetSelectedText
            ' Only a non-empty selection with no line break replaces the search text; otherwise
            ' the previous text is kept.
            If 選択文字列 <> "" AndAlso 選択文字列.Contains(ControlChars.NewLine) = False Then
                txt検索文字列.Text = txt編集.GetSelectedText
            End If
        Finally
            Me.変更イベントを発生するか = True
            ' Events are re-enabled before the single refresh, so buttons and highlights match the
            ' loaded text once.
            Me.状態を更新する()
        End Try
        txt検索文字列.Select()
        txt検索文字列.SelectAll()
        MyBase.表示する()
    End Sub

    '閉じる時
    '==================================================================================================
    Private Sub 検索ダイアログ_隠れた(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.隠れた
        ' Hiding the dialog removes search highlights from the editor.
        Me.マークを解除する()
    End Sub
    Private Sub 検索ダイアログ_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '設定データを保存する
        設定クラス.データ.検索ダイアログ_Location = Location
        設定クラス.データ.検索ダイアログ_検索文字列 = txt検索文字列.Text
        設定クラス.データ.検索ダイアログ_大文字と小文字を区別するか = chk大文字と小文字を区別する.Checked
        設定クラス.データ.検索ダイアログ_正規表現を使用するか = chk正規表現を使用する.Checked
    End Sub

    Private Sub btn閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn閉じる.Click
        Me.Close()
    End Sub

    'コントロールの変更
    '==================================================================================================
    Private WriteOnly Property 変更イベントを発生するか() As Boolean
        Set(ByVal 発生するか As Boolean)
            txt検索文字列.テキスト変更イベントを発生するか = 発生するか
            chk大文字と小文字を区別する.チェック変更イベントを発生するか = 発生するか
            chk正規表現を使用する.チェック変更イベントを発生するか = 発生するか
        End Set
    End Property

    Private Sub txt検索文字列_テキストが変更された(ByVal sender As Object, ByVal e As CustomTextBox.テキストが変更された状況) Handles txt検索文字列.テキストが変更された
        Me.状態を更新する()
    End Sub
    Private Sub chk正規表現を使用する_チェックが変更された(ByVal sender As Object, ByVal e As CustomCheckBox.チェックが変更された状況) Handles chk正規表現を使用する.チェックが変更された
        Me.状態を更新する()
    End Sub
    Private Sub chk大文字と小文字を区別する_チェックが変更された(ByVal sender As Object, ByVal e As CustomCheckBox.チェックが変更された状況) Handles chk大文字と小文字を区別する.チェックが変更された
        Me.状態を更新する()
    End Sub


    '状態を更新する
    '==================================================================================================
    Private Sub 状態を更新する()
        ' Empty search text disables both Find buttons.
        Me.btn次を検索.Enabled = (Me.txt検索文字列.Text <> "")
        Me.btn前を検索.Enabled = (Me.txt検索文字列.Text <> "")
        '正規表現がおかしい場合
        Try
            ' An invalid pattern with the regex option on makes the Regex constructor throw;
            ' highlights are then cleared instead of left stale.
            Me.マークを登録する()
        Catch ex As Exception
            Me.マークを解除する()
        End Try
    End Sub

    'マーク
    '==================================================================================================
    Private Sub マークを登録する()
        ' Old pattern and existing marks are removed over the whole document first, so only one
        ' search-result pattern is ever registered.
        Me.txt編集.Document.WatchPatterns.Unregister(文書.編集ボックス.マークID型.検索結果)
        Me.txt編集.Document.Unmark(0, Me.txt編集.Document.Length, 文書.編集ボックス.マークID型.検索結果)
        Dim オプション As RegexOptions = RegexOptions.None
        If Me.chk大文字と小文字を区別する.Checked = False Then
            オプション = RegexOptions.IgnoreCase
        End If
        Dim 検索文字列 As String = Me.txt検索文字列.Text
        ' Without the regex option the text is escaped, so "a.b" matches only the literal "a.b".
        If Me.chk正規表現を使用する.Checked = False Then
            検索文字列 = Regex.Escape(検索文字列)
        End If
        Dim 正規表現 As New Regex(検索文字列, オプション)
        Dim パターン As New Sgry.Azuki.WatchPattern(文書.編集ボックス.マークID型.検索結果, 正規表現)
        Me.txt編集.Document.WatchPatterns.Register(パターン)
        ' Redraws the editor so the new marks appear.
        Me.txt編集.Invalidate()
    End Sub
    Private Sub マークを解除する()
        Me.txt編集.Document.WatchPatterns.Unregister(文書.編集ボックス.マークID型.検索結果)
        Me.txt編集.Document.Unmark(0, Me.txt編集.Document.Length, 文書.編集ボックス.マークID型.検索結果)
        Me.txt編集.Invalidate()
    End Sub


    '検索する
    '==================================================================================================
    Private Sub btn次を検索_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn次を検索.Click
        Me.検索する(True)
    End Sub
    Private Sub btn前を検索_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn前を検索.Click
        Me.検索する(False)
    End Sub
    Private Sub 検索する(ByVal 次か As Boolean)
        Dim オプション As RegexOptions = RegexOptions.None
        If Me.chk大文字と小文字を区別する.Checked = False Then
            オプション = オプション Or RegexOptions.IgnoreCase
        End If
        ' Backward search scans right to left so FindPrev gets the nearest earlier match.
        If 次か = False Then
            オプション = オプション Or RegexOptions.RightToLeft
        End If
        Dim 検索文字列 As String = Me.txt検索文字列.Text
        If Me.chk正規表現を使用する.Checked = False Then
            検索文字列 = Regex.Escape(検索文字列)
        End If
        Dim 正規表現 As Regex
        Try
            正規表現 = New Regex(検索文字列, オプション)
        Catch ex As ArgumentException
            ' An invalid pattern beeps and aborts without moving the selection.
            System.Media.SystemSounds.Beep.Play()
            Return
        End Try
        Dim 結果 As Sgry.Azuki.SearchResult
        If 次か = True Then
            ' A forward search starts at the caret and a backward search at the anchor. After a
            ' match at 10–13 sets anchor 10 and caret 13, Next resumes from 13 and Previous from
            ' 10, so the same match is not found again.
            Dim 開始位置 As Integer = Me.txt編集.Document.CaretIndex
            結果 = Me.txt編集.Document.FindNext(正規表現, 開始位置)
        Else
            Dim 開始位置 As Integer = Me.txt編集.Document.AnchorIndex
            結果 = Me.txt編集.Document.FindPrev(正規表現, 開始位置)
        End If
        If 結果 IsNot Nothing Then
            Me.txt編集.Document.SetSelection(結果.Begin, 結果.End)
            Me.txt編集.ScrollToCaret()
        Else
            ' With no match the selection stays unchanged and only a beep signals it.
            System.Media.SystemSounds.Beep.Play()
        End If
    End Sub

End Class
End Namespace
