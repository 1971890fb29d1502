Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports TextEditor.文書

''' <summary>Remote LaTeX: LaTeX実行クラス with リモート on, built as 文書フォーム.実行する builds it.</summary>
Public Class リモートLaTeXTests

    ''' <summary>Runs the file with リモート on against 127.0.0.1:ポート and returns the messages once 終了した is raised.</summary>
    Private Shared Function リモートで実行する(ファイル As String, ポート As Integer) As List(Of String)
        Dim メッセージ As New List(Of String)
        Dim 終了 As New ManualResetEventSlim()
        ' The run object comes from the parameterless constructor of the type that 実行モードクラス.pLaTeX
        ' names; the cast fails if that type does not derive from 実行クラス.
        Dim 実行 = CType(実行モードクラス.pLaTeX.実行クラスの型.GetConstructor(Type.EmptyTypes).Invoke(Nothing), 実行クラス)
        AddHandler 実行.メッセージがあった, Sub(s)
                                           ' Messages may be raised on a worker thread while the
                                           ' test later reads the list, so every add takes the
                                           ' list's lock.
                                           SyncLock メッセージ
                                               メッセージ.Add(s)
                                           End SyncLock
                                       End Sub
        AddHandler 実行.終了した, Sub() 終了.Set()
        設定クラス.データ.サーバーのアドレス = "127.0.0.1"
        設定クラス.データ.サーバーのポート番号 = ポート
        実行.実行する(実行モードクラス.pLaTeX, ファイル, 文字コードクラス.UTF8, File.ReadAllText(ファイル), True)
        ' 終了した is expected on every path, so a 90-second timeout fails the test instead of leaving
        ' it hanging.
        Assert.True(終了.Wait(90000), "終了した was not raised")
        Return メッセージ
    End Function

    Private Shared Function TeXファイルを作る(名前 As String, 内容 As String) As String
        Dim フォルダ = Path.Combine(Path.GetTempPath(), "remote-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(フォルダ)
        File.WriteAllText(Path.Combine(フォルダ, 名前), 内容)
        Return Path.Combine(フォルダ, 名前)
    End Function

    <Fact>
    Public Sub サーバーで組版したPDFがファイルの隣に届く()
        設定クラス.ロードする()
        ' The server stand-in is built by stubs/TcpTeXServer/TcpTeXServer.vbproj into the same configuration folder.
        Dim 出力先 = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        ' The configuration name is the parent of the output folder. For tests/bin/Debug/net48 it
        ' gives Debug, so the server is looked for under stubs/TcpTeXServer/bin/Debug/net48.
        Dim exe = stubsのパス("TcpTeXServer", "bin", Path.GetFileName(Path.GetDirectoryName(出力先)), "net48", "TcpTeXServer.exe")
        Assert.True(File.Exists(exe), exe & " is missing: build stubs/TcpTeXServer/TcpTeXServer.vbproj first")
        ' Port 0 lets the system pick a free port. The listener is stopped at once so the server
        ' process can bind that port.
        Dim l As New TcpListener(IPAddress.Loopback, 0) : l.Start()
        Dim ポート = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()

        ' The %#upload line should make the options carry upload=sub.tex, so sub.tex reaches the
        ' server as a "U" frame for \input{sub} to find.
        Dim tex = TeXファイルを作る("main.tex", "\documentclass{jarticle}" & vbLf & "%#upload ""sub.tex""" & vbLf & "\begin{document}" & vbLf & "\input{sub}" & vbLf & "\end{document}" & vbLf)
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(tex), "sub.tex"), "リモートで組版しました。" & vbLf)
        Dim psi As New Diagnostics.ProcessStartInfo("mono", """" & exe & """ " & ポート)
        psi.UseShellExecute = False : psi.RedirectStandardOutput = True
        Using サーバー = Diagnostics.Process.Start(psi)
            ' The server accepts connections in an endless loop, so it is killed whichever way the
            ' test ends.
            Try
                ' The server prints its listening line only after listener.Start, so waiting for
                ' it keeps the client from connecting too early.
                Assert.Contains("listening", サーバー.StandardOutput.ReadLine())
                Dim メッセージ = リモートで実行する(tex, ポート)
                Dim pdf = Path.ChangeExtension(tex, ".pdf")
                ' The client sends this message only after the PDF was written beside the TeX file
                ' under its name with .pdf.
                Assert.Contains("PDFを受信しました。" & vbCrLf & pdf, メッセージ)
                Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(pdf), 0, 4))
            Finally
                サーバー.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub オプションはカンマを含むパスワードを除いて送られる()
        設定クラス.ロードする()
        設定クラス.データ.パスワード = "pass,word"
        Dim l As New TcpListener(IPAddress.Loopback, 0) : l.Start()
        Try
            ' Reads the first frame of the request ("O", the options) and hangs up.
            Dim 受信 = Tasks.Task.Run(Function()
                                        ' This listener plays the server; the client's send fails
                                        ' after the hang-up, yet 終了した is still raised.
                                        Using c = l.AcceptTcpClient()
                                            Dim r As New BinaryReader(c.GetStream())
                                            Assert.Equal(AscW("O"c), CInt(r.ReadByte()))
                                            Return Text.Encoding.UTF8.GetString(r.ReadBytes(r.ReadInt32()))
                                        End Using
                                    End Function)
            リモートで実行する(TeXファイルを作る("a.tex", "%#repeat 2" & vbLf & "本文" & vbLf), CType(l.LocalEndpoint, IPEndPoint).Port)
            ' The order is engine, kanji, repeat, warning, each followed by a comma. shellpw is
            ' missing because the password holds a comma, and a split on commas would break it.
            Assert.Equal("engine=pLaTeX,kanji=utf8,repeat=2,warning=0,", 受信.Result)
        Finally
            l.Stop()
        End Try
    End Sub

    <Theory>
    <InlineData("%#repeat 6" & vbLf, "repeatの指定は1以上5以下の整数にしてください。")>
    <InlineData("%#upload ""fig.eps""" & vbLf, """fig.eps"" は存在しません。")>
    Public Sub 指定が誤っていれば接続せずに終わる(指定 As String, 期待するメッセージ As String)
        設定クラス.ロードする()
        Dim l As New TcpListener(IPAddress.Loopback, 0) : l.Start()
        Try
            Dim メッセージ = リモートで実行する(TeXファイルを作る("a.tex", 指定 & "本文" & vbLf), CType(l.LocalEndpoint, IPEndPoint).Port)
            ' The run must end with exactly this one message, raised before any connection.
            Assert.Equal({期待するメッセージ}, メッセージ)
            ' Pending is false because no connection attempt was queued on the open listener.
            Assert.False(l.Pending())
        Finally
            l.Stop()
        End Try
    End Sub

End Class
