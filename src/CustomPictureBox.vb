' Draws an image, or an icon first resized to a given square size, into a new bitmap the size of
' the control using high-quality bicubic interpolation. The bitmap is then shown, and only after
' that is the previously displayed image disposed.
Partial Public Class CustomPictureBox
	Inherits PictureBox

	Public Sub New()
		InitializeComponent()
	End Sub

	Public Overloads Sub 表示する(ByVal 画像 As Image)
		Dim bm As New Bitmap(Me.Width, Me.Height)
		Using g As Graphics = Graphics.FromImage(bm)
		g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
		g.DrawImage(画像, 0, 0, bm.Width, bm.Height)
		End Using
		Dim 前の画像 As Image = Me.Image
		Me.Image = bm
		If 前の画像 IsNot Nothing Then 前の画像.Dispose()
	End Sub

	Public Overloads Sub 表示する(ByVal アイコン As Icon, ByVal サイズ As Integer)
		Dim bm As New Bitmap(Me.Width, Me.Height)
		Using ic As New Icon(アイコン, サイズ, サイズ)
		Using g As Graphics = Graphics.FromImage(bm)
			g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
			g.DrawIcon(ic, New Rectangle(0, 0, Me.Width, Me.Height))
		End Using
		End Using
		Dim 前の画像 As Image = Me.Image
		Me.Image = bm
		If 前の画像 IsNot Nothing Then 前の画像.Dispose()
	End Sub
End Class
