Imports System.Drawing.Printing
Imports System.IO
Imports TextEditor.印刷

''' <summary>
''' 印刷ダイアログ: preview, print and saved choices, then the paging rules of its PrintPage.
''' The printer is the CUPS queue "PDF" that .ci/cups sets up (A4; cups-pdf writes to ~/PDF).
''' </summary>
Public Class 印刷Tests

    ''' <summary>Opens the dialog as 文書フォーム does, on an editor holding テキスト.</summary>
    Private Shared Function 開く(ByVal テキスト As String, Optional ByVal 選択開始 As Integer = 0, Optional ByVal 選択終了 As Integer = 0) As 印刷ダイアログ
        Dim オーナー As New CustomForm
        オーナー.Show()
        Dim 編集 As New 文書.編集ボックス
        編集.新規に開始する()
        編集.Text = テキスト
        編集.Document.SetSelection(選択開始, 選択終了)
        Dim ダイアログ As New 印刷ダイアログ
        ダイアログ.初期化する(オーナー, 編集)
        ダイアログ.表示する()
        Return ダイアログ
    End Function

    ''' <summary>Portrait A4 with 100 mm top and bottom margins and +100 pt spacing holds three lines a page.</summary>
    Private Shared Sub 三行ずつにする()
        設定クラス.ロードする()
        With 設定クラス.データ
            .印刷ダイアログ_プリンター名 = "PDF"
            .印刷ダイアログ_用紙サイズ名 = "A4"
            .印刷ダイアログ_用紙の向き = False
            .印刷ダイアログ_上余白 = 100
            .印刷ダイアログ_下余白 = 100
            .印刷ダイアログ_左余白 = 18
            .印刷ダイアログ_右余白 = 18
            .印刷ダイアログ_フォントサイズ = 10
            .印刷ダイアログ_行間 = 100
            .印刷ダイアログ_選択した範囲のみか = False
        End With
    End Sub

    ''' <summary>Asks the page control for a page and returns the page the preview settled on.</summary>
    Private Shared Function ページを要求する(ByVal ダイアログ As 印刷ダイアログ, ByVal ページ番号 As Integer) As Integer
        Dim プレビュー = 非公開(Of Control)(ダイアログ, "prvプレビュー")
        プレビュー.Refresh()
        Application.DoEvents()
        Dim ページ = 非公開(Of ページ番号コントロール)(ダイアログ, "cntページ番号")
        ページ.ページ番号 = ページ番号
        非公開を呼ぶ(ページ, "ページ番号の変更が要求されたイベントを発生させる")
        Return ページ.ページ番号
    End Function

    ''' <summary>Runs the dialog's current document through a preview controller and counts the pages.</summary>
    Private Shared Function ページ数(ByVal ダイアログ As 印刷ダイアログ, Optional ByVal 範囲 As PrintRange = PrintRange.AllPages, Optional ByVal 開始 As Integer = 0, Optional ByVal 終了 As Integer = 0) As Integer
        Dim ドキュメント = 非公開(Of PrintDocument)(ダイアログ, "印刷ドキュメント")
        ドキュメント.PrinterSettings.PrintRange = 範囲
        ドキュメント.PrinterSettings.FromPage = 開始
        ドキュメント.PrinterSettings.ToPage = 終了
        Dim コントローラー As New PreviewPrintController
        ドキュメント.PrintController = コントローラー
        ドキュメント.Print()
        Return コントローラー.GetPreviewPageInfo().Length
    End Function

    <Fact>
    Public Sub プレビューはページを順に見せ余白を変えると描き直す()
        三行ずつにする()
        Dim ダイアログ = 開く("一" & vbCrLf & "二" & vbCrLf & "三" & vbCrLf & "四" & vbCrLf & "五")
        Try
            Assert.Equal("PDF", 非公開(Of プリンター選択ボックス)(ダイアログ, "cboプリンター").選択されたプリンター名)
            Assert.Equal(2, ページを要求する(ダイアログ, 2))
            Assert.Equal(2, ページを要求する(ダイアログ, 99))

            ' 18 mm top and bottom leave room for all five lines on one page.
            For Each 名前 In {"txt上余白", "txt下余白"}
                Dim 余白 = 非公開(Of 整数入力ボックス)(ダイアログ, 名前)
                余白.入力された整数値 = 18
                非公開を呼ぶ(余白, "テキストの変更が確定されたイベントを発生させる")
            Next
            Assert.Equal(1, ページを要求する(ダイアログ, 99))

            ' Picking another font size confirms it once; leaving the box does not confirm it again.
            Dim サイズ = 非公開(Of フォントサイズ選択ボックス)(ダイアログ, "cboフォントサイズ")
            Dim 確定 = 0
            AddHandler サイズ.テキストの変更が確定された, Sub() 確定 += 1
            サイズ.SelectedItem = 14
            非公開を呼ぶ(サイズ, "OnValidated", EventArgs.Empty)
            Assert.Equal(1, 確定)
        Finally
            ダイアログ.Owner.Close()
        End Try
    End Sub

    <Fact>
    Public Sub 選択した範囲のみをPDFプリンターに印刷する()
        三行ずつにする()
        設定クラス.データ.印刷ダイアログ_上余白 = 18
        設定クラス.データ.印刷ダイアログ_下余白 = 18
        設定クラス.データ.印刷ダイアログ_選択した範囲のみか = True
        Dim 出力先 = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim 前からのファイル = If(Directory.Exists(出力先), Directory.GetFiles(出力先, "*.pdf"), New String() {})
        Dim ダイアログ = 開く("選ばない行" & vbCrLf & "選んだ行" & vbCrLf & "選ばない行", 7, 11)
        Try
            Assert.True(非公開(Of CheckBox)(ダイアログ, "chk選択した範囲のみ").Checked)

            ' The print dialog is answered with OK as soon as it shows.
            Dim タイマー As New Timer With {.Interval = 200}
            AddHandler タイマー.Tick, Sub()
                                        For Each 開いたフォーム As Form In Application.OpenForms
                                            If TypeOf 開いたフォーム Is 印刷ダイアログ OrElse 開いたフォーム.AcceptButton Is Nothing Then Continue For
                                            タイマー.Stop()
                                            開いたフォーム.AcceptButton.PerformClick()
                                            Return
                                        Next
                                    End Sub
            タイマー.Start()
            非公開を呼ぶ(ダイアログ, "btn印刷する_Click", Nothing, EventArgs.Empty)
            タイマー.Dispose()
        Finally
            ダイアログ.Owner.Close()
        End Try

        Dim 新しいファイル As String = Nothing
        For 回 = 1 To 60
            新しいファイル = If(Directory.Exists(出力先), Directory.GetFiles(出力先, "*.pdf").Except(前からのファイル).FirstOrDefault(), Nothing)
            If 新しいファイル IsNot Nothing Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(新しいファイル)
        Threading.Thread.Sleep(500)
        Dim 抽出 = Process.Start(New ProcessStartInfo("pdftotext", """" & 新しいファイル & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim 文字 = 抽出.StandardOutput.ReadToEnd()
        抽出.WaitForExit()
        Assert.Contains("選んだ行", 文字)
        Assert.DoesNotContain("選ばない行", 文字)
    End Sub

    <Fact>
    Public Sub 閉じて開き直すと選んだ値が戻る()
        三行ずつにする()
        Dim ダイアログ = 開く("本文")
        非公開(Of 整数入力ボックス)(ダイアログ, "txt左余白").入力された整数値 = 25
        非公開(Of 整数入力ボックス)(ダイアログ, "txt行間").入力された整数値 = 6
        非公開(Of 用紙の向き選択ボックス)(ダイアログ, "cbo用紙の向き").選択された用紙の向き = False
        ダイアログ.Close()
        ダイアログ.Owner.Close()

        Dim 開き直した = 開く("本文")
        Try
            Assert.Equal(25, 非公開(Of 整数入力ボックス)(開き直した, "txt左余白").入力された整数値)
            Assert.Equal(6, 非公開(Of 整数入力ボックス)(開き直した, "txt行間").入力された整数値)
            Assert.False(非公開(Of 用紙の向き選択ボックス)(開き直した, "cbo用紙の向き").選択された用紙の向き)
        Finally
            開き直した.Owner.Close()
        End Try
    End Sub

    <Fact>
    Public Sub 幅に収まらない行は次の行に折り返す()
        三行ずつにする()
        Dim ダイアログ = 開く(New String("W"c, 200))
        Try
            ' A single line of text spreads over two pages only when wrapped.
            Assert.True(ページ数(ダイアログ) > 1)
            Assert.Equal(200, CInt(非公開(ダイアログ, "現在の文字位置")))
        Finally
            ダイアログ.Owner.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ページ範囲の前のページは描かずに読み進める()
        三行ずつにする()
        Dim ダイアログ = 開く("1" & vbLf & "2" & vbLf & "3" & vbLf & "4" & vbLf & "5" & vbLf & "6" & vbLf & "7")
        Try
            Assert.Equal(1, ページ数(ダイアログ, PrintRange.SomePages, 2, 2))
            ' Page 2 ends after "6" and its line feed.
            Assert.Equal(12, CInt(非公開(ダイアログ, "現在の文字位置")))
        Finally
            ダイアログ.Owner.Close()
        End Try
    End Sub

End Class
