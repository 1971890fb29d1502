''' <summary>
''' Lists the grades of 分析.学年クラス.学年の列挙 by display name.
''' </summary>
Public Class 学年選択ボックス
    Inherits CustomComboBox

    ''' <summary>
    ''' このコントロール用の項目を定義する。
    ''' </summary>
    Private Class 項目

        Public 値 As 分析.学年クラス

        Public Overrides Function ToString() As String
            Return 値.表示名
        End Function

        Public Sub New(ByVal 値 As 分析.学年クラス)
            Me.値 = 値
        End Sub

    End Class

    ''' <summary>
    ''' Rebuilds the list each call and selects the first grade.
    ''' </summary>
    Public Sub 初期化する()

        Items.Clear()
        For Each 学年 As 分析.学年クラス In 分析.学年クラス.学年の列挙
            Items.Add(New 項目(学年))
        Next

        SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Hidden from the designer so no selection is serialized before 初期化する fills the list.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property 選択された学年 As 分析.学年クラス
        Get
            Return DirectCast(SelectedItem, 項目).値
        End Get
        Set(value As 分析.学年クラス)
            For Each 項目 As 項目 In Items
                ' Matches by instance; an unknown value leaves the selection unchanged.
                If 項目.値 Is value Then
                    SelectedItem = 項目
                    Return
                End If
            Next
        End Set
    End Property

End Class
