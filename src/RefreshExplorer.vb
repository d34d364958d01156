Imports System.Runtime.InteropServices

''' <summary>
''' Tells the shell that file associations changed, so it reloads them and their icons.
''' </summary>
Public Class RefreshExplorer

    Public Enum HChangeNotifyEventID As Integer
        SHCNE_ASSOCCHANGED = &H8000000
    End Enum

    Public Enum HChangeNotifyFlags As UInteger
        SHCNF_IDLIST = &H0
    End Enum

    <DllImport("shell32.dll")>
    Public Shared Sub SHChangeNotify(wEventId As HChangeNotifyEventID, uFlags As HChangeNotifyFlags, dwItem1 As IntPtr, dwItem2 As IntPtr)
    End Sub

End Class
