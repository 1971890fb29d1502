' Stand-in for Sgry.Azuki.FontInfo (Azuki text editor library): a mutable font description.
' The view that holds it applies every change to its control's Font.

Namespace Sgry.Azuki

    Public Class FontInfo
        Private _name As String
        Private _size As Integer
        Private _style As FontStyle

        ''' <summary>Raised when Name, Size or Style changes.</summary>
        Friend Event Changed As EventHandler

        Public Sub New()
            Me.New(Control.DefaultFont.Name, CInt(Math.Round(Control.DefaultFont.SizeInPoints)), FontStyle.Regular)
        End Sub

        Public Sub New(ByVal name As String, ByVal size As Integer, ByVal style As FontStyle)
            _name = name
            _size = size
            _style = style
        End Sub

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                If _name <> value Then
                    _name = value
                    RaiseEvent Changed(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>Size in points.</summary>
        Public Property Size() As Integer
            Get
                Return _size
            End Get
            Set(ByVal value As Integer)
                If _size <> value Then
                    _size = value
                    RaiseEvent Changed(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        Public Property Style() As FontStyle
            Get
                Return _style
            End Get
            Set(ByVal value As FontStyle)
                If _style <> value Then
                    _style = value
                    RaiseEvent Changed(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>A System.Drawing.Font of this description. A size below 1 counts as 1.</summary>
        Friend Function ToFont() As Font
            Return New Font(_name, Math.Max(1, _size), _style)
        End Function
    End Class

End Namespace
