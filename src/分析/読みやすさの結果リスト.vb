Namespace 分析
''' <summary>
''' Shows figures of a text's readability, each beside a guide value. Sentences end at 。．and line
''' breaks, punctuation is 、，。．and line breaks, paragraphs end at line breaks. White space,
''' line breaks included, is not counted; the ending marks themselves are not part of the lengths.
''' </summary>
Public Class 読みやすさの結果リスト
    Inherits CustomListView

    Private Enum 文字の種類
        空白
        漢字
        ひらがな
        カタカナ
        英数文字
        その他
    End Enum

    ' 読みやすさの結果リストを初期化して，使用できる状態にする
    Public Sub 初期化する()
        Items.Clear()
        Columns.Clear()
        列を追加する("項目", 125, HorizontalAlignment.Left)
        列を追加する("結果", 75, HorizontalAlignment.Right)
        列を追加する("適正値", 62, HorizontalAlignment.Right)
    End Sub

    ' 読みやすさを評価して，結果を表示する
    Public Sub 更新する(ByVal テキスト As String)

        ' 改行コードを LF にそろえる
        Dim 文字列 As String = テキスト.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)

        ' 種類ごとに文字数を数える
        Dim 個数(文字の種類.その他) As Integer
        For i As Integer = 0 To 文字列.Length - 1
            ' A surrogate pair is one character, counted at its high half.
            If Char.IsLowSurrogate(文字列(i)) Then Continue For
            個数(種類(文字列(i))) += 1
        Next
        Dim 漢字数 As Integer = 個数(文字の種類.漢字)
        Dim 和文字数 As Integer = 漢字数 + 個数(文字の種類.ひらがな) + 個数(文字の種類.カタカナ)
        Dim 総文字数 As Integer = 個数.Sum() - 個数(文字の種類.空白)

        ' 文，段落，句読点で区切られた部分の長さ
        Dim 文の長さ() As Integer = 長さの配列(文字列, "。", "．", vbLf)
        Dim 段落の長さ() As Integer = 長さの配列(文字列, vbLf)
        Dim 句読点の間の長さ() As Integer = 長さの配列(文字列, "、", "，", "。", "．", vbLf)

        BeginUpdate()
        Items.Clear()
        行を追加する("文字数", 総文字数 & "字", "－")
        行を追加する("　和文字", 個数の文字列(和文字数, 総文字数), "－")
        行を追加する("　　漢字", 個数の文字列(漢字数, 総文字数), "－")
        行を追加する("　　ひらがな", 個数の文字列(個数(文字の種類.ひらがな), 総文字数), "－")
        行を追加する("　　カタカナ", 個数の文字列(個数(文字の種類.カタカナ), 総文字数), "－")
        行を追加する("　英数文字", 個数の文字列(個数(文字の種類.英数文字), 総文字数), "－")
        行を追加する("　その他の文字", 個数の文字列(個数(文字の種類.その他), 総文字数), "－")
        行を追加する("和文字中の漢字の割合", 割合の文字列(漢字数, 和文字数), "20～30%")
        行を追加する("文の数", 文の長さ.Length & "文", "－")
        行を追加する("文の平均の長さ", 平均の文字列(文の長さ), "50字以下")
        行を追加する("最も長い文の長さ", If(文の長さ.Length = 0, "－", 文の長さ.Max() & "字"), "100字以下")
        行を追加する("段落の数", 段落の長さ.Length & "段落", "－")
        行を追加する("段落の平均の長さ", 平均の文字列(段落の長さ), "200字以下")
        行を追加する("句読点あたりの文字数", 平均の文字列(句読点の間の長さ), "20字以下")
        EndUpdate()

    End Sub

    Private Sub 行を追加する(ByVal 項目 As String, ByVal 結果 As String, ByVal 適正値 As String)
        アイテムを追加する(New CustomListViewItem(項目, 結果, 適正値))
    End Sub

    ''' <summary>
    ''' Splits the text at the given marks and returns the length of every part that has a counted
    ''' character, so blank lines and runs of marks make no part.
    ''' </summary>
    Private Shared Function 長さの配列(ByVal 文字列 As String, ByVal ParamArray 区切り() As String) As Integer()
        Return 文字列.Split(区切り, StringSplitOptions.RemoveEmptyEntries).Select(Function(部分) 文字数(部分)).Where(Function(長さ) 長さ > 0).ToArray()
    End Function

    Private Shared Function 文字数(ByVal 文字列 As String) As Integer
        Return 文字列.Count(Function(文字) Not Char.IsLowSurrogate(文字) AndAlso 種類(文字) <> 文字の種類.空白)
    End Function

    Private Shared Function 個数の文字列(ByVal 個数 As Integer, ByVal 全体 As Integer) As String
        Return 個数 & "字 (" & 割合の文字列(個数, 全体) & ")"
    End Function

    Private Shared Function 割合の文字列(ByVal 個数 As Integer, ByVal 全体 As Integer) As String
        If 全体 = 0 Then Return "－"
        Return (個数 * 100.0 / 全体).ToString("0.0") & "%"
    End Function

    Private Shared Function 平均の文字列(ByVal 長さ() As Integer) As String
        If 長さ.Length = 0 Then Return "－"
        Return 長さ.Average().ToString("0.0") & "字"
    End Function

    ''' <summary>
    ''' 和文字 are kanji (with 々), hiragana and katakana (full and half width, with ー); 英数文字
    ''' are Latin letters and digits, half or full width. A high surrogate stands for its pair and
    ''' is a kanji in planes 2 and 3.
    ''' </summary>
    Private Shared Function 種類(ByVal 文字 As Char) As 文字の種類
        Dim コード As Integer = AscW(文字)
        If Char.IsWhiteSpace(文字) Then
            Return 文字の種類.空白
        ElseIf (コード >= &H3400 AndAlso コード <= &H4DBF) OrElse (コード >= &H4E00 AndAlso コード <= &H9FFF) OrElse
               (コード >= &HF900 AndAlso コード <= &HFAFF) OrElse (コード >= &HD840 AndAlso コード <= &HD8BF) OrElse コード = &H3005 Then
            Return 文字の種類.漢字
        ElseIf コード >= &H3041 AndAlso コード <= &H309F Then
            Return 文字の種類.ひらがな
        ElseIf (コード >= &H30A1 AndAlso コード <= &H30FA) OrElse (コード >= &H30FC AndAlso コード <= &H30FF) OrElse
               (コード >= &H31F0 AndAlso コード <= &H31FF) OrElse (コード >= &HFF66 AndAlso コード <= &HFF9F) Then
            Return 文字の種類.カタカナ
        ElseIf (文字 >= "0"c AndAlso 文字 <= "9"c) OrElse (文字 >= "A"c AndAlso 文字 <= "Z"c) OrElse (文字 >= "a"c AndAlso 文字 <= "z"c) OrElse
               (文字 >= "０"c AndAlso 文字 <= "９"c) OrElse (文字 >= "Ａ"c AndAlso 文字 <= "Ｚ"c) OrElse (文字 >= "ａ"c AndAlso 文字 <= "ｚ"c) Then
            Return 文字の種類.英数文字
        Else
            Return 文字の種類.その他
        End If
    End Function

End Class
End Namespace
