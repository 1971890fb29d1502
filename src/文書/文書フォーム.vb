' Main editor window: it builds the menu bar, toolbar, context menu and status bar from shared
' action objects, and sends each action's Execute event to the editor txt編集 or the output pane
' txt出力. New, open and save all go through the txt編集 file methods. Each then calls すべての状態表示を更新する,
' which pushes the title, character counts and mode selectors back from the editor. Running a
' document saves it first, then builds a runner for the current execution mode and handles that
' runner's start, message and finish events, marshalled onto the UI thread. Window bounds,
' splitter distance and font size are loaded from 設定クラス.データ in 初期化する and written back on close.
' 初期化する must run before 表示する because it creates the selector objects that the status refresh
' writes to.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports TextEditor.印刷
Imports TextEditor.検索
Imports TextEditor.分析

Namespace 文書

Public Class 文書フォーム
    Inherits CustomForm

    ''' <summary>
    ''' Current execution mode. 新規に開始する sets it to the default and ファイルを開く sets it from the file
    ''' path. Either selector replaces it when the user picks a mode. 実行する uses it to choose the
    ''' runner type and the file name for an unsaved document.
    ''' </summary>
    Private 実行モード As 実行モードクラス
#Region "アクション"
#Region "アクション - ファイル"
    ''' <summary>
    ''' Group actions are not declared WithEvents, so no Execute handler is attached to them; they
    ''' are only passed to stpメニュー.追加する as top-level menu headings.
    ''' </summary>
    Private actファイルグループ As New アクションクラス("ファイル", "F"c)
    ''' <summary>
    ''' The same action instance can be passed to several strips in メニューを構成する, and the single
    ''' Execute handler below serves every place it was added.
    ''' </summary>
    Private WithEvents act新規作成 As New アクションクラス("新規作成", "N"c, "新規作成.png", Keys.Control Or Keys.N)
    Private WithEvents act開く As New アクションクラス("開く...", "O"c, "開く.png", Keys.Control Or Keys.O)
    Private WithEvents act保存 As New アクションクラス("保存", "S"c, "保存.png", Keys.Control Or Keys.S)
    Private WithEvents act名前を付けて保存 As New アクションクラス("名前を付けて保存...", "A"c, Nothing, Keys.F12)
    Private WithEvents actファイルの場所を開く As New アクションクラス("ファイルの場所を開く", "L"c, Nothing, Keys.Control Or Keys.L)
    Private WithEvents act読み直す As New アクションクラス("読み直す", "R"c)
    Private WithEvents act印刷 As New アクションクラス("印刷...", "P"c, "印刷.png", Keys.Control Or Keys.P)
    Private WithEvents act終了 As New アクションクラス("終了", "X"c)
#End Region
#Region "アクション - 編集"
    Private act編集グループ As New アクションクラス("編集", "E"c)
    Private WithEvents act元に戻す As New アクションクラス("元に戻す", "U"c, "元に戻す.png", Keys.Control Or Keys.Z)
    Private WithEvents actやり直す As New アクションクラス("やり直す", "R"c, "やり直す.png", Keys.Control Or Keys.Y)
    Private WithEvents act切り取り As New アクションクラス("切り取り", "T"c, "切り取り.png", Keys.Control Or Keys.X)
    Private WithEvents actコピー As New アクションクラス("コピー", "C"c, "コピー.png", Keys.Control Or Keys.C)
    Private WithEvents act貼り付け As New アクションクラス("貼り付け", "P"c, "貼り付け.png", Keys.Control Or Keys.V)
    Private WithEvents act削除 As New アクションクラス("削除", "L"c, "削除.png", Keys.None, "Del")
    Private WithEvents actすべて選択 As New アクションクラス("すべて選択", "A"c, Nothing, Keys.Control Or Keys.A)
    Private WithEvents act日付と時刻 As New アクションクラス("日付と時刻", "D"c, Nothing, Keys.Shift Or Keys.F5)
    Private WithEvents actコメントにする As New アクションクラス("コメントにする", "M"c, "コメント.png", Keys.F4)
    Private WithEvents actコメントを解除する As New アクションクラス("コメントを解除する", "E"c, "コメント解除.png", Keys.Control Or Keys.F4)
#End Region
#Region "アクション - 検索"
    Private act検索グループ As New アクションクラス("検索", "S"c)
    Private WithEvents act検索 As New アクションクラス("検索...", "S"c, "検索.png", Keys.Control Or Keys.F)
    Private WithEvents act置換 As New アクションクラス("置換...", "R"c, Nothing, Keys.Control Or Keys.H)
    Private WithEvents act定型置換する As New アクションクラス("定型置換する", "I"c, Nothing, Keys.F2)
    Private WithEvents act改行コードを統一する As New アクションクラス("改行コードを統一する", "U"c)
    Private WithEvents actWeb検索 As New アクションクラス("Web検索", "W"c, "Web.png", Keys.F1)
#End Region
#Region "アクション - 表示"
    Private act表示グループ As New アクションクラス("表示", "V"c)
    Private WithEvents act右端で折り返す As New アクションクラス("右端で折り返す", "W"c, "右端で折り返す.png")
    Private WithEvents actツールバー As New アクションクラス("ツールバー", "T"c)
    Private WithEvents act行番号 As New アクションクラス("行番号", "L"c)
    Private WithEvents actルーラー As New アクションクラス("ルーラー", "R"c)
    Private WithEvents act拡大する As New アクションクラス("拡大する", "E"c, "拡大.png", Keys.Control Or Keys.OemPeriod, "Ctrl+>")
    Private WithEvents act縮小する As New アクションクラス("縮小する", "R"c, "縮小.png", Keys.Control Or Keys.Oemcomma, "Ctrl+<")
    Private WithEvents actメッセージを常に表示する As New アクションクラス("メッセージを常に表示する", "M"c)
#End Region
#Region "アクション - 実行"
    Private act実行グループ As New アクションクラス("実行", "R"c)
    Private WithEvents act実行する As New アクションクラス("実行する", "R"c, "実行する.png", Keys.F5)
    Private WithEvents act実行モードの選択 As New アクションクラス("実行モードの選択", "M"c)
    Private WithEvents actPDFを表示する As New アクションクラス("PDFを表示する", "P"c, "プレビュー.png", Keys.F7)
    Private WithEvents actAdobeReaderで開く As New アクションクラス("Adobe Reader で開く", "A"c, Nothing, Keys.F8)
#End Region
#Region "アクション - ツール"
    Private actツールグループ As New アクションクラス("ツール", "T"c)
    Private WithEvents act関連付け As New アクションクラス("ファイルの関連付け...", "R"c)
    Private WithEvents act環境設定 As New アクションクラス("環境設定...", "E"c, "環境設定.png")
#End Region
#Region "アクション - 分析"
    Private act分析グループ As New アクションクラス("分析", "N"c)
    Private WithEvents act読みやすさの評価 As New アクションクラス("読みやすさの評価...", "R"c, "読みやすさの評価.png")
    Private WithEvents act漢字チェック As New アクションクラス("学年別漢字チェック...", "G"c, "漢字チェック.png")
    Private WithEvents act漢字設定 As New アクションクラス("学年別漢字設定...", "S"c)
#End Region
#Region "アクション - ヘルプ"
    Private actヘルプグループ As New アクションクラス("ヘルプ", "H"c)
    Private WithEvents actバージョン情報 As New アクションクラス("バージョン情報...", "A"c)
#End Region
#End Region
#Region "ユーザーインターフェース要素"
    ''' <summary>
    ''' These composite items are created in メニューを構成する rather than here, so they stay Nothing until
    ''' 初期化する has run. WithEvents lets their change events reach the handlers further down.
    ''' </summary>
    Private WithEvents mnu読み直す As 読み直し選択メニュー
    Private WithEvents mnu実行モード As 実行モード選択メニュー
    Private WithEvents btn実行モード As 実行モード選択実行ボタン
    Private WithEvents btn編集モード As 編集モード選択ボタン
    Private WithEvents btn文字コード As 文字コード選択ボタン
    Private WithEvents btn改行コード As 改行コード選択ボタン
    Private lblフォントサイズ As New ツールラベル
    Private lblテキスト情報 As New テキスト情報ラベル
#End Region

#Region "ダイアログ"
    ''' <summary>
    ''' Each dialog is created on first use by its action handler and then kept for the life of this
    ''' form, so later invocations show the same instance again.
    ''' </summary>
    Private dlg印刷 As 印刷ダイアログ = Nothing
    Private dlg検索 As 検索ダイアログ = Nothing
    Private dlg置換 As 置換ダイアログ = Nothing
    Private dlg読みやすさの評価 As 読みやすさの評価ダイアログ = Nothing
    Private dlg漢字チェック As 漢字チェックダイアログ = Nothing
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "2010-12-16 初期化処理"

    ''' <summary>
    ''' Call once after construction and before 表示する. The stored settings use (-1,-1) for size and
    ''' location and -1 for the splitter distance to mean that nothing has been saved yet.
    ''' </summary>
    Public Sub 初期化する()
        Me.Icon = My.Resources.app

        splエディター.Dock = DockStyle.Fill
        txt編集.Dock = DockStyle.Fill
        txt出力.Dock = DockStyle.Fill

        メニューを構成する()

        txt編集.初期化する()
        txt出力.初期化する()

        ' With no saved size, the size set in the designer is kept.
        If 設定クラス.データ.文書フォーム_Size <> New Size(-1, -1) Then
            Me.Size = 設定クラス.データ.文書フォーム_Size
        End If
        ' With no saved location, the form is placed at オーナーの中央; otherwise the saved point is used
        ' as it is.
        If 設定クラス.データ.文書フォーム_Location = New Point(-1, -1) Then
            Me.Location = オーナーの中央
        Else
            Me.Location = 設定クラス.データ.文書フォーム_Location
        End If
        Me.WindowState = 設定クラス.データ.文書フォーム_WindowState
        ' Default split: the editor gets 72% of the container height. For example, a height of 500
        ' gives CInt(360.0) = 360 pixels above the splitter.
        If 設定クラス.データ.文書フォーム_splメッセージ_Distance = -1 Then
            splエディター.SplitterDistance = CInt(splエディター.Height * 0.72)
        Else
            splエディター.SplitterDistance = 設定クラス.データ.文書フォーム_splメッセージ_Distance
        End If

        txt編集.FontInfo.Size = 設定クラス.データ.フォントの初期サイズ

        環境設定を適用する()
    End Sub

    ''' <summary>
    ''' Re-reads the shared settings and applies them to both text boxes, toolbar visibility and the
    ''' message pane. Each view toggle below flips a setting and then calls this. When the
    ''' always-show setting is off, the pane collapses here even if run output is showing.
    ''' </summary>
    Public Sub 環境設定を適用する()
        txt編集.ビューを更新する()
        txt出力.ビューを更新する()

        stpツール.Visible = 設定クラス.データ.ツールバーを表示するか
        splエディター.Panel2Collapsed = Not 設定クラス.データ.メッセージを常に表示するか
    End Sub

    Public Sub 表示する(ByVal ファイルのフルパス名 As String)
        ' An empty path starts a new document. If the open fails, the new form starts an empty
        ' document and the error is shown.
        If String.IsNullOrEmpty(ファイルのフルパス名) Then
            新規に開始する()
        Else
            Try
                ' If another window already has this file, ファイルを開く only focuses that window and
                ' loads nothing into this form's editor; 注目する below still runs for this form.
                Me.ファイルを開く(ファイルのフルパス名)
            Catch ex As Exception
                新規に開始する()
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        注目する()
    End Sub

