' Shows up to three pieces of status text in one label: each write-only property stores its string
' and immediately rebuilds Text from all three stored values, so they can be set in any order.
Namespace 文書
    Public Class テキスト情報ラベル
        Private 全体情報の控え As String = Nothing
        Private 部分情報の控え As String = Nothing
        Private 文字情報の控え As String = Nothing

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Hidden from the designer and not serialized, so these values are only ever set from code
        ''' at run time.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public WriteOnly Property 全体情報() As String
            Set(ByVal value As String)
                全体情報の控え = value
                表示を更新する()
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public WriteOnly Property 部分情報() As String
            Set(ByVal value As String)
                部分情報の控え = value
                表示を更新する()
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public WriteOnly Property 文字情報() As String
            Set(ByVal value As String)
                文字情報の控え = value
                表示を更新する()
            End Set
        End Property
        ''' <summary>
        ''' Text is rebuilt from scratch on every call: the first value is always used, and the
        ''' other two are appended after four spaces only when non-empty, e.g. "A", "", "B" gives "A
        ''' B".
        ''' </summary>
        Private Sub 表示を更新する()
            Me.Text = 全体情報の控え
            If Not String.IsNullOrEmpty(部分情報の控え) Then
                Me.Text &= "    " & 部分情報の控え
            End If
            If Not String.IsNullOrEmpty(文字情報の控え) Then
                Me.Text &= "    " & 文字情報の控え
            End If
        End Sub
    End Class
End Namespace
