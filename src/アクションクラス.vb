''' <summary>
''' Holds one command's text, access key, image name and shortcut, and keeps every toolstrip item
''' made or registered for it in step. Items built by メニューアイテムを生成する or ツールボタンを生成する pass through
''' 追加する. It wires the item's click, or a split button's ButtonClick, to raise Execute, and applies
''' the current Enabled and Checked values. Setting Enabled or Checked stores the value and pushes
''' it to each registered item, so items added later still get the last state. 実行する raises Execute
''' with the action itself as sender.
''' </summary>
Public Class アクションクラス

    ''' <summary>
    ''' Items registered through 追加する; the Enabled and Checked setters walk this list to push new
    ''' values.
    ''' </summary>
    Private アイテムリスト As New List(Of ToolStripItem)
    Public テキスト As String = Nothing
    Public アクセスキー As Char = Nothing
    Public 画像名 As String = Nothing
    Public ショートカットキー As Keys = Keys.None
    Public ショートカットテキスト As String = Nothing
    ''' <summary>
    ''' Backing value for Enabled, applied to each item as it is added, so a state set before any
    ''' item exists is not lost.
    ''' </summary>
    Private Enabledの控え As Boolean = True
    Private Checkedの控え As Boolean = False

    Sub New(ByVal テキスト As String, ByVal アクセスキー As Char)
        Me.テキスト = テキスト
        Me.アクセスキー = アクセスキー
    End Sub

    Sub New(ByVal テキスト As String, ByVal アクセスキー As Char, ByVal 画像名 As String)
        Me.テキスト = テキスト
        Me.アクセスキー = アクセスキー
        Me.画像名 = 画像名
    End Sub

    Sub New(ByVal テキスト As String, ByVal アクセスキー As Char, ByVal 画像名 As String, ByVal ショートカットキー As Keys)
        Me.テキスト = テキスト
        Me.アクセスキー = アクセスキー
        Me.画像名 = 画像名
        Me.ショートカットキー = ショートカットキー
    End Sub

    Sub New(ByVal テキスト As String, ByVal アクセスキー As Char, ByVal 画像名 As String, ByVal ショートカットキー As Keys, ByVal ショートカットテキスト As String)
        Me.テキスト = テキスト
        Me.アクセスキー = アクセスキー
        Me.画像名 = 画像名
        Me.ショートカットキー = ショートカットキー
        Me.ショートカットテキスト = ショートカットテキスト
    End Sub

    Sub 追加する(ByVal アイテム As ToolStripItem)
        アイテムリスト.Add(アイテム)
        ' Split buttons are wired through ButtonClick, so Execute follows the button part rather
        ' than the item's general Click.
        If TypeOf (アイテム) Is ToolStripSplitButton Then
            AddHandler DirectCast(アイテム, ToolStripSplitButton).ButtonClick, AddressOf OnExecute
        Else
            AddHandler アイテム.Click, AddressOf OnExecute
        End If
        アイテム.Enabled = Enabledの控え
        ' Only menu items and toolstrip buttons carry Checked; other item types receive just
        ' Enabled.
        If TypeOf (アイテム) Is ToolStripMenuItem Then
            DirectCast(アイテム, ToolStripMenuItem).Checked = Checkedの控え
        End If
        If TypeOf (アイテム) Is ToolStripButton Then
            DirectCast(アイテム, ToolStripButton).Checked = Checkedの控え
        End If
    End Sub

    Function メニューアイテムを生成する() As メニューアイテム
        Dim アイテム As New メニューアイテム

        ' A trailing ellipsis is kept after the access key, so "開く..." with key O becomes
        ' "開く(&O)..." while "保存" with key S becomes "保存(&S)".
        If テキスト.EndsWith("...") Then
            アイテム.Text = テキスト.Substring(0, テキスト.Length - 3) + "(&" + アクセスキー + ")..."
        Else
            アイテム.Text = テキスト + "(&" + アクセスキー + ")"
        End If

        アイテム.Image = 画像クラス.画像16x16(画像名)
        アイテム.ShortcutKeys = ショートカットキー
        アイテム.ShortcutKeyDisplayString = ショートカットテキスト
        追加する(アイテム)
        Return アイテム
    End Function

    Function ツールボタンを生成する() As ツールボタン
        Dim ボタン As New ツールボタン
        ボタン.DisplayStyle = ToolStripItemDisplayStyle.Image
        ボタン.ToolTipText = テキスト
        ボタン.Image = 画像クラス.画像16x16(画像名)
        追加する(ボタン)
        Return ボタン
    End Function

    Event Execute(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Every registered item's click lands here, so Execute handlers see the clicked item as
    ''' sender.
    ''' </summary>
    Protected Overridable Sub OnExecute(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Execute(sender, e)
    End Sub

    ''' <summary>
    ''' Triggers the command from code without any UI item; the sender is this action.
    ''' </summary>
    Sub 実行する()
        OnExecute(Me, New System.EventArgs)
    End Sub

    Public Property Enabled As Boolean
        Get
            Return Enabledの控え
        End Get
        Set(ByVal 値 As Boolean)
            Enabledの控え = 値
            For Each アイテム In アイテムリスト
                アイテム.Enabled = Enabledの控え
            Next
        End Set
    End Property

    Public Property Checked As Boolean
        Get
            Return Checkedの控え
        End Get
        Set(ByVal 値 As Boolean)
            Checkedの控え = 値
            For Each アイテム In アイテムリスト
                If TypeOf (アイテム) Is ToolStripMenuItem Then
                    DirectCast(アイテム, ToolStripMenuItem).Checked = Checkedの控え
                End If
                If TypeOf (アイテム) Is ToolStripButton Then
                    DirectCast(アイテム, ToolStripButton).Checked = Checkedの控え
                End If
            Next
        End Set
    End Property

End Class
