' A CustomComboBox holding an integer as its text: 選択された整数値 reads Text through IsNumeric and a
' Double conversion, clamps it to 最小値..最大値, rounds it and falls back to 既定値, and writes the value
' back as plain digits. Changing either bound may rewrite Text toward it, and validation
' normalizes Text before the base Validating handlers run.
Imports System.ComponentModel

Public Class 整数選択ボックス : Inherits CustomComboBox
    '継承されました 1:46 2014/10/04

    <Category("カスタム"), Browsable(True), Description("初期状態およびテキストが無効なときに自動的に入力される値です。"), DefaultValue(0)> Public Property 既定値() As Integer
        Get
            Return 既定値の控え
        End Get
        Set(ByVal 値 As Integer)
            既定値の控え = 値
        End Set
    End Property
    Private 既定値の控え As Integer = 0

    <Category("カスタム"), Browsable(True), Description("選択できる最小の整数値を取得・設定します。"), DefaultValue(0)> Public Shadows Property 最小値() As Integer
        Get
            Return 最小値の控え
        End Get
        Set(ByVal 値 As Integer)
            最小値の控え = 値
            ' The read below already clamps with the new minimum, so Text is rewritten only when
            ' that read still falls below it, as for a 既定値 under the new minimum.
            If 選択された整数値 < 値 Then
                選択された整数値 = 値
            End If
        End Set
    End Property
    Private 最小値の控え As Integer = 0

    <Category("カスタム"), Browsable(True), Description("選択できる最大の整数値を取得・設定します。"), DefaultValue(100)> Public Shadows Property 最大値() As Integer
        Get
            Return 最大値の控え
        End Get
        Set(ByVal 値 As Integer)
            最大値の控え = 値
            If 選択された整数値 > 値 Then
                選択された整数値 = 値
            End If
        End Set
    End Property
    Private 最大値の控え As Integer = 100

    Private Function 文字列から値へ(ByVal 文字列 As String) As Integer
        If IsNumeric(文字列) Then
            ' IsNumeric accepts decimal text, which is rounded rather than rejected. The text is
            ' read as a Double, so numeric text beyond Integer range is clamped too.
            Dim 解析後の値 As Double = 文字列
            If 解析後の値 < 最小値 Then
                解析後の値 = 最小値
            End If
            If 解析後の値 > 最大値 Then
                解析後の値 = 最大値
            End If
            ' CInt rounds halves to even, so "2.5" becomes 2 and "3.5" becomes 4.
            Return CInt(解析後の値)
        Else
            Return 既定値
        End If
    End Function

    Private Function 値から文字列へ(ByVal 値 As Integer) As String
        ' Plain implicit conversion, with no sign for positives: -7 gives "-7" and 7 gives "7".
        Return 値
    End Function

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        Me.Text = 値から文字列へ(文字列から値へ(Me.Text))
        MyBase.OnValidating(e)
    End Sub
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property 選択された整数値() As Integer
        Get
            Return 文字列から値へ(Me.Text)
        End Get
        Set(ByVal 新しい値 As Integer)
            Me.Text = 値から文字列へ(新しい値)
        End Set
    End Property

    Public Sub 既定値にする()
        Me.選択された整数値 = Me.既定値
    End Sub

End Class
