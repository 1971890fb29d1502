' Edits one file-extension association for the current user under HKCU\Software\Classes. 初期化する
' stores the default settings and must run before ロードする, which fills the controls from the
' registry or from those defaults and records what it loaded as the baseline. セーブする rebuilds a
' property object from the controls and writes it only when it differs from that baseline. リセットする
' deletes the registration and returns to the defaults. A disabled association keeps its type tree
' under a per-assembly "-Disabled" key instead of the live type name, and a different type already
' set on the extension is kept in a backup value so it can be restored later.
Imports Microsoft.Win32

Namespace 関連付け
Partial Public Class 拡張子コントロール

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' These fields hold a working copy of the verb list and the default verb, which have no
    ''' controls of their own; they carry those values from the loaded properties to the saved ones.
    ''' </summary>
    Private アクションリストの控え As New List(Of 拡張子のアクションクラス)
    Private 既定の動詞の控え As String


    Public Sub 初期化する(既定のプロパティ As 拡張子のプロパティクラス)
        cboアイコン.初期化する()

        Me.既定のプロパティ = 既定のプロパティ
    End Sub

    Private 既定のプロパティ As 拡張子のプロパティクラス
    ''' <summary>
    ''' This is the baseline for change detection: what the registry is taken to hold since the last
    ''' load, save or reset.
    ''' </summary>
    Private 最初のプロパティ As 拡張子のプロパティクラス

    Public Sub ロードする()
        Dim プロパティ As 拡張子のプロパティクラス
        プロパティ = レジストリから登録内容を取得する(既定のプロパティ.拡張子, 既定のプロパティ.ファイルタイプ)
        If プロパティ Is Nothing Then
            コントロールにプロパティを設定する(既定のプロパティ)
            最初のプロパティ = 既定のプロパティ
        Else
            コントロールにプロパティを設定する(プロパティ)
            最初のプロパティ = プロパティ
        End If
    End Sub

    Public Sub セーブする()
        Dim プロパティ As 拡張子のプロパティクラス
        プロパティ = コントロールからプロパティを取得する()
        ' The comparison uses the class's = operator, so an unchanged form causes no registry
        ' write.
        If プロパティ = 最初のプロパティ Then Exit Sub
        レジストリに登録する(プロパティ)
        最初のプロパティ = プロパティ
    End Sub

    Public Sub リセットする()
        レジストリから登録を削除する(既定のプロパティ.拡張子, 既定のプロパティ.ファイルタイプ)
        コントロールにプロパティを設定する(既定のプロパティ)
        最初のプロパティ = 既定のプロパティ
    End Sub

    Private Sub コントロールにプロパティを設定する(プロパティ As 拡張子のプロパティクラス)
        chk拡張子.Checked = プロパティ.有効か
        chk拡張子.Text = プロパティ.拡張子
        txtファイルの説明.Text = プロパティ.ファイルの説明
        cboアイコン.選択されたアイコンの場所 = プロパティ.アイコンの場所
        既定の動詞の控え = プロパティ.既定の動詞
        アクションリストの控え.Clear()
        For Each アクション As 拡張子のアクションクラス In プロパティ.アクションリスト
            アクションリストの控え.Add(New 拡張子のアクションクラス(アクション.動詞, アクション.コマンド, アクション.説明))
        Next
    End Sub

    Private Function コントロールからプロパティを取得する() As 拡張子のプロパティクラス
        Dim プロパティ As New 拡張子のプロパティクラス(chk拡張子.Checked, _
                                           chk拡張子.Text, _
                                           txtファイルの説明.Text, _
                                           cboアイコン.選択されたアイコンの場所, _
                                           既定の動詞の控え)

        For Each アクション As 拡張子のアクションクラス In アクションリストの控え
            プロパティ.アクションリスト.Add(New 拡張子のアクションクラス(アクション.動詞, アクション.コマンド, アクション.説明))
        Next

        Return プロパティ

    End Function

