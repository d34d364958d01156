''' <summary>
''' The folder picker the extract tools use, built on the WinForms folder dialog.
''' </summary>
Public Class FolderBrowserDialogEx
    Implements IDisposable

    Private ReadOnly _dialog As New FolderBrowserDialog

    ''' <summary>Kept for callers written against the newer shell dialog; the WinForms dialog has one style.</summary>
    Public Property NewStyle As Boolean
    Public Property ShowEditBox As Boolean
    Public Property ShowFullPathInEditBox As Boolean

    Public Property ShowNewFolderButton As Boolean
        Get
            Return _dialog.ShowNewFolderButton
        End Get
        Set(value As Boolean)
            _dialog.ShowNewFolderButton = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return _dialog.Description
        End Get
        Set(value As String)
            _dialog.Description = value
        End Set
    End Property

    Public Property SelectedPath As String
        Get
            Return _dialog.SelectedPath
        End Get
        Set(value As String)
            _dialog.SelectedPath = value
        End Set
    End Property

    Public Function ShowDialog() As DialogResult
        Return _dialog.ShowDialog()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _dialog.Dispose()
    End Sub
End Class
