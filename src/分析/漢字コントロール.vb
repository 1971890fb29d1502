' Exposes the text of its kanji text box as テキスト, hidden from the property grid and never written
' into designer code.
Imports System.ComponentModel

Namespace 分析
Public Class 漢字コントロール

    <System.ComponentModel.Browsable(False)>
   <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
   Public Property テキスト() As String
        Get
            Return txt漢字.Text
        End Get
        Set(ByVal 値 As String)
            txt漢字.Text = 値
        End Set
    End Property

End Class
End Namespace
