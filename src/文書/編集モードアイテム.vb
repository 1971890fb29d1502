' Holds one edit mode and keeps the item's text equal to that mode's display name whenever the
' mode is assigned.
Imports System.ComponentModel

Namespace 文書
''' <summary>
''' 単一の編集モードを、メニューなどの項目として表現する目的のユーザーインターフェースを表します。
''' </summary>
Public Class 編集モードアイテム
Public Sub New()
	' この呼び出しはデザイナーで必要です。
	InitializeComponent()
	' InitializeComponent() 呼び出しの後で初期化処理を追加します。
End Sub
Private 編集モードの控え As 編集モードクラス = 編集モードクラス.既定の編集モード
''' <summary>
''' Hidden from the property grid and left out of designer-generated code.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property 編集モード() As 編集モードクラス
	Get
		Return 編集モードの控え
	End Get
	Set(value As 編集モードクラス)
		編集モードの控え = value
		Me.Text = value.表示名
	End Set
End Property
End Class
End Namespace
