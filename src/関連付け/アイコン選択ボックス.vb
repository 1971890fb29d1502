' Loads the .ico files from the icon folder beside the executable into one image list shared by
' every instance, and draws each entry itself as its icon followed by the file name without
' extension. 初期化する fills the entries from that list and selects the first. The selected icon is
' read and written as its full file path.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.CompilerServices
Imports System.IO

Namespace 関連付け
Public Class アイコン選択ボックス
    Private Class 項目
        Public アイコンの場所 As String, イメージ As Image

        Public Overrides Function ToString() As String
            Return Path.GetFileNameWithoutExtension(アイコンの場所)
        End Function

        Public Sub New(ByVal アイコンの場所 As String, ByVal イメージ As Image)
            Me.アイコンの場所 = アイコンの場所
            Me.イメージ = イメージ
        End Sub
    End Class

    ''' <summary>
    ''' Created on the first read of イメージリスト, so the folder is scanned only once for all instances.
    ''' </summary>
    Private Shared イメージリストの控え As ImageList = Nothing
    Private Shared ReadOnly Property イメージリスト() As ImageList
        Get
            If イメージリストの控え Is Nothing Then
                イメージリストの控え = New ImageList
                イメージリストの控え.ColorDepth = ColorDepth.Depth32Bit
                イメージリストの控え.ImageSize = New Size(ScaleX(16), ScaleY(16))
                ' Each file path serves as the image key, which 初期化する stores as the entry's icon
                ' location. A missing folder makes GetFiles throw.
                For Each 一つのファイル As String In Directory.GetFiles(IO.Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "icon"), "*.ico")
                    Using アイコン As New Icon(一つのファイル, ScaleX(16), ScaleY(16))
                        イメージリストの控え.Images.Add(一つのファイル, アイコン)
                    End Using
                Next
            End If
            Return イメージリストの控え
        End Get
    End Property

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Public Sub 初期化する()
        Items.Clear()
        ' Rows are 20 units tall so that the 16-unit image, drawn 2 units below the row top, fits.
        ItemHeight = ScaleY(20)
        For Each 一つのキー As String In イメージリスト.Images.Keys
            Items.Add(New 項目(一つのキー, イメージリスト.Images(一つのキー)))
        Next
        ' Assumes at least one icon was found, since index 0 must exist.
        Me.SelectedIndex = 0
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 選択されたアイコンの場所() As String
        Get
            If SelectedItem Is Nothing Then
                Return ""
            End If
            Return CType(SelectedItem, 項目).アイコンの場所
        End Get
        Set(ByVal Value As String)
            For Each 一つの項目 As 項目 In Items
                ' Both sides are lowercased, so a path differing only in letter case still
                ' matches.
                If 一つの項目.アイコンの場所.ToLower = Value.ToLower Then
                    SelectedItem = 一つの項目
                    Return
                End If
            Next
            ' An unmatched path clears the selection rather than keeping the previous one.
            SelectedItem = Nothing
        End Set
    End Property

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        If e.Index = -1 Then Return

        Dim 罫線の大きさ As Single = ScaleXF(6)
        Dim イメージボックス As New RectangleF(e.Bounds.Left + ScaleXF(3), e.Bounds.Top + ScaleYF(2), ScaleX(16), ScaleY(16))
        ' If ScaleX(16) gave 16 and ScaleXF(6) gave 6, the text would start at Left + 22 and take
        ' the remaining width.
        Dim 表示ボックス As New RectangleF(e.Bounds.Left + イメージボックス.Width + 罫線の大きさ, e.Bounds.Top, e.Bounds.Width - イメージボックス.Width - 罫線の大きさ, e.Bounds.Height)
        Dim 全体ボックス As New Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)

        Dim 値 As 項目 = CType(Items(e.Index), 項目)
        Dim 文字 As String = 値.ToString
        Dim イメージ As Image = 値.イメージ

        Dim 整形 As StringFormat = CType(StringFormat.GenericDefault.Clone(), StringFormat)
        整形.Alignment = StringAlignment.Near
        整形.LineAlignment = StringAlignment.Center

        Dim 背景色, 文字色 As Color
        If (e.State And DrawItemState.Disabled) <> 0 Then '無効な時
            背景色 = SystemColors.Window
            文字色 = SystemColors.GrayText
        ElseIf (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            ' ComboBoxEdit marks the edit-area copy of the selected entry, which is drawn in
            ' normal colours instead of the highlight.
            If (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit Then
                背景色 = SystemColors.Window
                文字色 = Me.ForeColor
            Else
                背景色 = SystemColors.Highlight
                文字色 = SystemColors.HighlightText
            End If
        Else
            背景色 = SystemColors.Window
            文字色 = Me.ForeColor
        End If

        Using 背景ブラシ As New SolidBrush(背景色)
            e.Graphics.FillRectangle(背景ブラシ, 全体ボックス)
        End Using
        e.Graphics.DrawImage(イメージ, イメージボックス)
        Using 文字ブラシ As New SolidBrush(文字色)
            e.Graphics.DrawString(文字, e.Font, 文字ブラシ, 表示ボックス, 整形)
        End Using
        整形.Dispose()
    End Sub
End Class
End Namespace
