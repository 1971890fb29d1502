' A designer-built item that holds one character encoding and shows that encoding's display name
' as its text.
Imports System.ComponentModel

Namespace 文書
''' <summary>
''' 単一の文字コードを、メニューなどの項目として表現する目的のユーザーインターフェースを表します。
''' </summary>
Public Class 文字コードアイテム
Public Sub New()
	' この呼び出しはデザイナーで必要です。
	InitializeComponent()
	' InitializeComponent() 呼び出しの後で初期化処理を追加します。
End Sub
Private 文字コードの控え As 文字コードクラス = 文字コードクラス.既定の文字コード
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property 文字コード() As 文字コードクラス
	Get
		Return 文字コードの控え
	End Get
	Set(value As 文字コードクラス)
		文字コードの控え = value
		' The initial default does not set Text; only an assignment does.
		Me.Text = value.表示名
	End Set
End Property
End Class
End Namespace
