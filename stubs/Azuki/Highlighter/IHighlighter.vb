' Stand-in for Sgry.Azuki.Highlighter.IHighlighter (Azuki text editor library): what a Document
' runs to assign a CharClass to each character.

Namespace Sgry.Azuki.Highlighter

    Public Interface IHighlighter
        ''' <summary>Whether the highlighter uses hooks; the document ignores it.</summary>
        ReadOnly Property CanUseHook() As Boolean

        ''' <summary>Highlights the whole document.</summary>
        Sub Highlight(ByVal doc As Document)

        ''' <summary>
        ''' Highlights at least dirtyBegin..dirtyEnd (end exclusive) and writes back the range it
        ''' actually highlighted.
        ''' </summary>
        Sub Highlight(ByVal doc As Document, ByRef dirtyBegin As Integer, ByRef dirtyEnd As Integer)
    End Interface

End Namespace
