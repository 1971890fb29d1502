' Represents one kanji as a row in a list view. The constructor puts the kanji in the first of
' three columns and leaves the other two empty. It also stores the grade object, starts the count
' at 1 and sets the item icon. The grade and count properties have private setters, so only code
' inside this class can change them.
Namespace 分析
Public Class 漢字チェックアイテム
    Inherits CustomListViewItem

    ''' <summary>
    ''' 漢字チェックアイテムを作成する
    ''' </summary>
    ''' <param name="漢字">漢字</param>
    ''' <param name="学年">学年</param>
    Public Sub New(漢字 As String, 学年 As 学年クラス)

        ' ListViewItem はサブアイテムを含むので，コンストラクタを実行
        MyBase.New(New String() {漢字, "", ""})

        ' 学年を設定
        Me.学年 = 学年

        ' 個数を初期化
        Me.個数 = 1

        ' 項目アイコンを設定
        Me.ImageKey = "項目.png"

    End Sub

    ''' <summary>
    ''' 漢字を取得する
    ''' </summary>
    ''' <returns>漢字</returns>
    Public ReadOnly Property 漢字() As String
        Get
            ' Reads index 0, the slot that the constructor's three-string array gave the kanji.
            Return Me(0)
        End Get
    End Property

    ''' <summary>
    ''' 学年
    ''' </summary>
    Private 学年の控え As 学年クラス
    Public Property 学年() As 学年クラス
        Get
            Return Me.学年の控え
        End Get
        Private Set(ByVal 値 As 学年クラス)
            Me.学年の控え = 値
        End Set
    End Property

    ''' <summary>
    ''' 個数
    ''' </summary>
    Private 個数の控え As Integer
    Public Property 個数() As Integer
        Get
            Return Me.個数の控え
        End Get
        Private Set(ByVal 値 As Integer)
            Me.個数の控え = 値
        End Set
    End Property

End Class
End Namespace
