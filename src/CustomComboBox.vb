' Extends ComboBox with three opt-in behaviours: a selection-changed event, a text-confirmed
' event, and a gray prompt shown while the text is empty. The confirm event compares Text with a
' snapshot taken on focus entry and refreshed after each confirmation, so it fires only for a real
' difference, whether reached through validation, a selection change or, when enabled, the Enter
' key. While the prompt shows, MyBase.Text holds it and the overridden Text returns an empty
' string, so callers never read the prompt as input. Gaining focus removes the prompt and losing
' focus restores it if the box is empty.
Imports System.ComponentModel

Public Class CustomComboBox : Inherits ComboBox

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        IntegralHeight = False
        ' The overloaded IntegralHeight and MaxDropDownItems below declare DefaultValue attributes
        ' equal to these two assignments, so the designer treats them as defaults and does not
        ' write them into form code.
        MaxDropDownItems = 20

    End Sub

    '自身のプロパティ =============================================================

    <DefaultValue(False)> Public Overloads Property IntegralHeight() As Boolean
        Get
            Return MyBase.IntegralHeight
        End Get
        Set(ByVal value As Boolean)
            MyBase.IntegralHeight = value
        End Set
    End Property

    <DefaultValue(20)> Public Overloads Property MaxDropDownItems() As Integer
        Get
            Return MyBase.MaxDropDownItems
        End Get
        Set(ByVal value As Integer)
            MyBase.MaxDropDownItems = value
        End Set
    End Property


    '選択された項目が変わったとき、イベントを発生させるかどうか==================
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        ' A change of SelectedIndex to an equal item raises nothing. A real change raises both
        ' events, and the second is still gated by the text snapshot, which then takes the new
        ' text so that leaving the box does not confirm the same change again.
        If Not Object.Equals(さっきの選択アイテム, SelectedItem) Then 'インデックスが変わっても同じアイテムを指してる場合もあり
            さっきの選択アイテム = SelectedItem
            選択が変更されたイベントを発生させる()
            テキストの変更が確定されたイベントを発生させる()
            さっきの値 = Text
        End If
    End Sub

    <Browsable(True), Category("カスタム"), DefaultValue(False), Description("アイテムの選択状態が変わったとき，選択変更イベントが発生するかどうかを取得・設定します。")> Property 選択変更イベントを発生するか() As Boolean = False
    ''' <summary>
    ''' Starts as Nothing, so the first selection of any item that is not Nothing counts as a
    ''' change.
    ''' </summary>
    Protected さっきの選択アイテム As Object = Nothing
    Public Event 選択が変更された(ByVal sender As Object, ByVal e As 選択が変更された状況)
    Public Class 選択が変更された状況 : Inherits EventArgs : End Class
    Protected Overridable Sub 選択が変更されたイベントを発生させる()
        If 選択変更イベントを発生するか Then
            RaiseEvent 選択が変更された(Me, New 選択が変更された状況)
        End If
    End Sub

    '→確定されたとき、イベントを発生させるかどうか,数字なら範囲内に押し込むためのロジック処理
    'テキストが変更されたとき、イベントを発生させるかどうか,数字なら範囲内に押し込むためのロジック処理
    <Browsable(True), Category("カスタム"), DefaultValue(False), Description("Enterキーでテキスト確定イベントを発生するかどうかを取得・設定します。")> Property Enterキーで確定するか() As Boolean = False
    <Browsable(True), Category("カスタム"), DefaultValue(False), Description("テキストの変更を確定した時，テキスト変更確定イベントが発生するかどうかを取得・設定します。")> Property テキスト変更確定イベントを発生するか() As Boolean = False
    ''' <summary>
    ''' Snapshot taken on focus entry and after each confirmation; the confirm event fires only when
    ''' Text differs from it. VB string comparison treats Nothing as empty, so before any focus
    ''' entry an empty Text counts as unchanged.
    ''' </summary>
    Private さっきの値 As String = Nothing
    Public Event テキストの変更が確定された(ByVal sender As Object, ByVal e As テキストの変更が確定された状況)
    Public Class テキストの変更が確定された状況 : Inherits EventArgs : End Class
    Protected Overrides Sub OnEnter(e As EventArgs)
        MyBase.OnEnter(e)
        さっきの値 = Text
    End Sub
    Protected Overrides Sub OnValidated(e As EventArgs)
        MyBase.OnValidated(e)
        テキストの変更が確定されたイベントを発生させる()
        さっきの値 = Text
    End Sub
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' KeyData includes modifier keys, so only a bare Enter matches, not Shift+Enter. Calling
        ' OnValidated directly also raises the Validated event and refreshes the snapshot.
        If Enterキーで確定するか AndAlso e.KeyData = Keys.Enter Then
            Me.OnValidated(e)
        End If
    End Sub
    Protected Overridable Sub テキストの変更が確定されたイベントを発生させる()
        If テキスト変更確定イベントを発生するか AndAlso Text <> さっきの値 Then
            RaiseEvent テキストの変更が確定された(Me, New テキストの変更が確定された状況)
        End If
    End Sub

    'プロンプト
    <Browsable(True), Category("カスタム"), DefaultValue(""), Description("テキストが空の時に代わりに表示する文字列を取得・設定します。")>
    Public Property プロンプト() As String
        Get
            Return プロンプトの控え
        End Get
        Set(ByVal value As String)
            プロンプトの控え = value
            ' Changing a prompt that is showing rewrites the box through the setter below: from
            ' "A" to "B" displays "B", and to "" empties the box.
            If value = "" AndAlso プロンプト表示中か Then
                プロンプト表示中か = False
            End If
            If value <> "" AndAlso (MyBase.Text = "" OrElse プロンプト表示中か) Then
                プロンプト表示中か = True
            End If
        End Set
    End Property
    Private プロンプトの控え As String = ""

    '1プロンプトが表示されているか？ 2書き込みの可否 3テキストの取得
    <Browsable(False)>
    Private Property プロンプト表示中か() As Boolean
        Get
            Return プロンプト表示中の控え
        End Get
        Set(ByVal value As Boolean)
            プロンプト表示中の控え = value
            ' Hiding always empties MyBase.Text because it held the prompt, so a caller that hides
            ' must write the real text afterwards, as the Text setter does.
            If value Then
                'プロンプト側
                ForeColor = Color.Gray
                MyBase.Text = プロンプト
            Else
                '実際の内容を表示する
                ForeColor = SystemColors.WindowText
                MyBase.Text = ""
            End If
        End Set
    End Property
    Private プロンプト表示中の控え As Boolean = False

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        ' The prompt goes before the base handler runs, so GotFocus handlers already see an empty
        ' box.
        If プロンプト表示中か Then プロンプト表示中か = False
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        If プロンプト <> "" AndAlso MyBase.Text = "" Then プロンプト表示中か = True
    End Sub

    <RefreshProperties(RefreshProperties.Repaint)>
    Public Overrides Property Text() As String
        Get
            If プロンプト表示中か Then
                Return ""
            Else
                Return MyBase.Text
            End If
        End Get
        Set(ByVal value As String)
            If プロンプト <> "" Then
                If プロンプト表示中か AndAlso value <> "" Then
                    プロンプト表示中か = False
                End If
                If Not プロンプト表示中か AndAlso value = "" Then
                    プロンプト表示中か = True
                End If
            End If
            ' While the prompt shows, MyBase.Text holds it, so an empty value leaves it there.
            If Not プロンプト表示中か Then MyBase.Text = value
        End Set
    End Property

End Class
