''' <summary>
''' Builds the button by running the base constructor, then InitializeComponent.
''' </summary>
Public Class 選択ボタン

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
