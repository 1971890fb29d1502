' Offers two entries shown as 縦 and 横 that map to the Booleans False and True, and selects one
' after rebuilding the list.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.CompilerServices

Namespace 印刷
Public Class 用紙の向き選択ボックス
    Private Class 項目
        Public 値 As Boolean, 表示 As String

        Public Overrides Function ToString() As String
            Return 表示
        End Function

        Public Sub New(ByVal 値 As Boolean, ByVal 表示 As String)
            Me.値 = 値
            Me.表示 = 表示
        End Sub
    End Class

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    ''' <summary>
    ''' Clearing first keeps repeated initialisation from duplicating the two entries.
    ''' </summary>
    Private Sub 更新する()
        Items.Clear()
        Items.Add(New 項目(False, "縦"))
        Items.Add(New 項目(True, "横"))
    End Sub

    Public Sub 初期化する()
        更新する()
        選択された用紙の向き = False
    End Sub

    ''' <summary>
    ''' The setter always finds a match here, since both Boolean values have an entry.
    ''' </summary>
    Public Sub 初期化する(ByVal 選択する用紙の向き As Boolean)
        更新する()
        選択された用紙の向き = 選択する用紙の向き
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 選択された用紙の向き() As Boolean
        Get
            ' Requires a selection, which either 初期化する overload sets.
            Return CType(SelectedItem, 項目).値
        End Get
        Set(ByVal Value As Boolean)
            For Each 一つの項目 As 項目 In Items
                If 一つの項目.値 = Value Then
                    SelectedItem = 一つの項目
                    Return
                End If
            Next
        End Set
    End Property
End Class
End Namespace
