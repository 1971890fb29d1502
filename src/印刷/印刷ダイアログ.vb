' Shows a print dialog that restores its last printer, paper, margin, font and line-spacing
' choices from 設定クラス.データ, redraws a print preview whenever any of them changes, and saves them
' again on close. Every change rebuilds a fresh PrintDocument, and the preview control renders it
' by raising BeginPrint and PrintPage. BeginPrint captures the text and font and resets the page
' and character counters. PrintPage then lays out the text line by line, carrying those counters
' from one page event to the next. 初期化する must run before the dialog is shown.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

Namespace 印刷
Public Class 印刷ダイアログ

    ''' <summary>
    ''' Restores the saved state into the controls, then switches the change events on last. Loading
    ''' the values therefore does not trigger a preview refresh for each control.
    ''' </summary>
    Public Sub 初期化する(ByVal オーナーフォーム As CustomForm, ByVal txt編集 As 文書.編集ボックス)

        '初期化します。
        Me.Owner = オーナーフォーム
        Me.txt編集 = txt編集
        Me.MinimumSize = New Size(Misc.ScaleX(456), Misc.ScaleY(520))

        ' A saved size of (-1, -1) marks "never saved"; in that case the form keeps its designed
        ' size.
        If 設定クラス.データ.印刷ダイアログ_Size <> New Size(-1, -1) Then
            Me.Size = 設定クラス.データ.印刷ダイアログ_Size
        End If
        ' With no saved location, the dialog is centred on the owner form instead.
        If 設定クラス.データ.印刷ダイアログ_Location = New Point(-1, -1) Then
            Me.Location = オーナーの中央
        Else
            Me.Location = 設定クラス.データ.印刷ダイアログ_Location
        End If

        Me.cboプリンター.初期化する(設定クラス.データ.印刷ダイアログ_プリンター名)
        ' The paper list depends on the chosen printer, so this must follow the printer combo's
        ' initialisation.
        Me.cbo用紙サイズ.初期化する(Me.cboプリンター.選択されたプリンター名, 設定クラス.データ.印刷ダイアログ_用紙サイズ名)
        Me.cbo用紙の向き.初期化する(設定クラス.データ.印刷ダイアログ_用紙の向き)

        Me.txt上余白.入力された整数値 = 設定クラス.データ.印刷ダイアログ_上余白
        Me.txt下余白.入力された整数値 = 設定クラス.データ.印刷ダイアログ_下余白
        Me.txt左余白.入力された整数値 = 設定クラス.データ.印刷ダイアログ_左余白
        Me.txt右余白.入力された整数値 = 設定クラス.データ.印刷ダイアログ_右余白

        Me.cboフォント名.初期化する()
        Me.cboフォントサイズ.初期化する()

        Me.cboフォント名.選択されたフォント名 = 設定クラス.データ.印刷ダイアログ_フォント名
        Me.cboフォントサイズ.選択されたフォントサイズ = 設定クラス.データ.印刷ダイアログ_フォントサイズ
        Me.txt行間.入力された整数値 = 設定クラス.データ.印刷ダイアログ_行間

        Me.chk選択した範囲のみ.Checked = 設定クラス.データ.印刷ダイアログ_選択した範囲のみか

        'イベント処理を再開します。
        Me.cboプリンター.選択変更イベントを発生するか = True
        Me.cbo用紙サイズ.選択変更イベントを発生するか = True
        Me.cbo用紙の向き.選択変更イベントを発生するか = True
        Me.cboフォント名.選択変更イベントを発生するか = True
        Me.cboフォントサイズ.テキスト変更確定イベントを発生するか = True
        Me.txt上余白.テキスト変更確定イベントを発生するか = True
        Me.txt下余白.テキスト変更確定イベントを発生するか = True
        Me.txt左余白.テキスト変更確定イベントを発生するか = True
        Me.txt右余白.テキスト変更確定イベントを発生するか = True
        Me.txt行間.テキスト変更確定イベントを発生するか = True
    End Sub
    ''' <summary>
    ''' The editor whose text or selection is printed, and whose file name titles the print job.
    ''' </summary>
    Private txt編集 As 文書.編集ボックス 'ダイアログを表示するエディターボックス
    ''' <summary>
    ''' Selection-only printing is switched off when nothing is selected, so the preview never
    ''' starts empty because of a stale setting.
    ''' </summary>
    Private Sub 印刷ダイアログ_現れた(ByVal sender As Object, ByVal e As EventArgs) Handles Me.現れた

        '現れるとき
        If txt編集.GetSelectedTextLength() = 0 Then
            Me.chk選択した範囲のみ.Checked = False
        End If
        Me.プレビューを更新する()
    End Sub

    ''' <summary>
    ''' Saves every choice for the next 初期化する. The paper size is stored by its name, which is what
    ''' the paper combo is initialised from.
    ''' </summary>
    Private Sub 印刷ダイアログ_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed

        設定クラス.データ.印刷ダイアログ_Location = Me.Location
        設定クラス.データ.印刷ダイアログ_Size = Me.Size

        設定クラス.データ.印刷ダイアログ_プリンター名 = Me.cboプリンター.選択されたプリンター名
        設定クラス.データ.印刷ダイアログ_用紙サイズ名 = Me.cbo用紙サイズ.選択された用紙サイズ.PaperName
        設定クラス.データ.印刷ダイアログ_用紙の向き = Me.cbo用紙の向き.選択された用紙の向き

        設定クラス.データ.印刷ダイアログ_上余白 = Me.txt上余白.入力された整数値
        設定クラス.データ.印刷ダイアログ_下余白 = Me.txt下余白.入力された整数値
        設定クラス.データ.印刷ダイアログ_左余白 = Me.txt左余白.入力された整数値
        設定クラス.データ.印刷ダイアログ_右余白 = Me.txt右余白.入力された整数値

        設定クラス.データ.印刷ダイアログ_フォント名 = Me.cboフォント名.選択されたフォント名
        設定クラス.データ.印刷ダイアログ_フォントサイズ = Me.cboフォントサイズ.選択されたフォントサイズ
        設定クラス.データ.印刷ダイアログ_行間 = Me.txt行間.入力された整数値

        設定クラス.データ.印刷ダイアログ_選択した範囲のみか = Me.chk選択した範囲のみ.Checked

    End Sub
    Private Sub btn閉じる_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn閉じる.Click

        '閉じるボタンでは、ダイアログを閉じます。
        Me.Close()
    End Sub
#Region "プレビューの更新"
    ''' <summary>
    ''' Rebuilds the paper list for the new printer while trying to keep the same paper kind. The
    ''' paper combo's own change event is muted during the rebuild so the preview is refreshed once,
    ''' below, rather than twice.
    ''' </summary>
    Private Sub cboプリンター_選択が変更された(ByVal sender As Object, ByVal e As CustomComboBox.選択が変更された状況) Handles cboプリンター.選択が変更された
        'プリンターが変更されたら、用紙サイズも一旦変更しておきます。

        Dim 選択変更イベントを発生するか = Me.cbo用紙サイズ.選択変更イベントを発生するか
        Me.cbo用紙サイズ.選択変更イベントを発生するか = False
        Try
            Dim 用紙サイズの種類 = Me.cbo用紙サイズ.選択された用紙サイズ.Kind()
            Me.cbo用紙サイズ.初期化する(Me.cboプリンター.選択されたプリンター名, 用紙サイズの種類)
        Finally
            Me.cbo用紙サイズ.選択変更イベントを発生するか = 選択変更イベントを発生するか
        End Try

        Me.プレビューを更新する()
    End Sub
    Private Sub cbo用紙サイズ_選択が変更された(ByVal sender As Object, ByVal e As CustomComboBox.選択が変更された状況) Handles cbo用紙サイズ.選択が変更された
        Me.プレビューを更新する()
    End Sub
    Private Sub cbo用紙の向き_選択が変更された(ByVal sender As Object, ByVal e As CustomComboBox.選択が変更された状況) Handles cbo用紙の向き.選択が変更された
        Me.プレビューを更新する()
    End Sub
    Private Sub txt余白_テキストの変更が確定された(ByVal sender As Object, ByVal e As CustomTextBox.テキストの変更が確定された状況) Handles txt上余白.テキストの変更が確定された, txt下余白.テキストの変更が確定された, txt左余白.テキストの変更が確定された, txt右余白.テキストの変更が確定された
        Me.プレビューを更新する()
    End Sub
    Private Sub cboフォント名_選択が変更された(ByVal sender As Object, ByVal e As CustomComboBox.選択が変更された状況) Handles cboフォント名.選択が変更された
        Me.プレビューを更新する()
    End Sub
    Private Sub cboフォントサイズ_テキストの変更が確定された(ByVal sender As Object, ByVal e As CustomComboBox.テキストの変更が確定された状況) Handles cboフォントサイズ.テキストの変更が確定された
        Me.プレビューを更新する()
    End Sub
    Private Sub txt行間_テキストの変更が確定された(ByVal sender As Object, ByVal e As CustomTextBox.テキストの変更が確定された状況) Handles txt行間.テキストの変更が確定された
        Me.プレビューを更新する()
    End Sub
    Private Sub chk選択した範囲のみ_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk選択した範囲のみ.CheckedChanged
        Me.プレビューを更新する()
    End Sub
    ''' <summary>
    ''' The page control counts from 1 and StartPage counts from 0.
    ''' </summary>
    Private Sub cntページ番号_ページ番号の変更が要求された(ByVal e As ページ番号コントロール.ページ番号の変更が要求された状況) Handles cntページ番号.ページ番号の変更が要求された

        'プレビューを指定します。
        Me.prvプレビュー.StartPage = e.ページ番号 - 1
        ' Reads the value back so the page control shows the page the preview actually accepted.
        e.ページ番号 = Me.prvプレビュー.StartPage + 1
    End Sub


    ''' <summary>
    ''' WithEvents keeps the BeginPrint and PrintPage handlers attached to whichever document is
    ''' currently assigned, whether for preview or for printing.
    ''' </summary>
    Private WithEvents 印刷ドキュメント As PrintDocument
    ''' <summary>
    ''' Margins are entered in millimetres but PrintDocument uses hundredths of an inch. For
    ''' example, 20 mm / 25.4 * 100 = 78.74, which becomes 79 when stored as an integer margin.
    ''' </summary>
    Private Sub プレビューを更新する()

        '印刷のためのドキュメントを作ります。
        Me.印刷ドキュメント = New PrintDocument

        'ページの設定を取得します。
        Me.印刷ドキュメント.PrinterSettings.PrinterName = Me.cboプリンター.選択されたプリンター名
        Me.印刷ドキュメント.DefaultPageSettings.PaperSize = Me.cbo用紙サイズ.選択された用紙サイズ
        Me.印刷ドキュメント.DefaultPageSettings.Landscape = Me.cbo用紙の向き.選択された用紙の向き
        Me.印刷ドキュメント.DefaultPageSettings.Margins.Top = Me.txt上余白.入力された整数値 / 25.4 * 100
        Me.印刷ドキュメント.DefaultPageSettings.Margins.Bottom = Me.txt下余白.入力された整数値 / 25.4 * 100
        Me.印刷ドキュメント.DefaultPageSettings.Margins.Left = Me.txt左余白.入力された整数値 / 25.4 * 100
        Me.印刷ドキュメント.DefaultPageSettings.Margins.Right = Me.txt右余白.入力された整数値 / 25.4 * 100
        Me.印刷ドキュメント.PrinterSettings.PrintRange = PrintRange.AllPages

        'プレビューを指定します。
        Me.prvプレビュー.Document = Me.印刷ドキュメント
        ' Marks this render as a preview so PrintPage skips the hard-margin offset.
        Me.プレビューか = True
        ' Forces the preview to regenerate its pages from the new document.
        Me.prvプレビュー.InvalidatePreview()
    End Sub
    Private プレビューか As Boolean
#End Region
#Region "印刷の実行"
    ''' <summary>
    ''' Presets the system print dialog with the current choices. FromPage and ToPage both default
    ''' to the page now shown in the preview, so choosing a page range starts from that page.
    ''' </summary>
    Private Sub btn印刷する_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn印刷する.Click
        '印刷するボタンが押されたら実行します。
        Using ダイアログ As New PrintDialog

            '値を設定します。
            ダイアログ.AllowSelection = False
            ダイアログ.AllowSomePages = True
            ダイアログ.PrinterSettings.PrinterName = Me.cboプリンター.選択されたプリンター名
            ダイアログ.PrinterSettings.DefaultPageSettings.PaperSize = Me.cbo用紙サイズ.選択された用紙サイズ
            ダイアログ.PrinterSettings.DefaultPageSettings.Landscape = Me.cbo用紙の向き.選択された用紙の向き
            ダイアログ.PrinterSettings.DefaultPageSettings.Margins.Top = Me.txt上余白.入力された整数値 / 25.4 * 100
            ダイアログ.PrinterSettings.DefaultPageSettings.Margins.Bottom = Me.txt下余白.入力された整数値 / 25.4 * 100
            ダイアログ.PrinterSettings.DefaultPageSettings.Margins.Left = Me.txt左余白.入力された整数値 / 25.4 * 100
            ダイアログ.PrinterSettings.DefaultPageSettings.Margins.Right = Me.txt右余白.入力された整数値 / 25.4 * 100
            ダイアログ.PrinterSettings.PrintRange = PrintRange.AllPages
            ダイアログ.PrinterSettings.FromPage = Me.cntページ番号.ページ番号
            ダイアログ.PrinterSettings.ToPage = Me.cntページ番号.ページ番号

            'ダイアログを表示します。
            If ダイアログ.ShowDialog = Windows.Forms.DialogResult.OK Then

                '印刷を始めます。
                Me.印刷ドキュメント = New PrintDocument
                ' The chosen printer, copies and page range come from the dialog; the page
                ' settings are copied separately below.
                Me.印刷ドキュメント.PrinterSettings = ダイアログ.PrinterSettings
                ' Mono's PrinterSettings setter keeps the document's own page settings.
                Me.印刷ドキュメント.DefaultPageSettings = ダイアログ.PrinterSettings.DefaultPageSettings
                ' The job name shown in the print queue is the editor's file name followed by the
                ' application title.
                Me.印刷ドキュメント.DocumentName = Path.GetFileName(Me.txt編集.現在のファイルのフルパス名) & " - " & My.Application.Info.Title
                Me.プレビューか = False
                Me.印刷ドキュメント.Print()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Runs once per preview render or print job. It creates the font anew, disposing the previous
    ''' one, and snapshots the text so later edits cannot change pages mid-job.
    ''' </summary>
    Private Sub 印刷ドキュメント_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles 印刷ドキュメント.BeginPrint

        '印刷を開始します。
        If Me.印刷するフォント IsNot Nothing Then Me.印刷するフォント.Dispose()
        Me.印刷するフォント = New Font(Me.cboフォント名.選択されたフォント名, CSng(Me.cboフォントサイズ.選択されたフォントサイズ))
        If Me.chk選択した範囲のみ.Checked Then
            Me.印刷するテキスト = Me.txt編集.GetSelectedText()
        Else
            Me.印刷するテキスト = Me.txt編集.Text
        End If
        ' Unifies line endings so PrintPage only has to look for LF. For example, "a" & vbCrLf &
        ' "b" & vbCr & "c" becomes "a\nb\nc".
        Me.印刷するテキスト = Me.印刷するテキスト.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        ' Both counters persist across PrintPage events and must start at zero for each new job.
        Me.現在のページ番号 = 0
        Me.現在の文字位置 = 0
    End Sub
    Private Sub 印刷ドキュメント_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs) Handles 印刷ドキュメント.QueryPageSettings
    End Sub
    Private Sub 印刷ドキュメント_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles 印刷ドキュメント.PrintPage

        '印刷可能な領域を設定します。
        Dim 印刷可能範囲 As RectangleF
        ' On a real printer the drawing origin sits at the printable area's corner, so the margin
        ' rectangle is shifted back by the hard margins. A preview draws from the paper's corner
        ' and needs no shift.
        If Me.プレビューか Then
            印刷可能範囲 = e.MarginBounds
        Else
            印刷可能範囲 = e.MarginBounds
            印刷可能範囲.Offset(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY)
        End If

        '印刷するページの範囲を指定します。
        Dim 印刷開始ページ番号 As Integer
        Dim 印刷終了ページ番号 As Integer
        ' All pages gives an open range starting at 0; a page range comes from the print dialog's
        ' From and To values.
        Dim 印刷範囲 = e.PageSettings.PrinterSettings.PrintRange
        If 印刷範囲 = Drawing.Printing.PrintRange.AllPages Then
            印刷開始ページ番号 = 0
            印刷終了ページ番号 = Integer.MaxValue
        ElseIf 印刷範囲 = Drawing.Printing.PrintRange.SomePages Then
            印刷開始ページ番号 = e.PageSettings.PrinterSettings.FromPage
            印刷終了ページ番号 = e.PageSettings.PrinterSettings.ToPage
        End If

        '印刷するフォントの高さを取得します。
        Dim 行の高さ = Me.印刷するフォント.GetHeight(e.Graphics)

        '行間。
        Dim 行間 = Me.txt行間.入力された整数値 / 72.0F * 100.0F

        '印刷するテキストを準備します。
        Dim 行のテキスト As New StringBuilder(256)

        '印刷します。
        Dim 印刷終了か = False
        ' Pages before the start page are laid out without drawing, only to advance the character
        ' position. The first page inside the range sets the flag, so each PrintPage event draws
        ' exactly one page. With FromPage = 3, the first event skips pages 1 and 2 and draws page
        ' 3.
        Do Until 印刷終了か

            '現在のページ番号を取得します。
            Me.現在のページ番号 += 1

            '印刷すべきページであれば印刷します。
            If Me.現在のページ番号 >= 印刷開始ページ番号 AndAlso Me.現在のページ番号 <= 印刷終了ページ番号 Then
                印刷終了か = True
            End If

            '現在の行位置を指定します。
            Dim Y座標 = 印刷可能範囲.Top

            'ページ内の各行を処理します。
            Do Until Me.現在の文字位置 >= Me.印刷するテキスト.Length OrElse Y座標 + 行の高さ >= 印刷可能範囲.Bottom

                '行中の文字を処理します。
                行のテキスト.Clear()
                ' Builds one line, stopping at a line feed, which is consumed, or at the first
                ' character that would overflow the width.
                Do Until Me.現在の文字位置 >= Me.印刷するテキスト.Length

                    '文字を取得します。
                    Dim ch = Me.印刷するテキスト(Me.現在の文字位置)

                    '改行であれば次の行に移動します。
                    If ch = vbLf Then
                        Me.現在の文字位置 += 1
                        Exit Do
                    End If

                    '文字を追加します。
                    行のテキスト.Append(ch)

                    '幅を調べます。
                    Dim サイズ = e.Graphics.MeasureString(行のテキスト.ToString(), Me.印刷するフォント)

                    'サイズの範囲内でなければ取り消します。
                    If サイズ.Width > 印刷可能範囲.Width Then
                        行のテキスト.Length -= 1
                        ' The position is not advanced here, so the character that did not fit
                        ' begins the next line.
                        Exit Do
                    End If
                    Me.現在の文字位置 += 1 'この文字位置は印刷しない可能性があることに注意
                Loop

                '印刷します。
                If 印刷終了か Then e.Graphics.DrawString(行のテキスト.ToString, 印刷するフォント, Brushes.Black, 印刷可能範囲.Left, Y座標)

                'Y座標を更新します。
                Y座標 += 行の高さ + 行間
            Loop
        Loop

        ' More pages are requested while text remains and the last requested page has not been
        ' reached. With ToPage = 3, the event that draws page 3 ends the job.
        e.HasMorePages = Me.現在の文字位置 < Me.印刷するテキスト.Length AndAlso 現在のページ番号 < 印刷終了ページ番号
    End Sub
    ''' <summary>
    ''' These fields carry state from BeginPrint through the successive PrintPage events of one job.
    ''' </summary>
    Private 印刷するフォント As Font
    Private 印刷するテキスト As String
    Private 現在の文字位置 As Integer
    Private 現在のページ番号 As Integer
#End Region

End Class
End Namespace
