''' <summary>
''' The base form of the program. It can report when the application goes idle, and it knows where
''' to place itself and how to come forward.
''' </summary>
Public Class CustomForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "CustomForm(Public プロパティ)"

    Private _アイドルイベントを発生するか As Boolean = False

    ''' <summary>
    ''' Application.Idle is a shared event, so the form is subscribed only while this is True and is
    ''' unsubscribed again when it is disposed.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Description("アプリケーションがアイドル状態になったとき，" + _
        "アイドルイベントが発生するかどうかを取得・設定します。")> _
    Public Property アイドルイベントを発生するか() As Boolean
        Get
            Return _アイドルイベントを発生するか
        End Get
        Set(ByVal Value As Boolean)
            If Value = _アイドルイベントを発生するか Then
                Return
            End If
            _アイドルイベントを発生するか = Value
            If Value Then
                AddHandler Application.Idle, AddressOf Application_Idle
            Else
                RemoveHandler Application.Idle, AddressOf Application_Idle
            End If
        End Set
    End Property

    ''' <summary>
    ''' The location that centres this form on its owner, or on the primary screen's working area
    ''' when it has no owner. It uses the current size, so set Size first.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property オーナーの中央() As Point
        Get
            Dim 基準 As Rectangle
            If Me.Owner Is Nothing Then
                基準 = Screen.PrimaryScreen.WorkingArea
            Else
                基準 = Me.Owner.Bounds
            End If
            Return New Point(基準.Left + (基準.Width - Me.Width) \ 2, 基準.Top + (基準.Height - Me.Height) \ 2)
        End Get
    End Property

#End Region

#Region "CustomForm(Public メソッド)"

    ''' <summary>
    ''' Shows the form if it is not shown yet, restores it if minimized, and brings it to the front
    ''' as the active window.
    ''' </summary>
    Public Sub 注目する()
        If Not Me.Visible Then
            Me.Show()
        End If
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        Me.BringToFront()
        Me.Activate()
    End Sub

#End Region

#Region "CustomForm(Public カスタムイベント)"

    ''' <summary>
    ''' Raised each time the application goes idle while アイドルイベントを発生するか is True.
    ''' </summary>
    Public Event アイドル状態になった(ByVal sender As Object, ByVal e As EventArgs)

    Protected Overridable Sub アイドル状態になったイベントを発生させる(ByVal e As EventArgs)
        RaiseEvent アイドル状態になった(Me, e)
    End Sub

    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        アイドル状態になったイベントを発生させる(e)
    End Sub

    ''' <summary>
    ''' Windows closes the owned forms when their owner closes, with the reason FormOwnerClosing, and
    ''' the dialogs keep their settings when they close that way. Mono closes nothing, so the owned
    ''' forms of this kind are closed here the same way.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        For Each 子 As CustomForm In Me.OwnedForms.OfType(Of CustomForm)().ToArray()
            Dim 閉じる As New FormClosingEventArgs(CloseReason.FormOwnerClosing, False)
            子.OnFormClosing(閉じる)
            If Not 閉じる.Cancel Then
                子.OnFormClosed(New FormClosedEventArgs(CloseReason.FormOwnerClosing))
                子.Dispose()
            End If
        Next
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub CustomForm_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        アイドルイベントを発生するか = False
    End Sub

#End Region

End Class
