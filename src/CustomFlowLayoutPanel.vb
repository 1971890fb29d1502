' FlowLayoutPanel with a SuspendRedraw/ResumeRedraw pair that uses WM_SETREDRAW to stop painting
' while children change; ResumeRedraw then invalidates so the accumulated changes appear.
Imports System.Runtime.InteropServices

Public Class CustomFlowLayoutPanel
    Inherits FlowLayoutPanel

    <DllImport("user32.dll")>
    Private Shared Function SendMessage(ByVal hWnd As HandleRef, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function
    Const WM_SETREDRAW As Integer = 11

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Sub SuspendRedraw()
        SendMessage(New HandleRef(Me, Handle), WM_SETREDRAW, System.IntPtr.Zero, System.IntPtr.Zero)
    End Sub
    Public Sub ResumeRedraw()
        SendMessage(New HandleRef(Me, Handle), WM_SETREDRAW, New System.IntPtr(1), System.IntPtr.Zero)
        Me.Invalidate()
    End Sub
End Class
