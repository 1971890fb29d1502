''' <summary>
''' Construction calls the base constructor and afterwards InitializeComponent, in that order.
''' </summary>
Public Class ツールラベル

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
