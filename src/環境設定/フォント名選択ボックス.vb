' Lists every installed font family by name and selects one by name. Setting 選択されたフォント名 selects
' the matching item. When the name is absent and nothing is selected yet, it selects the family
' the system substitutes for that name. Getting it reads the selected item's value.
Namespace 環境設定
Public Class フォント名選択ボックス

    Sub 初期化する()
        Items.Clear()
        ' InstalledFontCollection is disposable; Using releases it once the names have been copied
        ' into items.
        Using IFC As New System.Drawing.Text.InstalledFontCollection()
            For Each フォントファミリー As System.Drawing.FontFamily In IFC.Families
                Items.Add(New 項目(フォントファミリー.Name, フォントファミリー.Name))
            Next
        End Using
    End Sub

    <System.ComponentModel.Browsable(False)>
   <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
   Property 選択されたフォント名() As String
        Get
            ' Requires a selection, because with none, reading 値 from Nothing throws.
            Return DirectCast(SelectedItem, 項目).値
        End Get
        Set(ByVal 値 As String)
            For Each 一つの項目 As 項目 In Items
                If 一つの項目.値 = 値 Then
                    SelectedItem = 一つの項目
                    Return
                End If
            Next
            ' With nothing selected yet and the name not installed (Meiryo UI on Linux), the family
            ' the system draws that name with is selected.
            If SelectedItem Is Nothing Then
                ' Font maps an unknown family name to the family it actually uses; that name is
                ' then looked up among the items, and FirstOrDefault leaves the selection empty if
                ' it is absent too.
                Dim 代わりのフォント名 = New Font(値, 10).FontFamily.Name
                SelectedItem = Items.Cast(Of 項目)().FirstOrDefault(Function(一つの項目) 一つの項目.値 = 代わりのフォント名)
            End If
        End Set
    End Property

    ''' <summary>
    ''' 値 is the stored name and 表示 is the text the list shows through ToString; here both get the
    ''' family name.
    ''' </summary>
    Private Class 項目

        Public 値 As String
        Public 表示 As String

        Public Overrides Function ToString() As String
            Return Me.表示
        End Function

        Public Sub New(ByVal 値 As String, ByVal 表示 As String)
            Me.値 = 値
            Me.表示 = 表示
        End Sub

    End Class

End Class
End Namespace
