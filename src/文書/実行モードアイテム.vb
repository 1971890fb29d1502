' Holds one execution mode and keeps the item's text equal to that mode's display name whenever
' the mode is assigned.
Imports System.ComponentModel

Namespace 文書
''' <summary>
''' 単一の実行モードを、メニューなどの項目として表現する目的のユーザーインターフェースを表します。
''' </summary>
Public Class 実行モードアイテム
Public Sub New()
	' この呼び出しはデザイナーで必要です。
	InitializeComponent()
	' InitializeComponent() 呼び出しの後で初期化処理を追加します。
End Sub
Private 実行モードの控え As 実行モードクラス = 実行モードクラス.既定の実行モード
''' <summary>
''' Hidden from the property grid and left out of designer-generated code.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property 実行モード() As 実行モードクラス
	Get
		Return 実行モードの控え
	End Get
	Set(value As 実行モードクラス)
		実行モードの控え = value
		Me.Text = value.表示名
	End Set
End Property
End Class
End Namespace
