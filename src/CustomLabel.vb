''' <summary>
''' Calls the base constructor before InitializeComponent whenever a label is created.
''' </summary>
Public Class CustomLabel

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
