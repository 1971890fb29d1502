''' <summary>
''' A ListView that paints its own column headers and cells and can show a gray prompt string while
''' it has no items. The prompt relies on WndProc: after the native control handles a paint message,
''' it calls OnPaint with a Graphics from CreateGraphics, and OnPaint draws the prompt over the
''' empty list. OnDrawColumnHeader asks ホットな列番号を取得する which column is under the mouse. That function
''' reads the native header window and column widths through SendMessage and GetWindowRect, so the
''' hot column can be highlighted. OnDrawSubItem fills each cell, draws the first column's icon and
''' text, and adds light gridlines. CustomListViewItem builds and updates rows from string arrays in
''' column order.
''' </summary>
Public Class CustomListView
    Inherits ListView

#Region "Windows APIの宣言"
    ''' <summary>
    ''' Matches the Win32 RECT layout that GetWindowRect fills, in screen coordinates, so the field
    ''' order must stay Left, Top, Right, Bottom.
    ''' </summary>
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    '必要なWindows APIの宣言
    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="GetDC")> _
    Private Shared Function GetDC(ByVal hWnd As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="ReleaseDC")> _
    Private Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As IntPtr
    End Function
    Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Integer
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    ''' <summary>
    ''' LVM_GETHEADER returns the window handle of the list's header control. LVM_GETCOLUMNWIDTH
    ''' returns the width of the column whose index is passed in wParam.
    ''' </summary>
    Private Const LVM_FIRST As Integer = &H1000
    Private Const LVM_GETHEADER As Integer = LVM_FIRST + 31
    Private Const LVM_GETCOLUMNWIDTH As Integer = LVM_FIRST + 29

