''' <summary>
''' A new tab page runs the base constructor, then InitializeComponent.
''' </summary>
Public Class CustomTabPage

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
