' Stand-in for Sgry.Azuki.Document (Azuki text editor library), with SearchResult, WatchPattern and
' the watch-pattern set: the text of an editor with its selection, undo history, dirty flag, a
' character class and a set of marking IDs per character. Indices count UTF-16 code units, ends
' are exclusive and line breaks (CR+LF, CR, LF) are kept exactly as given.

Imports System.Text.RegularExpressions
Imports Sgry.Azuki.Highlighter

Namespace Sgry.Azuki

    Public Class Document
        Private _text As String = ""
        ''' <summary>One class per character.</summary>
        Private ReadOnly classes As New List(Of CharClass)
        ''' <summary>One Integer per character; bit n set means marking ID n.</summary>
        Private ReadOnly marks As New List(Of Integer)
        ''' <summary>Head index of each line, built when first asked for after a change.</summary>
        Private lineHeads As List(Of Integer)

        Private _anchor As Integer
        Private _caret As Integer
        Private _isDirty As Boolean
        Private _eolCode As String = vbCrLf
        Private _highlighter As IHighlighter
        Private ReadOnly _watchPatterns As WatchPatternSet

        Private ReadOnly undoStack As New List(Of EditAction)
        Private ReadOnly redoStack As New List(Of EditAction)

        ''' <summary>One change of content: text at Begin, OldText replaced by NewText.</summary>
        Private Class EditAction
            Public Begin As Integer
            Public OldText As String
            Public NewText As String
            Public AnchorBefore As Integer
            Public CaretBefore As Integer
            ''' <summary>Typed characters; a following typed character is merged into it.</summary>
            Public Typing As Boolean
        End Class

        ''' <summary>Raised after a change of content: begin, removed length, inserted text.</summary>
        Friend Event ContentChanged(ByVal begin As Integer, ByVal removedLength As Integer, ByVal insertedText As String)
        ''' <summary>Raised after the anchor or caret may have moved (SetSelection and every edit).</summary>
        Friend Event SelectionChanged As EventHandler

        Public Event DirtyStateChanged As EventHandler

        Public Sub New()
            _watchPatterns = New WatchPatternSet(Me)
        End Sub

#Region "Text"
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                Replace(value, 0, _text.Length)
                SetSelection(0, 0)
            End Set
        End Property

        Public ReadOnly Property Length() As Integer
            Get
                Return _text.Length
            End Get
        End Property

        Public Function GetTextInRange(ByVal begin As Integer, ByVal [end] As Integer) As String
            CheckRange(begin, [end])
            Return _text.Substring(begin, [end] - begin)
        End Function

        Private Sub CheckRange(ByVal begin As Integer, ByVal [end] As Integer)
            If begin < 0 OrElse [end] < begin OrElse _text.Length < [end] Then
                Throw New ArgumentOutOfRangeException("begin", "Invalid range " & begin & ".." & [end] & " (length " & _text.Length & ").")
            End If
        End Sub

        Private Sub CheckIndex(ByVal index As Integer)
            If index < 0 OrElse _text.Length <= index Then
                Throw New ArgumentOutOfRangeException("index", "Invalid index " & index & " (length " & _text.Length & ").")
            End If
        End Sub

        ''' <summary>The line break that Enter inserts. Existing text is not converted.</summary>
        Public Property EolCode() As String
            Get
                Return _eolCode
            End Get
            Set(ByVal value As String)
                If value <> vbCrLf AndAlso value <> vbCr AndAlso value <> vbLf Then
                    Throw New ArgumentException("EolCode must be CR+LF, CR or LF.")
                End If
                _eolCode = value
            End Set
        End Property
#End Region

#Region "Lines"
        Private Function GetLineHeads() As List(Of Integer)
            If lineHeads Is Nothing Then
                Dim heads As New List(Of Integer)
                heads.Add(0)
                Dim i As Integer = 0
                Do While i < _text.Length
                    Dim c As Char = _text(i)
                    If c = ControlChars.Cr AndAlso i + 1 < _text.Length AndAlso _text(i + 1) = ControlChars.Lf Then
                        i += 2
                        heads.Add(i)
                    ElseIf c = ControlChars.Cr OrElse c = ControlChars.Lf Then
                        i += 1
                        heads.Add(i)
                    Else
                        i += 1
                    End If
                Loop
                lineHeads = heads
            End If
            Return lineHeads
        End Function

        ''' <summary>Number of lines; the text after the last line break is a line, even if empty.</summary>
        Public ReadOnly Property LineCount() As Integer
            Get
                Return GetLineHeads().Count
            End Get
        End Property

        Public Function GetLineHeadIndex(ByVal lineIndex As Integer) As Integer
            Dim heads = GetLineHeads()
            If lineIndex < 0 OrElse heads.Count <= lineIndex Then Throw New ArgumentOutOfRangeException("lineIndex")
            Return heads(lineIndex)
        End Function

        ''' <summary>Length of a line without its line break.</summary>
        Public Function GetLineLength(ByVal lineIndex As Integer) As Integer
            Dim heads = GetLineHeads()
            If lineIndex < 0 OrElse heads.Count <= lineIndex Then Throw New ArgumentOutOfRangeException("lineIndex")
            If lineIndex = heads.Count - 1 Then Return _text.Length - heads(lineIndex)
            Dim [end] As Integer = heads(lineIndex + 1)
            If 2 <= [end] - heads(lineIndex) AndAlso _text([end] - 2) = ControlChars.Cr AndAlso _text([end] - 1) = ControlChars.Lf Then
                Return [end] - 2 - heads(lineIndex)
            End If
            Return [end] - 1 - heads(lineIndex)
        End Function

        Friend Function GetLineIndexFromCharIndex(ByVal index As Integer) As Integer
            Dim heads = GetLineHeads()
            Dim i As Integer = heads.BinarySearch(index)
            If i < 0 Then i = (Not i) - 1
            Return i
        End Function
