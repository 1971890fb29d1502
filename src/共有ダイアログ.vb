''' <summary>
''' A dialog shared by every document form, as the one instance that My.Forms holds. The form that
''' shows it becomes its owner, and it opens at the centre of that form.
''' </summary>
Public Class 共有ダイアログ

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.Location = オーナーの中央
        MyBase.OnLoad(e)
    End Sub

End Class
