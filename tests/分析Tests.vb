Imports System.Reflection
Imports TextEditor.分析
Imports TextEditor.文書

''' <summary>
''' Under the test host My.Application.Info describes the VB runtime, not the program, so the
''' shipped kanji.txt beside TextEditor.exe would not be found: each test sees the program's own
''' assembly information, as the running program does, and the user's kanji list starts absent.
''' </summary>
Public MustInherit Class 分析テスト基底
    Implements IDisposable

    ''' <summary>
    ''' Holds the program's My.Application assembly information as it was before the constructor
    ''' replaced it, so Dispose can put it back for whatever runs next in the same process.
    ''' </summary>
    Private ReadOnly 元の情報 As Object
    ''' <summary>
    ''' The FieldInfo for ApplicationBase's private m_AssemblyInfo field, looked up once here and
    ''' reused by Dispose to restore the saved value.
    ''' </summary>
    Private ReadOnly 情報の欄 As FieldInfo

    ''' <summary>
    ''' xUnit builds a new instance of the test class for each test, so this runs before every test
    ''' and Dispose after it. Settings load first, then the assembly information is swapped, and
    ''' only then is the user's kanji file deleted and the default file checked.
    ''' </summary>
    Protected Sub New()
        設定クラス.ロードする()
        ' MyProject is looked up by name in the program's assembly, because that type and its
        ' shared Application property are not public.
        Dim 型 = GetType(漢字データクラス).Assembly.GetType("TextEditor.My.MyProject")
        ' アプリ is the program's My.Application object, the ApplicationBase whose private field is
        ' read and then overwritten.
        Dim アプリ = 型.GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        情報の欄 = GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance)
        元の情報 = 情報の欄.GetValue(アプリ)
        情報の欄.SetValue(アプリ, New ApplicationServices.AssemblyInfo(GetType(漢字データクラス).Assembly))
        ' Removes any kanji list saved by an earlier run, so each test reads only the shipped
        ' default list.
        IO.File.Delete(利用者の漢字ファイル)
        ' The test host runs a shadow copy of the program, without the data file shipped beside it.
        If Not IO.File.Exists(既定のファイル) Then IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "kanji.txt"), 既定のファイル)
    End Sub

    ''' <summary>
    ''' Deletes the kanji list that a test such as the OK case may have saved, then restores the
    ''' original assembly information on the same My.Application object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(利用者の漢字ファイル)
        Dim 型 = GetType(漢字データクラス).Assembly.GetType("TextEditor.My.MyProject")
        情報の欄.SetValue(型.GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), 元の情報)
    End Sub

    ''' <summary>
    ''' kanji.txt in the folder of the assembly that defines 漢字データクラス, which is where the program
    ''' looks for its default list once the assembly information points at it.
    ''' </summary>
    Protected Shared ReadOnly Property 既定のファイル As String
        Get
            Return IO.Path.Combine(IO.Path.GetDirectoryName(GetType(漢字データクラス).Assembly.Location), "kanji.txt")
        End Get
    End Property

    Protected Shared ReadOnly Property 利用者の漢字ファイル As String
        Get
            ' Reads the private shared property データフォルダーのパス, so the tests use exactly the folder
            ' that 漢字データクラス uses for the user's list.
            Dim フォルダー = GetType(漢字データクラス).GetProperty("データフォルダーのパス", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
            Return IO.Path.Combine(フォルダー, "kanji.txt")
        End Get
    End Property

    ''' <summary>A 文書フォーム as 文書フォーム管理クラス builds it, holding 本文, with one menu command run.</summary>
    Protected Shared Function 文書で実行する(ByVal 本文 As String, ByVal アクション名 As String) As 文書フォーム
        ' An empty path gives an untitled window, whose text is then set directly before the
        ' command runs.
        Dim フォーム = 文書フォームを作る("")
        編集欄(フォーム).Document.Text = 本文
        実行する(フォーム, アクション名)
        ' The caller owns the returned form and disposes it, which the tests do with Using.
        Return フォーム
    End Function

    ''' <summary>
    ''' Rows are joined with "/" and cells with one space, and each cell is trimmed of full-width
    ''' spaces so that padding does not reach the expected strings: a row with cells 鬱, 常用漢字 and 2
    ''' gives "鬱 常用漢字 2".
    ''' </summary>
    Protected Shared Function 行の一覧(ByVal リスト As ListView) As String
        Return String.Join("/", リスト.Items.Cast(Of ListViewItem).Select(Function(行) String.Join(" ", 行.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(欄) 欄.Text.Trim("　"c)))))
    End Function

End Class

''' <summary>分析 > 学年別漢字チェック: the kanji beyond a grade, listed, marked and found.</summary>
Public Class 学年別漢字チェックTests
    Inherits 分析テスト基底

    <Fact>
    Public Sub 小1では中学の漢字だけを個数とともに挙げ印を付けて選ぶ()
        ' In "山に鬱。鬱の字。" the offsets are 山 0, に 1, 鬱 2, 。 3, 鬱 4, の 5, 字 6 and 。 7.
        Using フォーム = 文書で実行する("山に鬱。鬱の字。", "act漢字チェック")
            Dim ダイアログ = 非公開(フォーム, "dlg漢字チェック")
            Dim 文書 = 編集欄(フォーム).Document
            Dim リスト = CType(非公開(ダイアログ, "lsv漢字"), 漢字チェックリスト)
            ' The grade must be chosen before 更新 is pressed, since the list is built from the
            ' grade selected at that moment.
            CType(非公開(ダイアログ, "cbo学年"), 学年選択ボックス).選択された学年 = 学年クラス.小1
            押す(ダイアログ, "btn更新")
            ' 山 belongs to the first-grade list, so only 鬱 appears, with a count of 2 for its
            ' occurrences at offsets 2 and 4.
            Assert.Equal("鬱 常用漢字 2", 行の一覧(リスト))
            ' Offset 4 is the second 鬱 and is marked; offset 0 is 山, which is within the grade and
            ' stays unmarked.
            Assert.True(文書.IsMarked(4, 編集ボックス.マークID型.範囲外の漢字))
            Assert.False(文書.IsMarked(0, 編集ボックス.マークID型.範囲外の漢字))
            リスト.Items(0).Selected = True
            非公開を呼ぶ(リスト, "OnDoubleClick", EventArgs.Empty)
            Dim 開始, 終了 As Integer
            文書.GetSelection(開始, 終了)
            ' A double-click on the row selects the first occurrence, a single character from
            ' offset 2 to 3.
            Assert.Equal("2-3", 開始 & "-" & 終了)
            押す(ダイアログ, "btn閉じる")
            ' Closing the dialog removes the marks it added.
            Assert.False(文書.IsMarked(4, 編集ボックス.マークID型.範囲外の漢字))
        End Using
    End Sub

