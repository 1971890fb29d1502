''' <summary>
''' Runs the base constructor first, then InitializeComponent, for each new instance.
''' </summary>
Public Class CustomButton

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
