' Defines a fixed set of seven grade levels, six elementary years plus the common-use kanji list,
' each with a full and a short display name. 学年の列挙 returns them in order and インデックス gives a
' grade's position in that order.
Namespace 分析
Public Class 学年クラス

    Public Shared 小1 As New 学年クラス("小学1年", "小1")
    Public Shared 小2 As New 学年クラス("小学2年", "小2")
    Public Shared 小3 As New 学年クラス("小学3年", "小3")
    Public Shared 小4 As New 学年クラス("小学4年", "小4")
    Public Shared 小5 As New 学年クラス("小学5年", "小5")
    Public Shared 小6 As New 学年クラス("小学6年", "小6")
    Public Shared 常用 As New 学年クラス("常用漢字", "常用")

    Public Shared ReadOnly Property 学年の列挙() As 学年クラス()
        Get
            ' A new array is built on every call, so callers cannot reorder the shared list.
            Return {小1, 小2, 小3, 小4, 小5, 小6, 常用}
        End Get
    End Property

    Public 表示名 As String
    Public 短い表示名 As String

    Public Sub New(ByVal 表示名 As String, ByVal 短い表示名 As String)
        Me.表示名 = 表示名
        Me.短い表示名 = 短い表示名
    End Sub

    ''' <summary>
    ''' Matches by reference, so 小3 gives 2, while a separately constructed instance with the same
    ''' names throws.
    ''' </summary>
    ReadOnly Property インデックス() As Integer
        Get
            Dim 位置 As Integer = 0
            For Each 学年 In 学年の列挙
                If 学年 Is Me Then
                    Return 位置
                End If
                位置 += 1
            Next
            Throw New Exception(表示名 + "が列挙に含まれていません。")
        End Get
    End Property

End Class
End Namespace
