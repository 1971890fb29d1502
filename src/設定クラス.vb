' Keeps the application's settings as one shared データクラス instance, which is loaded from and saved
' to an XML file under the user's application data folder. ロードする must run before データ is read,
' because the field stays Nothing until then. After that it always holds an instance, since any
' load failure puts fresh defaults in its place. Reading goes through DataContractSerializer,
' whose OnDeserializing hook first copies every public field from the shared default instance, so
' members the file lacks keep their defaults. After reading, string fields get their line breaks
' restored to CRLF, and セーブする writes the current instance back with tab indentation.
Option Explicit On
Option Infer Off

Imports System.Runtime.Serialization
Imports System.Xml

Public Class 設定クラス
    ''' <summary>
    ''' Nothing until ロードする runs, so anything that reads データ before then gets Nothing.
    ''' </summary>
    Private Shared データの控え As データクラス = Nothing
    ''' <summary>
    ''' Built once by the field initializers of データクラス and used as the value source in
    ''' OnDeserializing. 既定のデータ returns this same object, so changing its fields changes the
    ''' defaults that later loads fill in.
    ''' </summary>
    Private Shared 既定のデータの控え As New データクラス()
    Public Shared ReadOnly Property データ As データクラス
        Get
            Return データの控え
        End Get
    End Property
    Public Shared ReadOnly Property 既定のデータ As データクラス
        Get
            Return 既定のデータの控え
        End Get
    End Property
    ''' <summary>
    ''' Fills データの控え from the settings file and returns normally in every case, either with the
    ''' loaded values or with a fresh default instance.
    ''' </summary>
    Public Shared Sub ロードする()
        ' Any failure here lands in the Catch below: a missing file, malformed XML, or an
        ' exception from the string pass. The Catch discards whatever was read and replaces all
        ' settings with a new default instance.
        Try
            Using xr As XmlReader = XmlReader.Create(データファイルのフルパス名)
                データの控え = CType(New DataContractSerializer(GetType(データクラス)).ReadObject(xr), データクラス)
            End Using
            'ファイルの改行コードを修正する。
            Dim r As New Text.RegularExpressions.Regex("(?<!\r)\n")
            ' XML readers normalize CRLF in text content to LF, so multi-line strings come back
            ' with bare LFs. The pattern matches only an LF that has no CR before it, so
            ' "a\nb\r\nc" becomes "a\r\nb\r\nc" without doubling the existing CR. GetFields
            ' returns the public instance fields, which is where every setting below is declared.
            For Each fi As Reflection.FieldInfo In GetType(データクラス).GetFields()
                If fi.FieldType Is GetType(String) Then
                    ' A string field holding Nothing makes Replace throw, which sends the whole
                    ' load to the default fallback.
                    Dim s As String = CStr(fi.GetValue(データの控え))
                    s = r.Replace(s, vbCrLf)
                    fi.SetValue(データの控え, s)
                End If
            Next
        Catch ex As Exception
            'エラーならば無視。
            データの控え = New データクラス()
        End Try
    End Sub
    ''' <summary>
    ''' Writes whatever データの控え currently holds, replacing the file's previous content, so it belongs
    ''' after ロードする has run.
    ''' </summary>
    Public Shared Sub セーブする()
        ' CreateDirectory also creates any missing parent folders, such as the company-name level
        ' of the path.
        If Not IO.Directory.Exists(データフォルダーのパス) Then
            IO.Directory.CreateDirectory(データフォルダーのパス)
        End If
        ' Tab indentation keeps the file readable by hand. The order of the written elements
        ' follows the DataMember Order values.
        Dim st As New XmlWriterSettings()
        st.Indent = True
        st.IndentChars = vbTab
        Using xw As XmlWriter = XmlWriter.Create(データファイルのフルパス名, st)
            ' Only errors raised during serialization are wrapped with the file path. An error
            ' opening the file in XmlWriter.Create above is not wrapped and propagates unchanged.
            Try
                Call New DataContractSerializer(GetType(データクラス)).WriteObject(xw, データの控え)
            Catch ex As Exception
                Throw New Exception(データファイルのフルパス名 & "に設定値を書き込めません。" & ex.Message)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Serializes as a root element named 設定 with no XML namespace, with each member written as a
    ''' child element named after its field.
    ''' </summary>
    <DataContract(Name:="設定", [Namespace]:="")>
    Public Class データクラス
        '既定のデータから復元する。
        <OnDeserializing()>
        Private Sub データクラス_OnDeserializing(ByVal sc As StreamingContext)
            ' DataContractSerializer runs no constructors or field initializers, so without this
            ' copy every member missing from the file would be left at zero, False or Nothing.
            ' Copying every public field from 既定のデータの控え before the file's values are applied lets
            ' files that lack newer members still load with proper defaults.
            For Each fi As Reflection.FieldInfo In GetType(データクラス).GetFields()
                Dim o As Object = fi.GetValue(既定のデータの控え)
                fi.SetValue(Me, o)
            Next
        End Sub