End Class

''' <summary>分析 > 読みやすさの評価: the figures of the editor text beside their guide values.</summary>
Public Class 読みやすさの評価Tests
    Inherits 分析テスト基底

    <Fact>
    Public Sub 二文の文章の数値を適正値とともに示す()
        Using フォーム = 文書で実行する("今日は晴れ。" & vbCrLf & "明日は雨です。", "act読みやすさの評価")
            Dim ダイアログ = 非公開(フォーム, "dlg読みやすさの評価")
            押す(ダイアログ, "btn更新")
            ' The 13 characters leave out the CRLF: 6 kanji (今日晴明日雨), 5 hiragana and 2 。, with 11
            ' Japanese letters. So 11/13 = 84.6%, 6/13 = 46.2%, 5/13 = 38.5%, 2/13 = 15.4% and
            ' 6/11 = 54.5%. The sentences are 5 and 6 characters without their 。, which gives an
            ' average of 5.5 and a longest of 6. The paragraphs are 6 and 7 characters, an average
            ' of 6.5, and the 11 characters other than the two marks, spread over those two marks,
            ' give 5.5.
            Assert.Equal("文字数 13字 －/和文字 11字 (84.6%) －/漢字 6字 (46.2%) －/ひらがな 5字 (38.5%) －/" &
                         "カタカナ 0字 (0.0%) －/英数文字 0字 (0.0%) －/その他の文字 2字 (15.4%) －/" &
                         "和文字中の漢字の割合 54.5% 20～30%/文の数 2文 －/文の平均の長さ 5.5字 50字以下/" &
                         "最も長い文の長さ 6字 100字以下/段落の数 2段落 －/段落の平均の長さ 6.5字 200字以下/" &
                         "句読点あたりの文字数 5.5字 20字以下", 行の一覧(CType(非公開(ダイアログ, "lsv評価"), ListView)))
        End Using
    End Sub

End Class

''' <summary>分析 > 学年別漢字設定: the user's kanji per grade, saved by OK.</summary>
Public Class 学年別漢字設定Tests
    Inherits 分析テスト基底

    Private Shared Function 小1のページ(ByVal ダイアログ As 漢字設定ダイアログ) As 漢字ページ
        ' Tab page 0 of tab漢字 holds the first-grade list.
        Return CType(CType(非公開(ダイアログ, "tab漢字"), TabControl).TabPages(0), 漢字ページ)
    End Function

    <Fact>
    Public Sub OKで保存した一覧を次に開いたときとチェックで使う()
        Using ダイアログ As New 漢字設定ダイアログ
            ダイアログ.Show()
            小1のページ(ダイアログ).漢字 &= "鬱"
            押す(ダイアログ, "btnOK")
        End Using
        Using ダイアログ As New 漢字設定ダイアログ
            ダイアログ.Show()
            ' The first-grade list keeps its default ending, 林六, with the added 鬱 after it, so OK
            ' saved the edited list and a new dialog read it back.
            Assert.EndsWith("林六鬱", 小1のページ(ダイアログ).漢字)
            押す(ダイアログ, "btnキャンセル")
        End Using
        Using リスト As New 漢字チェックリスト
            リスト.初期化する()
            ' With 鬱 now in the first-grade list, nothing is beyond the grade, and 更新する returns an
            ' empty string, as it does for empty text.
            Assert.Equal("", リスト.更新する("鬱", 学年クラス.小1))
        End Using
    End Sub

    <Fact>
    Public Sub リセットで既定値に戻しキャンセルでは保存しない()
        Dim 既定値 As New 漢字データクラス
        ' A separate instance with the shipped defaults gives the value that reset is compared
        ' against; 既定値をロードする reports True once the default file has been read.
        Assert.True(既定値.既定値をロードする())
        Using ダイアログ As New 漢字設定ダイアログ
            ダイアログ.Show()
            小1のページ(ダイアログ).漢字 = "山"
            押す(ダイアログ, "btnリセットする")
            ' After reset, the page holds the default first-grade string, read through the indexer
            ' by grade.
            Assert.Equal(既定値(学年クラス.小1), 小1のページ(ダイアログ).漢字)
            小1のページ(ダイアログ).漢字 = "山"
            押す(ダイアログ, "btnキャンセル")
        End Using
        ' The constructor deleted the user's file, so its absence now shows that neither reset nor
        ' Cancel wrote one.
        Assert.False(IO.File.Exists(利用者の漢字ファイル))
    End Sub

