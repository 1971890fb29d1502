' Holds one line-break code and keeps the item's text equal to that code's display name whenever
' the code is assigned.
Imports System.ComponentModel

Namespace 文書
''' <summary>
''' 単一の改行コードを、メニューなどの項目として表現する目的のユーザーインターフェースを表します。
''' </summary>
Public Class 改行コードアイテム
Public Sub New()
	' この呼び出しはデザイナーで必要です。
	InitializeComponent()
	' InitializeComponent() 呼び出しの後で初期化処理を追加します。
End Sub
Private 改行コードの控え As 改行コードクラス = 改行コードクラス.既定の改行コード
''' <summary>
''' Hidden from the property grid and left out of designer-generated code.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property 改行コード() As 改行コードクラス
	Get
		Return 改行コードの控え
	End Get
	Set(value As 改行コードクラス)
		改行コードの控え = value
		Me.Text = value.表示名
	End Set
End Property
End Class
End Namespace
