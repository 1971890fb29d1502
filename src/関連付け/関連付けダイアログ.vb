' Hosts the extension editor panel and drives its load, save and reset. After a save or a reset it
' calls the shell's SHChangeNotify with SHCNE_ASSOCCHANGED, so Explorer refreshes file icons and
' associations. Cancel closes the dialog without writing anything.
Imports System.Runtime.InteropServices

Namespace 関連付け
Partial Public Class 関連付けダイアログ

    <DllImport("shell32", EntryPoint:="SHChangeNotify")>
    Private Shared Sub SHChangeNotify(wEventId As Int32, flags As Int32, item1 As IntPtr, item2 As IntPtr)
    End Sub

    Const SHCNE_ASSOCCHANGED As Int32 = &H8000000
    Const SHCNF_IDLIST As Int32 = &H0

    Private Sub 関連付けダイアログ_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'タブページは複数あるかもしれない
        'でも、今は一つしかない

        pnl拡張子.Dock = DockStyle.Fill
        pnl拡張子.初期化する()
        pnl拡張子.ロードする()
    End Sub

    Private Sub btnリセットする_Click(sender As System.Object, e As System.EventArgs) Handles btnリセットする.Click
        pnl拡張子.リセットする()
        ' Reset keeps the dialog open, with the controls now showing the defaults.
        SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        pnl拡張子.セーブする()
        ' The notification is sent even when セーブする found nothing to write.
        SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, IntPtr.Zero, IntPtr.Zero)
        Me.Close()

    End Sub

    Private Sub btnキャンセル_Click(sender As System.Object, e As System.EventArgs) Handles btnキャンセル.Click
        Me.Close()
    End Sub

End Class
End Namespace
