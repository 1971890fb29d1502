''' <summary>
''' Lays out two groups of status items: left ones padded from the left, with the last one springing
''' to fill the free width, and right ones padded from the right, with the final item given extra
''' right margin.
''' </summary>
Public Class ステータスバー

    Sub 追加する(ByVal 左のアイテム() As ToolStripItem, ByVal 右のアイテム() As ToolStripItem)
        For Each アイテム In 左のアイテム
            アイテム.Margin = New Padding(5, 3, 0, 2)
        Next
        ' Both arrays need at least one item, since Last throws on an empty array.
        If TypeOf (左のアイテム.Last) Is ToolStripStatusLabel Then
            DirectCast(左のアイテム.Last, ToolStripStatusLabel).Spring = True
        End If
        左のアイテム.Last.TextAlign = ContentAlignment.MiddleLeft

        For Each アイテム In 右のアイテム
            アイテム.Margin = New Padding(0, 3, 5, 2)
        Next
        右のアイテム.Last.Margin = New Padding(0, 3, 8, 2)

        Items.AddRange(左のアイテム)
        Items.AddRange(右のアイテム)
    End Sub

End Class
