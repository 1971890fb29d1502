''' <summary>
''' Each new panel runs the base constructor, then InitializeComponent, in order.
''' </summary>
Public Class CustomPanel

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
