' Offers eight fixed font sizes, and reads and writes the chosen one as an integer through
' 選択された整数値.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.CompilerServices

Namespace 印刷
Public Class フォントサイズ選択ボックス
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Public Sub 初期化する()
        ' Clearing first lets repeated calls rebuild the list without duplicating sizes.
        Items.Clear()
        Items.Add(8)
        Items.Add(9)
        Items.Add(10)
        Items.Add(11)
        Items.Add(12)
        Items.Add(14)
        Items.Add(16)
        Items.Add(18)
    End Sub

    ''' <summary>
    ''' Kept out of the designer's property grid and its generated code, so the size is set only in
    ''' code.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 選択されたフォントサイズ() As Integer
        Get
            Return Me.選択された整数値
        End Get
        Set(ByVal Value As Integer)
            Me.選択された整数値 = Value
        End Set
    End Property
End Class
End Namespace
