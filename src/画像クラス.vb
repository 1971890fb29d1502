Imports System.IO

''' <summary>
''' The images of menus, tool bars, lists and dialogs. They are read once from the "image" folder
''' beside the executable, which holds a subfolder per size ("16x16", "48x48"); an image is named by
''' its file name, e.g. "開く.png".
''' </summary>
Public Class 画像クラス

    Public Enum サイズ型
        サイズ16x16
        サイズ48x48
    End Enum

    Private Shared 画像の辞書 As Dictionary(Of サイズ型, Dictionary(Of String, Image)) = Nothing
    Private Shared 画像集16x16の控え As ImageList = Nothing

    ''' <summary>
    ''' Must run before any form is built. Every size folder must exist.
    ''' </summary>
    Public Shared Sub 初期化する()
        Dim 画像フォルダー As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "image")
        画像の辞書 = New Dictionary(Of サイズ型, Dictionary(Of String, Image))
        For Each サイズ As サイズ型 In [Enum].GetValues(GetType(サイズ型))
            ' サイズ16x16 is read from the folder "16x16".
            Dim フォルダー As String = Path.Combine(画像フォルダー, サイズ.ToString().Substring("サイズ".Length))
            Dim 辞書 As New Dictionary(Of String, Image)
            For Each ファイル As String In Directory.GetFiles(フォルダー, "*.png")
                辞書.Add(Path.GetFileName(ファイル), Image.FromFile(ファイル))
            Next
            画像の辞書.Add(サイズ, 辞書)
        Next

        画像集16x16の控え = New ImageList
        画像集16x16の控え.ColorDepth = ColorDepth.Depth32Bit
        画像集16x16の控え.ImageSize = New Size(Misc.ScaleX(16), Misc.ScaleY(16))
        For Each 項目 As KeyValuePair(Of String, Image) In 画像の辞書(サイズ型.サイズ16x16)
            画像集16x16の控え.Images.Add(項目.Key, 項目.Value)
        Next
    End Sub

    Public Shared Sub 終了する()
        画像集16x16の控え.Dispose()
        画像集16x16の控え = Nothing
        For Each 辞書 As Dictionary(Of String, Image) In 画像の辞書.Values
            For Each 一つの画像 As Image In 辞書.Values
                一つの画像.Dispose()
            Next
        Next
        画像の辞書 = Nothing
    End Sub

    ''' <summary>
    ''' The 16x16 images keyed by file name, for controls that take an ImageList and an ImageKey.
    ''' </summary>
    Public Shared ReadOnly Property 画像集16x16() As ImageList
        Get
            Return 画像集16x16の控え
        End Get
    End Property

    Public Shared Function 画像16x16(ByVal 名前 As String) As Image
        Return 画像(サイズ型.サイズ16x16, 名前)
    End Function

    ''' <summary>
    ''' Returns the shared image, so callers must not dispose it. Nothing is returned for Nothing,
    ''' which actions without an image pass, and for a name with no file.
    ''' </summary>
    Public Shared Function 画像(ByVal サイズ As サイズ型, ByVal 名前 As String) As Image
        Dim 結果 As Image = Nothing
        If 名前 IsNot Nothing Then
            画像の辞書(サイズ).TryGetValue(名前, 結果)
        End If
        Return 結果
    End Function

End Class
