' Stand-in for Sgry.Azuki.WinForms.AzukiControl (Azuki text editor library). Azuki draws and edits
' text itself; this stand-in is a multiline TextBox that shows its Document. Typing, clipboard
' and selection in the text box are carried into the Document, and every change of the Document
' (Replace, Text, undo) is carried into the text box. Colours, marks, line numbers, the ruler and
' the white-space glyphs are not drawn (their switches are kept, the colours of character classes
' and marks are dropped); the font, zoom and word wrap are applied.

Namespace Sgry.Azuki.WinForms

    Public Class AzukiControl
        Inherits TextBox

        Private _document As Document
        Private ReadOnly _view As View
        Private _viewType As Sgry.Azuki.ViewType = Sgry.Azuki.ViewType.Proportional

        ''' <summary>True while a change of the document is being shown in the text box.</summary>
        Private applyingDocument As Boolean
        ''' <summary>True while a change made in the text box is being passed to the document.</summary>
        Private applyingControl As Boolean
        ''' <summary>Mono's text box misplaces edits next to a lone CR, so such text is shown whole.</summary>
        Private shownHasLoneCr As Boolean
        ''' <summary>The text box selection last seen, as SelectionStart and SelectionLength report it.</summary>
        Private seenSelectionStart As Integer
        Private seenSelectionLength As Integer

        ''' <summary>Raised whenever the caret or the selection changes, edits included.</summary>
        Public Event CaretMoved As EventHandler

        Public Sub New()
            MyBase.New()
            Multiline = True
            AcceptsReturn = True
            AcceptsTab = True
            WordWrap = False
            HideSelection = False
            MaxLength = Integer.MaxValue
            MyBase.ScrollBars = System.Windows.Forms.ScrollBars.Both
            _view = New View(Me)
            Document = New Document
        End Sub

#Region "Document"
        ''' <summary>The document shown. Assigning one shows its text and follows its changes.</summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property Document() As Document
            Get
                Return _document
            End Get
            Set(ByVal value As Document)
                If value Is Nothing Then Throw New ArgumentNullException("value")
                If _document IsNot Nothing Then
                    RemoveHandler _document.ContentChanged, AddressOf Document_ContentChanged
                    RemoveHandler _document.SelectionChanged, AddressOf Document_SelectionChanged
                End If
                _document = value
                AddHandler _document.ContentChanged, AddressOf Document_ContentChanged
                AddHandler _document.SelectionChanged, AddressOf Document_SelectionChanged
                ShowWholeText()
                PushSelection()
                MyBase.ScrollToCaret()
                Invalidate()
                MyBase.OnTextChanged(EventArgs.Empty)
                RaiseEvent CaretMoved(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub ShowWholeText()
            applyingDocument = True
            Try
                MyBase.Text = _document.Text
                shownHasLoneCr = HasLoneCr(_document.Text)
            Finally
                applyingDocument = False
            End Try
        End Sub

        Private Shared Function HasLoneCr(ByVal s As String) As Boolean
            Dim i As Integer = s.IndexOf(ControlChars.Cr)
            Do While 0 <= i
                If i + 1 = s.Length OrElse s(i + 1) <> ControlChars.Lf Then Return True
                i = s.IndexOf(ControlChars.Cr, i + 2)
            Loop
            Return False
        End Function

        ''' <summary>Shows a change of the document in the text box, then raises TextChanged.</summary>
        Private Sub Document_ContentChanged(ByVal begin As Integer, ByVal removedLength As Integer, ByVal insertedText As String)
            If applyingControl Then Return
            Dim newText As String = _document.Text
            Dim newHasLoneCr As Boolean = HasLoneCr(newText)
            applyingDocument = True
            Try
                If Not shownHasLoneCr AndAlso Not newHasLoneCr Then
                    Try
                        ' Mono's Select can pick the wrong range when a selection already exists, so
                        ' it is collapsed first.
                        MyBase.Select(0, 0)
                        MyBase.Select(begin, removedLength)
                        MyBase.SelectedText = insertedText
                    Catch ex As ArgumentException
                    End Try
                End If
                If MyBase.Text <> newText Then MyBase.Text = newText
                shownHasLoneCr = newHasLoneCr
                ' The document keeps the undo history; the text box's own would only grow.
                MyBase.ClearUndo()
            Finally
                applyingDocument = False
            End Try
            MyBase.OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub Document_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not applyingControl Then PushSelection()
            RaiseEvent CaretMoved(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Shows the document's selection in the text box.</summary>
        Private Sub PushSelection()
            Dim begin, [end] As Integer
            _document.GetSelection(begin, [end])
            applyingDocument = True
            Try
                MyBase.Select(0, 0)
                MyBase.Select(begin, [end] - begin)
                seenSelectionStart = MyBase.SelectionStart
                seenSelectionLength = MyBase.SelectionLength
            Finally
                applyingDocument = False
            End Try
        End Sub

        ''' <summary>Passes a selection made in the text box to the document.</summary>
        Private Sub PullSelection()
            If _document Is Nothing OrElse applyingDocument OrElse Not IsHandleCreated Then Return
            Dim start As Integer = MyBase.SelectionStart
            Dim length As Integer = MyBase.SelectionLength
            If start = seenSelectionStart AndAlso length = seenSelectionLength Then Return
            seenSelectionStart = start
            seenSelectionLength = length
            ' SelectionLength is miscounted by Mono across some line breaks; the selected text is not.
            length = MyBase.SelectedText.Length
            Dim begin As Integer = Math.Min(start, _document.Length)
            Dim [end] As Integer = Math.Min(start + length, _document.Length)
            ' A selection whose end is the anchor (and its begin not) was made leftward.
            Dim anchor As Integer = begin
            Dim caret As Integer = [end]
            If begin <> [end] AndAlso begin <> _document.AnchorIndex AndAlso [end] = _document.AnchorIndex Then
                anchor = [end]
                caret = begin
            End If
            If anchor = _document.AnchorIndex AndAlso caret = _document.CaretIndex Then Return
            applyingControl = True
            Try
                _document.SetSelection(anchor, caret)
            Finally
                applyingControl = False
            End Try
        End Sub

        ''' <summary>Passes an edit made in the text box (typing, its own clipboard keys) to the document.</summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            ' A change coming from the document raises TextChanged once it is shown.
            If applyingDocument Then Return
            If _document IsNot Nothing Then
                Dim shown As String = MyBase.Text
                Dim old As String = _document.Text
                If shown <> old Then
                    ' The changed range is what lies between the common head and the common tail.
                    ' The tail is kept after the caret, so a typed character lands where it was typed.
                    Dim caret As Integer = Math.Min(Math.Max(MyBase.SelectionStart, 0), shown.Length)
                    Dim suffix As Integer = 0
                    Dim maxSuffix As Integer = Math.Min(old.Length, shown.Length - caret)
                    Do While suffix < maxSuffix AndAlso old(old.Length - 1 - suffix) = shown(shown.Length - 1 - suffix)
                        suffix += 1
                    Loop
                    Dim prefix As Integer = 0
                    Dim maxPrefix As Integer = Math.Min(old.Length, shown.Length) - suffix
                    Do While prefix < maxPrefix AndAlso old(prefix) = shown(prefix)
                        prefix += 1
                    Loop
                    applyingControl = True
                    Try
                        _document.ReplaceCore(shown.Substring(prefix, shown.Length - suffix - prefix), prefix, old.Length - suffix, True)
                    Finally
                        applyingControl = False
                    End Try
                    shownHasLoneCr = HasLoneCr(shown)
                    seenSelectionStart = -1
                    PullSelection()
                End If
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            ' Keyboard (WM_KEYDOWN..WM_SYSDEADCHAR, IME) and mouse messages can move the selection.
            If (&H100 <= m.Msg AndAlso m.Msg <= &H10F) OrElse (&H200 <= m.Msg AndAlso m.Msg <= &H20E) Then
                PullSelection()
            End If
        End Sub
#End Region

#Region "Text and selection"
        ''' <summary>The document's text.</summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Shadows Property Text() As String
            Get
                If _document Is Nothing Then Return MyBase.Text
                Return _document.Text
            End Get
            Set(ByVal value As String)
                If _document Is Nothing Then
                    MyBase.Text = value
                Else
                    _document.Text = value
                End If
            End Set
        End Property

        Public Shadows ReadOnly Property TextLength() As Integer
            Get
                Return _document.Length
            End Get
        End Property

        Public ReadOnly Property CaretIndex() As Integer
            Get
                Return _document.CaretIndex
            End Get
        End Property

        Public Sub GetSelection(ByRef begin As Integer, ByRef [end] As Integer)
            _document.GetSelection(begin, [end])
        End Sub

        Public Function GetTextInRange(ByVal begin As Integer, ByVal [end] As Integer) As String
            Return _document.GetTextInRange(begin, [end])
        End Function

        ''' <summary>The selected text; "" when nothing is selected.</summary>
        Public Function GetSelectedText() As String
            Dim begin, [end] As Integer
            _document.GetSelection(begin, [end])
            Return _document.GetTextInRange(begin, [end])
        End Function

        Public Function GetSelectedTextLength() As Integer
            Dim begin, [end] As Integer
            _document.GetSelection(begin, [end])
            Return [end] - begin
        End Function

        Public Shadows Sub SelectAll()
            _document.SetSelection(0, _document.Length)
        End Sub

        ''' <summary>
        ''' The index of the character at a point in client coordinates; past the end of the text it is
        ''' the text's length.
        ''' </summary>
        Public Function GetIndexFromPosition(ByVal pt As Point) As Integer
            Dim length As Integer = _document.Length
            If length = 0 Then Return 0
            Dim index As Integer = Math.Min(Math.Max(MyBase.GetCharIndexFromPosition(pt), 0), length - 1)
            If index = length - 1 Then
                ' The text box answers its last character for any point after it.
                Dim last As Point = MyBase.GetPositionFromCharIndex(index)
                Dim c As Char = _document.Text(index)
                If last.Y + Font.Height <= pt.Y Then Return length
                If c <> ControlChars.Cr AndAlso c <> ControlChars.Lf AndAlso
                   last.X + TextRenderer.MeasureText(c.ToString(), Font, Size.Empty, TextFormatFlags.NoPadding).Width <= pt.X Then
                    Return length
                End If
            End If
            Return index
        End Function
#End Region

#Region "Editing commands"
        Public Shadows ReadOnly Property CanUndo() As Boolean
            Get
                Return Not IsReadOnly AndAlso _document.CanUndo
            End Get
        End Property

        Public ReadOnly Property CanRedo() As Boolean
            Get
                Return Not IsReadOnly AndAlso _document.CanRedo
            End Get
        End Property

        Public ReadOnly Property CanCut() As Boolean
            Get
                Return Not IsReadOnly AndAlso GetSelectedTextLength() > 0
            End Get
        End Property

        Public ReadOnly Property CanCopy() As Boolean
            Get
                Return GetSelectedTextLength() > 0
            End Get
        End Property

        Public ReadOnly Property CanPaste() As Boolean
            Get
                Return Not IsReadOnly AndAlso Clipboard.ContainsText()
            End Get
        End Property

        Public Shadows Sub Undo()
            If Not CanUndo Then Return
            _document.Undo()
            MyBase.ScrollToCaret()
        End Sub

        Public Sub Redo()
            If Not CanRedo Then Return
            _document.Redo()
            MyBase.ScrollToCaret()
        End Sub

        Public Shadows Sub Cut()
            If Not CanCut Then Return
            Copy()
            _document.Replace("")
            MyBase.ScrollToCaret()
        End Sub

        Public Shadows Sub Copy()
            Dim selected As String = GetSelectedText()
            If selected.Length > 0 Then Clipboard.SetText(selected)
        End Sub

        Public Shadows Sub Paste()
            If IsReadOnly Then Return
            Dim pasted As String = Clipboard.GetText()
            If String.IsNullOrEmpty(pasted) Then Return
            _document.Replace(pasted)
            MyBase.ScrollToCaret()
        End Sub

        ''' <summary>Deletes the selection, or else the character after the caret (CR+LF and surrogate pairs whole).</summary>
        Public Sub Delete()
            If IsReadOnly Then Return
            Dim begin, [end] As Integer
            _document.GetSelection(begin, [end])
            If begin = [end] Then
                Dim text As String = _document.Text
                If begin = text.Length Then Return
                [end] = begin + 1
                If [end] < text.Length AndAlso ((text(begin) = ControlChars.Cr AndAlso text([end]) = ControlChars.Lf) OrElse
                                                (Char.IsHighSurrogate(text(begin)) AndAlso Char.IsLowSurrogate(text([end])))) Then
                    [end] += 1
                End If
            End If
            _document.Replace("", begin, [end])
            MyBase.ScrollToCaret()
        End Sub

        ''' <summary>Enter: a line break through AutoIndentHook, or the document's EolCode alone.</summary>
        Private Sub InsertLineBreak()
            If AutoIndentHook IsNot Nothing Then
                AutoIndentHook.Invoke(_document)
            Else
                _document.Replace(_document.EolCode)
            End If
            MyBase.ScrollToCaret()
        End Sub

        ''' <summary>
        ''' The editing shortcuts are handled here, before the form's menu sees them, so they act on
        ''' this control's document and undo history.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Control Or Keys.Z
                    Undo()
                Case Keys.Control Or Keys.Y
                    Redo()
                Case Keys.Control Or Keys.X, Keys.Shift Or Keys.Delete
                    Cut()
                Case Keys.Control Or Keys.C, Keys.Control Or Keys.Insert
                    Copy()
                Case Keys.Control Or Keys.V, Keys.Shift Or Keys.Insert
                    Paste()
                Case Keys.Control Or Keys.A
                    SelectAll()
                Case Keys.Enter, Keys.Shift Or Keys.Enter
                    If Not IsReadOnly Then InsertLineBreak()
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
            Return True
        End Function

        ''' <summary>Blocks editing by the user only; the document can still be changed by code.</summary>
        Public Property IsReadOnly() As Boolean
            Get
                Return MyBase.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                MyBase.ReadOnly = value
            End Set
        End Property

        ''' <summary>Run on Enter to insert the line break and indentation; Nothing inserts the line break alone.</summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property AutoIndentHook() As AutoIndentHook
#End Region

#Region "Mouse"
        ''' <summary>Over a character marked with an ID registered with MouseCursor.Hand the cursor is a hand.</summary>
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hand As Boolean = False
            Dim index As Integer = GetIndexFromPosition(e.Location)
            If index < _document.Length Then
                Dim bits As Integer = _document.GetMarkingBits(index)
                For id As Integer = 0 To Marking.MaxID
                    If (bits And (1 << id)) <> 0 Then
                        Dim info As MarkingInfo = Marking.GetMarkingInfo(id)
                        If info IsNot Nothing AndAlso info.MouseCursor.HasValue AndAlso info.MouseCursor.Value = MouseCursor.Hand Then
                            hand = True
                            Exit For
                        End If
                    End If
                Next
            End If
            Dim wanted As Cursor = If(hand, Cursors.Hand, Cursors.IBeam)
            If Cursor IsNot wanted Then Cursor = wanted
        End Sub
#End Region

#Region "View"
        Public ReadOnly Property View() As View
            Get
                Return _view
            End Get
        End Property

        ''' <summary>WrappedProportional wraps lines (at the client width); Proportional does not.</summary>
        Public Property ViewType() As ViewType
            Get
                Return _viewType
            End Get
            Set(ByVal value As ViewType)
                _viewType = value
                MyBase.WordWrap = (value = Sgry.Azuki.ViewType.WrappedProportional)
            End Set
        End Property

        ''' <summary>Width of the text area for wrapping (kept; the text box wraps at its client width).</summary>
        Public Property ViewWidth() As Integer

        ''' <summary>The view's font.</summary>
        Public Property FontInfo() As FontInfo
            Get
                Return _view.FontInfo
            End Get
            Set(ByVal value As FontInfo)
                _view.FontInfo = value
            End Set
        End Property

        Public Property ShowsHScrollBar() As Boolean
            Get
                Return MyBase.ScrollBars = System.Windows.Forms.ScrollBars.Both
            End Get
            Set(ByVal value As Boolean)
                MyBase.ScrollBars = If(value, System.Windows.Forms.ScrollBars.Both, System.Windows.Forms.ScrollBars.Vertical)
            End Set
        End Property

        ''' <summary>The dirt bar switch of the view (set through View.ShowsDirtBar).</summary>
        Public ReadOnly Property ShowsDirtBar() As Boolean
            Get
                Return _view.ShowsDirtBar
            End Get
        End Property

        ' Settings kept but not drawn by the text box.
        Public Property ShowsLineNumber() As Boolean
        Public Property ShowsHRuler() As Boolean
        ''' <summary>Left margin in pixels.</summary>
        Public Property LeftMargin() As Integer
        Public Property ScrollsBeyondLastLine() As Boolean = True
        Public Property DrawingOption() As DrawingOption
        Public Property FirstVisibleLine() As Integer
        Public Property ScrollPos() As Point
#End Region

    End Class

End Namespace