#Region "レジストリ"

    ''' <summary>
    ''' This key under Software\Classes holds the type trees of disabled associations; for an
    ''' assembly named A and type T, the tree lives at A-Disabled\T.
    ''' </summary>
    Private Shared ReadOnly Property 無効化されたキーの保管所 As String
        Get
            Return My.Application.Info.AssemblyName & "-Disabled"
        End Get
    End Property

    ''' <summary>
    ''' This named value on the extension key holds the default type that was there before this
    ''' program set its own.
    ''' </summary>
    Private Shared ReadOnly Property バックアップ名 As String
        Get
            Return "Backup-by-" & My.Application.Info.AssemblyName
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the extension key, the type key, its DefaultIcon or its shell subkey is
    ''' missing, so ロードする falls back to the defaults. The association counts as enabled only when
    ''' the extension's default value equals the expected type; otherwise the type tree is read from
    ''' the disabled store.
    ''' </summary>
    Private Shared Function レジストリから登録内容を取得する(拡張子 As String, ファイルタイプ As String) As 拡張子のプロパティクラス
        Using cls As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Classes")
            If cls Is Nothing Then
                Throw New Exception("クラスのキーが見つかりません。")
            End If

            Using 拡張子キー As RegistryKey = cls.OpenSubKey(拡張子)
                If 拡張子キー Is Nothing Then Return Nothing
                Dim 有効か As Boolean = (拡張子キー.既定値を読む() = ファイルタイプ)
                拡張子キー.Close()

                Dim パス As String
                If 有効か Then
                    パス = ファイルタイプ
                Else
                    パス = 無効化されたキーの保管所 & "\" & ファイルタイプ
                End If

                Dim ファイルの説明 As String
                Using typ As RegistryKey = cls.OpenSubKey(パス)
                    If typ Is Nothing Then Return Nothing
                    ファイルの説明 = typ.既定値を読む()
                    typ.Close()
                End Using

                Dim アイコンの場所 As String
                Using ico As RegistryKey = cls.OpenSubKey(パス & "\DefaultIcon")
                    If ico Is Nothing Then Return Nothing
                    アイコンの場所 = ico.既定値を読む()
                    ico.Close()
                End Using

                Using shl As RegistryKey = cls.OpenSubKey(パス & "\shell")
                    If shl Is Nothing Then Return Nothing
                    Dim 既定の動詞名 As String = shl.既定値を読む()
                    Dim 属性 As New 拡張子のプロパティクラス(有効か, 拡張子, ファイルの説明, アイコンの場所, 既定の動詞名)
                    Dim 動詞名 As String
                    ' Each subkey of shell is a verb: its default value is the description, and
                    ' the default value of its command subkey is the command line.
                    For Each 動詞名 In shl.GetSubKeyNames
                        Dim 説明 As String = shl.サブキーの既定値を読む(動詞名)
                        Dim コマンド As String = shl.サブキーの既定値を読む(動詞名 & "\command")
                        属性.アクションを追加する(動詞名, コマンド, 説明)
                    Next
                    shl.Close()
                    Return 属性
                End Using
            End Using
        End Using
    End Function

    Private Shared Sub レジストリに登録する(プロパティ As 拡張子のプロパティクラス)
        Using cls As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Classes", True)
            If cls Is Nothing Then
                Throw New Exception("クラスのキーが見つかりません。")
            End If
            ' Example: if the extension's default is OldType and NewType is saved enabled, OldType
            ' goes into the backup value and NewType becomes the default. If NewType is later
            ' saved disabled, the default still equals NewType, so OldType is put back and the
            ' backup value is removed.
            Dim sbk As RegistryKey = cls.OpenSubKey(プロパティ.拡張子, True)
            If sbk Is Nothing Then
                sbk = cls.CreateSubKey(プロパティ.拡張子)
                If プロパティ.有効か Then
                    sbk.既定値を書く(プロパティ.ファイルタイプ)
                End If
            Else
                Dim 既定のタイプ As String = sbk.既定値を読む()
                If プロパティ.有効か Then
                    If 既定のタイプ <> "" AndAlso 既定のタイプ <> プロパティ.ファイルタイプ Then
                        sbk.値を書く(バックアップ名, 既定のタイプ)
                    End If
                    sbk.既定値を書く(プロパティ.ファイルタイプ)
                ElseIf 既定のタイプ = プロパティ.ファイルタイプ Then
                    If sbk.名前はあるか(バックアップ名) Then
                        sbk.既定値を書く(sbk.値を読む(バックアップ名))
                        sbk.DeleteValue(バックアップ名)
                    Else
                        ' With no backup to restore, the default value is deleted, so the
                        ' extension no longer points at the type.
                        sbk.DeleteValue("")
                    End If
                End If
            End If
            sbk.Close()
            ' Writes the description, the icon, the default verb, and each verb's description and
            ' command beneath the given path. The lambda runs while cls is still open.
            Dim rgs As New Action(Of String)(Sub(パス)
                                                 cls.サブキーに既定値を書く(パス, プロパティ.ファイルの説明)
                                                 cls.サブキーに既定値を書く(パス & "\DefaultIcon", プロパティ.アイコンの場所)
                                                 cls.サブキーに既定値を書く(パス & "\shell", プロパティ.既定の動詞)
                                                 For Each アクション As 拡張子のアクションクラス In プロパティ.アクションリスト
                                                     cls.サブキーに既定値を書く(パス & "\shell\" & アクション.動詞, アクション.説明)
                                                     cls.サブキーに既定値を書く(パス & "\shell\" & アクション.動詞 & "\command", アクション.コマンド)
                                                 Next
                                             End Sub)
            ' The tree is written at the live or the disabled location, and the copy at the other
            ' location is then deleted; passing False keeps a missing key from throwing.
            If プロパティ.有効か Then
                rgs.Invoke(プロパティ.ファイルタイプ)
                cls.DeleteSubKeyTree(無効化されたキーの保管所 & "\" & プロパティ.ファイルタイプ, False)
            Else
                rgs.Invoke(無効化されたキーの保管所 & "\" & プロパティ.ファイルタイプ)
                cls.DeleteSubKeyTree(プロパティ.ファイルタイプ, False)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Both copies of the type are removed and the backup is restored. The extension key is deleted
    ''' only when it has no default value, no other named values and no subkeys left.
    ''' </summary>
    Private Shared Sub レジストリから登録を削除する(拡張子 As String, ファイルタイプ As String)
        Using cls As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Classes", True)
            If cls Is Nothing Then
                Throw New Exception("クラスのキーが見つかりません。")
            End If
            cls.DeleteSubKeyTree(ファイルタイプ, False)
            cls.DeleteSubKeyTree(無効化されたキーの保管所 & "\" & ファイルタイプ, False)
            Using sbk As RegistryKey = cls.OpenSubKey(拡張子, True)
                If sbk Is Nothing Then Exit Sub
                Dim 拡張子の必要性がなくなる As Boolean
                Try
                    If sbk.既定値を読む() = ファイルタイプ Then
                        If sbk.名前はあるか(バックアップ名) Then
                            sbk.既定値を書く(sbk.値を読む(バックアップ名))
                            sbk.DeleteValue(バックアップ名)
                        Else
                            sbk.DeleteValue("")
                        End If
                    End If
                    ' An empty default value, no named values and no subkeys mean the key holds
                    ' nothing. Exit Try still runs the Finally, so the key is closed before
                    ' DeleteSubKeyTree removes it.
                    If sbk.既定値を読む() = "" AndAlso Not sbk.GetValueNames.Where(Function(n As String) n <> "").Any AndAlso sbk.SubKeyCount = 0 Then
                        拡張子の必要性がなくなる = True
                        Exit Try
                    End If
                    拡張子の必要性がなくなる = False
                Finally
                    sbk.Close()
                End Try
                If 拡張子の必要性がなくなる Then
                    cls.DeleteSubKeyTree(拡張子, False)
                End If
            End Using

        End Using
    End Sub

#End Region

End Class
End Namespace
