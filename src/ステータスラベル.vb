''' <summary>
''' Runs the base constructor, then InitializeComponent, each time one is created.
''' </summary>
Public Class ステータスラベル

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
