''' <summary>
''' Builds a status strip by running the base constructor, then InitializeComponent.
''' </summary>
Public Class CustomStatusStrip

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
