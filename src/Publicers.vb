' Keeps program-wide state as public module fields: log and CRC32 text buffers, error, abort and
' suspend flags, VPK parser and search state, SFO metadata strings, and the chosen load, create,
' overwrite and FTP modes. Being module members, they are reachable anywhere in the project
' without qualification and keep their values for the life of the process until reassigned. SaveAs
' writes caller-supplied text to a user-chosen file, naming it from VPKFile or VPKFolder according
' to LoadVPKMode, and records progress or failure in LogsBuilder.
Imports System.IO
Imports System.Text
Imports System.Resources
Imports System.Threading
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports System.Text.regularExpressions
Imports System.Diagnostics
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Windows.Forms


Module Publicers

#Region "Types Globales"

    Public Enum CREATEMODE
        Full
        Installer
    End Enum

    Public Enum LOADMODE
        File
        Folder
    End Enum

    Public Enum FTPMode
        Upload
        Download
    End Enum

    Public Enum DataType
        File
        Folder
    End Enum

    Public Enum OVERWRITEMODE
        All
        Mismatches
        None
    End Enum

    ''' <summary>
    ''' Raw byte buffers for each package part; array fields stay Nothing until something assigns
    ''' them.
    ''' </summary>
    Public Structure VPKDataByte
        Public SFO() As Byte
        Public ICON0() As Byte
        Public BG() As Byte
        Public STARTUP() As Byte
        Public XML() As Byte
        Public EBOOT() As Byte
        Public EBOOTORIGIN() As Byte
        Public EBOOTCompression As Integer
        Public VPKCompression As Integer
    End Structure

#End Region

#Region "Variables Globales"

    '===================== LOGS =====================
    Public LogsBuilder As New StringBuilder
    ''' <summary>
    ''' These builders only grow; their text carries over between operations unless explicitly
    ''' cleared.
    ''' </summary>
    Public ListBuilder As New StringBuilder
    Public CRC32Builder As New StringBuilder
    Public CRC32Class As New CRC32Calc

    '===================== LOGS =====================
    Public IS_ERROR As Boolean = False
    ''' <summary>
    ''' All status flags start False and must be reset by whoever sets them.
    ''' </summary>
    Public IS_ABORTED As Boolean = False
    Public IS_SUSP As Boolean = False
    Public IS_SUSP_FILE As String = Nothing
    Public IS_SUSP_FILE_COUNT As Integer = 0
    Public searchfolders As New SearchInsideFolders
    Public rootdir As String = Nothing
    Public pfc As New Text.PrivateFontCollection
    Public customfont As String
    Public ftpFluent As New FluentFTP.FtpClient
    Public sw As Stopwatch

    Public closeafterupload As Boolean

    '================ VPK Viewer ================
    Public _isok As Boolean
    Public findFRM As New FindForm
    Public _thread As Thread

    '================ VPK Parser ================
    Public VPKFile As String
    Public VPKFolder As String
    ''' <summary>
    ''' Declared without New, so it is Nothing until a list is assigned.
    ''' </summary>
    Public VpkCabinet As List(Of VPKArchive)
    Public VpkCabinetFilesCount As Integer = 0
    Public VpkCabinetFoldersCount As Integer = 0

    '================ Search Form ================
    Public m_cancelled As Boolean = False
    Public m_backwordpath As String = Nothing

    Public m_selsize As ULong = 0
    Public m_findflag As Boolean = False
    Public m_rootname As String = Nothing

    Public m_dropthread As Thread = Nothing
    Public m_searchthread As Thread = Nothing

    Public compsize As Long
    Public decompsize As Long

    Public overall_sel_size As Long = 0

    '================ SFO Parser ================
    Public m_name As String = Nothing
    Public m_region As String = Nothing
    Public m_appver As String = Nothing
    Public m_safe As String = Nothing
    Public m_dumpver As String = Nothing
    Public m_dumpvershort As String = Nothing
    Public m_dumpcrc32 As String = Nothing
    Public m_pictureboxpadding As New Padding
    Public m_frame_noborder_re_blue_rotated As Image = Nothing

    Public m_apptype As String = Nothing
    Public m_comment As String = Nothing

    Public m_VPKDataByte As VPKDataByte

    ''' <summary>
    ''' Defaults to LOADMODE.File, the zero member, which SaveAs uses to pick the source name.
    ''' </summary>
    Public LoadVPKMode As LOADMODE
    Public CreateVpkMode As CREATEMODE
    Public OverwriteFilesMode As OVERWRITEMODE
    Public m_ftpmode As FTPMode

#End Region

    ''' <summary>
    ''' Cancelling the dialog writes nothing and logs nothing.
    ''' </summary>
    Public Sub SaveAs(ByVal str As String)
        Dim FilePath As New SaveFileDialog()
        With FilePath
            ' File mode: VPKFile "D:\app.vpk" gives "app.sfv". Folder mode: VPKFolder
            ' "D:\dump\ABCD" gives "ABCD.sfv", but a trailing backslash yields just ".sfv".
            .FileName = String.Format("{0}.sfv", If(LoadVPKMode = LOADMODE.File, Path.GetFileNameWithoutExtension(VPKFile), Path.GetFileName(VPKFolder)))
            .Filter = "SFV File (*.SFV)|*.SFV|TEXT File (*.TXT)|*.TXT"
            .Title = "Save CRC32 Hash As"
            .OverwritePrompt = True
            .RestoreDirectory = True
            .AutoUpgradeEnabled = True
            .CheckPathExists = True
            If .ShowDialog = DialogResult.OK Then
                Try
                    LogsBuilder.AppendLine("Saving Hash to:").AppendLine().AppendLine(.FileName).AppendLine()
                    ' Append is False, so an existing file is replaced rather than extended.
                    My.Computer.FileSystem.WriteAllText(.FileName, str, False, Encoding.Default)
                    LogsBuilder.AppendLine("Saving complete.").AppendLine()
                Catch ex As Exception
                    LogsBuilder.AppendLine(ex.Message).AppendLine()
                    MessageBox.Show(ex.Message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
            End If
        End With
    End Sub

End Module
