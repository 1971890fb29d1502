' Azuki IHighlighter that hands all parsing to a delegate given at construction. Both Highlight
' overloads widen the dirty range to the whole document, reset every character class to Normal,
' and then call the delegate over 0 to doc.Length.
Imports Sgry.Azuki.Highlighter

Partial Public Class CustomHighlighter
    Implements IHighlighter

#Region " public properties "

    ReadOnly Property CanUseHook() As Boolean Implements IHighlighter.CanUseHook
        Get
            Return False
        End Get
    End Property
#End Region

#Region " ctors "

    Delegate Sub 解析するデリゲート(ByVal doc As Sgry.Azuki.Document, ByVal 開始位置 As Integer, ByVal 終了位置 As Integer)
    Private 解析する As 解析するデリゲート
    ''' <param name="解析する">構文解析の実装</param>
    Sub New(ByVal 解析する As 解析するデリゲート)
        Me.解析する = 解析する
    End Sub
#End Region

#Region " IHighlighter implementations "

    Public Sub Highlight(ByVal doc As Sgry.Azuki.Document) Implements Sgry.Azuki.Highlighter.IHighlighter.Highlight
        Dim dirtyBegin As Integer = 0
        Dim dirtyEnd As Integer = doc.Length
        Call Highlight(doc, dirtyBegin, dirtyEnd)
    End Sub

    Public Sub Highlight(ByVal doc As Sgry.Azuki.Document, ByRef dirtyBegin As Integer, ByRef dirtyEnd As Integer) Implements Sgry.Azuki.Highlighter.IHighlighter.Highlight
        ' extend boundary
        dirtyBegin = 0
        dirtyEnd = doc.Length()

        ' foget old highlight
        For i As Integer = dirtyBegin To dirtyEnd - 1
            ' The reset keeps classes from an earlier parse from lingering on characters the
            ' delegate does not classify.
            doc.SetCharClass(i, Sgry.Azuki.CharClass.Normal)
        Next i

        解析する(doc, dirtyBegin, dirtyEnd)
    End Sub
#End Region

End Class
