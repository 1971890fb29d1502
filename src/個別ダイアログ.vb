Imports System.Windows.Forms

''' <summary>
''' 閉じられるときに隠すフォーム
''' </summary>
''' <remarks>
''' ダイアログフォームとして開いたら閉じるときはHideメソッド（ダイアログフォームの場合必要ない）、
''' ダイアログフォームとして開いてはいない場合は、Showメソッド
''' のように、呼び方を分けましょう。非モーダルとして開いても隠せます。
''' </remarks>
Public Class 個別ダイアログ

    ''' <summary>
    ''' フォームを表示する。隠れている場合は再表示する
    ''' </summary>
    Public Overridable Sub 表示する()

        ' If the form is already shown, it is only brought to the front. A hidden form is shown
        ' again as the same instance, not recreated.
        If Me.Visible Then
            Me.Activate()
        Else
            Me.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' コントロールボックスの「閉じる」ボタンで閉じられる場合はキャンセルし、隠す。
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' Close reasons other than the user's, such as shutdown or the owner closing, proceed
        ' unless a FormClosing handler cancels them.
        If e.CloseReason <> CloseReason.UserClosing Then
            e.Cancel = False
        End If
        MyBase.OnFormClosing(e)
        ' Only a close by the user becomes a hide, so the form survives to be shown again.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
            ' ダイアログの場合はどうしていいのか知りません
            If Me.Owner IsNot Nothing Then Me.Owner.Activate()
        End If
    End Sub

    Public Event 隠れた(ByVal sender As Object, ByVal e As EventArgs)
    Public Event 現れた(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Fires after the base handler, so both Show/Hide and direct Visible changes raise 現れた or 隠れた.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            RaiseEvent 現れた(Me, e)
        Else
            RaiseEvent 隠れた(Me, e)
        End If
    End Sub

End Class
