' Combo box for choosing a character encoding. 初期化する adds one wrapper item per encoding and
' selects UTF8. The properties then get or set the choice by encoding object or by its display
' name.
Option Explicit On
Option Strict On

Namespace 環境設定
	Public Class 文字コード選択ボックス
		Inherits CustomComboBox

		''' <summary>
		''' このコントロール用の項目を定義する。
		''' </summary>
		Private Class 項目

			Public 値 As 文書.文字コードクラス

			Public Overrides Function ToString() As String
				Return 値.表示名
			End Function

			Public Sub New(ByVal 値 As 文書.文字コードクラス)
				Me.値 = 値
			End Sub

		End Class

		Public Sub 初期化する()

			Items.Clear()
			For Each 文字コード As 文書.文字コードクラス In 文書.文字コードクラス.文字コードの列挙
				Items.Add(New 項目(文字コード))
			Next

			選択された文字コード = 文書.文字コードクラス.UTF8
		End Sub

		<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
		Public Property 選択された文字コード As 文書.文字コードクラス
			Get
				' Fails if no item is selected, since 値 is read from a Nothing item.
				Return DirectCast(SelectedItem, 項目).値
			End Get
			Set(value As 文書.文字コードクラス)
				For Each 項目 As 項目 In Items
					' Reference comparison: only the instances listed by 初期化する match, and a
					' missing value leaves the selection unchanged.
					If 項目.値 Is value Then
						SelectedItem = 項目
						Return
					End If
				Next
			End Set
		End Property

		<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
		Public Property 選択された表示名 As String
			Get
				Return DirectCast(SelectedItem, 項目).ToString()
			End Get
			Set(value As String)
				For Each 項目 As 項目 In Items
					' The first equal display name wins; if none is equal, the selection stays as
					' it was.
					If 項目.ToString() = value Then
						SelectedItem = 項目
						Return
					End If
				Next
			End Set
		End Property

	End Class
End Namespace
