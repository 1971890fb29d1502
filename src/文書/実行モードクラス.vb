' Each shared mode pairs a command, a runner type, a display name and its extensions, the first of
' which names auto-saved files. 判定する maps a file's extension to a mode. It sends .tex and .ltx to
' the LaTeX engine chosen in settings and unknown extensions to Browser. アイテムリストを作成する builds the
' UI items in the same fixed order.
Namespace 文書
''' <summary>
''' 用意されている実行モードの定義と、関連しているファイルの拡張子の定義を表します。
''' </summary>
Public Class 実行モードクラス
Public コマンド As コマンドクラス
Public 実行クラスの型 As Type
Public 表示名 As String
Public 拡張子の列挙 As String()
Public Sub New(ByVal コマンド As コマンドクラス, ByVal 実行クラスの型 As Type, ByVal 表示名 As String, ByVal 拡張子の列挙 As String())
	Me.コマンド = コマンド
	Me.実行クラスの型 = 実行クラスの型
	Me.表示名 = 表示名
	Me.拡張子の列挙 = 拡張子の列挙
End Sub
Private ReadOnly Property 既定の拡張子() As String
	Get
		' This throws if the extension array is empty; for pLaTeX it is ".ptex".
		Return Me.拡張子の列挙(0)
	End Get
End Property
Public Function 自動保存するファイル名を取得する() As String
	Dim dir As String = 設定クラス.データ.初期フォルダー
	If Not System.IO.Directory.Exists(dir) Then
		System.IO.Directory.CreateDirectory(dir)
	End If
	Dim i As Integer = 0
	Dim path As String
	' Counts from 1 to the first free name: with untitled1.vb and untitled2.vb present, VB gets
	' untitled3.vb.
	Do
		i += 1
		path = IO.Path.Combine(dir, "untitled" & i & Me.既定の拡張子)
	Loop While IO.File.Exists(path)
	Return path
End Function

Public Shared Browser As New 実行モードクラス(コマンドクラス.Browser, GetType(起動実行クラス), "ブラウザー", New String() {".html", ".htm", ".shtm", ".shtml", ".md"})
Public Shared Batch As New 実行モードクラス(コマンドクラス.Batch, GetType(起動実行クラス), "バッチ", New String() {".bat", ".cmd"})
Public Shared pLaTeX As New 実行モードクラス(コマンドクラス.pLaTeX, GetType(LaTeX実行クラス), "pLaTeX", New String() {".ptex", ".tex", ".ltx"})
Public Shared upLaTeX As New 実行モードクラス(コマンドクラス.upLaTeX, GetType(LaTeX実行クラス), "upLaTeX", New String() {".uptex", ".tex", ".ltx"})
Public Shared LuaLaTeX As New 実行モードクラス(コマンドクラス.LuaLaTeX, GetType(LaTeX実行クラス), "LuaLaTeX", New String() {".luatex", ".tex", ".ltx"})
Public Shared XeLaTeX As New 実行モードクラス(コマンドクラス.XeLaTeX, GetType(LaTeX実行クラス), "XeLaTeX", New String() {".xetex", ".tex", ".ltx"})
Public Shared VB As New 実行モードクラス(コマンドクラス.VB, GetType(コンパイル実行クラス), "VB", New String() {".vb"})
Public Shared CSharp As New 実行モードクラス(コマンドクラス.CSharp, GetType(コンパイル実行クラス), "C#", New String() {".cs"})
Public Shared JScript As New 実行モードクラス(コマンドクラス.JScript, GetType(コンパイル実行クラス), "JScript", New String() {".js"})
Public Shared Perl As New 実行モードクラス(コマンドクラス.Perl, GetType(スクリプト実行クラス), "Perl", New String() {".pl", ".pm"})
Public Shared Python As New 実行モードクラス(コマンドクラス.Python, GetType(スクリプト実行クラス), "Python", New String() {".py"})
Public Shared Ruby As New 実行モードクラス(コマンドクラス.Ruby, GetType(スクリプト実行クラス), "Ruby", New String() {".rb", ".rbw"})
Public Shared Lua As New 実行モードクラス(コマンドクラス.Lua, GetType(スクリプト実行クラス), "Lua", New String() {".lua"})
Public Shared Haskell As New 実行モードクラス(コマンドクラス.Haskell, GetType(スクリプト実行クラス), "Haskell", New String() {".hs", ".lhs"})
Private Shared ReadOnly Property 実行モードの列挙() As 実行モードクラス()
	Get
		' A new array is built on each call; its order decides which mode wins when extensions
		' overlap, and the order of the UI items.
		Return New 実行モードクラス() {Browser, Batch, pLaTeX, upLaTeX, LuaLaTeX, XeLaTeX, VB, CSharp, JScript, Perl, Python, Ruby, Lua, Haskell}
	End Get
End Property

Public Shared ReadOnly Property LaTeX実行モードの列挙() As 実行モードクラス()
	Get
		Return 実行モードクラス.実行モードの列挙.Where(Function(e As 実行モードクラス) e.実行クラスの型 Is GetType(LaTeX実行クラス)).ToArray()
	End Get
End Property
Public Shared ReadOnly Property 既定の実行モード() As 実行モードクラス
	Get
		Return Browser
	End Get
End Property
Public Shared ReadOnly Property 既定のLaTeX実行モード() As 実行モードクラス
	Get
		For Each e As 実行モードクラス In LaTeX実行モードの列挙
			' The setting is matched against the display name ignoring case, so "lualatex" picks
			' LuaLaTeX; with no match, pLaTeX is used.
			If 設定クラス.データ.既定のLaTeXエンジン.ToLower() = e.表示名.ToLower() Then Return e
		Next
		Return pLaTeX
	End Get
End Property
Public Shared Function アイテムリストを作成する() As List(Of 実行モードアイテム)
	Dim 選択アイテムのリスト As New List(Of 実行モードアイテム)
	For Each 実行モード As 実行モードクラス In 実行モードクラス.実行モードの列挙
		Dim 選択アイテム As New 実行モードアイテム
		選択アイテム.実行モード = 実行モード
		選択アイテム.Text = 実行モード.表示名
		選択アイテムのリスト.Add(選択アイテム)
	Next
	Return 選択アイテムのリスト
End Function
Public Shared Function 判定する(ByVal ファイル名 As String) As 実行モードクラス
	Dim 拡張子 As String = System.IO.Path.GetExtension(ファイル名)

	' Four LaTeX modes share these extensions, so they are settled before the loop, which would
	' otherwise always pick pLaTeX.
	Select Case 拡張子.ToLower()
	Case ".tex", ".ltx"
		Return 既定のLaTeX実行モード
	End Select

	For Each 実行モード In 実行モードの列挙
		For Each x In 実行モード.拡張子の列挙
			' Comparison ignores case, so "A.PY" gives Python; a name without an extension matches
			' nothing.
			If x.ToLower() = 拡張子.ToLower() Then
				Return 実行モード
			End If
		Next
	Next
	' For example, ".txt" lands here and opens as Browser.
	Return 既定の実行モード
End Function
End Class
End Namespace
