Imports System.Text.RegularExpressions
Imports Sgry.Azuki

Namespace 文書

    ''' <summary>
    ''' 編集モード (構文の色分け、コメントの記号、オートインデント) の定義を表します。
    ''' 各モードは一つの共有インスタンスとして配られ、呼び出し側は Is で比べます。
    ''' </summary>
    Public MustInherit Class 編集モードクラス

        '表示名
        Public 表示名 As String
        'オートインデント時の処理 (Nothing は処理なし)
        Public オートインデント As AutoIndentHook
        '関連する拡張子 (ドット付き)
        Public 拡張子の列挙 As String()
        'コメントにするときに挿入する記号: 行頭の記号、または囲む記号の組
        Public 先頭記号, 開始記号, 終了記号 As String
        'コメントを検出する正規表現: 行コメントの始まり、ブロックコメントの始まりと終わり
        Public 先頭の検出, 開始の検出, 終了の検出 As String

        Public ReadOnly ハイライター As Sgry.Azuki.Highlighter.IHighlighter

        Protected Sub New()
            ' The delegate dispatches to the subclass's 解析する, so one highlighter serves every
            ' document in this mode.
            ハイライター = New CustomHighlighter(AddressOf 解析する)
        End Sub

        ''' <summary>
        ''' 文書全体を色分けします。終了位置は含みません。
        ''' </summary>
        Protected MustOverride Sub 解析する(doc As Document, 開始位置 As Integer, 終了位置 As Integer)

#Region "色分けの補助"

        Protected Shared Sub 適用する(doc As Document, c As Capture, k As CharClass)
            適用する(doc, c.Index, c.Index + c.Length, k)
        End Sub

        ''' <summary>
        ''' begin から end の手前までの文字に k を設定します。
        ''' </summary>
        Protected Shared Sub 適用する(doc As Document, begin As Integer, [end] As Integer, k As CharClass)
            For i As Integer = begin To [end] - 1
                doc.SetCharClass(i, k)
            Next
        End Sub

        ''' <summary>
        ''' 先頭の検出から行末まで、および開始の検出から終了の検出までを CharClass.Comment にします。
        ''' 閉じられていないブロックコメントは範囲の終わりまで続きます。
        ''' </summary>
        Protected Sub コメントを解析する(doc As Document, 開始位置 As Integer, 終了位置 As Integer)
            Dim パターンたち As New List(Of String)
            ' The block pattern comes first and adds no capturing group of its own, so a
            ' back-reference in 終了の検出 (\1 in the Lua mode) refers to 開始の検出's first group.
            If 開始の検出 IsNot Nothing AndAlso 終了の検出 IsNot Nothing Then
                パターンたち.Add("(?:" & 開始の検出 & ")(?s:.*?)(?:(?:" & 終了の検出 & ")|\z)")
            End If
            If 先頭の検出 IsNot Nothing Then
                パターンたち.Add("(?:" & 先頭の検出 & ")[^\r\n]*")
            End If
            If パターンたち.Count = 0 Then
                Exit Sub
            End If

            ' One scan from left to right, so a marker inside an earlier comment starts nothing.
            Dim コメント As New Regex(String.Join("|", パターンたち))
            Dim 一致 As Match = コメント.Match(doc.Text, 開始位置, 終了位置 - 開始位置)
            While 一致.Success
                適用する(doc, 一致, CharClass.Comment)
                一致 = 一致.NextMatch()
            End While
        End Sub
#End Region

