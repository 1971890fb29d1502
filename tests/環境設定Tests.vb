Imports Microsoft.Win32
Imports TextEditor.文書
Imports TextEditor.環境設定
Imports TextEditor.関連付け

''' <summary>The screens of ツール and ヘルプ, opened from a document window's menu as a user does.</summary>
Public Class 環境設定Tests

    Friend Shared Function 部品(Of T As Control)(親 As Control, 名前 As String) As T
        Return CType(親.Controls.Find(名前, True)(0), T)
    End Function

    ''' <summary>Clicks the menu item whose text starts with 項目名 and returns the screen it shows.</summary>
    Friend Shared Function メニューから開く(Of T As Form)(f As 文書フォーム, 項目名 As String) As T
        Dim 項目 = f.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).
            SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).
            First(Function(m) m.Text.StartsWith(項目名))
        項目.PerformClick()
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).Single()
    End Function

    Friend Shared Sub 閉じる(f As 文書フォーム)
        Dim パス = f.現在のファイルのフルパス名
        f.Close()
        Application.DoEvents()
        IO.File.Delete(パス)
        設定クラス.ロードする()
    End Sub

    <Fact>
    Public Sub OKで設定を書き開いている文書フォームに適用する()
        Dim f = 管理クラスで開く(IO.Path.GetTempFileName())
        Try
            Dim d = メニューから開く(Of 環境設定ダイアログ)(f, "環境設定")
            部品(Of CheckBox)(d, "chkツールバーを表示する").Checked = False
            部品(Of 整数上下ボックス)(d, "updタブ幅").選択された値 = 4
            ' A number past Integer's range is held to the box's maximum.
            部品(Of 整数選択ボックス)(d, "cboサーバーのポート番号").Text = "99999999999"
            部品(Of Button)(d, "btnOK").PerformClick()
            Application.DoEvents()
            Assert.True(d.IsDisposed)
            Assert.False(設定クラス.データ.ツールバーを表示するか)
            Assert.Equal(4, 設定クラス.データ.タブ幅)
            Assert.False(部品(Of ToolStrip)(f, "stpツール").Visible)
            Assert.Equal(4, 部品(Of 編集ボックス)(f, "txt編集").View.TabWidth)
            Assert.Equal(65535, 設定クラス.データ.サーバーのポート番号)
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub キャンセルは設定を変えない()
        Dim f = 管理クラスで開く(IO.Path.GetTempFileName())
        Try
            Dim d = メニューから開く(Of 環境設定ダイアログ)(f, "環境設定")
            部品(Of CheckBox)(d, "chkツールバーを表示する").Checked = False
            部品(Of Button)(d, "btnキャンセル").PerformClick()
            Application.DoEvents()
            Assert.True(d.IsDisposed)
            Assert.True(設定クラス.データ.ツールバーを表示するか)
            Assert.True(部品(Of ToolStrip)(f, "stpツール").Visible)
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub コマンドを既定に戻してOKで書く()
        Dim f = 管理クラスで開く(IO.Path.GetTempFileName())
        Try
            Dim コマンド = コマンドクラス.コマンドの列挙.First(Function(c) c.既定の命令 <> "")
            コマンド.命令 = "別の命令"
            Dim d = メニューから開く(Of 環境設定ダイアログ)(f, "環境設定")
            Dim 行 = 部品(Of Control)(d, "pnlコマンド").Controls.OfType(Of コマンドコントロール).
                First(Function(c) 部品(Of Label)(c, "lbl名前").Text = コマンド.表示名)
            Assert.Equal("別の命令", 部品(Of TextBox)(行, "txt命令").Text)
            部品(Of TabControl)(d, "tab環境設定").SelectedTab = 部品(Of TabPage)(d, "pgeコマンド")
            部品(Of Button)(行, "btnリセット").PerformClick()
            部品(Of Button)(d, "btnOK").PerformClick()
            Assert.Equal(コマンド.既定の命令, コマンド.命令)
        Finally
            閉じる(f)
        End Try
    End Sub

    <Fact>
    Public Sub バージョン情報を表示して閉じる()
        Dim f = 管理クラスで開く(IO.Path.GetTempFileName())
        Try
            Dim d = メニューから開く(Of バージョン情報ダイアログ)(f, "バージョン情報")
            Assert.True(d.Visible)
            Assert.NotEqual("", 部品(Of Label)(d, "lbl名前").Text)
            Assert.Matches("^バージョン \d+\.\d+\.\d+$", 部品(Of Label)(d, "lblバージョン").Text)
            部品(Of Button)(d, "btn閉じる").PerformClick()
            Application.DoEvents()
            Assert.True(d.IsDisposed)
        Finally
            閉じる(f)
        End Try
    End Sub

End Class

