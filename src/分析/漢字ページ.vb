' Provides a tab page for one grade that fills itself with a kanji control. Setting 学年 also sets
' the tab caption to the grade's display name, and 漢字 reads and writes the control's text.
Namespace 分析
Public Class 漢字ページ

    Dim cnt漢字 As 漢字コントロール

    Sub New(ByVal 学年 As 学年クラス)
        InitializeComponent()
        ' Goes through the property, not the field, so the tab caption becomes the grade's 表示名.
        Me.学年 = 学年
        cnt漢字 = New 漢字コントロール
        cnt漢字.Dock = DockStyle.Fill
        Controls.Add(cnt漢字)
    End Sub

    ''' <summary>
    ''' Holds 小1 until the constructor assigns the page's grade.
    ''' </summary>
    Dim 学年の控え As 学年クラス = 学年クラス.小1
    <System.ComponentModel.Browsable(False)>
   <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
   Public Property 学年() As 学年クラス
        Get
            Return 学年の控え
        End Get
        Set(ByVal 値 As 学年クラス)
            学年の控え = 値
            Text = 値.表示名
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
   <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
   Public Property 漢字() As String
        Get
            Return cnt漢字.テキスト
        End Get
        Set(ByVal 値 As String)
            cnt漢字.テキスト = 値
        End Set
    End Property

End Class
End Namespace
