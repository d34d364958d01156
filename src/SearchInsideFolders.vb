' Walks a folder, and its subfolders when asked, recording each file's path and length in a
' dictionary and adding the lengths to a running total. Build it with the path and the flag, call
' Search, then read Files and Size. Setting Cancel makes the walk stop at its next file or
' subfolder check, and whatever was gathered so far is kept.
Imports System.IO

Public Class SearchInsideFolders

    Private _dirpath As String

    Private _subfolders As Boolean

    Private _size As Long

    Private _cancel As Boolean

    Private _listoffiles As New Dictionary(Of String, Long)

    Public Sub New()

    End Sub

    Public Sub New(ByVal dirpath As String, ByVal subfolders As Boolean)
        _dirpath = dirpath
        _subfolders = subfolders
    End Sub

    Public Sub Search()
        ProcessDirectory(_dirpath, _subfolders)
    End Sub

    Public Property Files As Dictionary(Of String, Long)
        Get
            Return _listoffiles
        End Get
        Set(value As Dictionary(Of String, Long))
            _listoffiles = value
        End Set
    End Property

    Public WriteOnly Property Cancel As Boolean
        Set(value As Boolean)
            _cancel = value
        End Set
    End Property

    Public ReadOnly Property Canceled As Boolean
        Get
            Return _cancel
        End Get
    End Property

    Public ReadOnly Property Size As Long
        Get
            Return _size
        End Get
    End Property

    ''' <summary>
    ''' Errors while listing the starting folder reach Search's caller, but any error inside a
    ''' subfolder is caught in the loop below, so the rest of that subtree is skipped while files
    ''' already counted stay counted.
    ''' </summary>
    Private Sub ProcessDirectory(ByVal targetDirectory As String, ByVal subFolders As Boolean)
        ' Process the list of files found in the directory.
        Dim fileEntries As String() = Directory.GetFiles(targetDirectory)
        For Each fileName As String In fileEntries
            If _cancel = True Then
                Exit For
            End If
            ProcessFile(fileName)
        Next

        ' Recurse into subdirectories of this directory.
        Dim subdirectoryEntries As String() = Directory.GetDirectories(targetDirectory)
        If subFolders = True Then
            For Each subdirectory As String In subdirectoryEntries
                Try
                    If _cancel = True Then
                        Exit For
                    End If
                    ProcessDirectory(subdirectory, subFolders)
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub

    Private Sub ProcessFile(ByVal filename As String)
        Dim f As New FileInfo(filename)

        Dim sz As Long
        sz = f.Length

        _size += sz
        ' Paths are keys and Add throws on one already present, which happens when Search runs
        ' twice on one instance; _size has already been increased when that throw occurs.
        _listoffiles.Add(filename, sz)
    End Sub
End Class
