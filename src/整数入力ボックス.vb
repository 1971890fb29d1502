Imports System.ComponentModel

Public Class 整数入力ボックス

    <Category("カスタム"), Browsable(True), Description("初期状態およびテキストが無効なときに自動的に入力される値です。"), DefaultValue(0)> Public Property 既定値() As Integer
        Get
            Return 既定値の控え
        End Get
        Set(ByVal 値 As Integer)
            既定値の控え = 値
        End Set
    End Property
    Private 既定値の控え As Integer = 0

    <Category("カスタム"), Browsable(True), Description("入力できる最大の整数値を取得・設定します。"), DefaultValue(100)> Public Property 最大値() As Integer
        Get
            Return 最大値の控え
        End Get
        Set(ByVal 値 As Integer)
            最大値の控え = 値
        End Set
    End Property
    Private 最大値の控え As Integer = 100


    <Category("カスタム"), Browsable(True), Description("入力できる最小の整数値を取得・設定します。"), DefaultValue(0)> Public Property 最小値() As Integer
        Get
            Return 最小値の控え
        End Get
        Set(ByVal 値 As Integer)
            最小値の控え = 値
        End Set
    End Property
    Private 最小値の控え As Integer = 0


    <Category("カスタム"), Browsable(True), Description("正の数でも符号を付けるかどうかを取得・設定します。"), DefaultValue(False)> Public Property 正の数に符号を付けるか() As Boolean = False
    Private Function 文字列から値へ(ByVal 文字列 As String) As Integer
        Dim 解析後の値 As Integer
        ' Integer.TryParse rejects decimal text such as "1.5" and numbers beyond Integer range, so
        ' both give 既定値.
        If Integer.TryParse(文字列, 解析後の値) Then
            If 解析後の値 < 最小値 Then
                解析後の値 = 最小値
            End If
            If 解析後の値 > 最大値 Then
                解析後の値 = 最大値
            End If
            Return 解析後の値
        Else
            Return 既定値
        End If
    End Function

    Private Function 値から文字列へ(ByVal 値 As Integer) As String
        ' The three sections format positive, negative and zero: 5 gives "+5", -5 gives "-5" and 0
        ' gives "0". The leading plus still parses back through Integer.TryParse.
        Return If(Me.正の数に符号を付けるか, 値.ToString("+0;-0;0"), 値.ToString())
    End Function

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        Me.Text = 値から文字列へ(文字列から値へ(Me.Text))
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If Enterキーで確定するか AndAlso e.KeyData = Keys.Enter Then
            ' A fresh CancelEventArgs is passed, so a handler that sets Cancel during this call
            ' has no effect on the key press.
            Me.OnValidating(New System.ComponentModel.CancelEventArgs())
        End If
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property 入力された整数値() As Integer
        Get
            Return Me.文字列から値へ(Me.Text)
        End Get
        Set(ByVal 新しい値 As Integer)
            Me.Text = Me.値から文字列へ(新しい値)
        End Set
    End Property

    Public Sub 既定値にする()
        Me.入力された整数値 = Me.既定値
    End Sub
End Class
