' Stand-in for Hscl.PrintPreviewControl (print preview control of the Hscl library). The
' framework's System.Windows.Forms.PrintPreviewControl has every member the print dialog uses
' (Document, StartPage with its clamp to the existing pages, UseAntiAlias, InvalidatePreview), so
' the stand-in adds nothing to it.

Namespace Hscl

    Public Class PrintPreviewControl
        Inherits System.Windows.Forms.PrintPreviewControl
    End Class

End Namespace
