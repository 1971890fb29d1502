' Holds a real number as its text: 入力された実数値 parses Text, clamps it to 最小値..最大値 and falls back to
' 既定値 when it does not parse, and writing formats the value to at most 小数の深さ decimals. Validation,
' and the Enter key when Enterキーで確定するか is set, pass Text through both conversions so it is left in
' this normalized form.
Imports System.ComponentModel

Public Class 実数入力ボックス

    '追加したプロパティは、他の人が使えるようにしたい
    <Category("カスタム"), Browsable(True), Description("初期状態およびテキストが無効なときに自動的に入力される値です。"), DefaultValue(0)> Public Property 既定値() As Double
        Get
            Return 既定値の控え
        End Get
        Set(ByVal 値 As Double)
            既定値の控え = 値
        End Set
    End Property
    Private 既定値の控え As Double = 0

    <Category("カスタム"), Browsable(True), Description("入力できる最大の実数値を取得・設定します。"), DefaultValue(100)> Public Property 最大値() As Double
        Get
            Return 最大値の控え
        End Get
        Set(ByVal 値 As Double)
            最大値の控え = 値
        End Set
    End Property
    Private 最大値の控え As Double = 100

    <Category("カスタム"), Browsable(True), Description("入力できる最小の実数値を取得・設定します。"), DefaultValue(0)> Public Property 最小値() As Double
        Get
            Return 最小値の控え
        End Get
        Set(ByVal 値 As Double)
            最小値の控え = 値
        End Set
    End Property
    Private 最小値の控え As Double = 0

    <Category("カスタム"), Browsable(True), Description("小数の深さを取得・設定します。"), DefaultValue(2)> Public Property 小数の深さ() As Integer
        Get
            Return 小数の深さの控え
        End Get
        Set(ByVal 値 As Integer)
            小数の深さの控え = 値
        End Set
    End Property
    Private 小数の深さの控え As Integer = 2

    '以下編集しないでください

    '文字列→値、値→文字列変換
    Private Function 文字列から値へ(ByVal 文字列 As String) As Double
        Dim 解析後の値 As Double
        ' With the default range 0..100, "150" becomes 100 and "-3" becomes 0, while unparsable
        ' text such as "abc" returns 既定値 without clamping. The minimum is applied first, so if 最小値
        ' exceeds 最大値 the result is 最大値.
        If Double.TryParse(文字列, 解析後の値) Then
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
    Private Function 値から文字列へ(ByVal 値 As Double) As String
        ' Shows at most 小数の深さ decimals and drops trailing zeros: with depth 2, 3.14159 gives
        ' "3.14" and 3.0 gives "3".
        Return 値.ToString("0." & New String("#"c, 小数の深さの控え)) '小数の深さに合わせて文字列表現
    End Function

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Text is normalized before the base call, so Validating handlers already see the clamped,
        ' formatted text.
        Me.Text = 値から文字列へ(文字列から値へ(Me.Text))
        MyBase.OnValidating(e)
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If Enterキーで確定するか AndAlso e.KeyData = Keys.Enter Then
            Me.OnValidating(New System.ComponentModel.CancelEventArgs())
        End If
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property 入力された実数値() As Double
        Get
            Return 文字列から値へ(Me.Text)
        End Get
        Set(ByVal 新しい値 As Double)
            Me.Text = 値から文字列へ(新しい値)
        End Set
    End Property

    Public Sub 既定値にする()
        Me.入力された実数値 = Me.既定値
    End Sub
End Class
