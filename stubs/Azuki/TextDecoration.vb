' Stand-in for the text decorations of Sgry.Azuki (Azuki text editor library): how a marking is
' drawn. The stand-in control does not draw them, so they carry nothing.

Namespace Sgry.Azuki

    Public MustInherit Class TextDecoration
    End Class

    Public Class OutlineTextDecoration
        Inherits TextDecoration

        Public Sub New(ByVal lineColor As Color)
        End Sub
    End Class

    Public Class UnderlineTextDecoration
        Inherits TextDecoration

        Public Sub New(ByVal lineStyle As LineStyle, ByVal lineColor As Color)
        End Sub
    End Class

End Namespace
