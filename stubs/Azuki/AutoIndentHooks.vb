' Stand-in for Sgry.Azuki.AutoIndentHook and Sgry.Azuki.AutoIndentHooks (Azuki text editor
' library): what the control runs when Enter is pressed, to start the new line indented.

Namespace Sgry.Azuki

    ''' <summary>
    ''' Replaces the selection of doc with a line break (doc.EolCode) and the indentation of the new
    ''' line.
    ''' </summary>
    Public Delegate Sub AutoIndentHook(ByVal doc As Document)

    Public Class AutoIndentHooks
        ''' <summary>The new line copies the leading white space of the line the caret is on.</summary>
        Public Shared ReadOnly GenericHook As AutoIndentHook = Sub(doc) InsertLineBreak(doc, Nothing)

        ''' <summary>Like GenericHook, with one more tab after a line ending with '{'.</summary>
        Public Shared ReadOnly CHook As AutoIndentHook = Sub(doc) InsertLineBreak(doc, "{"c)

        ''' <summary>Like GenericHook, with one more tab after a line ending with ':'.</summary>
        Public Shared ReadOnly PythonHook As AutoIndentHook = Sub(doc) InsertLineBreak(doc, ":"c)

        Private Shared Sub InsertLineBreak(ByVal doc As Document, ByVal opener As Char?)
            Dim begin, [end] As Integer
            doc.GetSelection(begin, [end])
            Dim head As Integer = doc.GetLineHeadIndex(doc.GetLineIndexFromCharIndex(begin))
            Dim before As String = doc.GetTextInRange(head, begin)
            Dim indentLength As Integer = 0
            Do While indentLength < before.Length AndAlso (before(indentLength) = " "c OrElse before(indentLength) = ControlChars.Tab OrElse before(indentLength) = ChrW(&H3000))
                indentLength += 1
            Loop
            Dim indent As String = before.Substring(0, indentLength)
            If opener.HasValue AndAlso before.TrimEnd().EndsWith(opener.Value.ToString(), StringComparison.Ordinal) Then
                indent &= ControlChars.Tab
            End If
            doc.Replace(doc.EolCode & indent, begin, [end])
        End Sub
    End Class

End Namespace