#Region "コメントにする、コメントを解除する"

        Public ReadOnly Property コメント可能か() As Boolean
            Get
                Return 先頭記号 IsNot Nothing OrElse (開始記号 IsNot Nothing AndAlso 終了記号 IsNot Nothing)
            End Get
        End Property

        ''' <summary>
        ''' 選択された各行の行頭に先頭記号を挿入します。先頭記号がなければ、選択された行全体を開始記号と
        ''' 終了記号で囲みます。その後、それらの行を選択します。
        ''' </summary>
        Public Sub コメントにする(doc As Document)
            If Not コメント可能か Then
                Exit Sub
            End If
            Dim 行頭 As Integer, 行末 As Integer
            選択された行の範囲を取得する(doc, 行頭, 行末)
            Dim 元の文字列 As String = doc.GetTextInRange(行頭, 行末)
            Dim 新しい文字列 As String
            If 先頭記号 IsNot Nothing Then
                新しい文字列 = 先頭記号 & Regex.Replace(元の文字列, "\r\n|\r|\n", Function(m As Match) m.Value & 先頭記号)
            Else
                新しい文字列 = 開始記号 & 元の文字列 & 終了記号
            End If
            置換して選択する(doc, 新しい文字列, 行頭, 行末)
        End Sub

        ''' <summary>
        ''' コメントにするの逆: 選択された各行の (空白に続く) 先頭記号を一つ取り除きます。
        ''' 先頭記号がなければ、選択された行を囲む開始記号と終了記号を取り除きます。
        ''' </summary>
        Public Sub コメントを解除する(doc As Document)
            If Not コメント可能か Then
                Exit Sub
            End If
            Dim 行頭 As Integer, 行末 As Integer
            選択された行の範囲を取得する(doc, 行頭, 行末)
            Dim 元の文字列 As String = doc.GetTextInRange(行頭, 行末)
            Dim 新しい文字列 As String
            If 先頭記号 IsNot Nothing Then
                ' The capturing group keeps the line breaks in the array, at the odd indices.
                Dim 部分 As String() = Regex.Split(元の文字列, "(\r\n|\r|\n)")
                For i As Integer = 0 To 部分.Length - 1 Step 2
                    Dim 行 As String = 部分(i)
                    Dim 字下げ As Integer = 行.Length - 行.TrimStart(" "c, ControlChars.Tab, "　"c).Length
                    If String.CompareOrdinal(行, 字下げ, 先頭記号, 0, 先頭記号.Length) = 0 Then
                        部分(i) = 行.Remove(字下げ, 先頭記号.Length)
                    End If
                Next
                新しい文字列 = String.Concat(部分)
            Else
                Dim 中身 As String = 元の文字列.Trim()
                If 中身.Length < 開始記号.Length + 終了記号.Length OrElse
                   Not 中身.StartsWith(開始記号, StringComparison.Ordinal) OrElse
                   Not 中身.EndsWith(終了記号, StringComparison.Ordinal) Then
                    Exit Sub
                End If
                Dim 開始 As Integer = 元の文字列.IndexOf(開始記号, StringComparison.Ordinal)
                Dim 終了 As Integer = 元の文字列.LastIndexOf(終了記号, StringComparison.Ordinal)
                新しい文字列 = 元の文字列.Substring(0, 開始) &
                    元の文字列.Substring(開始 + 開始記号.Length, 終了 - 開始 - 開始記号.Length) &
                    元の文字列.Substring(終了 + 終了記号.Length)
            End If
            If 新しい文字列 <> 元の文字列 Then
                置換して選択する(doc, 新しい文字列, 行頭, 行末)
            End If
        End Sub

        ''' <summary>
        ''' 選択範囲が掛かっている行の、最初の行頭から最後の行末 (改行を含まない) までを求めます。
        ''' 行頭で終わる選択は、その行を含みません。
        ''' </summary>
        Private Shared Sub 選択された行の範囲を取得する(doc As Document, ByRef 行頭 As Integer, ByRef 行末 As Integer)
            Dim text As String = doc.Text
            Dim 改行文字 As Char() = {ControlChars.Cr, ControlChars.Lf}
            Dim 選択開始位置 As Integer, 選択終了位置 As Integer
            doc.GetSelection(選択開始位置, 選択終了位置)

            行頭 = If(選択開始位置 = 0, 0, text.LastIndexOfAny(改行文字, 選択開始位置 - 1) + 1)
            If 選択終了位置 > 選択開始位置 AndAlso Array.IndexOf(改行文字, text(選択終了位置 - 1)) >= 0 Then
                ' The line the selection ends on is left out; its preceding break is one or two
                ' characters long.
                行末 = 選択終了位置 - 1
                If text(行末) = ControlChars.Lf AndAlso 行末 > 0 AndAlso text(行末 - 1) = ControlChars.Cr Then
                    行末 -= 1
                End If
            Else
                行末 = text.IndexOfAny(改行文字, 選択終了位置)
                If 行末 < 0 Then
                    行末 = text.Length
                End If
            End If
        End Sub

        Private Shared Sub 置換して選択する(doc As Document, 新しい文字列 As String, 行頭 As Integer, 行末 As Integer)
            ' One Replace, so one undo step restores the lines.
            doc.Replace(新しい文字列, 行頭, 行末)
            doc.SetSelection(行頭, 行頭 + 新しい文字列.Length)
        End Sub