''' <summary>
''' 関連付けダイアログ over Mono's registry, which lives under $HOME/.mono/registry whatever
''' MONO_REGISTRY_PATH (machine keys only) or XDG_* say: the test removes exactly what it wrote.
''' </summary>
Public Class 関連付けTests

    ''' <summary>The icon folder sits beside the program, not the test host: the rows' icon is listed under the path they expect.</summary>
    Private Shared Sub アイコンを用意する()
        Dim 控え = GetType(アイコン選択ボックス).GetField("イメージリストの控え", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        If 控え.GetValue(Nothing) IsNot Nothing Then Return
        Dim リスト As New ImageList
        リスト.Images.Add(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "icon", "silver.ico"),
                       New Icon(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "icon", "silver.ico")))
        控え.SetValue(Nothing, リスト)
    End Sub

    ''' <summary>The default value of a key under HKCU\Software\Classes, Nothing where the key is missing.</summary>
    Private Shared Function 既定値(パス As String) As String
        Using キー = Registry.CurrentUser.OpenSubKey("Software\Classes\" & パス)
            Return If(キー Is Nothing, Nothing, CStr(キー.GetValue("", "")))
        End Using
    End Function

    ''' <summary>
    ''' The test host's type names are the program's own (TextEditor.rtfg), so only the one row is
    ''' reset: the dialog's reset button would remove every association the user has made.
    ''' </summary>
    <Fact>
    Public Sub OKで関連付けを書きリセットで消す()
        アイコンを用意する()
        Dim 拡張子 = ".rtfg"
        Dim タイプ = New 拡張子のプロパティクラス(False, 拡張子, "", "", "").ファイルタイプ
        Dim 新しいキー = {"Software", "Software\Classes"}.FirstOrDefault(Function(k) Registry.CurrentUser.OpenSubKey(k) Is Nothing)
        Registry.CurrentUser.CreateSubKey("Software\Classes").Close()
        Dim 拡張子の既定値 = 既定値(拡張子)
        Dim f As 文書フォーム = Nothing
        Try
            Assert.Null(既定値(タイプ))
            f = 管理クラスで開く(IO.Path.GetTempFileName())
            Dim d = 環境設定Tests.メニューから開く(Of 関連付けダイアログ)(f, "ファイルの関連付け")
            Dim 行 = 環境設定Tests.部品(Of Control)(d, "pnl拡張子").Controls.OfType(Of 拡張子コントロール).
                First(Function(c) 環境設定Tests.部品(Of CheckBox)(c, "chk拡張子").Text = 拡張子)
            環境設定Tests.部品(Of CheckBox)(行, "chk拡張子").Checked = True
            環境設定Tests.部品(Of Button)(d, "btnOK").PerformClick()
            Application.DoEvents()
            Assert.True(d.IsDisposed)
            Assert.Equal(タイプ, 既定値(拡張子))
            Assert.Equal("open", 既定値(タイプ & "\shell"))
            Assert.EndsWith("""%1""", 既定値(タイプ & "\shell\open\command"))
            Assert.EndsWith("silver.ico", 既定値(タイプ & "\DefaultIcon"))

            d = 環境設定Tests.メニューから開く(Of 関連付けダイアログ)(f, "ファイルの関連付け")
            行 = 環境設定Tests.部品(Of Control)(d, "pnl拡張子").Controls.OfType(Of 拡張子コントロール).
                First(Function(c) 環境設定Tests.部品(Of CheckBox)(c, "chk拡張子").Text = 拡張子)
            Assert.True(環境設定Tests.部品(Of CheckBox)(行, "chk拡張子").Checked)
            ' A subkey that another program keeps under the extension outlives the reset.
            Registry.CurrentUser.CreateSubKey("Software\Classes\" & 拡張子 & "\OpenWithProgids").Close()
            行.リセットする()
            Assert.False(環境設定Tests.部品(Of CheckBox)(行, "chk拡張子").Checked)
            Assert.Null(既定値(タイプ))
            Assert.Equal(If(拡張子の既定値, ""), 既定値(拡張子))
            Assert.Equal("", 既定値(拡張子 & "\OpenWithProgids"))
            d.Close()
        Finally
            Using クラス = Registry.CurrentUser.OpenSubKey("Software\Classes", True)
                クラス.DeleteSubKeyTree(タイプ, False)
                クラス.DeleteSubKeyTree(拡張子 & "\OpenWithProgids", False)
                If 拡張子の既定値 Is Nothing Then クラス.DeleteSubKeyTree(拡張子, False)
            End Using
            If 新しいキー IsNot Nothing Then Registry.CurrentUser.DeleteSubKeyTree(新しいキー, False)
            If f IsNot Nothing Then 環境設定Tests.閉じる(f)
        End Try
    End Sub

End Class