End Class

''' <summary>The branches the analysis jobs rest on: nothing to count, no kanji data.</summary>
Public Class 分析の分岐Tests
    Inherits 分析テスト基底

    <Fact>
    Public Sub 空のテキストでは数えるものがない()
        Using 評価 As New 読みやすさの結果リスト, チェック As New 漢字チェックリスト
            評価.初期化する()
            評価.更新する("")
            ' With no characters, every count shows 0, and every ratio and average shows － in
            ' place of a division by zero, while the guide values still appear.
            Assert.Equal("文字数 0字 －/和文字 0字 (－) －/漢字 0字 (－) －/ひらがな 0字 (－) －/" &
                         "カタカナ 0字 (－) －/英数文字 0字 (－) －/その他の文字 0字 (－) －/" &
                         "和文字中の漢字の割合 － 20～30%/文の数 0文 －/文の平均の長さ － 50字以下/" &
                         "最も長い文の長さ － 100字以下/段落の数 0段落 －/段落の平均の長さ － 200字以下/" &
                         "句読点あたりの文字数 － 20字以下", 行の一覧(評価))
            チェック.初期化する()
            ' An empty text yields an empty result and no rows.
            Assert.Equal("", チェック.更新する("", 学年クラス.小1))
            Assert.Equal(0, チェック.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub 漢字データファイルがなければチェックはエラーを伝える()
        ' The constructor already removed the user's list, so moving the default aside leaves no
        ' kanji data at all.
        IO.File.Move(既定のファイル, 既定のファイル & ".bak")
        Try
            Using チェック As New 漢字チェックリスト
                チェック.初期化する()
                ' The failure reaches the caller as a plain Exception that carries this message,
                ' not as a result string.
                Dim 例外 = Assert.Throws(Of Exception)(Function() チェック.更新する("鬱", 学年クラス.小1))
                Assert.Equal("漢字データファイルが見つかりません。", 例外.Message)
            End Using
        Finally
            ' The default file must come back even when an assertion fails, or every later check
            ' would lose its data.
            IO.File.Move(既定のファイル & ".bak", 既定のファイル)
        End Try
    End Sub

End Class
