' Models one file-extension association as plain data: 拡張子のプロパティクラス holds the extension's settings
' plus an ordered list of 拡張子のアクションクラス verbs, each with a command line and a menu label. The
' action overloads let the action class fill in a launch command for the running executable, and a
' label chosen by verb, when those are omitted. Both classes compare by value over every field.
' The outer class compares action lists pairwise by index, so two settings match only if their
' actions appear in the same order.
Namespace 関連付け

    Public Class 拡張子のプロパティクラス
        Public 有効か As Boolean
        Public 拡張子 As String
        Public ファイルの説明 As String
        Public アイコンの場所 As String
        Public 既定の動詞 As String
        Public アクションリスト As New List(Of 拡張子のアクションクラス)

        Public Sub New(有効か As Boolean, 拡張子 As String, ファイルの説明 As String, _
                       アイコンの場所 As String, 既定の動詞 As String)
            Me.有効か = 有効か
            Me.拡張子 = 拡張子
            Me.ファイルの説明 = ファイルの説明
            Me.アイコンの場所 = アイコンの場所
            Me.既定の動詞 = 既定の動詞
        End Sub

        Public Sub アクションを追加する(動詞 As String)
            アクションリスト.Add(New 拡張子のアクションクラス(動詞))
        End Sub

        Public Sub アクションを追加する(動詞 As String, コマンド As String)
            アクションリスト.Add(New 拡張子のアクションクラス(動詞, コマンド))
        End Sub

        Public Sub アクションを追加する(動詞 As String, コマンド As String, 説明 As String)
            アクションリスト.Add(New 拡張子のアクションクラス(動詞, コマンド, 説明))
        End Sub

        Public ReadOnly Property ファイルタイプ() As String
            Get
                ' Prefixes the extension with the assembly name, so assembly "App" and ".txt"
                ' yield "App.txt".
                Return My.Application.Info.AssemblyName + 拡張子
            End Get
        End Property


        ''' <summary>
        ''' Both operands must be non-Nothing, since fields are read without a check; string fields
        ''' use VB string comparison, under which Nothing and "" compare equal.
        ''' </summary>
        Public Shared Operator =(a As 拡張子のプロパティクラス, b As 拡張子のプロパティクラス) As Boolean
            If a.有効か <> b.有効か Then Return False
            If a.拡張子 <> b.拡張子 Then Return False
            If a.ファイルの説明 <> b.ファイルの説明 Then Return False
            If a.アイコンの場所 <> b.アイコンの場所 Then Return False
            If a.既定の動詞 <> b.既定の動詞 Then Return False
            If a.アクションリスト.Count <> b.アクションリスト.Count Then Return False
            For i As Integer = 0 To a.アクションリスト.Count - 1
                If a.アクションリスト(i) <> b.アクションリスト(i) Then Return False
            Next
            Return True
        End Operator

        Public Shared Operator <>(a As 拡張子のプロパティクラス, b As 拡張子のプロパティクラス) As Boolean
            Return Not (a = b)
        End Operator
    End Class

    Public Class 拡張子のアクションクラス
        Public 動詞 As String
        Public コマンド As String
        Public 説明 As String

        ''' <summary>
        ''' Fills both the command and the description with defaults.
        ''' </summary>
        Public Sub New(動詞 As String)
            Me.動詞 = 動詞
            既定のコマンドをセットする()
            既定の説明をセットする()
        End Sub

        ''' <summary>
        ''' The verb is assigned before the default description is set, because that description is
        ''' chosen from the verb.
        ''' </summary>
        Public Sub New(動詞 As String, コマンド As String)
            Me.動詞 = 動詞
            Me.コマンド = コマンド
            既定の説明をセットする()
        End Sub

        ''' <summary>
        ''' All three values are kept as given, so no default applies even when one is empty.
        ''' </summary>
        Public Sub New(動詞 As String, コマンド As String, 説明 As String)
            Me.動詞 = 動詞
            Me.コマンド = コマンド
            Me.説明 = 説明
        End Sub

        ''' <summary>
        ''' Quotes both the executable path and the %1 placeholder, e.g. "C:\App\a.exe" "%1", so
        ''' paths with spaces stay single arguments.
        ''' </summary>
        Private Sub 既定のコマンドをセットする()
            'このへんの文字列はレジストリに書き込ませるものなので多言語化できない
            コマンド = """" + Application.ExecutablePath + """ ""%1"""
        End Sub

        Private Sub 既定の説明をセットする()
            'このへんの文字列はレジストリに書き込ませるものなので多言語化できない
            Select Case 動詞
                Case "open"
                    説明 = My.Application.Info.Title + " で開く(&O)"
                Case "edit"
                    説明 = My.Application.Info.Title + " で編集する(&E)"
                Case "run"
                    説明 = "実行する(&R)"
                ' Any unlisted verb gets an empty label rather than Nothing.
                Case Else
                    説明 = ""
            End Select
        End Sub

        Public Shared Operator =(a As 拡張子のアクションクラス, b As 拡張子のアクションクラス) As Boolean
            If a.動詞 <> b.動詞 Then Return False
            If a.コマンド <> b.コマンド Then Return False
            If a.説明 <> b.説明 Then Return False
            Return True
        End Operator

        Public Shared Operator <>(a As 拡張子のアクションクラス, b As 拡張子のアクションクラス) As Boolean
            Return Not (a = b)
        End Operator
    End Class

End Namespace
