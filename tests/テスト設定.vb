Imports System.Reflection
Imports TextEditor.文書

' Windows Forms under Mono wants one UI thread: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: 後片付け>

''' <summary>
''' Before each test the forms get empty image tables: 画像クラス.初期化する, which Main runs, reads the
''' images beside the executable, here the test host. After each test the windows it left are disposed
''' and 文書フォーム管理クラス forgets them, so the next test starts as the program does, with no document window.
''' </summary>
<AttributeUsage(AttributeTargets.Assembly)>
Public NotInheritable Class 後片付けAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Public Overrides Sub Before(ByVal methodUnderTest As MethodInfo)
        Dim 辞書 = GetType(画像クラス).GetField("画像の辞書", BindingFlags.NonPublic Or BindingFlags.Static)
        If 辞書.GetValue(Nothing) Is Nothing Then
            辞書.SetValue(Nothing, [Enum].GetValues(GetType(画像クラス.サイズ型)).Cast(Of 画像クラス.サイズ型).
                            ToDictionary(Function(サイズ) サイズ, Function(サイズ) New Dictionary(Of String, Image)))
        End If
    End Sub

    Public Overrides Sub After(ByVal methodUnderTest As MethodInfo)
        Dim リスト = CType(GetType(文書フォーム管理クラス).GetField("文書フォームリスト", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), List(Of 文書フォーム))
        For Each フォーム In Application.OpenForms.Cast(Of Form)().Concat(リスト).ToArray()
            フォーム.Dispose()
        Next
        リスト.Clear()
    End Sub

End Class

''' <summary>What the test files share: private parts, document forms, modal boxes, waiting.</summary>
Friend Module テスト補助

    Private Const 範囲 = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>A field or property of 対象 or its base classes (a WithEvents field is a property over "_名前").</summary>
    Function 非公開(ByVal 対象 As Object, ByVal 名前 As String) As Object
        Dim 型 As Type = 対象.GetType()
        Do Until 型 Is Nothing
            Dim p = 型.GetProperty(名前, 範囲 Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(対象)
            Dim f = 型.GetField(名前, 範囲 Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(対象)
            型 = 型.BaseType
        Loop
        Throw New MissingMemberException(名前)
    End Function

    Function 非公開(Of T)(ByVal 対象 As Object, ByVal 名前 As String) As T
        Return CType(非公開(対象, 名前), T)
    End Function

    ''' <summary>Calls a method of 対象 or its base classes, as the framework would call it.</summary>
    Function 非公開を呼ぶ(ByVal 対象 As Object, ByVal 名前 As String, ByVal ParamArray 引数() As Object) As Object
        Dim 型 As Type = 対象.GetType()
        Do Until 型.GetMethod(名前, 範囲 Or BindingFlags.DeclaredOnly) IsNot Nothing
            型 = 型.BaseType
        Loop
        Return 型.GetMethod(名前, 範囲 Or BindingFlags.DeclaredOnly).Invoke(対象, 引数)
    End Function

    ''' <summary>A document form as 文書フォーム.表示する shows it: the file, or a new document for "".</summary>
    Function 文書フォームを作る(ByVal ファイル As String) As 文書フォーム
        Dim フォーム As New 文書フォーム
        フォーム.初期化する()
        フォーム.表示する(ファイル)
        Application.DoEvents()
        Return フォーム
    End Function

    ''' <summary>Opens the file (or a new document for "") through 文書フォーム管理クラス, as the program does.</summary>
    Function 管理クラスで開く(ByVal パス As String) As 文書フォーム
        設定クラス.ロードする()
        文書フォーム管理クラス.文書フォームを開く(パス)
        Application.DoEvents()
        Return 文書フォーム管理クラス.文書フォームを検索する(パス)
    End Function

    Function 編集欄(ByVal フォーム As 文書フォーム) As 編集ボックス
        Return 非公開(Of 編集ボックス)(フォーム, "txt編集")
    End Function

    ''' <summary>Runs one of the form's actions (its menu command) by its field name.</summary>
    Sub 実行する(ByVal フォーム As 文書フォーム, ByVal アクション名 As String)
        非公開(Of アクションクラス)(フォーム, アクション名).実行する()
    End Sub

    Sub 押す(ByVal ダイアログ As Object, ByVal ボタン名 As String)
        非公開(Of Button)(ダイアログ, ボタン名).PerformClick()
    End Sub

    ''' <summary>Mono's DoEvents raises no Application.Idle: the form's idle handler is run as Idle runs it.</summary>
    Sub アイドルにする(ByVal フォーム As CustomForm)
        Application.DoEvents()
        非公開を呼ぶ(フォーム, "アイドル状態になったイベントを発生させる", EventArgs.Empty)
    End Sub

    ''' <summary>Answers the next modal box (a question or a dialog) with 答え once it is shown.</summary>
    Sub 次の問いに答える(ByVal 答え As DialogResult)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub(s, e)
                               For Each 窓 As Form In Application.OpenForms
                                   If 窓.Modal Then
                                       t.Stop()
                                       窓.DialogResult = 答え
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Runs 操作, closing each message box it shows from a timer in the box's message loop;
    ''' returns the last box's text and caption (Nothing where none showed).</summary>
    Function メッセージボックスの文(ByVal 操作 As Action, Optional ByRef 見出し As String = Nothing) As String
        Dim 文 As String = Nothing, 題 As String = Nothing
        Using タイマー As New Timer With {.Interval = 100}
            AddHandler タイマー.Tick, Sub()
                                        For Each 箱 In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                            文 = CStr(非公開(箱, "msgbox_text"))
                                            題 = 箱.Text
                                            箱.Close()
                                        Next
                                    End Sub
            タイマー.Start()
            操作()
        End Using
        見出し = 題
        Return 文
    End Function

    ''' <summary>Pumps messages until the condition holds or the deadline passes.</summary>
    Function 待つ(ByVal 条件 As Func(Of Boolean), ByVal 秒 As Integer) As Boolean
        Dim 期限 = DateTime.Now.AddSeconds(秒)
        Do Until 条件()
            If DateTime.Now > 期限 Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>A path under stubs/, from the test output folder tests/bin/&lt;configuration&gt;/net48.</summary>
    Function stubsのパス(ByVal ParamArray 部分() As String) As String
        Return IO.Path.GetFullPath(IO.Path.Combine({AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"}.Concat(部分).ToArray()))
    End Function

End Module
