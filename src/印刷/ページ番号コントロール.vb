' Shows an editable page number with next and previous buttons and lets a handler accept or
' correct each requested page. Every change, by button or by confirmed typing, raises
' ページ番号の変更が要求された with the entered number. It then writes back whatever number the handler left in
' the event data.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.CompilerServices

Namespace 印刷
Public Class ページ番号コントロール
    Public Class ページ番号の変更が要求された状況
        Inherits EventArgs
        Public ページ番号 As Integer
    End Class
    Public Delegate Sub ページ番号の変更が要求されたEventHandler(ByVal e As ページ番号の変更が要求された状況)

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Public Property ページ番号() As Integer
        Get
            Return Me.txtページ番号.入力された整数値
        End Get
        Set(ByVal Value As Integer)
            Me.txtページ番号.入力された整数値 = Value
        End Set
    End Property

    Public Event ページ番号の変更が要求された As ページ番号の変更が要求されたEventHandler
    Private Sub ページ番号の変更が要求されたイベントを発生させる()
        Dim 状況 As New ページ番号の変更が要求された状況
        状況.ページ番号 = Me.txtページ番号.入力された整数値
        RaiseEvent ページ番号の変更が要求された(状況)
        ' Writing back lets a handler clamp an out-of-range request, e.g. change 0 back to 1 after
        ' the previous button is pressed on page 1.
        Me.txtページ番号.入力された整数値 = 状況.ページ番号
    End Sub

    Private Sub btn次のページへ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn次のページへ.Click
        Me.txtページ番号.入力された整数値 += 1
        ページ番号の変更が要求されたイベントを発生させる()
    End Sub

    Private Sub btn前のページへ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn前のページへ.Click
        Me.txtページ番号.入力された整数値 -= 1
        ページ番号の変更が要求されたイベントを発生させる()
    End Sub

    Private Sub txtページ番号_テキストの変更が確定された(ByVal sender As Object, ByVal e As CustomTextBox.テキストの変更が確定された状況) Handles txtページ番号.テキストの変更が確定された
        ページ番号の変更が要求されたイベントを発生させる()
    End Sub
End Class
End Namespace
