''' <summary>
''' One row in the file list. Type tells a file from a folder.
''' </summary>
Public Class VPKArchive
    Public Folder As String
    Public Name As String
    Public FullPath As String
    Public Type As DataType
    ''' <summary>
    ''' Size is stored as display text rather than a number, so it cannot be used for arithmetic or
    ''' numeric sorting.
    ''' </summary>
    Public Size As String

    ''' <param name="m_Folder">The folder path of the file.</param>
    ''' <param name="m_Name">The name of the file.</param>
    ''' <param name="m_FullPath">The full path to the file.</param>
    ''' <param name="m_Type">The type of data from the filename in file list.</param>
    ''' <param name="m_Size">The size of this file.</param>
    Public Sub New(ByVal m_Folder As String, ByVal m_Name As String, ByVal m_FullPath As String, ByVal m_Type As DataType, ByVal m_Size As String)
        Folder = m_Folder
        Name = m_Name
        FullPath = m_FullPath
        Size = m_Size
        Type = m_Type
    End Sub

    Public Enum DataType
        File
        Folder
    End Enum

End Class