#End Region

#Region "フォームの動作"

    ''' <summary>
    ''' Cancelling the close keeps the window open when the user picks Cancel or the save does not
    ''' complete. If the check throws, the error is shown and e.Cancel stays False, so the form
    ''' closes anyway.
    ''' </summary>
    Private Sub 文書フォーム_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If (Me.ファイルを閉じてよいか確認する() = False) Then
                e.Cancel = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub 文書フォーム_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' RestoreBounds is used for minimised and maximised windows so the stored size is the
        ' normal-state size. A minimised window is stored as Normal so the next start does not
        ' open minimised, while a maximised one is stored as Maximized.
        Select Case Me.WindowState
            Case FormWindowState.Normal
                設定クラス.データ.文書フォーム_Size = Me.Size
                設定クラス.データ.文書フォーム_Location = Me.Location
                設定クラス.データ.文書フォーム_WindowState = Me.WindowState
            Case FormWindowState.Minimized
                設定クラス.データ.文書フォーム_Size = New Size(Me.RestoreBounds.Width, Me.RestoreBounds.Height)
                設定クラス.データ.文書フォーム_Location = New Point(Me.RestoreBounds.X, Me.RestoreBounds.Y)
                設定クラス.データ.文書フォーム_WindowState = FormWindowState.Normal
            Case FormWindowState.Maximized
                設定クラス.データ.文書フォーム_Size = New Size(Me.RestoreBounds.Width, Me.RestoreBounds.Height)
                設定クラス.データ.文書フォーム_Location = New Point(Me.RestoreBounds.X, Me.RestoreBounds.Y)
                設定クラス.データ.文書フォーム_WindowState = Me.WindowState
        End Select
        設定クラス.データ.文書フォーム_splメッセージ_Distance = splエディター.SplitterDistance

        設定クラス.データ.印刷ダイアログ_フォントサイズ = txt編集.FontInfo.Size
    End Sub

#End Region

#Region "フォームのドラッグアンドドロップ"

    Private Sub 文書フォーム_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only file drops get the Copy effect; any other data leaves Effect unchanged.
        If e.Data.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
            e.Effect = System.Windows.Forms.DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Opens at most one file: the first dropped path that exists as a file. Folders and missing
    ''' paths are skipped. If the user cancels the unsaved-changes check, nothing is opened. For
    ''' example, dropping a folder together with a.txt opens a.txt.
    ''' </summary>
    Private Sub 文書フォーム_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Try
            Dim files() As String = CType(e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop), String())

            For Each file As String In files
                If System.IO.File.Exists(file) Then
                    If Not Me.ファイルを閉じてよいか確認する() Then
                        Exit For
                    End If

                    Me.ファイルを開く(file)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "ファイルの操作"

    Public ReadOnly Property 現在のファイルのフルパス名() As String
        Get
            ' Callers below treat an empty value as meaning that no file is open.
            Return txt編集.現在のファイルのフルパス名
        End Get
    End Property

    ''' <summary>
    ''' Starts an unnamed document, resets the execution mode to the default, then refreshes every
    ''' status display.
    ''' </summary>
    Private Sub 新規に開始する()
        txt編集.新規に開始する()

        Me.実行モード = 実行モードクラス.既定の実行モード

        すべての状態表示を更新する()
    End Sub

    Private Sub ファイルを開く(ByVal ファイルのフルパス名 As String)
        ファイルを開く(ファイルのフルパス名, Nothing)
    End Sub

    ''' <summary>
    ''' When the path is already open in a different form, that form is focused and nothing here
    ''' changes. Otherwise the file is loaded with the given encoding (Nothing from the one-argument
    ''' overload). The mode is then detected from the path, which replaces any mode the user had
    ''' picked. Exceptions from loading propagate to the caller, which shows them. Reloading through
    ''' 読み直す finds Me in the search, so it reloads this form.
    ''' </summary>
    Private Sub ファイルを開く(ByVal ファイルのフルパス名 As String, 文字コード As 文字コードクラス)
        Dim 開いているドキュメント As 文書フォーム = 文書フォーム管理クラス.文書フォームを検索する(ファイルのフルパス名)
        If (開いているドキュメント IsNot Nothing) AndAlso (開いているドキュメント IsNot Me) Then
            '既に別のドキュメントで開かれている
            開いているドキュメント.注目する()
        Else
            '自分で開く
            Me.txt編集.ファイルを開く(ファイルのフルパス名, 文字コード)
            Me.実行モード = 実行モードクラス.判定する(Me.現在のファイルのフルパス名)

            すべての状態表示を更新する()
        End If
    End Sub

    ''' <summary>
    ''' Exceptions from the editor's save propagate to the caller, and the status displays are
    ''' refreshed only after a successful write.
    ''' </summary>
    Private Sub ファイルに保存する(ByVal 保存先のファイルのフルパス名 As String)
        Me.txt編集.ファイルに保存する(保存先のファイルのフルパス名)

        すべての状態表示を更新する()
    End Sub

    ''' <summary>
    ''' Returns True when the text is unmodified or the user answers No, or Yes and the save went
    ''' through. Cancel, closing the box, or a save that was cancelled or failed returns False. Yes
    ''' runs the save action, which falls back to Save As when the file does not exist yet.
    ''' </summary>
    Private Function ファイルを閉じてよいか確認する() As Boolean
        If Me.txt編集.改変されたか = False Then
            Return True
        End If

        Select Case MessageBox.Show("ドキュメントの内容が変更されています。保存しますか?", "確認", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case System.Windows.Forms.DialogResult.Yes
                act保存.実行する()
                ' Success is read from the modified flag after the save action runs, because that
                ' action catches and reports its own errors and returns nothing.
                Return Not Me.txt編集.改変されたか
            Case System.Windows.Forms.DialogResult.No
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Order of steps: reject text that is empty after trimming, check the batch-file precondition,
    ''' save, build a runner for the mode, subscribe to its events, then start it. Any failure
    ''' before the runner starts shows a message and returns.
    ''' </summary>
    Private Sub 実行する()
        If Me.txt編集.Text.Trim = "" Then
            MessageBox.Show("実行する内容がありません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If Me.実行モード Is 実行モードクラス.Batch Then
            ' Batch mode needs a file that is already open with a .bat extension, compared in
            ' lower case. "RUN.BAT" passes, while an unsaved document or "run.cmd" shows the
            ' message and stops.
            If (Me.txt編集.ファイルを開いているか AndAlso (System.IO.Path.GetExtension(現在のファイルのフルパス名).ToLower = ".bat")) = False Then
                MessageBox.Show("バッチファイルとして実行するためには，あらかじめ拡張子が.batのファイルに保存する必要があります。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
        End If

        Try
            If Me.txt編集.ファイルを開いているか Then
                ' An open file is written only when it is modified or no longer exists on disk; an
                ' unmodified file that is still present is run as is.
                If Me.txt編集.改変されたか OrElse System.IO.File.Exists(現在のファイルのフルパス名) = False Then
                    Me.ファイルに保存する(現在のファイルのフルパス名)
                End If
            Else
                ' An unsaved document is written to the file name supplied by the mode before the
                ' runner is built.
                Dim 一時ファイル As String = Me.実行モード.自動保存するファイル名を取得する
                Me.ファイルに保存する(一時ファイル)
            End If
        Catch ex As Exception
            MessageBox.Show("ファイルを保存できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' The runner type comes from the mode and must have a public parameterless constructor and
        ' derive from 実行クラス. Otherwise GetConstructor returns Nothing or the cast fails. A new
        ' runner is created for every run.
        Dim 実行 As 実行クラス = CType(Me.実行モード.実行クラスの型.GetConstructor(System.Type.EmptyTypes).Invoke(Nothing), 実行クラス)
        AddHandler 実行.開始した, AddressOf 開始した
        AddHandler 実行.メッセージがあった, AddressOf メッセージがあった
        AddHandler 実行.終了した, AddressOf 終了した
        実行.実行する(Me.実行モード, Me.txt編集.現在のファイルのフルパス名, Me.txt編集.文字コード, Me.txt編集.Text, 設定クラス.データ.LaTeXをリモートで実行するか)
    End Sub

    Private Delegate Sub 開始したデリゲート()
    ''' <summary>
    ''' The runner may raise this event from another thread. Invoke re-enters this same method on
    ''' the UI thread, where the Else branch runs. That branch clears and immediately repaints the
    ''' output, and stops a hide timer left over from the previous run so the pane cannot collapse
    ''' mid-run. It also disables the run and PDF actions until 終了した and expands the message pane.
    ''' </summary>
    Private Sub 開始した()
        If Me.InvokeRequired Then
            Dim 実装 As 開始したデリゲート = AddressOf 開始した
            Me.Invoke(実装)
        Else
            txt出力.Clear()
            txt出力.Update()
            tmrメッセージを隠す.Enabled = False
            act実行する.Enabled = False
            actPDFを表示する.Enabled = False
            actAdobeReaderで開く.Enabled = False

            If Me.splエディター.Panel2Collapsed Then
                Me.splエディター.Panel2Collapsed = False
            End If
        End If
    End Sub

    Private Delegate Sub メッセージがあったデリゲート(ByVal 内容 As String)
    ''' <summary>
    ''' Invoke is synchronous, so each message is appended, with CRLF, before the raising thread
    ''' continues, which keeps messages in order.
    ''' </summary>
    Private Sub メッセージがあった(ByVal 内容 As String)
        If Me.InvokeRequired Then
            Dim 実装 As メッセージがあったデリゲート = AddressOf メッセージがあった
            Me.Invoke(実装, 内容)
        Else
            txt出力.AppendText(内容 & vbCrLf)
        End If
    End Sub

    Private Delegate Sub 終了したデリゲート()
    ''' <summary>
    ''' Re-enables the actions disabled in 開始した. When the pane is not pinned, it starts a 3000 ms
    ''' timer to hide it.
    ''' </summary>
    Private Sub 終了した()
        If Me.InvokeRequired Then
            Dim 実装 As 終了したデリゲート = AddressOf 終了した
            Me.Invoke(実装)
        Else
            act実行する.Enabled = True
            actPDFを表示する.Enabled = True
            actAdobeReaderで開く.Enabled = True

            If 設定クラス.データ.メッセージを常に表示するか = False Then
                tmrメッセージを隠す.Interval = 3000
                tmrメッセージを隠す.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works as a one-shot timer by disabling itself on the first tick. The setting is checked
    ''' again because the user may have pinned the pane during the delay.
    ''' </summary>
    Private Sub メッセージを隠すタイマー_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrメッセージを隠す.Tick
        tmrメッセージを隠す.Enabled = False

        If 設定クラス.データ.メッセージを常に表示するか = False Then
            Me.splエディター.Panel2Collapsed = True
        End If
    End Sub

    Private Sub mnu実行モード_実行モードが変更された(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu実行モード.実行モードが変更された
        ' The menu and the toolbar button mirror each other: a change in either is copied to the
        ' other and to the field.
        Me.btn実行モード.選択された実行モード = mnu実行モード.選択された実行モード
        Me.実行モード = mnu実行モード.選択された実行モード
    End Sub

    Private Sub btn実行モード_実行モードが変更された(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn実行モード.実行モードが変更された
        Me.mnu実行モード.選択された実行モード = btn実行モード.選択された実行モード
        Me.実行モード = btn実行モード.選択された実行モード
    End Sub

    ''' <summary>
    ''' The status-bar buttons write straight to txt編集; the editor's values flow back to them only
    ''' through すべての状態表示を更新する after new, open or save.
    ''' </summary>
    Private Sub btn編集モード_編集モードが変更された(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn編集モード.編集モードが変更された
        Me.txt編集.編集モード = btn編集モード.選択された編集モード
    End Sub

    Private Sub btn文字コード_文字コードが変更された(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn文字コード.文字コードが変更された
        Me.txt編集.文字コード = btn文字コード.選択された文字コード
    End Sub

    Private Sub btn改行コード_改行コードが変更された(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn改行コード.改行コードが変更された
        Me.txt編集.改行コード = btn改行コード.選択された改行コード
    End Sub

    ''' <summary>
    ''' Requires メニューを構成する to have run, since it writes to the selector objects created there.
    ''' </summary>
    Private Sub すべての状態表示を更新する()
        タイトルバーの表示を更新する()
        全体の文字の情報を更新する()
        注目された文字の情報を更新する()
        フォントの情報を更新する()

        Me.mnu実行モード.選択された実行モード = Me.実行モード

        Me.btn実行モード.選択された実行モード = Me.実行モード

        Me.btn編集モード.選択された編集モード = txt編集.編集モード
        Me.btn文字コード.選択された文字コード = txt編集.文字コード
        Me.btn改行コード.選択された改行コード = txt編集.改行コード
    End Sub

    ''' <summary>
    ''' Title format: with file a.txt, version 1.2.3 and unsaved edits, it reads "a.txt * -
    ''' &lt;title&gt; 1.2.3". Without an open file it shows only the application title and version;
    ''' the revision number is never shown.
    ''' </summary>
    Private Sub タイトルバーの表示を更新する()
        Dim アプリケーション名 As String = My.Application.Info.Title & " " & String.Format( _
            "{0}.{1}.{2}", _
            My.Application.Info.Version.Major, _
            My.Application.Info.Version.Minor, _
            My.Application.Info.Version.Build)

        Dim ファイル名 As String = Path.GetFileName(現在のファイルのフルパス名)
        If txt編集.ファイルを開いているか Then
            If txt編集.改変されたか Then
                Me.Text = ファイル名 & " * - " & アプリケーション名
            Else
                Me.Text = ファイル名 & " - " & アプリケーション名
            End If
        Else
            Me.Text = アプリケーション名
        End If
    End Sub

    Private Sub 全体の文字の情報を更新する()
        ' For example, a 1234-character text shows "全1234字".
        lblテキスト情報.全体情報 = "全" & txt編集.全文字数 & "字"
    End Sub

    Private Sub 注目された文字の情報を更新する()
        ' With a selection this shows the selected count; otherwise it shows the caret position as
        ' "N字目".
        If txt編集.GetSelectedTextLength > 0 Then
            lblテキスト情報.部分情報 = "選択" & txt編集.選択された文字数 & "字"
        Else
            lblテキスト情報.部分情報 = txt編集.文字目 & "字目"
        End If

        Dim 文字 As String = txt編集.注目された文字
        If 文字 Is Nothing Then
            lblテキスト情報.文字情報 = ""
        Else
            ' A one-unit character shows a name for NUL, TAB, LF, CR and other control characters,
            ' or the character itself, plus its UTF-16 code in four hex digits. "A" gives "[A]
            ' 0041". A two-unit value shows both units, so CRLF gives "[CRLF] 000D+000A". Other
            ' lengths have no Case and leave the previous text in place.
            Select Case 文字.Length
                Case 1
                    Dim c As String
                    Select Case True
                        Case 文字 = vbNullChar
                            c = "NUL"
                        Case 文字 = vbTab
                            c = "TAB"
                        Case 文字 = vbLf
                            c = "LF"
                        Case 文字 = vbCr
                            c = "CR"
                        Case Char.IsControl(文字, 0)
                            c = "制御文字"
                        Case Else
                            c = 文字
                    End Select
                    lblテキスト情報.文字情報 = "[" & c & "] " & AscW(文字(0)).ToString("X4")
                Case 2
                    Dim c As String
                    If 文字 = vbCrLf Then
                        c = "CRLF"
                    Else
                        c = 文字
                    End If
                    lblテキスト情報.文字情報 = "[" & c & "] " & AscW(文字(0)).ToString("X4") & "+" & AscW(文字(1)).ToString("X4")
            End Select
        End If
    End Sub

    Private Sub フォントの情報を更新する()
        lblフォントサイズ.Text = txt編集.FontInfo.Size & "pt"
    End Sub

    Private Sub txt編集_改変状況が変わった() Handles txt編集.改変状況が変わった
        タイトルバーの表示を更新する()
    End Sub

    ''' <summary>
    ''' Text edits change both the total count and the character under the caret; caret moves change
    ''' only the latter.
    ''' </summary>
    Private Sub txt編集_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt編集.TextChanged
        全体の文字の情報を更新する()
        注目された文字の情報を更新する()
    End Sub

    Private Sub txt編集_CaretMoved(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt編集.CaretMoved
        注目された文字の情報を更新する()
    End Sub

    Private Sub txt編集_FontChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt編集.FontChanged
        フォントの情報を更新する()
    End Sub

#End Region

#Region "メニューの構成"

    ''' <summary>
    ''' Creates the composite items first, because the strips below need them. It then fills the
    ''' menu groups, the toolbar, the editor context menu and the status strip. Several action
    ''' instances appear in more than one strip.
    ''' </summary>
    Private Sub メニューを構成する()
        mnu読み直す = New 読み直し選択メニュー(act読み直す)
        mnu実行モード = New 実行モード選択メニュー(act実行モードの選択)
        btn実行モード = New 実行モード選択実行ボタン(act実行する)
        btn編集モード = New 編集モード選択ボタン
        btn文字コード = New 文字コード選択ボタン
        btn改行コード = New 改行コード選択ボタン

        With stpメニュー.追加する(actファイルグループ)
            .追加する(act新規作成)
            .追加する(act開く)
            .追加する(act保存)
            .追加する(act名前を付けて保存)
            .追加する(actファイルの場所を開く)
            .追加する(mnu読み直す)
            .区切り線を追加する()
            .追加する(act印刷)
            .区切り線を追加する()
            .追加する(act終了)
        End With

        With stpメニュー.追加する(act編集グループ)
            .追加する(act元に戻す)
            .追加する(actやり直す)
            .区切り線を追加する()
            .追加する(act切り取り)
            .追加する(actコピー)
            .追加する(act貼り付け)
            .追加する(act削除)
            .区切り線を追加する()
            .追加する(actすべて選択)
            .追加する(act日付と時刻)
            .区切り線を追加する()
            .追加する(actコメントにする)
            .追加する(actコメントを解除する)
        End With

        With stpメニュー.追加する(act検索グループ)
            .追加する(act検索)
            .追加する(act置換)
            .追加する(act定型置換する)
            .追加する(act改行コードを統一する)
            .区切り線を追加する()
            .追加する(actWeb検索)
        End With

        With stpメニュー.追加する(act表示グループ)
            .追加する(act右端で折り返す)
            .区切り線を追加する()
            .追加する(actツールバー)
            .追加する(act行番号)
            .追加する(actルーラー)
            .区切り線を追加する()
            .追加する(act拡大する)
            .追加する(act縮小する)
            .区切り線を追加する()
            .追加する(actメッセージを常に表示する)
        End With

        With stpメニュー.追加する(act実行グループ)
            .追加する(act実行する)
            .追加する(mnu実行モード)
            .区切り線を追加する()
            .追加する(actPDFを表示する)
            .追加する(actAdobeReaderで開く)
        End With

        With stpメニュー.追加する(actツールグループ)
            .追加する(act関連付け)
            .追加する(act環境設定)
        End With

        With stpメニュー.追加する(act分析グループ)
            .追加する(act読みやすさの評価)
            .区切り線を追加する()
            .追加する(act漢字チェック)
            .追加する(act漢字設定)
        End With

        With stpメニュー.追加する(actヘルプグループ)
            .追加する(actバージョン情報)
        End With

        With stpツール
            .追加する(act新規作成)
            .追加する(act開く)
            .追加する(act保存)
            .区切り線を追加する()
            .追加する(act印刷)
            .区切り線を追加する()
            .追加する(act元に戻す)
            .追加する(actやり直す)
            .区切り線を追加する()
            .追加する(act切り取り)
            .追加する(actコピー)
            .追加する(act貼り付け)
            .区切り線を追加する()
            .追加する(actコメントにする)
            .追加する(actコメントを解除する)
            .区切り線を追加する()
            .追加する(act拡大する)
            .追加する(act縮小する)
            .追加する(lblフォントサイズ)
            .区切り線を追加する()
            .追加する(btn実行モード)
            .追加する(actPDFを表示する)
            .区切り線を追加する()
            .追加する(act右端で折り返す)

            ' AutoSize is turned off in a separate pass before sizing, because layout recomputes
            ' an auto-sized item's size. Only ToolStripButton items are fixed at 24×24 scaled
            ' pixels with 16×16 scaled images; other item types keep automatic sizing.
            For Each item As System.Windows.Forms.ToolStripItem In stpツール.Items
                If TypeOf item Is System.Windows.Forms.ToolStripButton Then
                    item.AutoSize = False
                End If
            Next
            For Each item As System.Windows.Forms.ToolStripItem In stpツール.Items
                If TypeOf item Is System.Windows.Forms.ToolStripButton Then
                    item.Height = Misc.ScaleY(24)
                    item.Width = Misc.ScaleX(24)
                End If
            Next
            stpツール.ImageScalingSize = New Size(Misc.ScaleX(16), Misc.ScaleY(16))
        End With

        With stp編集ボックス
            .追加する(act元に戻す)
            .追加する(actやり直す)
            .区切り線を追加する()
            .追加する(act切り取り)
            .追加する(actコピー)
            .追加する(act貼り付け)
            .追加する(act削除)
            .区切り線を追加する()
            .追加する(actすべて選択)
            .区切り線を追加する()
            .追加する(actWeb検索)
        End With

        With stpステータス
            .追加する(New System.Windows.Forms.ToolStripItem() {lblテキスト情報}, _
                      New System.Windows.Forms.ToolStripItem() {btn編集モード, btn文字コード, btn改行コード})
        End With
    End Sub

#End Region

#Region "アクション"
#Region "アクション - アイドル時"

    ''' <summary>
    ''' Enabled and checked states are recomputed each time the form goes idle, not when each value
    ''' changes. Save is enabled only with unsaved edits. Reload is enabled only for an open,
    ''' unmodified file, so edits cannot be discarded by reloading.
    ''' </summary>
    Private Sub 文書フォーム_アイドル状態になった(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.アイドル状態になった
        act保存.Enabled = (txt編集.改変されたか)
        actファイルの場所を開く.Enabled = txt編集.ファイルを開いているか
        act読み直す.Enabled = (txt編集.ファイルを開いているか AndAlso Not txt編集.改変されたか)
        act元に戻す.Enabled = txt編集.CanUndo
        actやり直す.Enabled = txt編集.CanRedo
        act切り取り.Enabled = txt編集.CanCut
        actコピー.Enabled = txt編集.CanCopy
        act貼り付け.Enabled = txt編集.CanPaste
        actコメントにする.Enabled = txt編集.コメント可能か
        actコメントを解除する.Enabled = txt編集.コメント可能か
        actWeb検索.Enabled = txt編集.GetSelectedTextLength > 0
        act右端で折り返す.Checked = 設定クラス.データ.右端で折り返すか
        actツールバー.Checked = 設定クラス.データ.ツールバーを表示するか
        actルーラー.Checked = 設定クラス.データ.ルーラーを表示するか
        act行番号.Checked = 設定クラス.データ.行番号を表示するか
        actメッセージを常に表示する.Checked = 設定クラス.データ.メッセージを常に表示するか
    End Sub

#End Region

#Region "アクション - 編集"


    Private Sub act新規作成_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act新規作成.Execute
        If ファイルを閉じてよいか確認する() Then
            新規に開始する()
        End If
    End Sub

    ''' <summary>
    ''' Each entry is a "description|patterns" pair, and the entries are joined with "|" into the
    ''' dialog's Filter string. FilterIndex is 1-based, so entry i corresponds to index i + 1.
    ''' </summary>
    Private Shared ReadOnly フィルター配列() As String = New String() { _
        "すべてのファイル (*.*)|*.*", _
        "ASPファイル (*.asp;*.aspx)|*.asp;*.aspx", _
        "バッチファイル (*.bat;*.cmd)|*.bat;*.cmd", _
        "C/C++ファイル (*.c;*.h;*.cpp;*.hpp)|*.c;*.h;*.cpp;*.hpp", _
        "C#ファイル (*.cs)|*.cs", _
        "スタイルシート (*.css)|*.css", _
        "CSVファイル (*.csv)|*.csv", _
        "メールファイル (*.mdr;*.eml;*.mai)|*.mdr;*.eml;*.mai", _
        "HTMLファイル (*.html;*.htm)|*.html;*.htm", _
        "Haskellファイル (*.hs;*.lhs)|*.hs;*.lhs", _
        "INIファイル (*.ini;*.inf;*.reg)|*.ini;*.inf;*.reg", _
        "Javaファイル (*.java;*.jav)|*.java;*.jav", _
        "JavaScriptファイル (*.js)|*.js", _
        "JSONファイル (*.json)|*.json", _
        "LaTeXファイル (*.tex;*.ptex;*.uptex;*.luatex;*.sty;*.cls;*.dtx;*.ins;*.ltx;*.aux)|*.tex;*.ptex;*.uptex;*.luatex;*.sty;*.cls;*.dtx;*.ins;*.ltx;*.aux", _
        "Luaファイル (*.lua)|*.lua", _
        "ログファイル (*.log)|*.log", _
        "Markdownファイル (*.md)|*.md", _
        "Pascalファイル (*.pas;*.dpr)|*.pas;*.dpr", _
        "Perlファイル (*.pl;*.pm)|*.pl;*.pm", _
        "Pythonファイル (*.py)|*.py", _
        "Rファイル (*.r)|*.r", _
        "Rubyファイル (*.rb;*.rbw)|*.rb;*.rbw", _
        "SQLファイル (*.sql)|*.sql", _
        "テキストファイル (*.txt)|*.txt", _
        "VBファイル (*.vb;*.bas)|*.vb;*.bas", _
        "VBScriptファイル (*.vbs)|*.vbs", _
        "XMLファイル (*.xml;*.xsd;*.xsl)|*.xml;*.xsd;*.xsl", _
        "YAMAHAルーター設定 (*.rtfg)|*.rtfg" _
    }

    ''' <summary>
    ''' The unsaved-changes check runs before the dialog is shown. DoEvents processes pending
    ''' messages, such as the repaint after the confirmation box closes, before the file dialog
    ''' opens.
    ''' </summary>
    Private Sub act開く_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act開く.Execute
        If ファイルを閉じてよいか確認する() = False Then Exit Sub

        Application.DoEvents()

        Using dlg As New OpenFileDialog
            dlg.Title = "ファイルを開く"
            dlg.Filter = String.Join("|", フィルター配列)

            If String.IsNullOrEmpty(現在のファイルのフルパス名) Then
                dlg.DefaultExt = ".txt"
                dlg.FilterIndex = 1
            Else
                Dim folder As String = System.IO.Path.GetDirectoryName(現在のファイルのフルパス名)
                If System.IO.Directory.Exists(folder) Then
                    dlg.InitialDirectory = folder
                End If

                Dim ext As String = System.IO.Path.GetExtension(現在のファイルのフルパス名).ToLower
                dlg.DefaultExt = ext

                For i As Integer = 0 To フィルター配列.Length - 1
                    ' Appending ";" to both sides stops a short extension matching a longer one.
                    ' Without it, ".r" would first match "*.reg" in the INI entry. With it, ".r;"
                    ' first matches the R entry at i = 21, giving FilterIndex 22. An unmatched
                    ' extension leaves FilterIndex at its default.
                    If (フィルター配列(i) & ";").Contains((ext & ";")) Then
                        dlg.FilterIndex = i + 1
                        Exit For
                    End If
                Next
            End If

            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Try
                    Me.ファイルを開く(dlg.FileName)
                Catch ex As Exception
                    MessageBox.Show("ファイルを開けませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    Private Sub act保存_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act保存.Execute
        ' A new document, or a file deleted from disk since it was opened, goes to Save As
        ' instead.
        If System.IO.File.Exists(現在のファイルのフルパス名) = False Then
            Me.act名前を付けて保存.実行する()
            Exit Sub
        End If

        Try
            ファイルに保存する(現在のファイルのフルパス名)
        Catch ex As Exception
            MessageBox.Show("ファイルを保存できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub act名前を付けて保存_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act名前を付けて保存.Execute
        Using dlg As New SaveFileDialog
            dlg.Title = "名前を付けて保存"
            dlg.Filter = String.Join("|", フィルター配列)

            ' With no file open, the dialog starts with the first filter, an empty name and a .txt
            ' default. With a file open, its folder (if it still exists), name and matching filter
            ' are pre-filled, using the same ";" matching as the open dialog.
            If Not txt編集.ファイルを開いているか Then
                '未定の場合
                dlg.FilterIndex = 1
                dlg.InitialDirectory = ""
                dlg.FileName = ""
                dlg.DefaultExt = ".txt"
            Else
                Dim folder As String = System.IO.Path.GetDirectoryName(現在のファイルのフルパス名)
                If System.IO.Directory.Exists(folder) Then
                    dlg.InitialDirectory = folder
                Else
                    dlg.InitialDirectory = ""
                End If

                Dim name As String = System.IO.Path.GetFileName(現在のファイルのフルパス名)
                Dim ext As String = System.IO.Path.GetExtension(現在のファイルのフルパス名).ToLower

                dlg.FileName = name
                dlg.DefaultExt = ext

                For i As Integer = 0 To フィルター配列.Length - 1
                    If (フィルター配列(i) & ";").Contains((ext & ";")) Then
                        dlg.FilterIndex = i + 1
                        Exit For
                    End If
                Next
            End If

            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Application.DoEvents()

                Try
                    ファイルに保存する(dlg.FileName)
                Catch ex As Exception
                    MessageBox.Show("ファイルを保存できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    Private Sub actファイルの場所を開く_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actファイルの場所を開く.Execute
        ' The /select switch opens Explorer on the file's folder with the file highlighted; the
        ' quotes keep paths with spaces as a single argument.
        Process.Start("explorer.exe", "/select,""" & 現在のファイルのフルパス名 & """")
    End Sub

    Private Sub mnu読み直す_読み直しが実行された(ByVal 文字コード As 文字コードクラス) Handles mnu読み直す.読み直しが実行された
        ファイルを開く(現在のファイルのフルパス名, 文字コード)
    End Sub

    Private Sub act印刷_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act印刷.Execute
        If Me.dlg印刷 Is Nothing Then
            dlg印刷 = New 印刷ダイアログ
            dlg印刷.初期化する(Me, Me.txt編集)
        End If
        dlg印刷.表示する()
    End Sub

    Private Sub act終了_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act終了.Execute
        Me.Close()
    End Sub

    Private Sub act元に戻す_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act元に戻す.Execute
        txt編集.Undo()
    End Sub

    Private Sub actやり直す_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actやり直す.Execute
        txt編集.Redo()
    End Sub

    Private Sub act切り取り_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act切り取り.Execute
        txt編集.Cut()
    End Sub

    ''' <summary>
    ''' Copy and Select All act on whichever of the two boxes is active inside the splitter, and do
    ''' nothing when neither is. Cut, paste and delete always target txt編集.
    ''' </summary>
    Private Sub actコピー_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actコピー.Execute
        Select Case True
            Case (splエディター.ActiveControl Is txt編集)
                txt編集.Copy()
            Case (splエディター.ActiveControl Is txt出力)
                txt出力.Copy()
        End Select
    End Sub

    Private Sub act貼り付け_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act貼り付け.Execute
        txt編集.Paste()
    End Sub

    Private Sub act削除_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act削除.Execute
        txt編集.Delete()
    End Sub

    Private Sub act日付と時刻_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act日付と時刻.Execute
        txt編集.日付と時刻を挿入する()
    End Sub

    Private Sub actすべて選択_Execute(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles actすべて選択.Execute
        Select Case True
            Case (splエディター.ActiveControl Is txt編集)
                txt編集.SelectAll()
            Case (splエディター.ActiveControl Is txt出力)
                txt出力.SelectAll()
        End Select
    End Sub

    Private Sub actコメントにする_Execute(sender As Object, e As EventArgs) Handles actコメントにする.Execute
        txt編集.コメントにする()
    End Sub

    Private Sub actコメントを解除する_Execute(sender As Object, e As EventArgs) Handles actコメントを解除する.Execute
        txt編集.コメントを解除する()
    End Sub

#End Region

#Region "アクション - 検索"

    Private Sub act検索_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act検索.Execute
        If Me.dlg検索 Is Nothing Then
            dlg検索 = New 検索ダイアログ
            dlg検索.初期化する(Me, Me.txt編集)
        End If
        dlg検索.表示する()
    End Sub

    Private Sub act置換_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act置換.Execute
        If Me.dlg置換 Is Nothing Then
            dlg置換 = New 置換ダイアログ
            dlg置換.初期化する(Me, Me.txt編集)
        End If
        dlg置換.表示する()
    End Sub

    Private Sub act定型置換する_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act定型置換する.Execute
        ' Applies the fixed search and replace patterns stored in the settings to the current
        ' selection.
        txt編集.選択範囲を置換する(設定クラス.データ.定型検索パターン, 設定クラス.データ.定型置換パターン)
    End Sub

    Private Sub act改行コードを統一する_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act改行コードを統一する.Execute
        ' The confirmation names the editor's current line-ending setting, which every line ending
        ' is converted to.
        If MessageBox.Show("改行コードを " & txt編集.改行コード.表示名 & " に統一します。よろしいですか?", "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK Then
            txt編集.改行コードを統一する()
        End If
    End Sub

    Private Sub actWeb検索_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actWeb検索.Execute
        ' The "$$$" placeholder in the configured template is replaced by the selected text before
        ' the shell opens it. For example, selecting 漢字 turns q=$$$ into q=漢字.
        Process.Start(設定クラス.データ.Web検索のURL.Replace("$$$", txt編集.GetSelectedText))
    End Sub

#End Region

#Region "アクション - 表示"

    ''' <summary>
    ''' Each view toggle flips its setting and reapplies all settings; the action's Checked mark
    ''' catches up in the next idle pass.
    ''' </summary>
    Private Sub act右端で折り返す_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act右端で折り返す.Execute
        設定クラス.データ.右端で折り返すか = (設定クラス.データ.右端で折り返すか = False)
        環境設定を適用する()
    End Sub

    Private Sub actツールバー_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actツールバー.Execute
        設定クラス.データ.ツールバーを表示するか = (設定クラス.データ.ツールバーを表示するか = False)
        環境設定を適用する()
    End Sub

    Private Sub act行番号_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act行番号.Execute
        設定クラス.データ.行番号を表示するか = (設定クラス.データ.行番号を表示するか = False)
        環境設定を適用する()
    End Sub

    Private Sub actルーラー_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actルーラー.Execute
        設定クラス.データ.ルーラーを表示するか = (設定クラス.データ.ルーラーを表示するか = False)
        環境設定を適用する()
    End Sub

    Private Sub act拡大_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act拡大する.Execute
        txt編集.View.ZoomIn()
    End Sub

    Private Sub act縮小_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act縮小する.Execute
        txt編集.View.ZoomOut()
    End Sub
    Private Sub actメッセージを常に表示する_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actメッセージを常に表示する.Execute
        設定クラス.データ.メッセージを常に表示するか = (設定クラス.データ.メッセージを常に表示するか = False)
        環境設定を適用する()
    End Sub

#End Region

#Region "アクション - 実行"

    Private Sub act実行する_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act実行する.Execute
        実行する()
    End Sub

    ''' <summary>
    ''' The PDF path is the current file's path with its extension changed, so paper.tex maps to
    ''' paper.pdf. The file is opened through its shell association.
    ''' </summary>
    Private Sub actPDFを表示する_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actPDFを表示する.Execute
        If (現在のファイルのフルパス名 = "") Then
            MessageBox.Show("PDFファイルがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim pdfフルパス名 As String = System.IO.Path.ChangeExtension(現在のファイルのフルパス名, ".pdf")
        If (System.IO.File.Exists(pdfフルパス名) = False) Then
            MessageBox.Show("""" & pdfフルパス名 & """が見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Using プロセス As New System.Diagnostics.Process
            プロセス.StartInfo.FileName = pdfフルパス名
            プロセス.Start()
            プロセス.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Same PDF path rule as above, but it launches a specific application. Its executable path is
    ''' the default value of the first App Paths registry key found, falling back to the second key.
    ''' </summary>
    Private Sub actAdobeReaderで開く_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actAdobeReaderで開く.Execute
        If (現在のファイルのフルパス名 = "") Then
            MessageBox.Show("PDFファイルがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim pdfフルパス名 As String = System.IO.Path.ChangeExtension(現在のファイルのフルパス名, ".pdf")
        If (System.IO.File.Exists(pdfフルパス名) = False) Then
            MessageBox.Show("""" & pdfフルパス名 & """が見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim reader As String = ""
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Acrobat.exe")
        If (key Is Nothing) Then
            '見つからない場合は Reader をさがす
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\AcroRd32.exe")
        End If
        If (key Is Nothing) Then
            MessageBox.Show("Adobe Acrobat または Adobe Reader がインストールされていません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            ' Finally closes the key on every path, including the Exit Sub inside each Catch.
            reader = CStr(key.GetValue(""))
        Catch ex As System.Security.SecurityException
            ' キーの読み取りに必要なアクセス許可がない場合
            MessageBox.Show("レジストリキーからの読み取りに必要なアクセス許可がありません。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Catch ex As UnauthorizedAccessException
            ' 必要なレジストリ アクセス許可がユーザーにない場合
            MessageBox.Show("必要なレジストリ権限がユーザーにありません。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Catch ex As Exception
            ' その他の例外
            MessageBox.Show("レジストリキーからの読み取りに失敗しました。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            key.Close()
            key.Dispose()
        End Try

        Using プロセス As New System.Diagnostics.Process
            プロセス.StartInfo.FileName = reader
            プロセス.StartInfo.Arguments = String.Format("""{0}""", pdfフルパス名)
            ' Start returns False when no new process was started, which is reported here as a
            ' failure.
            If プロセス.Start() = False Then
                MessageBox.Show("Adobe Acrobat または Adobe Reader の起動に失敗しました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            プロセス.Close()
        End Using
    End Sub

#End Region

#Region "アクション - ツール"

    Private Sub act関連付け_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act関連付け.Execute
        ' The same dialog instance is shared across windows. If it is already visible, it is
        ' re-owned by this window and activated; otherwise it is shown modeless and owned by this
        ' form.
        If My.Forms.関連付けダイアログ.Visible Then
            My.Forms.関連付けダイアログ.Owner = Me
            My.Forms.関連付けダイアログ.Activate()
        Else
            My.Forms.関連付けダイアログ.Show(Me)
        End If
    End Sub

    Private Sub act環境設定_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act環境設定.Execute
        If My.Forms.環境設定ダイアログ.Visible Then
            My.Forms.環境設定ダイアログ.Owner = Me
            My.Forms.環境設定ダイアログ.Activate()
        Else
            My.Forms.環境設定ダイアログ.Show(Me)
        End If
    End Sub

#End Region

#Region "アクション - 分析"

    Private Sub act読みやすさの評価_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act読みやすさの評価.Execute
        If Me.dlg読みやすさの評価 Is Nothing Then
            dlg読みやすさの評価 = New 読みやすさの評価ダイアログ
            dlg読みやすさの評価.初期化する(Me, Me.txt編集)
        End If
        dlg読みやすさの評価.表示する()
    End Sub

    Private Sub act漢字チェック_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act漢字チェック.Execute
        If Me.dlg漢字チェック Is Nothing Then
            dlg漢字チェック = New 漢字チェックダイアログ
            dlg漢字チェック.初期化する(Me, Me.txt編集)
        End If
        dlg漢字チェック.表示する()
    End Sub

    Private Sub act漢字設定_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles act漢字設定.Execute
        If My.Forms.漢字設定ダイアログ.Visible Then
            My.Forms.漢字設定ダイアログ.Owner = Me
            My.Forms.漢字設定ダイアログ.Activate()
        Else
            My.Forms.漢字設定ダイアログ.Show(Me)
        End If
    End Sub

#End Region

#Region "アクション - ヘルプ"

    Private Sub actバージョン情報_Execute(ByVal sender As Object, ByVal e As System.EventArgs) Handles actバージョン情報.Execute
        If My.Forms.バージョン情報ダイアログ.Visible Then
            My.Forms.バージョン情報ダイアログ.Owner = Me
            My.Forms.バージョン情報ダイアログ.Activate()
        Else
            My.Forms.バージョン情報ダイアログ.Show(Me)
        End If
    End Sub

#End Region
#End Region

#Region "ウィンドウメッセージ"
    ''' <summary>
    ''' Mirrors the Win32 COPYDATASTRUCT layout so Marshal.PtrToStructure can read the message's
    ''' LParam.
    ''' </summary>
    Private Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    Private Const WM_COPYDATA As Integer = &H4A

    ''' <summary>
    ''' Raised with the path received in a WM_COPYDATA message; the subscriber decides what to open.
    ''' </summary>
    Public Event ファイルを開く要求を受信した(ByVal ファイルのフルパス名 As String)

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' lpData is read as a null-terminated UTF-16 string, so the sender must send Unicode text
        ' with a terminator. WM_COPYDATA is not passed on to the base WndProc, while every other
        ' message is.
        If (m.Msg = WM_COPYDATA) Then
            Dim cds As COPYDATASTRUCT = CType(Marshal.PtrToStructure(m.LParam, GetType(COPYDATASTRUCT)), COPYDATASTRUCT)
            Dim path As String = Marshal.PtrToStringUni(cds.lpData)
            RaiseEvent ファイルを開く要求を受信した(path)
        Else
            MyBase.WndProc(m)
        End If
    End Sub
#End Region

End Class

End Namespace
