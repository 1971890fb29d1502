''' <summary>
''' Subclasses TabControl to re-raise its Selecting and SelectedIndexChanged notifications as two
''' custom events, each raised only while the Boolean switch property is True. The overrides run the
''' base handler first, then the matching raise method, so standard subscribers always see the event
''' before custom ones.
''' </summary>
Public Class CustomTabControl
    Inherits TabControl

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Starts False, matching the DefaultValue attribute, so designers serialize it only when it is
    ''' turned on; until then neither custom event fires.
    ''' </summary>
    Private _選択変更イベントを発生するか As Boolean = False
    ''' <summary>
    ''' ページの選択が変わったとき，選択変更イベントが発生するかどうかを取得・設定します。
    ''' </summary>
    <ComponentModel.Browsable(True), _
        ComponentModel.Category("カスタム"), _
        ComponentModel.DefaultValue(False), _
        ComponentModel.Description("ページの選択が変わったとき，選択変更イベントが発生するかどうかを取得・設定します。")> _
    Public Property 選択変更イベントを発生するか As Boolean
        Get
            Return _選択変更イベントを発生するか
        End Get
        Set(ByVal value As Boolean)
            _選択変更イベントを発生するか = value
        End Set
    End Property

    Public Event 選択が変更されようとしている(sender As Object, e As TabControlCancelEventArgs)
    Public Event 選択が変更された(sender As Object, e As EventArgs)

    Protected Overridable Sub 選択が変更されようとしているイベントを発生させる(ByVal e As TabControlCancelEventArgs)
        If 選択変更イベントを発生するか Then
            RaiseEvent 選択が変更されようとしている(Me, e)
        End If
    End Sub

    Protected Overridable Sub 選択が変更されたイベントを発生させる(ByVal e As EventArgs)
        If 選択変更イベントを発生するか Then
            RaiseEvent 選択が変更された(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' φ(._.`*) &lt; よくわからないけどカスタムコントロールでは，OnEventは使っとけばいいって聞いたことがある．
    ''' </summary>
    Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
        ' The same args object goes to both kinds of handler, so setting Cancel in either one
        ' cancels the page change.
        MyBase.OnSelecting(e)
        選択が変更されようとしているイベントを発生させる(e)
    End Sub

    ''' <summary>
    ''' φ(._.`*) &lt; よくわからないけどカスタムコントロールでは，OnEventは使っとけばいいって聞いたことがある．
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        選択が変更されたイベントを発生させる(e)
    End Sub

    ''' <summary>
    ''' 選択されたページのインデックス0起算の数値を取得・設定します。
    ''' </summary>
    <ComponentModel.Browsable(False), _
        ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property 選択されたページ番号 As Integer
        Get
            ' Mirrors SelectedIndex, so it reads -1 when no page is selected.
            Return Me.SelectedIndex
        End Get
        Set(ByVal indx As Integer)
            Me.SelectedIndex = indx
        End Set
    End Property


End Class
