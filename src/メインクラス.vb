' Runs the program as a single process. If another process with the same name exists, the first
' argument is sent to that process's main window through WM_COPYDATA and this process ends.
' Otherwise it loads settings, initializes images, opens a document form for the argument and runs
' a message loop that has no main form. After the loop ends, it shuts down the image module and
' saves settings.
Imports Microsoft.Win32

Public Class メインクラス

    ''' <summary>
    ''' Field order and types follow the Win32 COPYDATASTRUCT layout that WM_COPYDATA expects.
    ''' </summary>
    Private Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, _
    ByVal wParam As IntPtr, ByRef lParam As COPYDATASTRUCT) As IntPtr
    End Function

    Private Const WM_COPYDATA As Integer = 74

    ''' <summary>
    ''' エントリポイント。
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main(ByVal args() As String)
        ' フォームを開くだけ。
        ' 起動者の関わらずプロセスはただ一つで、複数起動できない

        Dim 引数 As String = String.Empty
        ' With no arguments an empty string is forwarded or opened.
        If args.Length > 0 Then
            引数 = args(0)
        End If

        Dim p As Process = Process.GetCurrentProcess()
        Dim 自分の名前 As String = p.ProcessName
        Dim 自分のID As Integer = p.Id

        ' 既に起動されているプロセスを調べる
        For Each 他 As Process In Process.GetProcessesByName(自分の名前)
            ' 他と自分のIDが違うなら
            If 他.Id <> 自分のID Then
                ' 他にWM_COPYDATAを送信する

                Dim cds As New COPYDATASTRUCT
                cds.dwData = IntPtr.Zero
                cds.lpData = Runtime.InteropServices.Marshal.StringToHGlobalUni(引数)
                ' Size is in UTF-16 bytes and includes the terminating null, so "abc" gives
                ' (3+1)*2 = 8.
                cds.cbData = (引数.Length + 1) * 2
                SendMessage(他.MainWindowHandle, WM_COPYDATA, IntPtr.Zero, cds)
                ' SendMessage waits until the receiver has handled the message, so the buffer is
                ' freed only after it has been read.
                Runtime.InteropServices.Marshal.FreeHGlobal(cds.lpData)

                ' 自分は終了
                Return
            End If
        Next

        ' EnableVisualStylesにより、現在のテーマがアプリケーションのコントロールへ適用されます。
        ' SetCompatibleTextRenderingDefaultにより、コントロールにおけるテキストの既定のレンダリング方法が設定されます。False の場合は GDI+ テキスト レンダリングが使用されます
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' Windows always has HKCU\Software\Classes, where 関連付けダイアログ writes; a fresh Mono
        ' registry (~/.mono/registry) lacks it until created.
        Registry.CurrentUser.CreateSubKey("Software\Classes").Close()

        ' 設定クラスの初期化
        設定クラス.ロードする()
        ' 各モジュールの初期化をここに記述
        画像クラス.初期化する()

        ' Application.Exit ends Application.Run when the session ends, so the cleanup and settings
        ' save after the loop still run.
        AddHandler SystemEvents.SessionEnding, AddressOf SystemEvents_SessionEnding

        '文書フォームを開く
        TextEditor.文書.文書フォーム管理クラス.文書フォームを開く(引数)

        'アプリケーションの実行開始
        Application.Run()

        RemoveHandler SystemEvents.SessionEnding, AddressOf SystemEvents_SessionEnding

        ' 各モジュールの終了はここに
        画像クラス.終了する()

        設定クラス.セーブする()
    End Sub

    Private Shared Sub SystemEvents_SessionEnding(ByVal sender As Object, ByVal e As SessionEndingEventArgs)
        Application.Exit()
    End Sub

End Class
