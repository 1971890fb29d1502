' Stand-in for the text decorations of Sgry.Azuki (Azuki text editor library): how a marking is
' drawn. The stand-in control does not draw them; the view's colour scheme only keeps them.

Namespace Sgry.Azuki

    Public MustInherit Class TextDecoration
    End Class

    Public Class OutlineTextDecoration
        Inherits TextDecoration

        Friend ReadOnly LineColor As Color

        Public Sub New(ByVal lineColor As Color)
            Me.LineColor = lineColor
        End Sub
    End Class

    Public Class UnderlineTextDecoration
        Inherits TextDecoration

        Friend ReadOnly LineStyle As LineStyle
        Friend ReadOnly LineColor As Color

        Public Sub New(ByVal lineStyle As LineStyle, ByVal lineColor As Color)
            Me.LineStyle = lineStyle
            Me.LineColor = lineColor
        End Sub
    End Class

End Namespace
