''' <summary>
''' CheckBox that, after normal CheckedChanged processing, raises its own チェックが変更された event, but only
''' while チェック変更イベントを発生するか is True. The constructor clears that flag, so the custom event stays
''' silent until a caller or the designer turns it on.
''' </summary>
Public Class CustomCheckBox
    Inherits CheckBox

    Public Sub New()
        チェック変更イベントを発生するか = False
        InitializeComponent()
    End Sub

#Region "CustomCheckBox(Public プロパティ)"

    Private _チェック変更イベントを発生するか As Boolean

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Description("チェックが変わったとき，" + _
        "チェック変更イベントが発生するかどうかを取得・設定します。")> _
    Public Property チェック変更イベントを発生するか() As Boolean
        Get
            Return _チェック変更イベントを発生するか
        End Get
        Set(ByVal Value As Boolean)
            _チェック変更イベントを発生するか = Value
        End Set
    End Property


#End Region


#Region "CustomCheckBox(Public カスタムイベント)"

    ''' <summary>
    ''' チェックが変わった時に発生するイベントのハンドルを担当する
    ''' デリゲート型を表します。
    ''' </summary>
    Public Delegate Sub チェックが変更されたEventHandler(ByVal sender As Object, ByVal e As チェックが変更された状況)

    ''' <summary>
    ''' 変更された状況をあらわすクラス
    ''' </summary>
    Public Class チェックが変更された状況
        Inherits EventArgs
        'EventArgsにはイベントの情報(状態)を入れる場所を作る．それでいいらしい．
        '既存のEventArgsを切った貼ったしてもよし．自分で作ったものでもよい．
        'ただし，EventHandlerの型とメソッドの型は一致させないといけない．
        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    ''' <summary>
    ''' チェックが変わった時に発生するイベントを表します。
    ''' </summary>
    Public Event チェックが変更された As チェックが変更されたEventHandler

    ''' <summary>
    ''' チェックが変わった時に発生するイベントからイベントを発生させます。
    ''' </summary>
    Protected Overridable Sub チェックが変更されたイベントを発生させる()
        ' With the flag off, no event data is created and no handler runs.
        If Me.チェック変更イベントを発生するか Then
            'そのイベント用の状況を表す型の実体を作成
            Dim eventData As New チェックが変更された状況
            'イベント発生
            RaiseEvent チェックが変更された(Me, eventData)
        End If
    End Sub
#End Region
    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        ' The base call comes first, so standard CheckedChanged handlers run before チェックが変更された.
        MyBase.OnCheckedChanged(e)
        チェックが変更されたイベントを発生させる()
    End Sub
End Class
