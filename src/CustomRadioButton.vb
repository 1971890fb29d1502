''' <summary>
''' Construction runs the base constructor first and InitializeComponent after it.
''' </summary>
Public Class CustomRadioButton

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
