''' <summary>
''' プログラムの名前、バージョン、著作権を表示する。
''' </summary>
Public Class バージョン情報ダイアログ

    Private Sub バージョン情報ダイアログ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl名前.Text = My.Application.Info.Title
        lblバージョン.Text = "バージョン " & My.Application.Info.Version.ToString(3)
        lbl著作権.Text = My.Application.Info.Copyright
    End Sub

    ''' <summary>
    ''' Close runs the form's usual FormClosing and FormClosed steps.
    ''' </summary>
    Private Sub btn閉じる_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn閉じる.Click
        Me.Close()
    End Sub

End Class
