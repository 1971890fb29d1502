' Lists the paper sizes a named printer offers and selects one: either that printer's default, or
' the first entry matching a paper name or a PaperKind. The default is the fallback when nothing
' matches.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.CompilerServices

Namespace 印刷
Public Class 用紙サイズ選択ボックス
    Private Class 項目
        Public 用紙サイズ As PaperSize, 表示 As String

        Public Overrides Function ToString() As String
            Return 表示
        End Function

        Public Sub New(ByVal 用紙サイズ As PaperSize, ByVal 表示 As String)
            Me.用紙サイズ = 用紙サイズ
            Me.表示 = 表示
        End Sub
    End Class

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Private Sub 更新する(ByVal ページサイズ集 As PrinterSettings.PaperSizeCollection)
        Items.Clear()
        For Each 一つのサイズ As PaperSize In ページサイズ集
            Items.Add(New 項目(一つのサイズ, 一つのサイズ.PaperName))
        Next
    End Sub

    Public Sub 初期化する(ByVal プリンター名 As String)
        ' A fresh PrinterSettings is pointed at the given printer so that PaperSizes and
        ' DefaultPageSettings describe that printer.
        Dim プリンター情報 As New PrinterSettings
        プリンター情報.PrinterName = プリンター名
        更新する(プリンター情報.PaperSizes)
        選択された用紙サイズ = プリンター情報.DefaultPageSettings.PaperSize
    End Sub

    Public Sub 初期化する(ByVal プリンター名 As String, ByVal 用紙サイズ名 As String)
        Dim プリンター情報 As New PrinterSettings
        プリンター情報.PrinterName = プリンター名
        更新する(プリンター情報.PaperSizes)
        For Each 一つの項目 As 項目 In Items
            If 一つの項目.用紙サイズ.PaperName = 用紙サイズ名 Then
                選択された用紙サイズ = 一つの項目.用紙サイズ
                Return
            End If
        Next
        選択された用紙サイズ = プリンター情報.DefaultPageSettings.PaperSize
    End Sub

    Public Sub 初期化する(ByVal プリンター名 As String, ByVal 種類 As PaperKind)
        Dim プリンター情報 As New PrinterSettings
        プリンター情報.PrinterName = プリンター名
        更新する(プリンター情報.PaperSizes)
        ' The first entry with a matching Kind is taken; later entries of the same Kind are never
        ' chosen.
        For Each 一つの項目 As 項目 In Items
            If 一つの項目.用紙サイズ.Kind = 種類 Then
                選択された用紙サイズ = 一つの項目.用紙サイズ
                Return
            End If
        Next
        選択された用紙サイズ = プリンター情報.DefaultPageSettings.PaperSize
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property 選択された用紙サイズ() As PaperSize
        Get
            ' Returns Nothing rather than failing when no entry is selected, e.g. after a default
            ' size whose name is not listed.
            If SelectedItem Is Nothing Then
                Return Nothing
            End If
            Return CType(SelectedItem, 項目).用紙サイズ
        End Get
        Set(ByVal Value As PaperSize)
            For Each 一つの項目 As 項目 In Items
                ' Matching by name lets a PaperSize object that is not one of the listed entries
                ' still select the entry with that name. A name that is not listed leaves the
                ' selection unchanged.
                If 一つの項目.用紙サイズ.PaperName = Value.PaperName Then
                    SelectedItem = 一つの項目
                    Return
                End If
            Next
        End Set
    End Property
End Class
End Namespace