#End Region

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        '
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    ''' <summary>
    ''' Items.Add returns the same object it was given, so the result can be handed back as a
    ''' CustomListViewItem.
    ''' </summary>
    Protected Function アイテムを追加する(ByVal アイテム As CustomListViewItem) As CustomListViewItem
        Return Items.Add(アイテム)
    End Function

    Public Function 列を追加する(ByVal テキスト As String, ByVal 幅 As Integer, ByVal 寄せ As HorizontalAlignment) As CustomColumnHeader
        ' Builds the header and passes it to the other overload, so both ways of adding a column
        ' end in the same Columns.Add.
        Return 列を追加する(New CustomColumnHeader(テキスト, 幅, 寄せ))
    End Function

    Public Function 列を追加する(ByVal 列 As CustomColumnHeader) As CustomColumnHeader
        Columns.Add(列)
        Return 列
    End Function

    Private プロンプトを表示するかの控え As Boolean = False
    <ComponentModel.Browsable(True), _
    ComponentModel.Category("カスタム"), _
    ComponentModel.DefaultValue(False), _
    ComponentModel.Description("プロンプトを表示するかどうかを取得・設定します。")> _
    Public Property プロンプトを表示するか() As Boolean
        Get
            Return プロンプトを表示するかの控え
        End Get
        Set(ByVal value As Boolean)
            ' Invalidate only queues a repaint, so the new value stored on the next line is
            ' already in place when WndProc checks it during painting.
            If プロンプトを表示するかの控え <> value Then
                Invalidate()
            End If
            プロンプトを表示するかの控え = value
        End Set
    End Property

    ''' <summary>
    ''' A prompt that starts with "@" is drawn without the "@" and left-aligned instead of centered
    ''' (see OnPaint). Setting this property does not repaint by itself.
    ''' </summary>
    Private プロンプトの控え As String = ""
    <ComponentModel.Browsable(True), _
    ComponentModel.Category("カスタム"), _
    ComponentModel.DefaultValue(""), _
    ComponentModel.Description("アイテムがない時に表示する文字列を取得・設定します。")> _
    Public Property プロンプト() As String
        Get
            Return プロンプトの控え
        End Get
        Set(ByVal value As String)
            プロンプトの控え = value
        End Set
    End Property

    'WndProcメソッドの中でWindows メッセージをフックして再描画をリクエストします
    Const WM_PAINT As Integer = &HF '再描画(描画時)メッセージ
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        ' When the flag is off, this hook is the only path that would call OnPaint, so the prompt
        ' stays hidden even if プロンプト is set.
        If プロンプトを表示するか AndAlso m.Msg = WM_PAINT Then
            Using g As Graphics = CreateGraphics()
                Me.OnPaint(New PaintEventArgs(g, Bounds))
            End Using
        End If
    End Sub

    'MyBase.OnPaintメソッドの直後で描写処理を行います
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Drawn only while the list is empty and a prompt text exists. Adding the first item and
        ' repainting removes the prompt.
        If Not String.IsNullOrEmpty(プロンプト) AndAlso Items.Count = 0 Then
            Dim rc As Rectangle = ClientRectangle
            ' In Details view with a visible header, a fixed 24 pixels at the top are skipped
            ' rather than measured. For a client area 200 high, the text is centered in the band
            ' from Y 24 to 200.
            If View = View.Details AndAlso HeaderStyle <> ColumnHeaderStyle.None Then
                rc.Y += 24
                rc.Height -= 24
            End If
            ' For example, "@No data" draws "No data" at the left edge, vertically centered, in
            ' gray on the window color.
            If プロンプト.StartsWith("@") Then
                TextRenderer.DrawText(e.Graphics, プロンプト.Substring(1), Font, rc, Color.Gray, SystemColors.Window, TextFormatFlags.VerticalCenter)
            Else
                TextRenderer.DrawText(e.Graphics, プロンプト, Font, rc, Color.Gray, SystemColors.Window, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End If
    End Sub

    'マウスの現在の位置を調べる関数
    Private Function ホットな列番号を取得する() As Integer
        'マウスの現在位置（画面座標）を取得
        Dim pos As Point = MousePosition
        '詳しくはMSDNでも見ていただくとして
        'MSDN → LVM_GETHEADER (http://msdn.microsoft.com/en-us/library/cc644057(VS.85).aspx)
        '今回はユーザーの使用している画面に表示されているヘッダー領域を取得するために指定しているだけです。

        'ヘッダーの外枠の座標を取得
        Dim ヘッダーの外枠 As RECT
        ' The header's screen rectangle is compared directly with MousePosition, which is also in
        ' screen coordinates, so no point conversion is needed.
        GetWindowRect(SendMessage(Handle, LVM_GETHEADER, IntPtr.Zero, IntPtr.Zero), ヘッダーの外枠)

        '座標判断
        If pos.X >= ヘッダーの外枠.Left AndAlso pos.X < ヘッダーの外枠.Right AndAlso _
            pos.Y >= ヘッダーの外枠.Top AndAlso pos.Y < ヘッダーの外枠.Bottom Then
            'ヘッダー1つの幅（LVM_GETCOLUMNWIDTH）
            Dim width As Integer = 0
            '開始位置を初期化
            Dim column_index As Integer = -1
            '左端のX座標（４）と比較
            Dim column_width As IntPtr
            ' Starting from the header's left edge, the loop adds one column width per pass until
            ' the running edge reaches the cursor. It stops with column_index on the column whose
            ' right edge first passes the cursor, and width holding that column's width.
            Dim left_edge As Integer = ヘッダーの外枠.Left
            Do While left_edge < pos.X AndAlso column_index < Columns.Count
                column_index += 1
                column_width = SendMessage(Handle, LVM_GETCOLUMNWIDTH, New IntPtr(column_index), IntPtr.Zero)
                width = column_width.ToInt32()
                left_edge += width
            Loop
            ' A cursor within 8 pixels to the right of a divider counts as the previous column.
            ' With the header left at 100 and widths 50 and 80, X 170 gives edge 230 and
            ' 170-150=20, so it returns 1. X 153 gives 153-150=3, so it returns 0.
            If pos.X - (left_edge - width) < 8 Then
                Return column_index - 1
            ElseIf left_edge - pos.X < 0 Then
                ' -2 marks a cursor past the last column and -1 a cursor outside the header.
                ' Neither can equal a header Index, so no column is highlighted.
                Return -2
            Else
                Return column_index
            End If
        End If
        Return -1
    End Function

    'OnDrawColumnHeaderメソッドの中でカーソルが通るカラムを調べます
    Protected Overrides Sub OnDrawColumnHeader(ByVal e As DrawListViewColumnHeaderEventArgs)
        ' Columns hidden by a width of 0 get no background, text or separator.
        If e.Header.Width = 0 Then Return
        Dim rec As Rectangle = e.Bounds
        ' col also serves as the text background below, so highlighted headers draw their text on
        ' the highlight color.
        Dim col As Color = SystemColors.Control
        Using br As New SolidBrush(col)
            e.Graphics.FillRectangle(br, rec)
        End Using
        'カーソルがある場合ヘッダー背景を水色でぬりつぶす。
        If HeaderStyle = ColumnHeaderStyle.Clickable AndAlso e.Header.Index = ホットな列番号を取得する() Then
            col = Color.FromArgb(216, 230, 242)
            Dim bc As Color = Color.FromArgb(192, 220, 243)
            '背景を塗りつぶす矩形を作る
            Dim row As Rectangle = e.Bounds
            ' Shrinks the rectangle so the fill and its one-pixel outline stay inside the header
            ' bounds.
            row.Y = row.Y + 1
            row.Width = row.Width - 2
            row.Height = row.Height - 2
            Using b As New SolidBrush(col)
                e.Graphics.FillRectangle(b, row)
            End Using
            'もう一段濃い色の境界線を描く
            Using p As New Pen(bc)
                e.Graphics.DrawRectangle(p, row)
            End Using

        End If
        '描画位置とテキストを取得
        Dim Col_Text As String = e.Header.Text
        Dim Col_Color As Color = e.ForeColor
        'テキストの描画に使うTextFormatFlagsを決定する
        Dim sf As TextFormatFlags
        ' The same alignment mapping appears in OnDrawSubItem, so headers and cells line up only
        ' while both stay in sync.
        Select Case e.Header.TextAlign
            Case HorizontalAlignment.Left
                sf = TextFormatFlags.VerticalCenter
            Case HorizontalAlignment.Center
                sf = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            Case HorizontalAlignment.Right
                sf = TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
        End Select
        'テキストの描画
        If Not String.IsNullOrEmpty(Col_Text) Then
            ' Insets the text 1 pixel on the left and 2 on the right.
            rec.X += 1
            rec.Width -= 3
            TextRenderer.DrawText(e.Graphics, Col_Text, Font, rec, Col_Color, col, sf)
        End If
        '点線（区切り線）描画
        '次の表示される幅0でないヘッダーがあれば描画
        rec = e.Bounds
        rec.Height -= 1
        rec.Width -= 1
        ' The dotted divider goes on the right edge, 5 pixels in from top and bottom, only when a
        ' later column in Columns has a width above 0. So the last visible column gets none.
        For col_num As Integer = e.Header.Index + 1 To Columns.Count - 1
            If Columns(col_num).Width > 0 Then
                Using p As New Pen(SystemColors.ControlDark)
                    p.DashStyle = Drawing2D.DashStyle.Dot
                    e.Graphics.DrawLine(p, New Point(rec.Right, rec.Bottom - 5), New Point(rec.Right, rec.Top + 5))
                End Using
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Defers to the base. All cell painting happens in OnDrawSubItem.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
        ' e.Header is converted to CustomColumnHeader, so every column must be one; both 列を追加する
        ' overloads add only that type.
        Dim Hd As CustomColumnHeader = e.Header
        If Hd.Width = 0 Then Return

        Dim col As Color
        If e.Item.Selected Then
            col = Color.FromArgb(203, 203, 255)
        Else
            col = e.Item.BackColor
        End If

        Dim rec As Rectangle = e.Bounds
        Using br As New SolidBrush(col)
            e.Graphics.FillRectangle(br, rec)
        End Using

        ' The icon is looked up by ImageKey only and only in column 0. An unknown key gives -1 and
        ' leaves the text unshifted.
        If e.ColumnIndex = 0 AndAlso Not e.Item.ImageList Is Nothing Then
            'ImageListのサイズを取得
            Dim iconSize As Integer = e.Item.ImageList.ImageSize.Width
            Dim ic_y As Integer = e.Item.ImageList.ImageSize.Height 'iconsizeを変更すると変わるんだけど，なぜか横と縦は一致していない
            'アイコン描画
            Dim imageIndex As Integer = e.Item.ImageList.Images.IndexOfKey(e.Item.ImageKey)
            If imageIndex > -1 Then
                ' The icon is placed 3 pixels in and centered by image height. A 20-pixel row with
                ' a 16-pixel image starts it at Y+2. The text then moves right by the image width
                ' plus 2.
                e.Item.ImageList.Draw(e.Graphics, rec.X + 3, rec.Y + (rec.Height - ic_y) \ 2, imageIndex)
                rec.X += iconSize + 2
                rec.Width -= iconSize + 2
            End If
        End If

        ' Line breaks are flattened so a cell stays one line; "a" CRLF "b" shows as "a / b".
        Dim Sub_Text As String = e.SubItem.Text.Replace(vbCrLf, " / ")
        Dim Sub_Color As Color

        Sub_Color = e.Item.ForeColor

        'テキストの描画に使うTextFormatFlagsを決定する
        Dim sf As TextFormatFlags
        Select Case Hd.TextAlign
            Case HorizontalAlignment.Left
                sf = TextFormatFlags.VerticalCenter
            Case HorizontalAlignment.Center
                sf = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            Case HorizontalAlignment.Right
                sf = TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
        End Select
        'テキストの描画
        If Not String.IsNullOrEmpty(Sub_Text) Then
            rec.X += 1
            rec.Width -= 3
            TextRenderer.DrawText(e.Graphics, Sub_Text, Font, rec, Sub_Color, col, sf)
        End If
        '点線（区切り線）描画
        rec = e.Bounds
        rec.Height -= 1
        rec.Width -= 1
        ' The bottom and right edges are drawn at bounds minus one, so each cell's gridlines stay
        ' inside its own bounds.
        Using p As New Pen(Color.FromArgb(218, 220, 221))
            e.Graphics.DrawLines(p, New Point() _
                                 {New Point(rec.Left, rec.Bottom), _
                                  New Point(rec.Right, rec.Bottom), _
                                  New Point(rec.Right, rec.Top)})
        End Using
    End Sub

End Class

''' <summary>
''' A ListViewItem filled from strings in column order. The first string is Text (sub-item 0), and
''' the rest become SubItems 1 onward.
''' </summary>
Public Class CustomListViewItem
    Inherits ListViewItem

    Public Sub New(ByVal ParamArray 詳細項目() As String)
        ' An empty argument list leaves the item with no text and no extra sub-items.
        If 詳細項目.Length > 0 Then
            Text = 詳細項目(0)
            For i As Integer = 1 To 詳細項目.Length - 1
                SubItems.Add(詳細項目(i))
            Next
        End If
    End Sub

    Public Sub 詳細項目を設定する(ByVal ParamArray 詳細項目() As String)
        ' At least one string is required, because index 0 is read unconditionally.
        Text = 詳細項目(0)
        For i As Integer = 1 To 詳細項目.Length - 1
            ' SubItems.Count includes the item's own text as sub-item 0. Existing sub-items are
            ' overwritten and missing ones appended; sub-items past the array are left unchanged.
            ' For example, setting ("a","b") on an item with four sub-items changes only 0 and 1.
            If SubItems.Count <= i Then
                SubItems.Add(詳細項目(i))
            Else
                SubItems(i).Text = 詳細項目(i)
            End If
        Next
    End Sub

    Public Sub 詳細項目を追加する(ByVal ParamArray 詳細項目() As String)
        ' Appends after the existing sub-items and never touches Text.
        For i As Integer = 0 To 詳細項目.Length - 1
            SubItems.Add(詳細項目(i))
        Next
    End Sub

    <ComponentModel.Browsable(False)> _
    Default Public Property 詳細項目(ByVal 列 As ColumnHeader) As String
        Get
            ' Uses the header's position in the Columns collection as the sub-item index, so that
            ' sub-item must already exist.
            Return SubItems(列.Index).Text
        End Get
        Set(ByVal value As String)
            SubItems(列.Index).Text = value
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Default Public Property 詳細項目(ByVal 番号 As Integer) As String
        Get
            ' Index 0 is the item's own text.
            Return SubItems(番号).Text
        End Get
        Set(ByVal value As String)
            SubItems(番号).Text = value
        End Set
    End Property

End Class
