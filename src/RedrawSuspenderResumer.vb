''' <summary>
''' Switches a control's painting off and back on with WM_SETREDRAW so that batched changes are not
''' drawn one by one; the one-argument ResumeDrawing also refreshes.
''' </summary>
Module RedrawSuspenderResumer
    Private Const WM_SETREDRAW As Integer = &HB
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Sub SuspendDrawing(ByVal target As Control)
        SendMessage(target.Handle, WM_SETREDRAW, 0, 0)
    End Sub

    Public Sub ResumeDrawing(ByVal target As Control)
        RedrawSuspenderResumer.ResumeDrawing(target, True)
    End Sub

    Public Sub ResumeDrawing(ByVal target As Control, ByVal redraw As Boolean)
        SendMessage(target.Handle, WM_SETREDRAW, 1, 0)
        If redraw Then
            ' Re-enabling redraw does not repaint by itself, so changes made while drawing was off
            ' would stay unseen without this.
            target.Refresh()
        End If
    End Sub
End Module
