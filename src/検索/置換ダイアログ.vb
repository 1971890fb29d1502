' Drives a find-and-replace dialog over an Azuki edit box, restoring the search text, replacement
' text and two option check boxes from the settings data on initialization and writing them back
' on close. Each change to those inputs goes through 状態を更新する, which enables buttons and registers
' a watch pattern so matches are highlighted in the document; hiding the dialog removes the
' highlight. Find next and previous build a Regex from the current options and select the match,
' remembering it so replace-and-next substitutes only while that exact match is still selected.
' Replace-all walks matches forward over the document or the selection, shifting its end bound as
' lengths change. 初期化する must run before 表示する, since it supplies the edit box every other method
' uses.
Option Strict On

Imports System.Text.RegularExpressions

Imports Sgry.Azuki

Namespace 検索
Public Class 置換ダイアログ
    Inherits 個別ダイアログ

    ' =================================================================================
    '  Public インターフェイス
    ' =================================================================================


    Public Sub 初期化する(
              ByVal オーナーフォーム As CustomForm,
              ByVal txt編集 As 文書.編集ボックス)
        Owner = オーナーフォーム
        Me.txt編集 = txt編集

        ' The point (-1, -1) marks a location never saved, and the dialog is then centered on the
        ' owner.
        If 設定クラス.データ.置換ダイアログ_Location = New Point(-1, -1) Then
            Location = オーナーの中央
        Else
            Location = 設定クラス.データ.置換ダイアログ_Location
        End If

        変更イベントを発生するか = False
        ' Change events are off while saved values load so the handlers do not fire per field; the
        ' Finally turns them back on even if an assignment throws.
        Try
            txt検索文字列.Text = 設定クラス.データ.置換ダイアログ_検索文字列
            txt置換文字列.Text = 設定クラス.データ.置換ダイアログ_置換文字列
            chk大文字と小文字を区別する.Checked = 設定クラス.データ.置換ダイアログ_大文字と小文字を区別するか
            chk正規表現を使用する.Checked = 設定クラス.データ.置換ダイアログ_正規表現を使用するか
        Finally
            変更イベントを発生するか = True
        End Try
    End Sub


    Public Overrides Sub 表示する()
        変更イベントを発生するか = False
        Try
            ' 選択している文字列がある場合には、それを検索・置換文字列ボックスにセットする。
            Dim 選択文字列 As String = txt編集.GetSelectedText()
            If 選択文字列 <> "" Then
                ' A selection holding CrLf is taken as a range to confine replace-all to, not as
                ' search text; a one-line selection becomes the search string.
                If 選択文字列.Contains(ControlChars.CrLf) Then
                    ' 複数行が選択されている場合は、チェックボックスをチェックする。
                    chk選択した範囲のみ.Checked = True
                Else
                    ' 単一行が選択されている場合は、文字列を入れる。
                    chk選択した範囲のみ.Checked = False
                    txt検索文字列.Text = txt編集.GetSelectedText
                End If
            End If
        Finally
            変更イベントを発生するか = True
            状態を更新する()
        End Try

        ' Focus goes to the search box when it is empty, otherwise to the replacement box with its
        ' text selected so typing overwrites it.
        If txt検索文字列.Text = "" Then
            txt検索文字列.Select()
        Else
            txt置換文字列.Select()
            txt置換文字列.SelectAll()
        End If
        MyBase.表示する()
    End Sub


    ' =================================================================================
    '  Private フィールド
    ' =================================================================================

    Private txt編集 As 文書.編集ボックス
    ''' <summary>
    ''' Set by 検索する on each successful find; 置換して次に replaces only while the editor selection spans
    ''' exactly its Begin to End.
    ''' </summary>
    Private 直前の検索結果 As SearchResult = Nothing


    ' =================================================================================
    '  ダイアログの事象ハンドラ
    ' =================================================================================


    Private Sub 置換ダイアログ_隠れた(sender As Object, e As EventArgs) Handles Me.隠れた
        マークを解除する()
    End Sub


    ''' <summary>
    ''' These values are read back by 初期化する; the selection-only check box is not saved.
    ''' </summary>
    Private Sub 置換ダイアログ_FormClosed(sender As Object,
                                          e As FormClosedEventArgs) Handles Me.FormClosed

        設定クラス.データ.置換ダイアログ_Location = Me.Location
        設定クラス.データ.置換ダイアログ_検索文字列 = txt検索文字列.Text
        設定クラス.データ.置換ダイアログ_置換文字列 = txt置換文字列.Text
        設定クラス.データ.置換ダイアログ_大文字と小文字を区別するか = chk大文字と小文字を区別する.Checked
        設定クラス.データ.置換ダイアログ_正規表現を使用するか = chk正規表現を使用する.Checked
    End Sub


    ' =================================================================================
    '  ユーザインターフェイスの事象ハンドラ
    ' =================================================================================


    Private Sub btn閉じる_Click(sender As Object, e As EventArgs) Handles btn閉じる.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Switches the custom change events of the search box and the three check boxes together; the
    ''' replacement box is not included, so editing it never calls 状態を更新する.
    ''' </summary>
    Private WriteOnly Property 変更イベントを発生するか() As Boolean
        Set(value As Boolean)
            txt検索文字列.テキスト変更イベントを発生するか = value
            chk大文字と小文字を区別する.チェック変更イベントを発生するか = value
            chk正規表現を使用する.チェック変更イベントを発生するか = value
            chk選択した範囲のみ.チェック変更イベントを発生するか = value
        End Set
    End Property


    Private Sub txt検索文字列_テキストが変更された(sender As Object,
                                                   e As CustomTextBox.テキストが変更された状況) _
               Handles txt検索文字列.テキストが変更された

        状態を更新する()
    End Sub


    Private Sub chk正規表現を使用する_チェックが変更された(sender As Object,
                                                            e As CustomCheckBox.チェックが変更された状況) _
                Handles chk正規表現を使用する.チェックが変更された

        状態を更新する()
    End Sub


    Private Sub chk大文字と小文字を区別する_チェックが変更された(sender As Object,
                                                          e As CustomCheckBox.チェックが変更された状況) _
                Handles chk大文字と小文字を区別する.チェックが変更された

        状態を更新する()
    End Sub


    Private Sub chk選択した範囲のみ_チェックが変更された(sender As Object,
                                                          e As CustomCheckBox.チェックが変更された状況) _
                Handles chk選択した範囲のみ.チェックが変更された

        状態を更新する()
    End Sub


    ' =================================================================================
    '  状態を更新するルーチン
    ' =================================================================================


    Private Sub 状態を更新する()
        ' With selection-only checked just replace-all stays enabled, because find and
        ' replace-and-next work from the caret rather than within a range; empty search text
        ' disables all four buttons.
        btn次を検索.Enabled = Not chk選択した範囲のみ.Checked AndAlso
                              txt検索文字列.Text <> ""
        btn前を検索.Enabled = Not chk選択した範囲のみ.Checked AndAlso
                              txt検索文字列.Text <> ""
        btn置換して次に.Enabled = Not chk選択した範囲のみ.Checked AndAlso
                                  txt検索文字列.Text <> ""
        btnすべて置換.Enabled = txt検索文字列.Text <> ""

        ' The buttons depend only on the text being non-empty, so an invalid pattern stays
        ' clickable and is rejected later by a beep in 検索する or replace-all.
        Try
            マークを登録する()
        Catch ex As Exception
            ' 万が一正規表現の文法エラーなどが起きた時は、マークを解除する。
            マークを解除する()
        End Try
    End Sub


    ' =================================================================================
    '  マーク関連のルーチン
    ' =================================================================================


    Private Sub マークを登録する()
        ' The old pattern and its marks across the whole document are cleared first, so only the
        ' current pattern's matches stay highlighted.
        txt編集.Document.WatchPatterns.Unregister(文書.編集ボックス.マークID型.検索結果)
        txt編集.Document.Unmark(0, txt編集.Document.Length, 文書.編集ボックス.マークID型.検索結果)

        Dim オプション As RegexOptions = RegexOptions.None
        If chk大文字と小文字を区別する.Checked = False Then
            オプション = RegexOptions.IgnoreCase
        End If
        Dim 検索文字列 As String = txt検索文字列.Text
        ' Without regex mode the text is escaped, so "a.b" becomes "a\.b" and matches only that
        ' literal.
        If chk正規表現を使用する.Checked = False Then
            検索文字列 = Regex.Escape(検索文字列)
        End If
        Dim 正規表現 As New Regex(検索文字列, オプション)
        Dim パターン As New WatchPattern(文書.編集ボックス.マークID型.検索結果, 正規表現)
        txt編集.Document.WatchPatterns.Register(パターン)
        ' Redraws the editor so the new marks show at once.
        txt編集.Invalidate()
    End Sub


    Private Sub マークを解除する()
        txt編集.Document.WatchPatterns.Unregister(文書.編集ボックス.マークID型.検索結果)
        txt編集.Document.Unmark(0, txt編集.Document.Length, 文書.編集ボックス.マークID型.検索結果)
        txt編集.Invalidate()
    End Sub


    ' =================================================================================
    '  検索のルーチン
    ' =================================================================================


    Private Sub btn次を検索_Click(sender As Object, e As EventArgs) Handles btn次を検索.Click
        検索する(True)
    End Sub


    Private Sub btn前を検索_Click(sender As Object, e As EventArgs) Handles btn前を検索.Click
        検索する(False)
    End Sub


    Private Sub 検索する(ByVal 次か As Boolean)
        Dim オプション As RegexOptions = RegexOptions.None
        If chk大文字と小文字を区別する.Checked = False Then
            オプション = オプション Or RegexOptions.IgnoreCase
        End If
        ' RightToLeft makes the regex scan backward, matching FindPrev's direction.
        If 次か = False Then
            オプション = オプション Or RegexOptions.RightToLeft
        End If
        Dim 検索文字列 As String = txt検索文字列.Text
        If chk正規表現を使用する.Checked = False Then
            検索文字列 = Regex.Escape(検索文字列)
        End If
        Dim 正規表現 As Regex
        Try
            正規表現 = New Regex(検索文字列, オプション)
        Catch ex As ArgumentException
            System.Media.SystemSounds.Beep.Play()
            Return
        End Try
        Dim 結果 As SearchResult
        If 次か Then
            ' Forward search starts at the caret, which sits at the end of a selected match, so
            ' repeated clicks move past each hit.
            Dim 探索開始位置 As Integer = txt編集.Document.CaretIndex
            結果 = txt編集.Document.FindNext(正規表現, 探索開始位置)
        Else
            ' Backward search starts at the anchor, the start of the current match, so the same
            ' hit is not found again.
            Dim 探索開始位置 As Integer = txt編集.Document.AnchorIndex
            結果 = txt編集.Document.FindPrev(正規表現, 探索開始位置)
        End If
        If 結果 IsNot Nothing Then
            ' The anchor goes to Begin and the caret to End, which is what the next forward or
            ' backward search starts from.
            txt編集.Document.SetSelection(結果.Begin, 結果.End)
            txt編集.ScrollToCaret()

            直前の検索結果 = 結果
        Else
            ' On no match the selection and 直前の検索結果 are left as they were.
            System.Media.SystemSounds.Beep.Play()
        End If
    End Sub


    ' =================================================================================
    '  置換のルーチン
    ' =================================================================================


    Private Sub btn置換して次に_Click(sender As Object, e As EventArgs) Handles btn置換して次に.Click
        ' 直前に実施した検索結果が選択されている場合には、置換を行う。
        Dim 選択開始位置 As Integer
        Dim 選択終了位置 As Integer
        If 直前の検索結果 IsNot Nothing Then
            txt編集.Document.GetSelection(選択開始位置, 選択終了位置)
            ' A selection that is empty or differs from the last match, for instance after the
            ' user moved the caret, skips replacing and only finds the next match.
            If 選択開始位置 < 選択終了位置 AndAlso
               選択開始位置 = 直前の検索結果.Begin AndAlso
               選択終了位置 = 直前の検索結果.End Then

                ' Match.Result expands substitutions such as $1 in the replacement text against
                ' the stored match, even when regex mode is off.
                Dim 置換後文字列 As String = 直前の検索結果.Match.Result(txt置換文字列.Text)
                txt編集.Document.Replace(置換後文字列, 選択開始位置, 選択終了位置)

                選択終了位置 = 選択開始位置 + 置換後文字列.Length
                ' Collapsing the caret to the end of the inserted text makes the following search
                ' start after it; a match at 10 to 13 replaced by "abcde" leaves the caret at 15.
                txt編集.Document.SetSelection(選択終了位置, 選択終了位置)
            End If
        End If

        ' 次を検索する。
        検索する(True)
    End Sub


    Private Sub btnすべて置換_Click(sender As Object, e As EventArgs) Handles btnすべて置換.Click
        ' 置換開始位置と終了位置を求める。
        Dim 選択開始位置 As Integer
        Dim 選択終了位置 As Integer
        ' The range is the current selection when selection-only is checked, otherwise the whole
        ' document from 0 to its length.
        If chk選択した範囲のみ.Checked Then
            txt編集.Document.GetSelection(選択開始位置, 選択終了位置)
        Else
            選択開始位置 = 0
            選択終了位置 = txt編集.Document.Length
        End If

        ' 検索を行う正規表現を作る。
        Dim オプション As RegexOptions = RegexOptions.None
        If chk大文字と小文字を区別する.Checked = False Then
            オプション = オプション Or RegexOptions.IgnoreCase
        End If
        Dim 検索文字列 As String = txt検索文字列.Text
        If chk正規表現を使用する.Checked = False Then
            検索文字列 = Regex.Escape(検索文字列)
        End If
        Dim 正規表現 As Regex
        Try
            正規表現 = New Regex(検索文字列, オプション)
        Catch ex As ArgumentException
            System.Media.SystemSounds.Beep.Play()
            Return
        End Try

        ' 検索と置換を行う。
        Dim 探索開始位置 As Integer = 選択開始位置
        Dim 検索結果 As SearchResult = txt編集.Document.FindNext(正規表現, 探索開始位置)
        ' A match ending beyond the range end stops the loop, so a match straddling the bound is
        ' left unchanged.
        Do While 検索結果 IsNot Nothing AndAlso
                 検索結果.End <= 選択終了位置
            Dim 置換後文字列 As String = 検索結果.Match.Result(txt置換文字列.Text)
            ' Searching resumes just past the inserted text so it is never matched again, and the
            ' end bound moves by the length change. For example, a 3-character match replaced by 5
            ' characters raises the end by 2. After an empty match it resumes one character on, as
            ' Regex.Replace does, and stops once that passes the end of the range.
            txt編集.Document.Replace(置換後文字列, 検索結果.Begin, 検索結果.End)
            探索開始位置 = 検索結果.Begin + 置換後文字列.Length
            選択終了位置 += 置換後文字列.Length - (検索結果.End - 検索結果.Begin)
            If 検索結果.Begin = 検索結果.End Then 探索開始位置 += 1
            If 探索開始位置 > 選択終了位置 Then Exit Do
            検索結果 = txt編集.Document.FindNext(正規表現, 探索開始位置)
        Loop
    End Sub


End Class
End Namespace
