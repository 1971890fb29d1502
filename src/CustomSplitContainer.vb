''' <summary>
''' Creating one runs the base constructor and then calls InitializeComponent.
''' </summary>
Public Class CustomSplitContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