#End Region

#Region "Selection"
        Public ReadOnly Property CaretIndex() As Integer
            Get
                Return _caret
            End Get
        End Property

        Public ReadOnly Property AnchorIndex() As Integer
            Get
                Return _anchor
            End Get
        End Property

        ''' <summary>Puts the anchor and the caret. Does not scroll.</summary>
        Public Sub SetSelection(ByVal anchor As Integer, ByVal caret As Integer)
            CheckRange(anchor, anchor)
            CheckRange(caret, caret)
            _anchor = anchor
            _caret = caret
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The selection with begin &lt;= end.</summary>
        Public Sub GetSelection(ByRef begin As Integer, ByRef [end] As Integer)
            begin = Math.Min(_anchor, _caret)
            [end] = Math.Max(_anchor, _caret)
        End Sub
#End Region

#Region "Editing"
        ''' <summary>Replaces the selection; the caret ends after the new text.</summary>
        Public Sub Replace(ByVal text As String)
            Dim begin, [end] As Integer
            GetSelection(begin, [end])
            Replace(text, begin, [end])
        End Sub

        ''' <summary>
        ''' Replaces begin..end. An anchor or caret inside the range (or at its ends) moves to the end of
        ''' the new text, one after it shifts with the text, one before it stays.
        ''' </summary>
        Public Sub Replace(ByVal text As String, ByVal begin As Integer, ByVal [end] As Integer)
            ReplaceCore(text, begin, [end], False)
        End Sub

        ''' <summary>A replacement typed by the user in the control; typed characters share one undo step.</summary>
        Friend Sub ReplaceCore(ByVal text As String, ByVal begin As Integer, ByVal [end] As Integer, ByVal typing As Boolean)
            If text Is Nothing Then text = ""
            CheckRange(begin, [end])
            Dim oldText As String = _text.Substring(begin, [end] - begin)
            If oldText.Length = 0 AndAlso text.Length = 0 Then Return

            Dim action As New EditAction With {.Begin = begin, .OldText = oldText, .NewText = text,
                                               .AnchorBefore = _anchor, .CaretBefore = _caret,
                                               .Typing = typing AndAlso oldText.Length = 0 AndAlso text.Length = 1 AndAlso text <> vbCr AndAlso text <> vbLf}
            Dim last As EditAction = If(undoStack.Count > 0, undoStack(undoStack.Count - 1), Nothing)
            If action.Typing AndAlso last IsNot Nothing AndAlso last.Typing AndAlso last.Begin + last.NewText.Length = begin Then
                last.NewText &= text
            Else
                undoStack.Add(action)
            End If
            redoStack.Clear()

            ApplyChange(text, begin, [end])
            _anchor = MovedIndex(_anchor, begin, [end], text.Length)
            _caret = MovedIndex(_caret, begin, [end], text.Length)
            AfterChange(begin, [end] - begin, text)
        End Sub

        Private Shared Function MovedIndex(ByVal index As Integer, ByVal begin As Integer, ByVal [end] As Integer, ByVal newLength As Integer) As Integer
            If index < begin Then Return index
            If [end] < index Then Return index + newLength - ([end] - begin)
            Return begin + newLength
        End Function

        ''' <summary>Changes the text and the per-character lists, nothing else.</summary>
        Private Sub ApplyChange(ByVal text As String, ByVal begin As Integer, ByVal [end] As Integer)
            _text = _text.Substring(0, begin) & text & _text.Substring([end])
            classes.RemoveRange(begin, [end] - begin)
            classes.InsertRange(begin, Enumerable.Repeat(CharClass.Normal, text.Length))
            marks.RemoveRange(begin, [end] - begin)
            marks.InsertRange(begin, Enumerable.Repeat(0, text.Length))
            lineHeads = Nothing
        End Sub

        ''' <summary>Dirty flag, watch patterns, highlighter, then the events.</summary>
        Private Sub AfterChange(ByVal begin As Integer, ByVal removedLength As Integer, ByVal text As String)
            _watchPatterns.ApplyAll()
            If _highlighter IsNot Nothing Then
                Dim dirtyBegin As Integer = begin
                Dim dirtyEnd As Integer = begin + text.Length
                _highlighter.Highlight(Me, dirtyBegin, dirtyEnd)
            End If
            RaiseEvent ContentChanged(begin, removedLength, text)
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            IsDirty = True
        End Sub

        Friend ReadOnly Property CanUndo() As Boolean
            Get
                Return undoStack.Count > 0
            End Get
        End Property

        Friend ReadOnly Property CanRedo() As Boolean
            Get
                Return redoStack.Count > 0
            End Get
        End Property

        ''' <summary>Undoes the last change and puts the selection back as it was before it.</summary>
        Friend Sub Undo()
            If undoStack.Count = 0 Then Return
            Dim action As EditAction = undoStack(undoStack.Count - 1)
            undoStack.RemoveAt(undoStack.Count - 1)
            redoStack.Add(action)
            ApplyChange(action.OldText, action.Begin, action.Begin + action.NewText.Length)
            _anchor = Math.Min(action.AnchorBefore, _text.Length)
            _caret = Math.Min(action.CaretBefore, _text.Length)
            AfterChange(action.Begin, action.NewText.Length, action.OldText)
        End Sub

        ''' <summary>Redoes the last undone change; the caret ends after its text.</summary>
        Friend Sub Redo()
            If redoStack.Count = 0 Then Return
            Dim action As EditAction = redoStack(redoStack.Count - 1)
            redoStack.RemoveAt(redoStack.Count - 1)
            undoStack.Add(action)
            ApplyChange(action.NewText, action.Begin, action.Begin + action.OldText.Length)
            _anchor = action.Begin + action.NewText.Length
            _caret = _anchor
            AfterChange(action.Begin, action.OldText.Length, action.NewText)
        End Sub

        Public Sub ClearHistory()
            undoStack.Clear()
            redoStack.Clear()
        End Sub

        ''' <summary>True after any change; setting it raises DirtyStateChanged when it flips.</summary>
        Public Property IsDirty() As Boolean
            Get
                Return _isDirty
            End Get
            Set(ByVal value As Boolean)
                If _isDirty <> value Then
                    _isDirty = value
                    RaiseEvent DirtyStateChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property
