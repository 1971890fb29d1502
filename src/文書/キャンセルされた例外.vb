' Declares three exception types that carry no message and are told apart only by type.
Namespace 文書

	Public Class キャンセルされた例外
		Inherits Exception

		Public Sub New()
		End Sub
	End Class

	Public Class パスワードが違う例外
		Inherits Exception

		Public Sub New()
		End Sub
	End Class

	Public Class 形式が合わない例外
		Inherits Exception

		Public Sub New()
		End Sub
	End Class
End Namespace