#End Region

#Region "編集モードの列挙"

        Public Shared Plain As New Plain編集クラス
        Public Shared Mail As New Mail編集クラス
        Public Shared Markdown As New Markdown編集クラス
        Public Shared LaTeX As New LaTeX編集クラス
        Public Shared LaTeXLog As New LaTeXLog編集クラス
        Public Shared TeXConfig As New TeXConfig編集クラス
        Public Shared tfm As New tfm編集クラス
        Public Shared JavaScript As New JavaScript編集クラス
        Public Shared Julia As New Julia編集クラス
        Public Shared Lua As New Lua編集クラス
        Public Shared Perl As New Perl編集クラス
        Public Shared Python As New Python編集クラス
        Public Shared Ruby As New Ruby編集クラス
        Public Shared INI As New INI編集クラス
        Public Shared JSON As New JSON編集クラス
        Public Shared XML As New XML編集クラス
        Public Shared YAMAHA As New YAMAHA編集クラス

        ''' <summary>
        ''' The menu follows this order: plain text, mail and Markdown, the TeX family, programming
        ''' languages, then data and settings files.
        ''' </summary>
        Private Shared ReadOnly Property 編集モードの列挙() As 編集モードクラス()
            Get
                Return New 編集モードクラス() {Plain, Mail, Markdown, LaTeX, LaTeXLog, TeXConfig, tfm,
                    JavaScript, Julia, Lua, Perl, Python, Ruby, INI, JSON, XML, YAMAHA}
            End Get
        End Property

        Public Shared ReadOnly Property 既定の編集モード() As 編集モードクラス
            Get
                Return Plain
            End Get
        End Property

        Public Shared Function アイテムを作成する() As List(Of 編集モードアイテム)
            Dim 選択アイテムのリスト As New List(Of 編集モードアイテム)
            For Each 編集モード As 編集モードクラス In 編集モードの列挙
                Dim 選択アイテム As New 編集モードアイテム
                選択アイテム.編集モード = 編集モード
                選択アイテムのリスト.Add(選択アイテム)
            Next
            Return 選択アイテムのリスト
        End Function

        ''' <summary>
        ''' ファイル名 (フルパスでもよい) の拡張子から編集モードを判定します。
        ''' </summary>
        Public Shared Function 判定する(ByVal ファイル名 As String) As 編集モードクラス
            Dim 拡張子 As String = System.IO.Path.GetExtension(ファイル名).ToLower()
            For Each 編集モード As 編集モードクラス In 編集モードの列挙
                For Each x As String In 編集モード.拡張子の列挙
                    If x.ToLower() = 拡張子 Then
                        Return 編集モード
                    End If
                Next
            Next
            ' A missing or unknown extension gets the plain mode.
            Return 既定の編集モード
        End Function
#End Region

    End Class
End Namespace
