' Sets up a read-only Azuki text control as an output pane. 初期化する gives it a fresh empty Document,
' and ビューを更新する sets a wrapped proportional-font view with its markers hidden. AppendText then adds
' text at the document end. Clear and AppendText use the Document that 初期化する creates, so that call
' comes first.
Namespace 文書
    Partial Public Class 出力ボックス
        Inherits CustomAzukiControl

        Public Sub New()
            InitializeComponent()
        End Sub

        '動作
        Public Sub 初期化する()
            IsReadOnly = True
            ScrollsBeyondLastLine = False
            Document = New Sgry.Azuki.Document
        End Sub
        Public Sub ビューを更新する()
            View.FontInfo = New Sgry.Azuki.FontInfo("Meiryo UI", 10, FontStyle.Regular)
            View.TabWidth = 8
            View.LinePadding = 1
            ' Lines wrap to the view width, so the horizontal scroll bar can be hidden next.
            ViewType = Sgry.Azuki.ViewType.WrappedProportional
            ShowsHScrollBar = False
            ビューの幅を更新する()
            ShowsLineNumber = False
            ShowsHRuler = False
            View.HighlightsCurrentLine = False
            View.HighlightsMatchedBracket = False
            View.ShowsDirtBar = False
            View.DrawsEolCode = False
            View.DrawsEofMark = False
            View.DrawsTab = False
            View.DrawsFullWidthSpace = False
            View.DrawsSpace = False
            'レイアウト
            If ShowsLineNumber OrElse ShowsDirtBar Then
                ' ShowsLineNumber was just set False, so this choice depends only on ShowsDirtBar.
                LeftMargin = 2
            Else
                LeftMargin = 4
            End If
        End Sub

        '動作
        Public Sub Clear()
            Document.Text = ""
        End Sub
        Public Sub AppendText([Text] As String)
            '初期化
            Dim 末尾 As Integer
            末尾 = Document.Length
            ' Replacing the empty range from Length to Length inserts without removing anything.
            ' For example, with a document length of 5 the text goes in at offset 5.
            Document.Replace([Text], 末尾, 末尾)
            'カレットが見えるようにスクロール
            ScrollToCaret()
        End Sub

    End Class
End Namespace
