''' <summary>
''' GroupBox that tracks its CustomRadioButton children. It subscribes to each one's CheckedChanged
''' when it is added and unsubscribes when it is removed. It raises チェックが変更された only when a button
''' becomes checked, so moving the selection fires once. 選択されたボタン reads or sets the checked button
''' by scanning Controls.
''' </summary>
Public Class CustomGroupBox
    Inherits GroupBox

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

#Region "CustomGroupBox(Public プロパティ)"
    ''' <summary>
    ''' <para>選択されたラジオボタンを取得・設定します。</para> 
    ''' </summary>
    ''' <returns>選択されたラジオボタン</returns>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.DefaultValue(GetType(CustomRadioButton), Nothing), _
    System.ComponentModel.Description("選択されているラジオボタンを取得・設定します。")> _
    Public Property 選択されたボタン() As CustomRadioButton
        Get
            Dim cntl As Control
            ' Returns the first checked CustomRadioButton in Controls order, or Nothing when none
            ' is checked.
            For Each cntl In Me.Controls
                If TypeOf cntl Is CustomRadioButton Then
                    If DirectCast(cntl, CustomRadioButton).Checked Then
                        Return DirectCast(cntl, CustomRadioButton)
                    End If
                End If
            Next
            Return Nothing
        End Get
        Set(ByVal Value As CustomRadioButton)
            Dim cntl As Control
            For Each cntl In Me.Controls
                If TypeOf cntl Is CustomRadioButton Then
                    ' Passing Nothing or a button that is not a child unchecks every button.
                    ' Re-selecting the already checked button changes nothing, so no event fires.
                    DirectCast(cntl, CustomRadioButton).Checked = (cntl Is Value)
                End If
            Next
        End Set
    End Property
#End Region

#Region "CustomGroupBox(Public カスタムイベント)"
    ''' <summary>
    ''' チェックが変わった時に発生するイベントのハンドルを担当する
    ''' デリゲート型を表します。
    ''' </summary>
    Public Delegate Sub チェックが変更されたEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' チェックが変わった時に発生するイベントを表します。
    ''' </summary>
    Public Event チェックが変更された As チェックが変更されたEventHandler

    ''' <summary>
    ''' Each CustomRadioButton is subscribed as it is added to Controls and unsubscribed as it is
    ''' removed. Other control types are ignored.
    ''' </summary>
    Private Sub CustomGroupBox_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        If TypeOf e.Control Is CustomRadioButton Then
            AddHandler DirectCast(e.Control, CustomRadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
        End If
    End Sub

    Private Sub CustomGroupBox_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved
        If TypeOf e.Control Is CustomRadioButton Then
            ' After removal, that button's check changes no longer raise this group's event.
            RemoveHandler DirectCast(e.Control, CustomRadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
        End If
    End Sub

    ''' <summary>
    ''' チェックが0個から1個になったとき
    ''' </summary>
    ''' <param name="sender">イベントの発信主</param>
    ''' <param name="e">イベントのデータ</param>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Switching from A to B fires CheckedChanged on both; only B is checked, so the group
        ' raises its event once per switch.
        If DirectCast(sender, CustomRadioButton).Checked Then
            Me.チェックが変更されたイベントを発行する(e)
        End If
    End Sub

    ''' <summary>
    ''' チェックが変わった時に発生するイベントを発生させます。
    ''' </summary>
    ''' <param name="e">イベントのデータ</param>
    Protected Overridable Sub チェックが変更されたイベントを発行する(ByVal e As EventArgs)
        ' The sender is the group, not the button, and e is the button's own EventArgs; handlers
        ' read 選択されたボタン to learn which button is checked.
        RaiseEvent チェックが変更された(Me, e)
    End Sub
#End Region

End Class
