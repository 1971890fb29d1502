' Defines the three line-break kinds as shared instances, turns them into menu items, picks the
' default from settings and detects which kind a text uses; the selection buttons compare these
' instances with Is, so a separately built object with the same strings would match nothing.
Namespace 文書
    Public Class 改行コードクラス
        Public Shared CRLF As New 改行コードクラス("CR+LF", vbCrLf)
        Public Shared CR As New 改行コードクラス("CR", vbCr)
        Public Shared LF As New 改行コードクラス("LF", vbLf)

        ''' <summary>
        ''' A new array is returned on each call, always in the order CR+LF, CR, LF.
        ''' </summary>
        Public Shared ReadOnly Property 改行コードの列挙() As 改行コードクラス()
            Get
                Return New 改行コードクラス() {CRLF, CR, LF}
            End Get
        End Property
        ''' <summary>
        ''' Matches the configured name case-insensitively against the display names and falls back
        ''' to CR+LF when nothing matches.
        ''' </summary>
        Public Shared ReadOnly Property 既定の改行コード() As 改行コードクラス
            Get
                For Each 改行コード As 改行コードクラス In 改行コードの列挙
                    If 改行コード.表示名.ToLower = 設定クラス.データ.既定の改行コード.ToLower Then
                        Return 改行コード
                    End If
                Next
                Return CRLF
            End Get
        End Property

        Public Shared Function アイテムを作成する() As List(Of 改行コードアイテム)
            Dim 選択アイテムのリスト As New List(Of 改行コードアイテム)
            For Each 改行コード As 改行コードクラス In 改行コードの列挙
                Dim 選択アイテム As New 改行コードアイテム
                選択アイテム.改行コード = 改行コード
                選択アイテム.Text = 改行コード.表示名
                選択アイテムのリスト.Add(選択アイテム)
            Next
            Return 選択アイテムのリスト
        End Function

        Public Shared Function 判定する(ByVal テキスト As String) As 改行コードクラス
            ' \r\n is listed first so a CR+LF pair is not taken as a lone CR; only the first break
            ' decides, e.g. "a\r\nb\nc" gives CR+LF, and text without any break gets the default.
            Dim reg As New System.Text.RegularExpressions.Regex("\r\n|\r|\n")
            Dim m As System.Text.RegularExpressions.Match = reg.Match(テキスト)
            If m.Success Then
                For Each 改行コード As 改行コードクラス In 改行コードの列挙
                    If 改行コード.改行文字列 = m.Value Then
                        Return 改行コード
                    End If
                Next
            End If
            Return 既定の改行コード
        End Function


        Public 表示名, 改行文字列 As String
        Public Sub New(ByVal 表示名 As String, ByVal 改行文字列 As String)
            Me.表示名 = 表示名
            Me.改行文字列 = 改行文字列
        End Sub
    End Class
End Namespace
