''' <summary>
''' The base constructor runs before InitializeComponent when this control is built.
''' </summary>
Public Class CustomUserControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
