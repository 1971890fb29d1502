''' <summary>
''' A TextBox that shows a gray prompt while it is empty and unfocused, accepts dragged Unicode text
''' at the mouse position, and raises two optional events. During a drag, OnDragEnter appends a
''' padding space and sets テキスト通過中. OnDragOver moves the caret with the mouse, and OnDragDrop or
''' OnDragLeave removes the padding and clears the flag. The commit event uses さっきの値: OnEnter
''' records the text, and OnValidated raises the event when the text differs and then updates the
''' record. An Enter key press can trigger the same path.
''' </summary>
Public Class CustomTextBox
    Inherits System.Windows.Forms.TextBox

    Private テキスト通過中 As Boolean = False

    ''' <summary>
    ''' Deletes up to 文字数 characters from the end, clamped to the text length, then puts back the
    ''' caller's selection. For example, on "ab " removing 1 selects index 2 with length 1 and
    ''' clears it.
    ''' </summary>
    Public Sub RemoveText(ByVal 文字数 As Integer)
        Dim 選択位置 As Integer = SelectionStart
        Dim 選択長さ As Integer = SelectionLength
        If TextLength < 文字数 Then
            文字数 = TextLength
        End If
        SelectionStart = TextLength - 文字数
        SelectionLength = 文字数
        SelectedText = ""
        SelectionStart = 選択位置
        SelectionLength = 選択長さ
    End Sub

    Protected Overrides Sub OnDragEnter(ByVal e As System.Windows.Forms.DragEventArgs)
        ' Only Unicode text starts the drag mode. Any other data leaves the flag False, so the
        ' other drag handlers do nothing.
        If e.Data.GetDataPresent(DataFormats.UnicodeText) Then
            テキスト通過中 = True
            ' The padding space is removed again with RemoveText(1) when the drag drops or leaves.
            AppendText(" ")
            Focus()
        End If
        MyBase.OnDragEnter(e)
    End Sub

    Protected Overrides Sub OnDragOver(ByVal e As System.Windows.Forms.DragEventArgs)
        If テキスト通過中 Then
            ' Drag coordinates are screen coordinates, so they are converted to client coordinates
            ' before finding the character index under the mouse.
            SelectionStart = GetCharIndexFromPosition(PointToClient(New Point(e.X, e.Y)))
            e.Effect = DragDropEffects.Copy
        End If
        MyBase.OnDragOver(e)
    End Sub

    Protected Overrides Sub OnDragDrop(ByVal e As System.Windows.Forms.DragEventArgs)
        If テキスト通過中 Then
            SelectionStart = GetCharIndexFromPosition(PointToClient(New Point(e.X, e.Y)))
            SelectedText = e.Data.GetData(DataFormats.UnicodeText)
            e.Effect = DragDropEffects.Copy
            ' Strips the one-character padding from the end of the text, then leaves drag mode.
            RemoveText(1)
            テキスト通過中 = False
        End If
        MyBase.OnDragDrop(e)
    End Sub

    Protected Overrides Sub OnDragLeave(ByVal e As System.EventArgs)
        If テキスト通過中 Then
            RemoveText(1)
            テキスト通過中 = False
        End If
        MyBase.OnDragLeave(e)
    End Sub

    Private プロンプトの控え As String = ""
    <ComponentModel.Browsable(True), _
    ComponentModel.Category("カスタム"), _
    ComponentModel.DefaultValue(""), _
    ComponentModel.Description("テキストボックスが空のときに代わりに表示する文字列を取得・設定します。")> _
    Public Property プロンプト() As String
        Get
            Return プロンプトの控え
        End Get
        Set(ByVal value As String)
            プロンプトの控え = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the list view, this paint hook has no flag. It calls OnPaint after every paint
    ''' message (&amp;HF), and OnPaint decides whether a prompt is needed.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If m.Msg = &HF Then
            Using g As Graphics = CreateGraphics()
                Me.OnPaint(New PaintEventArgs(g, Bounds))
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Paints before the base handler runs, so the prompt can appear right away when focus leaves
    ''' an empty box.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        Using g As Graphics = CreateGraphics()
            Me.OnPaint(New PaintEventArgs(g, Bounds))
        End Using
        MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Disabled, read-only and focused boxes never show the prompt, even when empty.
        If Not String.IsNullOrEmpty(プロンプト) AndAlso Enabled AndAlso Not [ReadOnly] AndAlso Not Focused AndAlso String.IsNullOrEmpty(Me.Text) Then
            Dim rc As Rectangle = ClientRectangle
            If BorderStyle = Windows.Forms.BorderStyle.None Then
                rc.Offset(-3, 0)
            Else
                rc.Offset(-1, 1)
            End If
            TextRenderer.DrawText(e.Graphics, プロンプト, Font, rc, _
                          Color.DarkGray, SystemColors.Window, TextFormatFlags.Default)
        End If
    End Sub

    Private _テキスト変更イベントを発生するか As Boolean = False
    <ComponentModel.Browsable(True), _
    ComponentModel.Category("カスタム"), _
    ComponentModel.DefaultValue(False), _
    ComponentModel.Description("テキストが変わったとき、テキスト変更イベントが発生するかどうかを取得・設定します。")> _
    Public Property テキスト変更イベントを発生するか() As Boolean
        Get
            Return _テキスト変更イベントを発生するか
        End Get
        Set(ByVal value As Boolean)
            _テキスト変更イベントを発生するか = value
        End Set
    End Property

    Public Class テキストが変更された状況
        Inherits System.EventArgs
        'テキストのハンドラに渡される値を定義する状況を作る
    End Class
    Public Delegate Sub テキストが変更されたEventHandler(ByVal sender As Object, ByVal e As テキストが変更された状況)
    '上で指定したデリゲートを使ってテキストが変更されたイベントを作る
    Public Event テキストが変更された As テキストが変更されたEventHandler

    '作った（定義した）イベントを発生させる
    Protected Overridable Sub テキストが変更されたイベントを発生させる()
        ' Raised after the base OnTextChanged, so ordinary TextChanged handlers run first. The
        ' event arguments carry no data.
        If テキスト変更イベントを発生するか Then
            RaiseEvent テキストが変更された(Me, New テキストが変更された状況())
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        テキストが変更されたイベントを発生させる()
    End Sub

    ''' <summary>
    ''' The comparison uses the full KeyData, so only a plain Enter with no modifier keys triggers
    ''' OnValidated.
    ''' </summary>
    <ComponentModel.Browsable(True), _
    ComponentModel.Category("カスタム"), _
    ComponentModel.DefaultValue(False), _
    ComponentModel.Description("Enterキーでテキスト確定イベントを発生するかどうかを取得・設定します。")> _
    Public Property Enterキーで確定するか As Boolean = False

    Private _テキスト変更確定イベントを発生するか As Boolean = False
    <ComponentModel.Browsable(True), _
    ComponentModel.Category("カスタム"), _
    ComponentModel.DefaultValue(False), _
    ComponentModel.Description("テキストの変更を確定したとき，テキスト変更確定イベントが発生するかどうかを取得・設定します。")> _
    Public Property テキスト変更確定イベントを発生するか() As Boolean
        Get
            Return _テキスト変更確定イベントを発生するか
        End Get
        Set(ByVal value As Boolean)
            _テキスト変更確定イベントを発生するか = value
        End Set
    End Property

    Public Class テキストの変更が確定された状況
        Inherits System.EventArgs
        'テキストのハンドラに渡される値を定義する状況を作る
    End Class
    Public Delegate Sub テキストの変更が確定されたEventHandler(ByVal sender As Object, ByVal e As テキストの変更が確定された状況)
    '上で指定したデリゲートを使ってテキストの変更が確定されたイベントを作る
    Public Event テキストの変更が確定された As テキストの変更が確定されたEventHandler

    '作った（定義した）イベントを発生させる
    '（この場合Enterキーが押されたとき）
    Protected Overridable Sub テキストの変更が確定されたイベントを発生させる()
        ' Compares with the text at focus entry or at the last commit. In Visual Basic, a Nothing
        ' string equals "", so an empty box never entered raises nothing.
        If テキスト変更確定イベントを発生するか AndAlso Text <> さっきの値 Then
            RaiseEvent テキストの変更が確定された(Me, New テキストの変更が確定された状況())
        End If
    End Sub

    Private さっきの値 As String = Nothing 'フォーカスを得る前の値

    ''' <summary>
    ''' Records the starting value that a later commit compares against.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        さっきの値 = Text
    End Sub

    ''' <summary>
    ''' Updating the baseline after raising keeps a second commit with no new edits silent. For
    ''' example: enter with "a", type "ab", press Enter to raise, then leave without edits and
    ''' nothing is raised again.
    ''' </summary>
    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        MyBase.OnValidated(e)
        テキストの変更が確定されたイベントを発生させる()
        さっきの値 = Text
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If Enterキーで確定するか AndAlso e.KeyData = Keys.Enter Then
            ' A direct call, so Validating is not raised, but the base still raises Validated
            ' before the commit check runs.
            OnValidated(e)
        End If
    End Sub

End Class
