' Lists each installed font family and maps a font name to and from the selected entry. When a
' name is not installed, it falls back to the family the system substitutes for that name.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Drawing.Text

Namespace 印刷
Public Class フォント名選択ボックス
    ''' <summary>
    ''' Keeps the value used for matching apart from the text shown in the list, which ToString
    ''' returns.
    ''' </summary>
    Private Class 項目
        Public 値, 表示 As String

        Public Overrides Function ToString() As String
            Return Me.表示
        End Function

        Public Sub New(ByVal 値 As String, ByVal 表示 As String)
            Me.値 = 値
            Me.表示 = 表示
        End Sub
    End Class

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Public Sub 初期化する()
        Items.Clear()
        ' The font collection is disposed once every family name has been copied into an entry.
        Using フォントコレクション As New InstalledFontCollection
            For Each 一つのフォント As FontFamily In フォントコレクション.Families
                Items.Add(New 項目(一つのフォント.Name, 一つのフォント.Name))
            Next
        End Using
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 選択されたフォント名() As String
        Get
            Return CType(SelectedItem, 項目).値
        End Get
        Set(ByVal Value As String)
            For Each 一つの項目 As 項目 In Items
                If 一つの項目.値 = Value Then
                    SelectedItem = 一つの項目
                    Return
                End If
            Next
            ' With nothing selected yet and the name not installed (Meiryo UI on Linux), the family
            ' the system draws that name with is selected.
            If SelectedItem Is Nothing Then
                Dim 代わりのフォント名 = New Font(Value, 10).FontFamily.Name
                ' If the substitute family is not listed either, FirstOrDefault returns Nothing
                ' and the box is left with no selection.
                SelectedItem = Items.Cast(Of 項目)().FirstOrDefault(Function(一つの項目) 一つの項目.値 = 代わりのフォント名)
            End If
        End Set
    End Property
End Class
End Namespace
