' Extension methods that expand path placeholders in a template, count a character, and read and
' write string values on registry keys. Readers return an empty string for a missing value or
' subkey, and writers store an empty string for Nothing. The subkey helpers open or create the key
' and close it in a Finally block.
Imports Microsoft.Win32
Imports System.Runtime.CompilerServices
Imports System.IO

Public Module 拡張メソッド

    ''' <summary>
    ''' ファイルのフルパスに含まれる文字列を置換します。
    ''' </summary>
    ''' <param name="s">$fや$nを含む文字列</param>
    ''' <param name="ファイルのフルパス名">フルパス</param>
    <Extension()> _
    Public Function パスを展開する(ByVal s As String, _
                                    ByVal ファイルのフルパス名 As String) As String
        ' Null or empty input returns Nothing, not an empty string.
        If String.IsNullOrEmpty(s) Then Return Nothing
        If s.Contains("$f") Then s = s.Replace("$f", ファイルのフルパス名)
        If s.Contains("$n") Then s = s.Replace("$n", Path.GetFileName(ファイルのフルパス名))
        If s.Contains("$b") Then s = s.Replace("$b", Path.GetFileNameWithoutExtension(ファイルのフルパス名))
        If s.Contains("$e") Then s = s.Replace("$e", Path.GetExtension(ファイルのフルパス名).TrimStart("."c))
        ' For "C:\dir\a.txt", the template "$p\$b.$e" gives "C:\dir" + "\" + "a" + "." + "txt".
        ' TrimEnd stops a root directory from ending in a doubled separator.
        If s.Contains("$p") Then s = s.Replace("$p", Path.GetDirectoryName(ファイルのフルパス名).TrimEnd("\"c))
        Return s
    End Function

    ''' <summary>
    ''' 指定された文字の個数を数える
    ''' </summary>
    <Extension()> _
    Public Function 現れる回数を数える(ByVal s As String, ByVal 文字 As Char) As Integer
        Dim 個数 As Integer = 0
        ' Counts by exact Char equality, with no case folding.
        For Each t As Char In s
            If t = 文字 Then
                個数 += 1
            End If
        Next
        Return 個数
    End Function

#Region " レジストリ拡張メソッド "

    ''' <summary>
    ''' 名前を持っているか
    ''' </summary>
    <Extension()> _
    Public Function 名前はあるか(ByVal 主 As RegistryKey, ByVal 名前 As String) As Boolean
        ' Matches names by exact, case-sensitive string equality against the names the key
        ' returns.
        Return 主.GetValueNames.Contains(名前)
    End Function

    ''' <summary>
    ''' 既定値を取得
    ''' </summary>
    <Extension()> _
    Public Function 既定値を読む(ByVal 主 As RegistryKey) As String
        ' The empty name addresses the key's unnamed default value.
        Return 値を読む(主, "")
    End Function

    ''' <summary>
    ''' 値を取得
    ''' </summary>
    <Extension()> _
    Public Function 値を読む(ByVal 主 As RegistryKey, ByVal 名前 As String) As String
        Dim t As Object = 主.GetValue(名前)
        If t Is Nothing Then Return ""
        ' CStr turns a non-string value into text, so a DWORD 5 reads as "5".
        Return CStr(t)
    End Function

    ''' <summary>
    ''' サブキーの既定値を取得する
    ''' </summary>
    <Extension()> _
    Public Function サブキーの既定値を読む(ByVal 主 As RegistryKey, ByVal パス As String) As String
        ' Opens read-only, and a missing subkey yields "".
        Dim t As RegistryKey = 主.OpenSubKey(パス)
        If t Is Nothing Then Return ""
        Try
            Return 既定値を読む(t)
        Finally
            t.Close()
        End Try
    End Function

    ''' <summary>
    ''' 既定値を設定する
    ''' </summary>
    ''' <param name="値">Nothingを指定した場合は空文字列を書き込む</param>
    <Extension()> _
    Public Sub 既定値を書く(ByVal 主 As RegistryKey, ByVal 値 As String)
        ' 正式な手続きが不明なため未検証
        If 値 Is Nothing Then
            主.SetValue("", "")
        Else
            主.SetValue("", 値)
        End If
    End Sub

    ''' <summary>
    ''' 値を書き込む
    ''' </summary>
    <Extension()> _
    Public Sub 値を書く(ByVal 主 As RegistryKey, ByVal 名前 As String, ByVal 値 As String)
        ' Nothing is stored as an empty string, so the value exists afterwards and 名前はあるか returns
        ' True for it.
        If 値 Is Nothing Then
            主.SetValue(名前, "")
        Else
            主.SetValue(名前, 値)
        End If
    End Sub

    ''' <summary>
    ''' サブキーの既定値を設定する
    ''' </summary>
    <Extension()> _
    Public Sub サブキーに既定値を書く(ByVal 主 As RegistryKey, ByVal パス As String, ByVal 既定値 As String)
        ' CreateSubKey opens an existing subkey or creates the missing path, and returns it
        ' writable.
        Dim t As RegistryKey = 主.CreateSubKey(パス)
        Try
            既定値を書く(t, 既定値)
        Finally
            t.Close()
        End Try
    End Sub

#End Region

End Module
