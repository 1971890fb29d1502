' Lists the installed printers by name and selects one, using the system default printer when none
' is requested. The getter returns Nothing when nothing is selected.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Drawing.Printing

Namespace 印刷
Public Class プリンター選択ボックス
    Private Class 項目
        Public プリンター名, 表示 As String

        Public Overrides Function ToString() As String
            Return Me.表示
        End Function

        Public Sub New(ByVal プリンター名 As String, ByVal 表示 As String)
            Me.プリンター名 = プリンター名
            Me.表示 = 表示
        End Sub
    End Class

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Public Sub 初期化する()
        初期化する(Nothing)
    End Sub
    Public Sub 初期化する(ByVal 選択するプリンター名 As String)
        Items.Clear()
        For Each 一つのプリンター As String In Printing.PrinterSettings.InstalledPrinters
            Items.Add(New 項目(一つのプリンター, 一つのプリンター))
        Next
        選択されたプリンター名 = 選択するプリンター名
        ' Checks the resulting selection rather than the argument. A requested name that matches
        ' no listed printer therefore also falls back to the default, as long as nothing was left
        ' selected.
        If 選択されたプリンター名 Is Nothing Then
            ' A new PrinterSettings starts out naming the system default printer.
            Dim プリンター情報 As New PrinterSettings
            選択されたプリンター名 = プリンター情報.PrinterName
        End If
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 選択されたプリンター名() As String
        Get
            If SelectedItem Is Nothing Then
                Return Nothing
            End If
            Return CType(SelectedItem, 項目).プリンター名
        End Get
        Set(ByVal Value As String)
            ' A name not in the list leaves the current selection as it was.
            For Each 一つの項目 As 項目 In Items
                If 一つの項目.プリンター名 = Value Then
                    SelectedItem = 一つの項目
                    Return
                End If
            Next
        End Set
    End Property
End Class
End Namespace
