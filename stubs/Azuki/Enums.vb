' Stand-in for the small enums of Sgry.Azuki (Azuki text editor library) that the program names:
' ViewType, DrawingOption, LineStyle and MouseCursor.

Namespace Sgry.Azuki

    ''' <summary>How the view lays out lines. WrappedProportional wraps lines at the view width.</summary>
    Public Enum ViewType
        Proportional = 0
        WrappedProportional
    End Enum

    ''' <summary>
    ''' Drawing switches as a bit set. The program only stores a number here (830) and sets the
    ''' View.Draws* switches afterwards, so no bit is named.
    ''' </summary>
    <Flags()>
    Public Enum DrawingOption
        None = 0
    End Enum

    ''' <summary>Line style of an underline decoration.</summary>
    Public Enum LineStyle
        None = 0
    End Enum

    ''' <summary>Mouse cursor shown over a marked character. Without one the I-beam is shown.</summary>
    Public Enum MouseCursor
        Hand = 1
    End Enum

End Namespace
