' Builds a menu whose sub-items are the execution modes, grouped by execution class type, and
' tracks the current mode through the items' checked state; a click updates that state and then
' raises 実行モードが変更された.
Namespace 文書
    Public Class 実行モード選択メニュー
        Private 実行モードアイテムのリスト As List(Of 実行モードアイテム)

        Public Sub New(ByVal アクション As アクションクラス)
            InitializeComponent()

            ' The access key is embedded as "(&X)" after the action text, and the menu registers
            ' itself with the action.
            Me.Text = アクション.テキスト & "(&" & アクション.アクセスキー & ")"
            Me.Image = 画像クラス.画像16x16(アクション.画像名)
            アクション.追加する(Me)

            実行モードアイテムのリスト = 実行モードクラス.アイテムリストを作成する()
            ' A separator is inserted whenever the type changes between consecutive items but not
            ' before the first, e.g. types A, A, B give A, A, separator, B; only adjacent runs are
            ' grouped.
            Dim 実行クラスの型 As System.Type = Nothing
            For Each 選択アイテム As 実行モードアイテム In 実行モードアイテムのリスト
                If 実行クラスの型 IsNot 選択アイテム.実行モード.実行クラスの型 Then
                    If 実行クラスの型 IsNot Nothing Then
                        区切り線を追加する()
                    End If
                    実行クラスの型 = 選択アイテム.実行モード.実行クラスの型
                End If
                追加する(選択アイテム)
                AddHandler 選択アイテム.Click, AddressOf mnu実行モード_Click
            Next
        End Sub
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property 選択された実行モード() As 実行モードクラス
            Get
                For Each 選択アイテム As 実行モードアイテム In 実行モードアイテムのリスト
                    If 選択アイテム.Checked Then
                        Return 選択アイテム.実行モード
                    End If
                Next
                Return Nothing
            End Get
            Set(ByVal value As 実行モードクラス)
                For Each 選択アイテム As 実行モードアイテム In 実行モードアイテムのリスト
                    選択アイテム.Checked = (選択アイテム.実行モード Is value)
                Next
            End Set
        End Property

        ''' <summary>
        ''' The selection is updated before the event is raised, so handlers reading 選択された実行モード
        ''' already see the clicked mode.
        ''' </summary>
        Private Sub mnu実行モード_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim 選択アイテム As 実行モードアイテム = sender
            選択された実行モード = 選択アイテム.実行モード
            RaiseEvent 実行モードが変更された(sender, e)
        End Sub
        Public Event 実行モードが変更された(ByVal sender As Object, ByVal e As EventArgs)
    End Class
End Namespace
