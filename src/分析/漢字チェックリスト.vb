Namespace 分析
''' <summary>
''' Lists the kanji of a text that are outside the chosen grade, one row per kanji with its grade
''' and count, in order of first appearance. Double-clicking a row asks for that kanji to be found.
''' </summary>
Public Class 漢字チェックリスト
    Inherits CustomListView

    Public Event 漢字の検索を要求された(ByVal 漢字 As String)

    ' 漢字チェックリストを初期化して，使用できる状態にする
    Public Sub 初期化する()
        Items.Clear()
        Columns.Clear()
        列を追加する("漢字", 70, HorizontalAlignment.Left)
        列を追加する("学年", 90, HorizontalAlignment.Left)
        列を追加する("個数", 70, HorizontalAlignment.Right)
        ' 漢字チェックアイテム shows the icon "項目.png".
        SmallImageList = 画像クラス.画像集16x16
    End Sub

    ''' <summary>
    ''' Kanji of the text taught after 学年, or in no grade at all, are listed; the rest are
    ''' allowed. The user's lists are read, or the defaults when there are none.
    ''' </summary>
    ''' <returns>範囲外の漢字を一つずつ並べた文字列</returns>
    Public Function 更新する(ByVal テキスト As String, ByVal 学年 As 学年クラス) As String

        ' 漢字データを読み込む
        Dim 漢字データ As New 漢字データクラス
        If Not 漢字データ.ロードする Then
            If Not 漢字データ.既定値をロードする Then
                Throw New Exception("漢字データファイルが見つかりません。")
            End If
        End If

        ' 漢字ごとの学年を調べる辞書を作る（先の学年が優先）
        Dim 学年の辞書 As New Dictionary(Of String, 学年クラス)
        For Each 一つの学年 In 学年クラス.学年の列挙
            For Each 漢字 In 文字に分ける(漢字データ(一つの学年))
                If Not 学年の辞書.ContainsKey(漢字) Then 学年の辞書.Add(漢字, 一つの学年)
            Next
        Next

        ' 範囲外の漢字を数える
        Dim アイテムの辞書 As New Dictionary(Of String, 漢字チェックアイテム)
        Dim 範囲外の漢字 As New System.Text.StringBuilder
        For Each 文字 In 文字に分ける(テキスト)
            If Not 漢字か(文字) Then Continue For
            Dim 文字の学年 As 学年クラス = Nothing
            If 学年の辞書.TryGetValue(文字, 文字の学年) AndAlso 文字の学年.インデックス <= 学年.インデックス Then Continue For
            Dim アイテム As 漢字チェックアイテム = Nothing
            If アイテムの辞書.TryGetValue(文字, アイテム) Then
                アイテム.個数を増やす()
            Else
                アイテムの辞書.Add(文字, New 漢字チェックアイテム(文字, 文字の学年))
                範囲外の漢字.Append(文字)
            End If
        Next

        ' 結果を表示する
        BeginUpdate()
        Items.Clear()
        For Each アイテム In アイテムの辞書.Values
            If アイテム.学年 Is Nothing Then
                アイテム(1) = "表外"
            Else
                アイテム(1) = アイテム.学年.表示名
            End If
            アイテム(2) = アイテム.個数.ToString()
            アイテムを追加する(アイテム)
        Next
        EndUpdate()

        Return 範囲外の漢字.ToString()

    End Function

    ' 項目がダブルクリックされたとき
    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        MyBase.OnDoubleClick(e)
        If SelectedItems.Count > 0 Then
            RaiseEvent 漢字の検索を要求された(DirectCast(SelectedItems(0), 漢字チェックアイテム).漢字)
        End If
    End Sub

    ''' <summary>
    ''' Splits a text into characters, keeping a surrogate pair (such as 𠮟) as one.
    ''' </summary>
    Private Shared Iterator Function 文字に分ける(ByVal テキスト As String) As IEnumerable(Of String)
        Dim i As Integer = 0
        Do While i < テキスト.Length
            Dim 長さ As Integer = If(Char.IsSurrogatePair(テキスト, i), 2, 1)
            Yield テキスト.Substring(i, 長さ)
            i += 長さ
        Loop
    End Function

    ''' <summary>
    ''' CJK unified ideographs, extension A, the compatibility ideographs and the supplementary
    ''' planes' ideographs.
    ''' </summary>
    Private Shared Function 漢字か(ByVal 文字 As String) As Boolean
        ' A lone surrogate is no character.
        If Char.IsSurrogate(文字, 0) AndAlso 文字.Length = 1 Then Return False
        Dim コード As Integer = Char.ConvertToUtf32(文字, 0)
        Return (コード >= &H3400 AndAlso コード <= &H4DBF) OrElse (コード >= &H4E00 AndAlso コード <= &H9FFF) OrElse
               (コード >= &HF900 AndAlso コード <= &HFAFF) OrElse (コード >= &H20000 AndAlso コード <= &H3FFFF)
    End Function

End Class

' The count of 漢字チェックアイテム has a private setter; the list raises it once per further
' occurrence.
Partial Class 漢字チェックアイテム

    Friend Sub 個数を増やす()
        個数 += 1
    End Sub

End Class
End Namespace
