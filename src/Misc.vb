' Scales pixel sizes from a 96-dpi baseline to the resolution held in 解像度. The X methods use its
' Width and the Y methods use its Height. When it is unset or equal to 96, values are returned
' unchanged.
Imports System.Drawing

Public Class Misc
    Public Shared 解像度 As SizeF? = Nothing
    Public Shared Function ScaleX(ByVal Width As Integer) As Integer
        If Not 解像度.HasValue Then Return Width
        Dim dpi As Single = 解像度.Value.Width
        If dpi = 96 Then Return Width
        ' At 144 dpi a width of 100 becomes 100*144/96 = 150. CInt rounds to the nearest integer
        ' with halves to even, so a width of 5 at 120 dpi (6.25) becomes 6.
        Return CInt(Width * dpi / 96)
    End Function
    Public Shared Function ScaleY(ByVal Height As Integer) As Integer
        If Not 解像度.HasValue Then Return Height
        Dim dpi As Single = 解像度.Value.Height
        If dpi = 96 Then Return Height
        Return CInt(Height * dpi / 96)
    End Function
    Public Shared Function ScaleXF(ByVal Width As Single) As Single
        If Not 解像度.HasValue Then Return Width
        Dim dpi As Single = 解像度.Value.Width
        If dpi = 96 Then Return Width
        Return Width * dpi / 96
    End Function
    Public Shared Function ScaleYF(ByVal Height As Single) As Single
        If Not 解像度.HasValue Then Return Height
        Dim dpi As Single = 解像度.Value.Height
        If dpi = 96 Then Return Height
        Return Height * dpi / 96
    End Function
End Class
