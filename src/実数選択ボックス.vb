' A CustomComboBox holding a real number as its text, with the same parse, clamp and format
' conversions as 実数入力ボックス behind 選択された実数値. Changing 最小値 or 最大値 may rewrite Text toward the new
' bound, and validation normalizes Text before the base Validating handlers run. Writes go through
' the prompt-aware Text setter, and since formatted text is never empty, each write also hides any
' prompt.
Imports System.ComponentModel

Public Class 実数選択ボックス : Inherits CustomComboBox

    <Category("カスタム"), Browsable(True), Description("初期状態およびテキストが無効なときに自動的に入力される値です。"), DefaultValue(0)> Public Property 既定値() As Double
        Get
            Return 既定値の控え
        End Get
        Set(ByVal 値 As Double)
            既定値の控え = 値
        End Set
    End Property
    Private 既定値の控え As Double = 0

    <Category("カスタム"), Browsable(True), Description("選択できる最小の実数値を取得・設定します。"), DefaultValue(0)> Public Shadows Property 最小値() As Double
        Get
            Return 最小値の控え
        End Get
        Set(ByVal 値 As Double)
            最小値の控え = 値
            ' The field is stored first, so the read below already clamps with the new minimum;
            ' Text is rewritten only when the read value still falls below it, as when unparsable
            ' text yields a 既定値 under the new minimum.
            If 選択された実数値 < 値 Then
                選択された実数値 = 値
            End If
        End Set
    End Property
    Private 最小値の控え As Double = 0

    <Category("カスタム"), Browsable(True), Description("選択できる最大の実数値を取得・設定します。"), DefaultValue(100)> Public Shadows Property 最大値() As Double
        Get
            Return 最大値の控え
        End Get
        Set(ByVal 値 As Double)
            最大値の控え = 値
            ' Mirrors the minimum setter: the read already clamps with the new maximum, so only an
            ' out-of-range 既定値 triggers a rewrite.
            If 選択された実数値 > 値 Then
                選択された実数値 = 値
            End If
        End Set
    End Property
    Private 最大値の控え As Double = 100

    <Category("カスタム"), Browsable(True), Description("小数の深さを取得・設定します。"), DefaultValue(2)> Public Property 小数の深さ() As Integer
        Get
            Return 小数の深さの控え
        End Get
        Set(ByVal 値 As Integer)
            小数の深さの控え = 値
        End Set
    End Property
    Private 小数の深さの控え As Integer = 2

    '文字列→値、値→文字列変換
    Private Function 文字列から値へ(ByVal 文字列 As String) As Double
        Dim 解析後の値 As Double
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
        ' With depth 1, 7.0 gives "7" and 7.46 gives "7.5".
        Return 値.ToString("0." & New String("#"c, 小数の深さの控え)) '小数の深さに合わせて文字列表現
    End Function

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        Me.Text = 値から文字列へ(文字列から値へ(Me.Text))
        MyBase.OnValidating(e)
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property 選択された実数値() As Double
        Get
            Return 文字列から値へ(Me.Text)
        End Get
        Set(ByVal 新しい値 As Double)
            Me.Text = 値から文字列へ(新しい値)
        End Set
    End Property

    Public Sub 既定値にする()
        Me.選択された実数値 = Me.既定値
    End Sub

End Class
