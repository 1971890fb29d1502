' The abstract runner's events are raised through protected helpers. The process runner passes the
' mode's command and the file path to a background thread. That thread raises start, launches the
' command through the shell in the file's folder, waits only for Batch, and raises end from a
' Finally block. All these events therefore fire on the worker thread, not on the caller's thread.
Imports System.Threading
Imports Hscl

Namespace 文書
''' <summary>
''' 外部へ出力した文書を実行する目的のクラスおよび実行モードで定義する共通のインターフェースを表します。
''' </summary>
Public MustInherit Class 実行クラス
Public Shared LaTeX As New LaTeX実行クラス()
Public Shared コンパイル As New コンパイル実行クラス()
Public Shared スクリプト As New スクリプト実行クラス()
Public Shared 起動 As New 起動実行クラス()
#Region "イベント"
Public Event 開始した()
Public Event メッセージがあった(ByVal 内容 As String)
Public Event 終了した()
Public Event ログがあった(ByVal 内容 As String)
#End Region
Protected Sub 開始を通知する()
	RaiseEvent 開始した()
End Sub
Protected Sub メッセージを通知する(ByVal 内容 As String)
	RaiseEvent メッセージがあった(内容)
End Sub
Protected Sub 終了を通知する()
	RaiseEvent 終了した()
End Sub
Protected Sub ログを通知する(ByVal 内容 As String)
	RaiseEvent ログがあった(内容)
End Sub
Public MustOverride Sub 実行する(ByVal 実行モード As 実行モードクラス, ByVal ファイルのフルパス名 As String, ByVal 文字コード As 文字コードクラス, ByVal テキスト As String, ByVal リモートで実行するか As Boolean)
End Class

''' <summary>
''' 外部のプロセスを起動して実現する目的のクラスを表します。
''' </summary>
Public Class 起動実行クラス
Inherits 実行クラス
''' <summary>
''' Encoding, text and the remote flag are ignored; only the mode's command and the path are used.
''' </summary>
Public Overrides Sub 実行する(ByVal 実行モード As 実行モードクラス, ByVal ファイルのフルパス名 As String, ByVal 文字コード As 文字コードクラス, テキスト As String, リモートで実行するか As Boolean)
	実行する(実行モード, ファイルのフルパス名)
End Sub
Private Overloads Sub 実行する(ByVal 実行モード As 実行モードクラス, ByVal ファイルのフルパス名 As String)
	Dim Thread As New Thread(AddressOf 別スレッドで実行する)
	' A background thread does not keep the application alive after the application exits.
	Thread.IsBackground = True
	Dim args As New スレッド引数クラス()
	args.コマンド = 実行モード.コマンド
	args.ファイルのフルパス名 = ファイルのフルパス名
	Thread.Start(args)
End Sub
Private Sub 別スレッドで実行する(ByVal obj As Object)
	開始を通知する()
	Try
		Dim args As スレッド引数クラス = DirectCast(obj, スレッド引数クラス)
		Dim ファイルのフルパス名 As String = args.ファイルのフルパス名
		Dim 命令 As String = args.コマンド.命令
		Dim 引数 As String = args.コマンド.引数.パスを展開する(ファイルのフルパス名)
		Dim ディレクトリ名 As String = System.IO.Path.GetDirectoryName(ファイルのフルパス名)

		Try
			Using Process As New System.Diagnostics.Process()
				Process.StartInfo.WorkingDirectory = ディレクトリ名
				Process.StartInfo.FileName = 命令
				Process.StartInfo.Arguments = 引数
				Process.StartInfo.UseShellExecute = True
				Process.StartInfo.CreateNoWindow = False
				メッセージを通知する("命令 : " + 命令)
				メッセージを通知する("引数 : " + 引数)

				' False means no new process was started; the Finally block still raises the end
				' event after this return.
				If Not Process.Start() Then
					メッセージを通知する("""" + 命令 + """ のプロセスを起動できません。")
					Return
				End If

				メッセージを通知する("実行しました。")

				' Only Batch blocks until the process exits, so end marks batch completion; every
				' other command ends right after launch.
				Select Case True
				Case args.コマンド Is コマンドクラス.Batch
					Process.WaitForExit()
				Case args.コマンド Is コマンドクラス.Browser
				End Select

				Process.Close()
			End Using
		Catch ex As Exception
			メッセージを通知する("""" + 命令 + """ のプロセスのエラーが発生しました。" + vbCrLf + ex.Message)
		End Try

	Finally
		終了を通知する()
	End Try

End Sub
Private Class スレッド引数クラス
Public コマンド As コマンドクラス
Public ファイルのフルパス名 As String
End Class
End Class
End Namespace
