' Gives a list control the Explorer visual style and double buffering through two Win32 calls, on
' OS version 6 and later. SetTheme takes the control as Object and reads Handle late-bound, and
' any exception, including one from a missing Handle member, is swallowed.
Imports System.Runtime.InteropServices

Public Class ListViewTheme

    Public Const LVM_SETEXTENDEDLISTVIEWSTYLE As Integer = 4150
    Public Const TVS_EX_DOUBLEBUFFER As Integer = &H10000

    <DllImportAttribute("uxtheme", CharSet:=CharSet.Unicode)>
    Public Shared Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function

    Public Shared Sub SetTheme(ByVal listctrl As Object)
        Try
            ' The major number of the OS version string is compared, so the theme is set from
            ' version 6 on, 10 included.
            If Val(My.Computer.Info.OSVersion) >= 6 Then
                SetWindowTheme(listctrl.Handle, "explorer", Nothing)
                ' Passing the flag as both the mask and the value sets only that extended-style
                ' bit and leaves the others as they were.
                SendMessage(listctrl.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, TVS_EX_DOUBLEBUFFER, TVS_EX_DOUBLEBUFFER)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
