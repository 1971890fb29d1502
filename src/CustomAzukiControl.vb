' Extends the Azuki editor control with a fixed colour scheme set in the constructor and a paired
' SuspendRedraw/ResumeRedraw that stops and restarts window painting through WM_SETREDRAW. In
' WrappedProportional view, ViewWidth is recomputed as client width minus HRulerUnitWidth whenever
' size, font or line-number display changes. The character properties share one counting rule that
' skips whitespace, control characters and high surrogates, so a surrogate pair counts once.
Imports System.Runtime.InteropServices

Public Class CustomAzukiControl
    Inherits Sgry.Azuki.WinForms.AzukiControl

    <DllImport("user32.dll")>
    Private Shared Function SendMessage(ByVal hWnd As System.Runtime.InteropServices.HandleRef, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' Window message number for WM_SETREDRAW; wParam 0 stops painting, 1 restarts it.
    ''' </summary>
    Const WM_SETREDRAW As Integer = 11

    Public Sub New()
        Me.InitializeComponent()
        With View.ColorScheme
            .BackColor = Color.White
            .CleanedLineBar = Color.PaleGreen
            .DirtyLineBar = Color.Gold
            .EofColor = Color.CornflowerBlue
            .EolColor = Color.CornflowerBlue
            .HighlightColor = Color.PaleVioletRed
            .LineNumberBack = Color.WhiteSmoke
            .LineNumberFore = Color.DimGray
            .MatchedBracketBack = Color.Transparent
            .MatchedBracketFore = Color.Red
            .RightEdgeColor = Color.Transparent
            .SelectionBack = Color.LightSkyBlue
            .SelectionFore = Color.Black
            .WhiteSpaceColor = Color.Silver
        End With 'ColorScheme
    End Sub 'New

    Public Sub SuspendRedraw()
        ' Must be paired with ResumeRedraw, or the control stays unpainted; reading Handle creates
        ' the window handle if it does not exist yet.
        SendMessage(New HandleRef(Me, Handle), WM_SETREDRAW, System.IntPtr.Zero, System.IntPtr.Zero)
    End Sub
    Public Sub ResumeRedraw()
        SendMessage(New HandleRef(Me, Handle), WM_SETREDRAW, New System.IntPtr(1), System.IntPtr.Zero)
        ' Re-enabling redraw does not repaint on its own, so Invalidate shows changes made while
        ' painting was off.
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        ' Only WrappedProportional wraps at ViewWidth, so other view types keep their width
        ' untouched.
        If Me.ViewType = Sgry.Azuki.ViewType.WrappedProportional Then
            ビューの幅を更新する()
        End If
        ' The width is updated before the base call raises SizeChanged, so handlers already see
        ' the new ViewWidth.
        MyBase.OnSizeChanged(e)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        If Me.ViewType = Sgry.Azuki.ViewType.WrappedProportional Then
            ビューの幅を更新する()
        End If
        MyBase.OnFontChanged(e)
    End Sub

    ''' <summary>
    ''' Overloads hides the base property, so the width update only runs when it is set through a
    ''' CustomAzukiControl reference.
    ''' </summary>
    Public Overloads Property ShowsLineNumber() As Boolean
        Get
            Return MyBase.ShowsLineNumber
        End Get
        Set(ByVal value As Boolean)
            MyBase.ShowsLineNumber = value
            If Me.ViewType = Sgry.Azuki.ViewType.WrappedProportional Then
                ビューの幅を更新する()
            End If
        End Set
    End Property

    Public Sub ビューの幅を更新する()
        Dim width As Integer
        ' Example: ClientSize.Width 500 and HRulerUnitWidth 12 give a ViewWidth of 488.
        width = Me.ClientSize.Width - Me.View.HRulerUnitWidth
        If Me.ViewWidth <> width Then
            Me.ViewWidth = width
        End If
    End Sub
    Public ReadOnly Property 注目された文字 As String
        Get
            Dim begin_, end_, i As Integer
            Call Me.GetSelection(begin_, end_)
            If begin_ < end_ Then
                i = begin_
            Else
                i = Me.CaretIndex
            End If

            ' At end of text there is no character, so Nothing is returned; on the last character
            ' only one character can be read. Example: text "ab", caret 1 gives "b".
            If i = Me.TextLength Then
                Return Nothing
            ElseIf i + 1 = Me.TextLength Then
                Return Me.GetTextInRange(i, i + 1)
            Else
                ' Two characters are read so that a surrogate pair or CR+LF starting at i comes
                ' back whole.
                Dim t As String = Me.GetTextInRange(i, i + 2)
                ' サロゲートペアや CR+LF だった場合はそれらも選択に含める
                Select Case True
                    Case Char.IsHighSurrogate(t(0)) : Return t        ' サロゲートペア
                    Case t = vbCrLf : Return t   ' CR+LF
                    Case Else : Return t(0)              ' 単なる１文字
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: "a b" + CR LF + one surrogate pair counts a, b and the low surrogate, giving 3.
    ''' </summary>
    Private Shared Function 文字数を求める(文字列 As String) As Integer
        Dim cnt = 0
        For Each c As Char In 文字列
            If Not Char.IsWhiteSpace(c) _
                          AndAlso _
              Not Char.IsControl(c) _
                          AndAlso _
              Not Char.IsHighSurrogate(c) Then cnt += 1
        Next c
        Return cnt
    End Function
    Public ReadOnly Property 全文字数 As Integer
        Get
            Return 文字数を求める(Me.Text)
        End Get
    End Property
    Public ReadOnly Property 選択された文字数 As Integer
        Get
            Return 文字数を求める(Me.GetSelectedText())
        End Get
    End Property
    Public ReadOnly Property 文字目 As Integer
        Get
            ' Counts from the start through the character at the caret; Math.Min keeps the range
            ' inside the text when the caret is at the end.
            Return 文字数を求める(Me.GetTextInRange(0, Math.Min(Me.CaretIndex + 1, Me.TextLength)))
        End Get
    End Property
End Class
