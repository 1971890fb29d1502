' Stand-in for the view of Sgry.Azuki (Azuki text editor library), with its colour scheme: the
' display settings of one AzukiControl. The stand-in control applies the font (and zoom) to its
' text box; it draws none of the other settings.

Namespace Sgry.Azuki

    Public Class View
        Private ReadOnly owner As WinForms.AzukiControl
        Private ReadOnly _colorScheme As New ColorScheme
        Private _fontInfo As FontInfo

        Friend Sub New(ByVal owner As WinForms.AzukiControl)
            Me.owner = owner
            Dim f As Font = owner.Font
            _fontInfo = New FontInfo(f.Name, CInt(Math.Round(f.SizeInPoints)), f.Style)
            AddHandler _fontInfo.Changed, AddressOf FontInfo_Changed
        End Sub

        Public ReadOnly Property ColorScheme() As ColorScheme
            Get
                Return _colorScheme
            End Get
        End Property

        ''' <summary>The rendering font. Changing it, or a member of it, sets the control's Font.</summary>
        Public Property FontInfo() As FontInfo
            Get
                Return _fontInfo
            End Get
            Set(ByVal value As FontInfo)
                If value Is Nothing Then Throw New ArgumentNullException("value")
                RemoveHandler _fontInfo.Changed, AddressOf FontInfo_Changed
                _fontInfo = value
                AddHandler _fontInfo.Changed, AddressOf FontInfo_Changed
                ApplyFont()
            End Set
        End Property

        Private Sub FontInfo_Changed(ByVal sender As Object, ByVal e As EventArgs)
            ApplyFont()
        End Sub

        ''' <summary>Setting Control.Font raises FontChanged.</summary>
        Private Sub ApplyFont()
            owner.Font = _fontInfo.ToFont()
        End Sub

        ''' <summary>Tab width in characters (kept, not applied).</summary>
        Public Property TabWidth() As Integer = 8
        ''' <summary>Extra space between lines in pixels (kept, not applied).</summary>
        Public Property LinePadding() As Integer
        Public Property HighlightsCurrentLine() As Boolean
        Public Property HighlightsMatchedBracket() As Boolean
        Public Property ShowsDirtBar() As Boolean
        Public Property DrawsEolCode() As Boolean
        Public Property DrawsEofMark() As Boolean
        Public Property DrawsTab() As Boolean
        Public Property DrawsFullWidthSpace() As Boolean
        Public Property DrawsSpace() As Boolean

        ''' <summary>Width of one ruler unit: about one half-width character of the current font.</summary>
        Public ReadOnly Property HRulerUnitWidth() As Integer
            Get
                Return Math.Max(1, TextRenderer.MeasureText("x", owner.Font, Size.Empty, TextFormatFlags.NoPadding).Width)
            End Get
        End Property

        ''' <summary>Makes the font one point larger.</summary>
        Public Sub ZoomIn()
            _fontInfo.Size += 1
        End Sub

        ''' <summary>Makes the font one point smaller, down to 1 point.</summary>
        Public Sub ZoomOut()
            If 1 < _fontInfo.Size Then _fontInfo.Size -= 1
        End Sub
    End Class

    ''' <summary>
    ''' The colours of a view. The stand-in control draws none of them: the colour properties are
    ''' kept, and the class colours and marking decorations are accepted and dropped.
    ''' </summary>
    Public Class ColorScheme
        Public Property BackColor() As Color
        Public Property CleanedLineBar() As Color
        Public Property DirtyLineBar() As Color
        Public Property EofColor() As Color
        Public Property EolColor() As Color
        Public Property HighlightColor() As Color
        Public Property LineNumberBack() As Color
        Public Property LineNumberFore() As Color
        Public Property MatchedBracketBack() As Color
        Public Property MatchedBracketFore() As Color
        Public Property RightEdgeColor() As Color
        Public Property SelectionBack() As Color
        Public Property SelectionFore() As Color
        Public Property WhiteSpaceColor() As Color

        ''' <summary>Sets the colours of one character class.</summary>
        Public Sub SetColor(ByVal klass As CharClass, ByVal fore As Color, ByVal back As Color)
        End Sub

        ''' <summary>Sets how the text marked with a marking ID is decorated.</summary>
        Public Sub SetMarkingDecoration(ByVal markingID As Integer, ByVal decoration As TextDecoration)
        End Sub
    End Class

End Namespace
