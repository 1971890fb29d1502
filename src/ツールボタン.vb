''' <summary>
''' Each new instance runs the base constructor first, then InitializeComponent.
''' </summary>
Public Class ツールボタン

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
