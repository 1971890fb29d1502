' Builds a drop-down of 実行モードアイテム entries from 実行モードクラス.アイテムリストを作成する and keeps exactly one of them
' checked as the current choice. The constructor takes the tooltip and image from the action,
' registers the button with it, adds the items and hooks each item's Click. A click goes through
' the 選択された実行モード setter, which checks only the matching item and copies its text onto the button,
' and then 実行モードが変更された is raised.
Imports Hscl
Imports TextEditor.操作

Namespace 文書
Partial Public Class 実行モード選択実行ボタン
    Inherits 選択実行ボタン

#Region "初期化"
    Dim 実行モードアイテムのリスト As List(Of 実行モードアイテム)

    Public Sub New(ByVal アクション As アクションクラス)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.ToolTipText = アクション.テキスト
        Me.Image = 画像クラス.画像16x16(アクション.画像名)

        'アクションに自身を登録する
        アクション.追加する(Me)

        実行モードアイテムのリスト = 実行モードクラス.アイテムリストを作成する()
        ' A separator goes in wherever 実行クラスの型 differs from the previous item's type, never before
        ' the first item: types A, A, B give A, A, separator, B. Items of one type are grouped
        ' only if they are adjacent in the list.
        Dim 前の種類 As Type = Nothing
        For Each 実行モードアイテム As 実行モードアイテム In 実行モードアイテムのリスト
            If 前の種類 IsNot 実行モードアイテム.実行モード.実行クラスの型 Then
                If 前の種類 IsNot Nothing Then
                    区切り線を追加する()
                End If
                前の種類 = 実行モードアイテム.実行モード.実行クラスの型
            End If
            Me.追加する(実行モードアイテム)
            AddHandler 実行モードアイテム.Click, AddressOf mnu実行モード_Click
        Next
    End Sub
#End Region

#Region "選択された実行モード"
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 選択された実行モード() As 実行モードクラス
        Get
            ' Returns the first checked item's mode, or Nothing when no item is checked.
            For Each 実行モードアイテム As 実行モードアイテム In 実行モードアイテムのリスト
                If 実行モードアイテム.Checked Then
                    Return 実行モードアイテム.実行モード
                End If
            Next
            Return Nothing
        End Get
        Set(ByVal value As 実行モードクラス)
            ' A value matching no item, including Nothing, unchecks every item and leaves the
            ' button Text unchanged.
            For Each 実行モードアイテム As 実行モードアイテム In 実行モードアイテムのリスト
                If 実行モードアイテム.実行モード Is value Then
                    実行モードアイテム.Checked = True
                    Text = 実行モードアイテム.Text
                Else
                    実行モードアイテム.Checked = False
                End If
            Next
        End Set
    End Property
    Private Sub mnu実行モード_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim 実行モードアイテム As 実行モードアイテム = CType(sender, 実行モードアイテム)
        ' The selection is updated before the event is raised, so handlers reading 選択された実行モード see
        ' the new mode.
        Me.選択された実行モード = 実行モードアイテム.実行モード
        RaiseEvent 実行モードが変更された(sender, e)
    End Sub

    Public Event 実行モードが変更された(ByVal sender As Object, ByVal e As EventArgs)
#End Region

End Class
End Namespace
