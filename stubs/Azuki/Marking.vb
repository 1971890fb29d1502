' Stand-in for Sgry.Azuki.Marking and Sgry.Azuki.MarkingInfo (Azuki text editor library): the
' table of marking IDs, each with the mouse cursor shown over text marked with it (the name given
' is not kept).

Namespace Sgry.Azuki

    Public Class MarkingInfo
        Friend ReadOnly ID As Integer
        ''' <summary>Nothing when the default (I-beam) cursor is shown.</summary>
        Friend ReadOnly MouseCursor As MouseCursor?

        Public Sub New(ByVal id As Integer, ByVal name As String)
            Me.ID = id
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal cursor As MouseCursor)
            Me.New(id, name)
            Me.MouseCursor = cursor
        End Sub
    End Class

    Public Class Marking
        ''' <summary>Marks are kept as bits of an Integer per character, so IDs run from 0 to 31.</summary>
        Friend Const MaxID As Integer = 31

        Private Shared ReadOnly infos As New Dictionary(Of Integer, MarkingInfo)

        ''' <summary>Registers an ID. Registering the same ID again replaces its information.</summary>
        Public Shared Sub Register(ByVal info As MarkingInfo)
            If info Is Nothing Then Throw New ArgumentNullException("info")
            If info.ID < 0 OrElse MaxID < info.ID Then Throw New ArgumentOutOfRangeException("info", "A marking ID must be from 0 to " & MaxID & ".")
            infos(info.ID) = info
        End Sub

        Friend Shared Function GetMarkingInfo(ByVal id As Integer) As MarkingInfo
            Dim info As MarkingInfo = Nothing
            infos.TryGetValue(id, info)
            Return info
        End Function
    End Class

End Namespace
