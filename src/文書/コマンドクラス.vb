' Describes the external commands, each as a subclass of コマンドクラス with a display name and an output
' encoding. A subclass keeps no state of its own. Its 命令 and 引数 read and write a pair of fields on
' 設定クラス.データ, and its 既定の命令 and 既定の引数 read the matching fields on 設定クラス.既定のデータ. The base class
' creates one shared instance per command, and コマンドの列挙 gathers them into an array.
Namespace 文書

    '外部コマンドの設定クラス
    Public MustInherit Class コマンドクラス

        '表示名
        Public 表示名 As String
        '出力の文字コード
        Public 出力の文字コード As 文字コードクラス

        '命令
        Public MustOverride Property 命令() As String
        '引数
        Public MustOverride Property 引数() As String

        '既定の命令
        Public MustOverride ReadOnly Property 既定の命令() As String
        '既定の引数
        Public MustOverride ReadOnly Property 既定の引数() As String

        'コマンドの列挙
        Public Shared Batch As New Batchコマンドクラス("バッチファイル", Nothing)
        ''' <summary>
        ''' Batch above and Browser here pass Nothing as the output encoding. Of the rest, dvipdfmx
        ''' and the LaTeX entries use UTF8 and the others use ShiftJIS.
        ''' </summary>
        Public Shared Browser As New Browserコマンドクラス("ブラウザー", Nothing)
        Public Shared CSharp As New CSharpコマンドクラス("C#", 文字コードクラス.ShiftJIS)
        Public Shared dvipdfmx As New dvipdfmxコマンドクラス("dvipdfmx", 文字コードクラス.UTF8)
        Public Shared Haskell As New Haskellコマンドクラス("Haskell", 文字コードクラス.ShiftJIS)
        Public Shared JScript As New JScriptコマンドクラス("JScript", 文字コードクラス.ShiftJIS)
        Public Shared Lua As New Luaコマンドクラス("Lua", 文字コードクラス.ShiftJIS)
        Public Shared LuaLaTeX As New LuaLaTeXコマンドクラス("LuaLaTeX", 文字コードクラス.UTF8)
        Public Shared Perl As New Perlコマンドクラス("Perl", 文字コードクラス.ShiftJIS)
        Public Shared pLaTeX As New pLaTeXコマンドクラス("pLaTeX", 文字コードクラス.UTF8)
        Public Shared Python As New Pythonコマンドクラス("Python", 文字コードクラス.ShiftJIS)
        Public Shared Ruby As New Rubyコマンドクラス("Ruby", 文字コードクラス.ShiftJIS)
        Public Shared upLaTeX As New upLaTeXコマンドクラス("upLaTeX", 文字コードクラス.UTF8)
        Public Shared VB As New VBコマンドクラス("VB", 文字コードクラス.ShiftJIS)
        Public Shared XeLaTeX As New XeLaTeXコマンドクラス("XeLaTeX", 文字コードクラス.UTF8)

        ''' <summary>
        ''' Builds a new array on every read from the current values of the shared fields. Replacing
        ''' one of those writable fields therefore shows up in the next result, and changes to a
        ''' returned array don't reach the fields or later calls.
        ''' </summary>
        Public Shared ReadOnly Property コマンドの列挙() As コマンドクラス()
            Get
                ' Lists all fifteen shared fields in the order they are declared.
                Return New コマンドクラス() {Batch, Browser, CSharp, dvipdfmx, Haskell, JScript, Lua, LuaLaTeX, Perl, pLaTeX, Python, Ruby, upLaTeX, VB, XeLaTeX}
            End Get
        End Property

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)

            ' The name and encoding are stored as given with no check, so 出力の文字コード can be Nothing,
            ' as it is for Batch and Browser.
            Me.表示名 = 表示名
            Me.出力の文字コード = 出力の文字コード

        End Sub

    End Class

#Region "コマンドの列挙"

    ''' <summary>
    ''' Every member below goes to 設定クラス, so a second Batchコマンドクラス would read and write the same
    ''' settings as コマンドクラス.Batch.
    ''' </summary>
    Public Class Batchコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            ' Only forwards to the base constructor; the command-specific behavior is in the
            ' property overrides.
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        ''' <summary>
        ''' Get and Set go straight to 設定クラス.データ.Batchの命令, so a change made through either this
        ''' property or that field is seen by both without copying.
        ''' </summary>
        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.Batchの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Batchの命令 = value
            End Set
        End Property

        ''' <summary>
        ''' Stored in its own field, apart from 命令, so the command and its arguments can change
        ''' independently.
        ''' </summary>
        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.Batchの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Batchの引数 = value
            End Set
        End Property

        ''' <summary>
        ''' Reads 設定クラス.既定のデータ rather than 設定クラス.データ and has no setter, so writes through 命令 never
        ''' go to this path.
        ''' </summary>
        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.Batchの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                Return 設定クラス.既定のデータ.Batchの引数
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same pattern as Batchコマンドクラス, bound to the Browserの命令 and Browserの引数 fields. Its shared
    ''' instance has no output encoding.
    ''' </summary>
    Public Class Browserコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.Browserの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Browserの命令 = value
            End Set
        End Property

        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.Browserの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Browserの引数 = value
            End Set
        End Property

        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.Browserの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                Return 設定クラス.既定のデータ.Browserの引数
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same pattern, bound to the CSharpの命令 and CSharpの引数 fields. Its shared instance outputs
    ''' ShiftJIS.
    ''' </summary>
    Public Class CSharpコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.CSharpの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.CSharpの命令 = value
            End Set
        End Property

        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.CSharpの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.CSharpの引数 = value
            End Set
        End Property

        ''' <summary>
        ''' The default values come from 設定クラス.既定のデータ.CSharpの命令 and CSharpの引数, so those fields must
        ''' exist there as well as on 設定クラス.データ.
        ''' </summary>
        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.CSharpの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                Return 設定クラス.既定のデータ.CSharpの引数
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same pattern for dvipdfmx, whose shared instance is one of the UTF8 ones.
    ''' </summary>
    Public Class dvipdfmxコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.dvipdfmxの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.dvipdfmxの命令 = value
            End Set
        End Property

        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.dvipdfmxの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.dvipdfmxの引数 = value
            End Set
        End Property

        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.dvipdfmxの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                Return 設定クラス.既定のデータ.dvipdfmxの引数
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same pattern, bound to the Haskellの命令 and Haskellの引数 fields.
    ''' </summary>
    Public Class Haskellコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.Haskellの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Haskellの命令 = value
            End Set
        End Property

        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.Haskellの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Haskellの引数 = value
            End Set
        End Property

        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.Haskellの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                Return 設定クラス.既定のデータ.Haskellの引数
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same pattern, bound to the JScriptの命令 and JScriptの引数 fields.
    ''' </summary>
    Public Class JScriptコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.JScriptの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.JScriptの命令 = value
            End Set
        End Property

        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.JScriptの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.JScriptの引数 = value
            End Set
        End Property

        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.JScriptの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                Return 設定クラス.既定のデータ.JScriptの引数
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same pattern, bound to the Luaの命令 and Luaの引数 fields. These are separate from the LuaLaTeX
    ''' fields below despite the shared prefix.
    ''' </summary>
    Public Class Luaコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.Luaの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Luaの命令 = value
            End Set
        End Property

        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.Luaの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Luaの引数 = value
            End Set
        End Property

        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.Luaの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                Return 設定クラス.既定のデータ.Luaの引数
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same pattern, bound to the LuaLaTeXの命令 and LuaLaTeXの引数 fields; its shared instance uses
    ''' UTF8.
    ''' </summary>
    Public Class LuaLaTeXコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.LuaLaTeXの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.LuaLaTeXの命令 = value
            End Set
        End Property

        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.LuaLaTeXの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.LuaLaTeXの引数 = value
            End Set
        End Property

        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.LuaLaTeXの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                Return 設定クラス.既定のデータ.LuaLaTeXの引数
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same pattern, bound to the Perlの命令 and Perlの引数 fields.
    ''' </summary>
    Public Class Perlコマンドクラス : Inherits コマンドクラス

        '設定の作成
        Public Sub New(ByVal 表示名 As String, ByVal 出力の文字コード As 文字コードクラス)
            MyBase.New(表示名, 出力の文字コード)
        End Sub

        Public Overrides Property 命令() As String
            Get
                Return 設定クラス.データ.Perlの命令
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Perlの命令 = value
            End Set
        End Property

        Public Overrides Property 引数() As String
            Get
                Return 設定クラス.データ.Perlの引数
            End Get
            Set(ByVal value As String)
                設定クラス.データ.Perlの引数 = value
            End Set
        End Property

        ''' <summary>
        ''' As in every subclass here, a new command needs its own pair of fields on both 設定クラス.データ
        ''' and 設定クラス.既定のデータ and a shared field. It also needs an entry in the コマンドの列挙 array to be
        ''' listed there.
        ''' </summary>
        Public Overrides ReadOnly Property 既定の命令() As String
            Get
                Return 設定クラス.既定のデータ.Perlの命令
            End Get
        End Property

        Public Overrides ReadOnly Property 既定の引数() As String
            Get
                ' Like every default property here it only reads, so no command object can change
                ' a default value.
                Return 設定クラス.既定のデータ.Perlの引数
            End Get
        End Property

    End Class

#End Region

End Namespace
