' Stand-in for the client class of TcpTeXLibrary, the library that sends a TeX file to a TcpTeX
' server, lets the server run LaTeX and receives the PDF. The library cannot be had; this is a small
' replacement with only the members LaTeX実行クラス calls. Its counterpart, a stand-in server, is
' stubs/TcpTeXServer.
'
' Wire protocol (the server, stubs/TcpTeXServer/TcpTeXServer.vb, speaks the same):
'   Every frame is one type byte (an ASCII letter), an Int32 payload length (little-endian, as
'   BinaryWriter writes it) and the payload. Text is UTF-8.
'   Client to server, in this order:
'     "O"  the option string as the program built it ("engine=pLaTeX,kanji=utf8,repeat=2,...,").
'     "T"  the TeX file.
'     "U"  one frame per upload= entry of the options, each a file beside the TeX file.
'     "E"  end of the request, empty payload.
'     A file payload is an Int32 byte length of the name, the UTF-8 name (relative to the TeX
'     file's folder) and then the file's bytes.
'   Server to client, after the request:
'     "M"  a message for the user (an output line or a remark of the server).
'     "L"  the log file of the run, as text.
'     "P"  the PDF file's bytes; absent when no PDF was made.
'     "E"  end of the reply, empty payload; the server then closes the connection.

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace TcpTeXLibrary

    ''' <summary>
    ''' Runs a TeX file on a TcpTeX server. 実行する returns at once; the job runs on a background
    ''' thread, and every callback is raised from that thread: 開始 first, then messages and the log
    ''' as they arrive, and 終了 last on every path, with the received PDF's full path or Nothing.
    ''' </summary>
    Public Class クライアントクラス

        Private ReadOnly 開始 As Action
        Private ReadOnly メッセージ As Action(Of String)
        Private ReadOnly 終了 As Action(Of String)
        Private ReadOnly ログ As Action(Of String)

        Public Sub New(ByVal 開始 As Action, ByVal メッセージ As Action(Of String), ByVal 終了 As Action(Of String), ByVal ログ As Action(Of String))
            Me.開始 = 開始
            Me.メッセージ = メッセージ
            Me.終了 = 終了
            Me.ログ = ログ
        End Sub

        Public Sub 実行する(ByVal サーバー As String, ByVal ポート番号 As Integer, ByVal TeXファイルのフルパス名 As String, ByVal オプション As String)
            Dim th As New Thread(Sub() 別スレッドで実行する(サーバー, ポート番号, TeXファイルのフルパス名, オプション))
            th.IsBackground = True
            th.Start()
        End Sub

        Private Sub 別スレッドで実行する(ByVal サーバー As String, ByVal ポート番号 As Integer, ByVal TeXファイルのフルパス名 As String, ByVal オプション As String)
            Dim PDFファイルのフルパス名 As String = Nothing
            開始()
            Try
                Using client As TcpClient = 接続する(サーバー, ポート番号)
                    If client Is Nothing Then Return
                    メッセージ(String.Format("サーバー {0}:{1} に接続しました。", サーバー, ポート番号))

                    Using stream As NetworkStream = client.GetStream()
                        Dim writer As New BinaryWriter(stream, New UTF8Encoding(False))
                        Dim reader As New BinaryReader(stream, New UTF8Encoding(False))

                        要求を送る(writer, TeXファイルのフルパス名, オプション)

                        Do
                            Dim 種類 As Char
                            Dim 内容 As Byte()
                            Try
                                種類 = ChrW(reader.ReadByte())
                                内容 = reader.ReadBytes(reader.ReadInt32())
                            Catch ex As EndOfStreamException
                                メッセージ("サーバーとの接続が途中で切れました。")
                                Return
                            End Try

                            Select Case 種類
                                Case "M"c
                                    メッセージ(Encoding.UTF8.GetString(内容))
                                Case "L"c
                                    ログ(Encoding.UTF8.GetString(内容))
                                Case "P"c
                                    Dim 保存先 As String = Path.ChangeExtension(TeXファイルのフルパス名, ".pdf")
                                    Try
                                        File.WriteAllBytes(保存先, 内容)
                                        PDFファイルのフルパス名 = 保存先
                                        メッセージ("PDFを受信しました。" & vbCrLf & 保存先)
                                    Catch ex As Exception
                                        メッセージ("受信したPDFを保存できません。" & vbCrLf & ex.Message)
                                    End Try
                                Case "E"c
                                    Exit Do
                            End Select
                        Loop
                    End Using
                End Using

            Catch ex As Exception
                メッセージ("サーバーとの通信でエラーが発生しました。" & vbCrLf & ex.Message)
            Finally
                終了(PDFファイルのフルパス名)
            End Try
        End Sub

        ''' <summary>
        ''' Tries each address the name resolves to ("localhost" gives both ::1 and 127.0.0.1). When
        ''' none accepts, the reason is reported as a message and Nothing is returned.
        ''' </summary>
        Private Function 接続する(ByVal サーバー As String, ByVal ポート番号 As Integer) As TcpClient
            Dim 理由 As String = ""
            Try
                For Each address As IPAddress In Dns.GetHostAddresses(サーバー)
                    Dim client As New TcpClient(address.AddressFamily)
                    Try
                        client.Connect(address, ポート番号)
                        Return client
                    Catch ex As SocketException
                        client.Close()
                        理由 = ex.Message
                    End Try
                Next
            Catch ex As Exception
                理由 = ex.Message
            End Try
            メッセージ(String.Format("サーバー {0}:{1} に接続できません。", サーバー, ポート番号) & vbCrLf & 理由)
            Return Nothing
        End Function

        Private Sub 要求を送る(ByVal writer As BinaryWriter, ByVal TeXファイルのフルパス名 As String, ByVal オプション As String)
            Dim フォルダ As String = Path.GetDirectoryName(TeXファイルのフルパス名)

            フレームを送る(writer, "O"c, Encoding.UTF8.GetBytes(オプション))
            フレームを送る(writer, "T"c, ファイルの内容(Path.GetFileName(TeXファイルのフルパス名), TeXファイルのフルパス名))
            For Each 項目 As String In オプション.Split(","c)
                If 項目.StartsWith("upload=") Then
                    Dim 名前 As String = 項目.Substring("upload=".Length)
                    フレームを送る(writer, "U"c, ファイルの内容(名前, Path.Combine(フォルダ, 名前)))
                End If
            Next
            フレームを送る(writer, "E"c, New Byte() {})
            writer.Flush()
        End Sub

        Private Shared Function ファイルの内容(ByVal 名前 As String, ByVal フルパス名 As String) As Byte()
            Dim 名前のバイト列 As Byte() = Encoding.UTF8.GetBytes(名前)
            Dim 中身 As Byte() = File.ReadAllBytes(フルパス名)
            Using ms As New MemoryStream()
                Dim w As New BinaryWriter(ms)
                w.Write(名前のバイト列.Length)
                w.Write(名前のバイト列)
                w.Write(中身)
                w.Flush()
                Return ms.ToArray()
            End Using
        End Function

        Private Shared Sub フレームを送る(ByVal writer As BinaryWriter, ByVal 種類 As Char, ByVal 内容 As Byte())
            writer.Write(CByte(AscW(種類)))
            writer.Write(内容.Length)
            writer.Write(内容)
        End Sub

    End Class

End Namespace
