Namespace 分析
''' <summary>
''' The kanji of each grade, one string per grade. The user's lists are kept beside the settings
''' and the defaults ship beside the program; both are UTF-8 text with one line per grade, in the
''' order of 学年クラス.学年の列挙.
''' </summary>
Public Class 漢字データクラス

    Private Const ファイル名 As String = "kanji.txt"

    Private 漢字の配列() As String

    Public Sub New()
        ' Every grade starts empty, so a failed load leaves empty lists.
        Dim 学年の数 As Integer = 学年クラス.学年の列挙.Length
        ReDim 漢字の配列(学年の数 - 1)
        For i As Integer = 0 To 学年の数 - 1
            漢字の配列(i) = ""
        Next
    End Sub

    Default Public Property 漢字(ByVal 学年 As 学年クラス) As String
        Get
            Return 漢字の配列(学年.インデックス)
        End Get
        Set(ByVal 値 As String)
            漢字の配列(学年.インデックス) = 値
        End Set
    End Property

    ''' <summary>
    ''' 保存されている漢字データを読み込む
    ''' </summary>
    ''' <returns>読み込めたかどうか</returns>
    Public Function ロードする() As Boolean
        Return ファイルからロードする(IO.Path.Combine(データフォルダーのパス, ファイル名))
    End Function

    ''' <summary>
    ''' プログラムと同じフォルダーにある既定の漢字データを読み込む
    ''' </summary>
    ''' <returns>読み込めたかどうか</returns>
    Public Function 既定値をロードする() As Boolean
        Return ファイルからロードする(IO.Path.Combine(My.Application.Info.DirectoryPath, ファイル名))
    End Function

    ''' <summary>
    ''' 漢字データを設定と同じフォルダーに保存する
    ''' </summary>
    Public Sub セーブする()
        If Not IO.Directory.Exists(データフォルダーのパス) Then
            IO.Directory.CreateDirectory(データフォルダーのパス)
        End If
        ' A line break typed into a list would split it into two lines of the file, so breaks are
        ' dropped.
        Dim 行の配列 = 漢字の配列.Select(Function(漢字) 漢字.Replace(vbCr, "").Replace(vbLf, "")).ToArray()
        IO.File.WriteAllLines(IO.Path.Combine(データフォルダーのパス, ファイル名), 行の配列, New System.Text.UTF8Encoding(False))
    End Sub

    ''' <summary>
    ''' A missing file, a read error or fewer lines than grades fails and leaves the lists as they
    ''' were.
    ''' </summary>
    Private Function ファイルからロードする(ByVal パス As String) As Boolean
        Dim 行の配列() As String
        Try
            If Not IO.File.Exists(パス) Then Return False
            行の配列 = IO.File.ReadAllLines(パス, System.Text.Encoding.UTF8)
        Catch ex As Exception
            Return False
        End Try
        If 行の配列.Length < 漢字の配列.Length Then Return False
        For i As Integer = 0 To 漢字の配列.Length - 1
            漢字の配列(i) = 行の配列(i)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The folder of 設定クラス's settings file: ApplicationData\&lt;Company&gt;\&lt;Product&gt;.
    ''' </summary>
    Private Shared ReadOnly Property データフォルダーのパス As String
        Get
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), My.Application.Info.CompanyName, My.Application.Info.ProductName)
        End Get
    End Property

End Class
End Namespace
