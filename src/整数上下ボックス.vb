''' <summary>
''' 上下ボタンと数値テキストボックスを持った
''' ユーザーコントロール
''' </summary>
Public Class 整数上下ボックス
    Inherits System.Windows.Forms.UpDownBase

#Region "数値テキストボックス(Privateフィールド)"
    ''' <summary>
    ''' 選択できる最小の値の控え．
    ''' </summary>
    Private 最小値の控え As Integer = 1

    ''' <summary>
    ''' 選択できる最大の値の控え
    ''' </summary>
    Private 最大値の控え As Integer = 100

    ''' <summary>
    ''' Starts at 1 to match the default minimum. The setters keep it between 最小値 and 最大値 as long as
    ''' the minimum does not exceed the maximum.
    ''' </summary>
    Private 値の控え As Integer = 1

    ''' <summary>
    ''' Cleared in the constructor, so 値が変更された stays silent until enabled.
    ''' </summary>
    Private _変更イベントを発生するか As Boolean

#End Region

    Public Sub New()
        変更イベントを発生するか = False
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    Public Overloads Sub 初期化する()
        '何もしない
    End Sub

#Region "数値テキストボックス(Public プロパティ)"

    ''' <summary>
    ''' <para>選択できる最小の値を取得・設定します．</para>
    ''' </summary>
    ''' <remarks>選択された値が新しい最小値より小さい時，
    ''' 選択された値を最小値に設定します．</remarks>
    ''' <returns>選択できる最小の値．</returns>
    ''' <value>選択できる最小の値．</value>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.DefaultValue(1), _
    System.ComponentModel.Description("選択できる最小の整数値を取得・設定します。")> _
    Public Property 最小値() As Integer
        Get
            Return 最小値の控え
        End Get
        Set(ByVal value As Integer)
            最小値の控え = value
            ' Going through the 選択された値 setter refreshes the text and may raise 値が変更された. Example:
            ' value 3, new minimum 5, value becomes 5.
            If 選択された値 < value Then
                選択された値 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' <para>選択できる最大の値を取得・設定します．</para>
    ''' </summary>
    ''' <remarks>選択された値が新しい最大値より大きい時，
    ''' 選択された値を最大値に設定します．</remarks>
    ''' <returns>選択できる最大の値．</returns>
    ''' <value>選択できる最大の値．</value>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.DefaultValue(100), _
    System.ComponentModel.Description("選択できる最大の整数値を取得・設定します。")> _
    Public Property 最大値() As Integer
        Get
            Return 最大値の控え
        End Get
        Set(ByVal value As Integer)
            最大値の控え = value
            ' Example: value 80 and new maximum 50 pull the value down to 50 through the setter.
            If 選択された値 > value Then
                選択された値 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' <para>選択された値を取得・設定します．</para>
    ''' </summary>
    ''' <remarks>最小値と最大値の範囲に収めて設定します．</remarks>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 選択された値() As Integer
        Get
            Return 値の控え
        End Get
        Set(ByVal value As Integer)
            ' Example with range 1 to 100: 250 is stored as 100 and -3 as 1. The text refresh and
            ' the event happen on every set, even when the stored value does not change.
            If value < 最小値 Then
                value = 最小値
            End If
            If value > 最大値 Then
                value = 最大値
            End If
            値の控え = value
            表示を更新する()
            値が変更されたイベントを発生させる(New EventArgs())
        End Set
    End Property

#End Region


#Region "数値テキストボックス(Privateメソッド)"


    ''' <summary>
    ''' 数値表示のテキストボックスの文字列を更新します．
    ''' </summary>
    Private Sub 表示を更新する()
        ' Writing Text shows the stored value in the edit box.
        Me.Text = CStr(選択された値)
    End Sub


#End Region


    ''' <summary>
    ''' 値を１増やす．
    ''' </summary>
    Public Overrides Sub UpButton()
        ' Read-only boxes ignore the button. At the maximum nothing is set, so no event fires.
        If Not [ReadOnly] AndAlso 選択された値 < 最大値 Then
            選択された値 = 選択された値 + 1
        End If
    End Sub

    ''' <summary>
    ''' 値を１減らす．
    ''' </summary>
    Public Overrides Sub DownButton()
        If Not [ReadOnly] AndAlso 選択された値 > 最小値 Then
            選択された値 = 選択された値 - 1
        End If
    End Sub

    ''' <summary>
    ''' The base class calls this when it wants the edit text refreshed, and it always shows the
    ''' stored value.
    ''' </summary>
    Protected Overrides Sub UpdateEditText()
        表示を更新する()
    End Sub

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        Dim 入力値 As Integer
        ' Invalid or out-of-range input is not clamped: with range 1 to 100, "250" or "abc" is
        ' discarded and the display reverts to the last valid value.
        If Integer.TryParse(Text, 入力値) AndAlso 入力値 >= 最小値 AndAlso 入力値 <= 最大値 Then
            選択された値 = 入力値
        Else
            表示を更新する()
        End If
        MyBase.OnValidated(e)
    End Sub

    ''' <summary>
    ''' キが押された時の動作(特にEnter)
    ''' </summary>
    ''' <param name="e">キーの情報</param>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' Enter commits typed text right away through the same path as validation; the base
            ' OnValidated also raises the Validated event here.
            OnValidated(New EventArgs())
        End If

        ' イベントを通常通り発生させる
        MyBase.OnKeyDown(e)
    End Sub

#Region "数値テキストボックス(Public カスタムイベント)"

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Description("値を変更した時，イベントが発生するかどうかを取得・設定します。")> _
    Public Property 変更イベントを発生するか() As Boolean
        Get
            Return _変更イベントを発生するか
        End Get
        Set(ByVal Value As Boolean)
            _変更イベントを発生するか = Value
        End Set
    End Property

    ''' <summary>
    ''' 値が変わった時に発生するイベントのハンドルを担当する
    ''' デリゲート型を表します。
    ''' </summary>
    Public Delegate Sub 値が変更されたEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' 値が変わった時に発生するイベントを表します。
    ''' </summary>
    Public Event 値が変更された As 値が変更されたEventHandler

    ''' <summary>
    ''' 値が変わった時に発生するイベントを発生させます。
    ''' </summary>
    ''' <param name="e">イベントのデータ</param>
    Protected Overridable Sub 値が変更されたイベントを発生させる(ByVal e As EventArgs)
        ' With the flag off, values still change and the text updates, but handlers are not
        ' called.
        If Me.変更イベントを発生するか Then
            RaiseEvent 値が変更された(Me, e)
        End If
    End Sub

#End Region
End Class