#Region "文書フォーム"
        ''' <summary>
        ''' Order values are grouped by hundreds, one group per form or dialog region. They fix the
        ''' element sequence the serializer writes and expects when reading, so a new member takes
        ''' an unused number within its group.
        ''' </summary>
        <DataMember(Order:=101)>
        Public 文書フォーム_Location As New Point(-1, -1)
        <DataMember(Order:=102)>
        Public 文書フォーム_WindowState As FormWindowState = FormWindowState.Normal
        <DataMember(Order:=103)>
        Public 文書フォーム_Size As New Size(-1, -1)
        <DataMember(Order:=104)>
        Public 文書フォーム_splメッセージ_Distance As Integer = -1
#End Region

#Region "検索ダイアログ"
        <DataMember(Order:=201)>
        Public 検索ダイアログ_Location As New Point(-1, -1)
        <DataMember(Order:=202)>
        Public 検索ダイアログ_検索文字列 As String = ""
        <DataMember(Order:=203)>
        Public 検索ダイアログ_大文字と小文字を区別するか As Boolean = True
        <DataMember(Order:=204)>
        Public 検索ダイアログ_正規表現を使用するか As Boolean = False
#End Region

#Region "置換ダイアログ"
        <DataMember(Order:=301)>
        Public 置換ダイアログ_Location As New Point(-1, -1)
        <DataMember(Order:=302)>
        Public 置換ダイアログ_検索文字列 As String = ""
        <DataMember(Order:=303)>
        Public 置換ダイアログ_置換文字列 As String = ""
        <DataMember(Order:=304)>
        Public 置換ダイアログ_大文字と小文字を区別するか As Boolean = True
        <DataMember(Order:=305)>
        Public 置換ダイアログ_正規表現を使用するか As Boolean = False
        <DataMember(Order:=306)>
        Public 置換ダイアログ_選択した範囲のみか As Boolean = False
#End Region

#Region "読みやすさの評価ダイアログ"
        <DataMember(Order:=401)>
        Public 読みやすさの評価ダイアログ_Location As New Point(-1, -1)
        <DataMember(Order:=402)>
        Public 読みやすさの評価ダイアログ_Size As New Size(-1, -1)
#End Region

#Region "漢字チェックダイアログ"
        <DataMember(Order:=501)>
        Public 漢字チェックダイアログ_Location As New Point(-1, -1)
        <DataMember(Order:=502)>
        Public 漢字チェックダイアログ_Size As New Size(-1, -1)
        <DataMember(Order:=503)>
        Public 漢字チェックダイアログ_cbo学年_インデックス As Integer = 5
#End Region

#Region "印刷ダイアログ"
        <DataMember(Order:=601)>
        Public 印刷ダイアログ_Location As New Point(-1, -1)
        <DataMember(Order:=602)>
        Public 印刷ダイアログ_Size As New Size(-1, -1)
        <DataMember(Order:=603)>
        Public 印刷ダイアログ_プリンター名 As String = ""
        <DataMember(Order:=604)>
        Public 印刷ダイアログ_用紙サイズ名 As String = ""
        <DataMember(Order:=605)>
        Public 印刷ダイアログ_用紙の向き As Boolean = False 'k縦 t横
        <DataMember(Order:=606)>
        Public 印刷ダイアログ_上余白 As Integer = 18 '[mm]
        <DataMember(Order:=607)>
        Public 印刷ダイアログ_下余白 As Integer = 18 '[mm]
        <DataMember(Order:=608)>
        Public 印刷ダイアログ_左余白 As Integer = 18 '[mm]
        <DataMember(Order:=609)>
        Public 印刷ダイアログ_右余白 As Integer = 18 '[mm]
        <DataMember(Order:=610)>
        Public 印刷ダイアログ_フォント名 As String = "Meiryo UI"
        <DataMember(Order:=611)>
        Public 印刷ダイアログ_フォントサイズ As Integer = 10 '[pt]
        <DataMember(Order:=612)>
        Public 印刷ダイアログ_行間 As Integer = 0 '[pt]
        <DataMember(Order:=613)>
        Public 印刷ダイアログ_選択した範囲のみか As Boolean = False
#End Region

#Region "文書フォーム・設定ダイアログ"
        <DataMember(Order:=701)>
        Public フォント名 As String = "Meiryo UI"
        <DataMember(Order:=702)>
        Public フォントの初期サイズ As Integer = 10
        <DataMember(Order:=703)>
        Public タブ幅 As Integer = 8
        <DataMember(Order:=704)>
        Public 行間 As Integer = 1 '[dot]
        ''' <summary>
        ''' Evaluated whenever an instance is constructed, so the default follows the current user's
        ''' Documents folder and the application title.
        ''' </summary>
        <DataMember(Order:=705)>
        Public 初期フォルダー As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), My.Application.Info.Title)
        <DataMember(Order:=706)>
        Public 既定のLaTeXエンジン As String = "pLaTeX"
        <DataMember(Order:=707)>
        Public LaTeXをリモートで実行するか As Boolean = False
        <DataMember(Order:=708)>
        Public サーバーのアドレス As String = "localhost"
        <DataMember(Order:=709)>
        Public サーバーのポート番号 As Integer = 57012
        <DataMember(Order:=710)>
        Public パスワード As String = ""
        <DataMember(Order:=711)>
        Public kanjiにファイルの文字コードを指定するか As Boolean = True
        <DataMember(Order:=712)>
        Public DVIファイルを削除するか As Boolean = True
        <DataMember(Order:=713)>
        Public メッセージに警告を含めるか As Boolean = False
        <DataMember(Order:=714)>
        Public 定型検索パターン As String = "^.*$"
        <DataMember(Order:=715)>
        Public 定型置換パターン As String = "\bd{$0}"
        <DataMember(Order:=716)>
        Public Web検索のURL As String = "https://www.google.co.jp/search?hl=ja&lr=lang_ja&q=$$$"
        ''' <summary>
        ''' Stored as the display names of 文書's code classes rather than as the objects themselves,
        ''' so the file holds plain strings.
        ''' </summary>
        <DataMember(Order:=717)>
        Public 既定の文字コード As String = 文書.文字コードクラス.UTF8.表示名
        <DataMember(Order:=718)>
        Public 既定の改行コード As String = 文書.改行コードクラス.CRLF.表示名
        <DataMember(Order:=719)>
        Public メッセージを常に表示するか As Boolean = False
        <DataMember(Order:=720)>
        Public ツールバーを表示するか As Boolean = True
        <DataMember(Order:=721)>
        Public 行番号を表示するか As Boolean = False
        <DataMember(Order:=722)>
        Public ルーラーを表示するか As Boolean = False
        <DataMember(Order:=723)>
        Public 右端で折り返すか As Boolean = True
        <DataMember(Order:=724)>
        Public カーソル行に下線を表示するか As Boolean = False
        <DataMember(Order:=725)>
        Public 対応する括弧を強調するか As Boolean = True
        <DataMember(Order:=726)>
        Public 行の変更状況を表示するか As Boolean = False
        <DataMember(Order:=727)>
        Public EOFを表示するか As Boolean = True
        <DataMember(Order:=728)>
        Public 改行を表示するか As Boolean = False
        <DataMember(Order:=729)>
        Public タブを表示するか As Boolean = False
        <DataMember(Order:=730)>
        Public 全角スペースを表示するか As Boolean = False
        <DataMember(Order:=731)>
        Public 半角スペースを表示するか As Boolean = False
#End Region

#Region "プログラム実行タブ・設定ダイアログ"
        ''' <summary>
        ''' Falls back to an empty string when the ComSpec environment variable is not set.
        ''' </summary>
        <DataMember(Order:=801)>
        Public Batchの命令 As String = If(Environment.GetEnvironmentVariable("ComSpec"), "")
        ''' <summary>
        ''' Argument templates keep markers such as $f and $b literally. They are saved and loaded
        ''' as plain strings, and nothing in this file expands them.
        ''' </summary>
        <DataMember(Order:=802)>
        Public Batchの引数 As String = "/c call ""$f"""
        <DataMember(Order:=803)>
        Public Browserの命令 As String = パス.既定のブラウザー
        <DataMember(Order:=804)>
        Public Browserの引数 As String = """$f"""
        ''' <summary>
        ''' Compiler paths are built from パス.Frameworkフォルダー when an instance is constructed. Once
        ''' saved, the file keeps that path, because loaded values override the defaults.
        ''' </summary>
        <DataMember(Order:=805)>
        Public CSharpの命令 As String = IO.Path.Combine(パス.Frameworkフォルダー, "csc.exe")
        <DataMember(Order:=806)>
        Public CSharpの引数 As String = """$f"""
        <DataMember(Order:=807)>
        Public dvipdfmxの命令 As String = "dvipdfmx.exe"
        <DataMember(Order:=808)>
        Public dvipdfmxの引数 As String = "-o""$b.pdf"" ""$b.dvi"""
        <DataMember(Order:=809)>
        Public Haskellの命令 As String = "runghc.exe"
        <DataMember(Order:=810)>
        Public Haskellの引数 As String = """$f"""
        <DataMember(Order:=811)>
        Public JScriptの命令 As String = IO.Path.Combine(パス.Frameworkフォルダー, "jsc.exe")
        <DataMember(Order:=812)>
        Public JScriptの引数 As String = """$f"""
        <DataMember(Order:=813)>
        Public Luaの命令 As String = "lua.exe"
        <DataMember(Order:=814)>
        Public Luaの引数 As String = """$f"""
        <DataMember(Order:=815)>
        Public LuaLaTeXの命令 As String = "lualatex.exe"
        <DataMember(Order:=816)>
        Public LuaLaTeXの引数 As String = "-cmdx -interaction=nonstopmode ""$f"""
        <DataMember(Order:=817)>
        Public Perlの命令 As String = "perl.exe"
        <DataMember(Order:=818)>
        Public Perlの引数 As String = """$f"""
        <DataMember(Order:=819)>
        Public pLaTeXの命令 As String = "platex.exe"
        <DataMember(Order:=820)>
        Public pLaTeXの引数 As String = "-interaction=nonstopmode ""$f"""
        <DataMember(Order:=821)>
        Public Pythonの命令 As String = "python.exe"
        <DataMember(Order:=822)>
        Public Pythonの引数 As String = """$f"""
        <DataMember(Order:=823)>
        Public Rubyの命令 As String = "ruby.exe"
        <DataMember(Order:=824)>
        Public Rubyの引数 As String = "-Ks ""$f"""
        <DataMember(Order:=825)>
        Public upLaTeXの命令 As String = "uplatex.exe"
        <DataMember(Order:=826)>
        Public upLaTeXの引数 As String = "-interaction=nonstopmode ""$f"""
        <DataMember(Order:=827)>
        Public VBの命令 As String = IO.Path.Combine(パス.Frameworkフォルダー, "vbc.exe")
        <DataMember(Order:=828)>
        Public VBの引数 As String = "-optionstrict ""$f"""
        <DataMember(Order:=829)>
        Public XeLaTeXの命令 As String = "xelatex.exe"
        <DataMember(Order:=830)>
        Public XeLaTeXの引数 As String = "-interaction=nonstopmode ""$f"""
        <DataMember(Order:=831)>
        Public Juliaの命令 As String = "julia.exe"
        <DataMember(Order:=832)>
        Public Juliaの引数 As String = """$f"""
#End Region

#Region "パスワード入力ダイアログ"
        <DataMember(Order:=901)>
        Public 既定のcxtパスワード As String = ""
#End Region

    End Class
    ''' <summary>
    ''' Combines the roaming application data folder with the assembly's company and product names,
    ''' giving a per-user folder for this application.
    ''' </summary>
    Private Shared ReadOnly Property データフォルダーのパス As String
        Get
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), My.Application.Info.CompanyName, My.Application.Info.ProductName)
        End Get
    End Property
    Private Shared ReadOnly Property データファイルのフルパス名 As String
        Get
            ' The single settings file, read by ロードする and written by セーブする.
            Return IO.Path.Combine(データフォルダーのパス, "settings.xml")
        End Get
    End Property
End Class
