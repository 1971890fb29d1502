Imports TextEditor.文書

''' <summary>Encodings and line endings: the rules that opening and saving rest on.</summary>
Public Class 文字コードと改行コードTests

    <Fact>
    Public Sub 改行コードは最初の改行で決まる()
        設定クラス.ロードする()
        Assert.Same(改行コードクラス.LF, 改行コードクラス.判定する("a" & vbLf & "b" & vbCrLf))
        Assert.Same(改行コードクラス.CRLF, 改行コードクラス.判定する("a" & vbCrLf & "b" & vbLf))
        Assert.Same(改行コードクラス.CR, 改行コードクラス.判定する("a" & vbCr & "b"))
        Assert.Same(改行コードクラス.既定の改行コード, 改行コードクラス.判定する("改行なし"))
    End Sub

    <Theory>
    <InlineData(932, "日本語 (シフトJIS)")>
    <InlineData(51932, "日本語 (EUC)")>
    <InlineData(50220, "日本語 (JIS)")>
    <InlineData(65001, "UTF8 (BOM無)")>
    Public Sub 文字コードをバイト列から判定する(コードページ As Integer, 表示名 As String)
        設定クラス.ロードする()
        Dim 配列 = Text.Encoding.GetEncoding(コードページ).GetBytes("漢字とひらがなとカタカナの文章です。" & vbCrLf)
        Assert.Equal(表示名, 文字コードクラス.判定する(配列).表示名)
    End Sub

    <Fact>
    Public Sub BOMのある文字コードを判定する()
        設定クラス.ロードする()
        Dim 配列 = New Byte() {&HEF, &HBB, &HBF, &H61}
        Assert.Same(文字コードクラス.UTF8BOM, 文字コードクラス.判定する(配列))
        Assert.Same(文字コードクラス.UTF16LEBOM, 文字コードクラス.判定する(New Byte() {&HFF, &HFE, &H61, 0}))
    End Sub

End Class