#End Region

#Region "Search"
        ''' <summary>
        ''' The first match starting at or after start, or Nothing. The regex sees the whole text.
        ''' </summary>
        Public Function FindNext(ByVal regex As Regex, ByVal start As Integer) As SearchResult
            If regex Is Nothing Then Throw New ArgumentNullException("regex")
            CheckRange(start, start)
            Dim match As Match = regex.Match(_text, start)
            Return If(match.Success, New SearchResult(match), Nothing)
        End Function

        ''' <summary>A literal (ordinal) search from start, or Nothing.</summary>
        Public Function FindNext(ByVal value As String, ByVal start As Integer) As SearchResult
            If value Is Nothing Then Throw New ArgumentNullException("value")
            CheckRange(start, start)
            Dim i As Integer = _text.IndexOf(value, start, StringComparison.Ordinal)
            Return If(i < 0, Nothing, New SearchResult(i, i + value.Length))
        End Function

        ''' <summary>
        ''' The nearest match ending at or before start, or Nothing. The callers' regex has
        ''' RightToLeft, so the search FindNext makes scans leftward from start.
        ''' </summary>
        Public Function FindPrev(ByVal regex As Regex, ByVal start As Integer) As SearchResult
            Return FindNext(regex, start)
        End Function
#End Region

#Region "Highlighting"
        ''' <summary>Assigning a highlighter highlights the whole text once; it then runs after every change.</summary>
        Public Property Highlighter() As IHighlighter
            Get
                Return _highlighter
            End Get
            Set(ByVal value As IHighlighter)
                _highlighter = value
                If value IsNot Nothing Then value.Highlight(Me)
            End Set
        End Property

        Public Sub SetCharClass(ByVal index As Integer, ByVal klass As CharClass)
            CheckIndex(index)
            classes(index) = klass
        End Sub

        Public Function GetCharClass(ByVal index As Integer) As CharClass
            CheckIndex(index)
            Return classes(index)
        End Function
#End Region

#Region "Marks"
        Public ReadOnly Property WatchPatterns() As WatchPatternSet
            Get
                Return _watchPatterns
            End Get
        End Property

        Private Shared Function Bit(ByVal id As Integer) As Integer
            If id < 0 OrElse Marking.MaxID < id Then Throw New ArgumentOutOfRangeException("id")
            Return 1 << id
        End Function

        Friend Sub Mark(ByVal begin As Integer, ByVal [end] As Integer, ByVal id As Integer)
            CheckRange(begin, [end])
            Dim b As Integer = Bit(id)
            For i As Integer = begin To [end] - 1
                marks(i) = marks(i) Or b
            Next
        End Sub

        Public Sub Unmark(ByVal begin As Integer, ByVal [end] As Integer, ByVal id As Integer)
            CheckRange(begin, [end])
            Dim b As Integer = Not Bit(id)
            For i As Integer = begin To [end] - 1
                marks(i) = marks(i) And b
            Next
        End Sub

        Public Function IsMarked(ByVal index As Integer, ByVal id As Integer) As Boolean
            CheckIndex(index)
            Return (marks(index) And Bit(id)) <> 0
        End Function

        ''' <summary>The marking IDs on a character as bits (bit n = ID n).</summary>
        Friend Function GetMarkingBits(ByVal index As Integer) As Integer
            CheckIndex(index)
            Return marks(index)
        End Function

        ''' <summary>The run of characters marked with id that contains index, or Nothing.</summary>
        Public Function GetMarkedText(ByVal index As Integer, ByVal id As Integer) As String
            If Not IsMarked(index, id) Then Return Nothing
            Dim b As Integer = Bit(id)
            Dim begin As Integer = index
            Do While 0 < begin AndAlso (marks(begin - 1) And b) <> 0
                begin -= 1
            Loop
            Dim [end] As Integer = index + 1
            Do While [end] < marks.Count AndAlso (marks([end]) And b) <> 0
                [end] += 1
            Loop
            Return _text.Substring(begin, [end] - begin)
        End Function
#End Region
    End Class

    ''' <summary>A search hit: Begin..End (end exclusive) and the regex match, if a regex found it.</summary>
    Public Class SearchResult
        Private ReadOnly _begin As Integer
        Private ReadOnly _end As Integer
        Private ReadOnly _match As Match

        Friend Sub New(ByVal begin As Integer, ByVal [end] As Integer)
            _begin = begin
            _end = [end]
        End Sub

        Friend Sub New(ByVal match As Match)
            Me.New(match.Index, match.Index + match.Length)
            _match = match
        End Sub

        Public ReadOnly Property Begin() As Integer
            Get
                Return _begin
            End Get
        End Property

        Public ReadOnly Property [End]() As Integer
            Get
                Return _end
            End Get
        End Property

        Public ReadOnly Property Match() As Match
            Get
                Return _match
            End Get
        End Property
    End Class

    ''' <summary>A regex whose matches a document keeps marked with a marking ID.</summary>
    Public Class WatchPattern
        Friend ReadOnly MarkingID As Integer
        Friend ReadOnly PatternRegex As Regex

        Public Sub New(ByVal markingID As Integer, ByVal patternRegex As Regex)
            Me.MarkingID = markingID
            Me.PatternRegex = patternRegex
        End Sub
    End Class

    ''' <summary>
    ''' The watch patterns of one document, at most one per marking ID. Registering marks every match
    ''' at once; after each change of the text the marks of each registered ID are made again.
    ''' </summary>
    Public Class WatchPatternSet
        Private ReadOnly doc As Document
        Private ReadOnly patterns As New Dictionary(Of Integer, WatchPattern)

        Friend Sub New(ByVal doc As Document)
            Me.doc = doc
        End Sub

        ''' <summary>Registers a pattern, replacing one of the same ID, and marks its matches.</summary>
        Public Sub Register(ByVal pattern As WatchPattern)
            If pattern Is Nothing Then Throw New ArgumentNullException("pattern")
            patterns(pattern.MarkingID) = pattern
            Apply(pattern)
        End Sub

        ''' <summary>Stops watching an ID (an unknown one is ignored). Existing marks stay.</summary>
        Public Sub Unregister(ByVal markingID As Integer)
            patterns.Remove(markingID)
        End Sub

        Public Function IsRegistered(ByVal markingID As Integer) As Boolean
            Return patterns.ContainsKey(markingID)
        End Function

        Friend Sub ApplyAll()
            For Each pattern As WatchPattern In patterns.Values
                Apply(pattern)
            Next
        End Sub

        Private Sub Apply(ByVal pattern As WatchPattern)
            doc.Unmark(0, doc.Length, pattern.MarkingID)
            If pattern.PatternRegex Is Nothing Then Return
            For Each m As Match In pattern.PatternRegex.Matches(doc.Text)
                If m.Length > 0 Then doc.Mark(m.Index, m.Index + m.Length, pattern.MarkingID)
            Next
        End Sub
    End Class

End Namespace
