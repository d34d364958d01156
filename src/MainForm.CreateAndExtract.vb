Imports Ionic.Zip
Imports System.IO


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creating small VPK Installer version using zipstream method and more...
    ''' </summary>
    Public Sub CreateVPKInstaller()
        ''If loading from VPK file
        If LoadVPKMode = LOADMODE.File Then
            ' File mode works in two phases. It first reads the chosen entries of the loaded
            ' archive into memory, then writes them to a new archive. Folder mode, in the Else
            ' branch, reads the same set of files straight from disk while adding them.
            Dim saveVPK As New SaveFileDialog
            With saveVPK
                .OverwritePrompt = True
                .CheckPathExists = True
                .Filter = "VPK file (*.vpk)|*.VPK"
                ' The default name keeps the source name and extension and inserts a suffix. For
                ' example, VPKFile "C:\x\Game.vpk" gives "Game_INSTALLER.vpk".
                .FileName = String.Format("{0}_INSTALLER{1}", Path.GetFileNameWithoutExtension(VPKFile), Path.GetExtension(VPKFile))
                If (.ShowDialog() = DialogResult.OK) Then
                    Try
                        Dim count = 0
                        LogsBuilder.AppendLine("Creating Small VPK Installer...")
                        Dim tempbyte() As Byte = Nothing
                        Dim zipbyte As Integer = 0
                        Dim tempdic As New Dictionary(Of String, Byte())
                        Dim samesize As Integer = 0
                        ' Every match below lowercases the entry name and compares it against this
                        ' lowercased root prefix with a fixed relative path appended. Letter case
                        ' in the archive's names therefore does not affect which entries are kept.
                        Dim vpkpath = GetRootDir(Publicers.VPKFile).ToLower
                        Using streaminputZip As New ZipInputStream(File.OpenRead(VPKFile))
                            ' Entries arrive in archive order. GetNextEntry returns Nothing after
                            ' the last one, which ends the loop.
                            Dim ze As ZipEntry = streaminputZip.GetNextEntry()
                            Do Until IsNothing(ze)
                                If Not ze.IsDirectory Then
                                    ' Skipping empty entries keeps the ReDim upper bound at zero
                                    ' or above. It also means zero-byte files never reach the
                                    ' installer.
                                    If ze.UncompressedSize > 0 Then
                                        ' The first three checks need an exact full name. The last
                                        ' three use Contains, so the root-plus-folder text may
                                        ' appear anywhere in the name and every entry beneath that
                                        ' folder is taken.
                                        If ze.FileName.ToLower = vpkpath & "eboot.bin" Then
                                            ' The array is sized to the uncompressed length. An
                                            ' entry of 1,024 bytes gives ReDim(1023), which is
                                            ' 1,024 bytes. ReDim allocates a fresh array each
                                            ' time, so the dictionary values never share storage.
                                            ReDim tempbyte(ze.UncompressedSize - 1)
                                            zipbyte += streaminputZip.Read(tempbyte, 0, tempbyte.Length)
                                            ' The dictionary is keyed by the original,
                                            ' case-preserved name, and the first entry with a
                                            ' given name wins. A later duplicate is still read but
                                            ' then dropped.
                                            If Not tempdic.ContainsKey(ze.FileName) Then
                                                tempdic.Add(ze.FileName, tempbyte)
                                            End If
                                        ElseIf ze.FileName.ToLower = vpkpath & "sce_sys/param.sfo" Then
                                            ReDim tempbyte(ze.UncompressedSize - 1)
                                            zipbyte += streaminputZip.Read(tempbyte, 0, tempbyte.Length)
                                            If Not tempdic.ContainsKey(ze.FileName) Then
                                                tempdic.Add(ze.FileName, tempbyte)
                                            End If
                                        ElseIf ze.FileName.ToLower = vpkpath & "sce_sys/icon0.png" Then
                                            ReDim tempbyte(ze.UncompressedSize - 1)
                                            zipbyte += streaminputZip.Read(tempbyte, 0, tempbyte.Length)
                                            If Not tempdic.ContainsKey(ze.FileName) Then
                                                tempdic.Add(ze.FileName, tempbyte)
                                            End If
                                        ElseIf ze.FileName.ToLower.Contains(vpkpath & "mai_moe/") Then
                                            ReDim tempbyte(ze.UncompressedSize - 1)
                                            zipbyte += streaminputZip.Read(tempbyte, 0, tempbyte.Length)
                                            If Not tempdic.ContainsKey(ze.FileName) Then
                                                tempdic.Add(ze.FileName, tempbyte)
                                            End If
                                        ElseIf ze.FileName.ToLower.Contains(vpkpath & "sce_module/") Then
                                            ReDim tempbyte(ze.UncompressedSize - 1)
                                            zipbyte += streaminputZip.Read(tempbyte, 0, tempbyte.Length)
                                            If Not tempdic.ContainsKey(ze.FileName) Then
                                                tempdic.Add(ze.FileName, tempbyte)
                                            End If
                                        ElseIf ze.FileName.ToLower.Contains(vpkpath & "sce_sys/livearea/") Then
                                            ReDim tempbyte(ze.UncompressedSize - 1)
                                            zipbyte += streaminputZip.Read(tempbyte, 0, tempbyte.Length)
                                            If Not tempdic.ContainsKey(ze.FileName) Then
                                                tempdic.Add(ze.FileName, tempbyte)
                                            End If
                                        End If
                                    End If
                                End If
                                ' The next entry must be fetched on every path through the loop
                                ' body, including skipped ones; otherwise the Do Until would never
                                ' end.
                                ze = streaminputZip.GetNextEntry
                            Loop
                        End Using
                        samesize = zipbyte
                        Try
                            ' Deleting first means the archive is built from nothing rather than
                            ' on top of a file already at the chosen path.
                            File.Delete(.FileName)
                            Using zipOutputFile As ZipFile = New ZipFile(.FileName)
                                With zipOutputFile
                                    .Comment = "CREATED BY VPKVIEWER (C) QUABETOR 2016"
                                    ' The combo box text picks the compression. "None" stores
                                    ' entries uncompressed, "Highest" and any unrecognised text
                                    ' use BestCompression, "Default" uses the default level, and
                                    ' "Lowest" uses BestSpeed. The same mapping repeats in the
                                    ' other two builders.
                                    If m_vpkcompression = "None" Then
                                        .CompressionLevel = Ionic.Zlib.CompressionLevel.None
                                        .CompressionMethod = CompressionMethod.None
                                    ElseIf m_vpkcompression = "Highest" Then
                                        .CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                                        .CompressionMethod = CompressionMethod.Deflate
                                    ElseIf m_vpkcompression = "Default" Then
                                        .CompressionLevel = Ionic.Zlib.CompressionLevel.Default
                                        .CompressionMethod = CompressionMethod.Deflate
                                    ElseIf m_vpkcompression = "Lowest" Then
                                        .CompressionLevel = Ionic.Zlib.CompressionLevel.BestSpeed
                                        .CompressionMethod = CompressionMethod.Deflate
                                    Else
                                        .CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                                        .CompressionMethod = CompressionMethod.Deflate
                                    End If
                                    ' Entries are added in dictionary enumeration order, from the
                                    ' buffers captured above. Nothing values are passed over.
                                    For Each entry In tempdic
                                        If entry.Value IsNot Nothing Then
                                            .AddEntry(entry.Key, entry.Value)
                                        End If
                                    Next
                                    ' The entry count is captured before the archive is disposed,
                                    ' for the log below.
                                    count = .Count
                                    .Save(saveVPK.FileName)
                                End With
                            End Using
                            LogsBuilder.Append("FileName: ").Append(.FileName).AppendLine()
                            ' The size is read after the Using block has disposed the archive, so
                            ' it reflects the finished file on disk.
                            LogsBuilder.Append("FileSize: ").Append(RoundBytes(New IO.FileInfo(.FileName).Length)).AppendLine()
                            LogsBuilder.Append("TotalFiles: ").Append(count.ToString).AppendLine()
                            LogsBuilder.Append("CompressionLevel: ").Append(m_vpkcompression.ToString).AppendLine()
                            LogsBuilder.AppendLine("Done.").AppendLine()
                        Catch ex As Exception
                            ' This inner handler covers only the writing phase, so it removes a
                            ' partly written output file before reporting. Failures while reading
                            ' the source go to the outer handler, which deletes nothing.
                            File.Delete(.FileName)
                            ReportError(ex)
                        End Try
                    Catch ex As Exception
                        ReportError(ex)
                    End Try
                End If
            End With
        Else
            Dim saveVPK As New SaveFileDialog
            With saveVPK
                .OverwritePrompt = True
                .CheckPathExists = True
                .Filter = "VPK file (*.vpk)|*.VPK"
                ' In folder mode the default name is built from the folder's last path segment
                ' instead of the archive name.
                .FileName = String.Format("{0}_INSTALLER{1}", Path.GetFileName(VPKFolder), Path.GetExtension(VPKFile))
                If (.ShowDialog() = DialogResult.OK) Then
                    Try
                        Dim count = 0
                        LogsBuilder.AppendLine("Creating Small VPK Installer...")
                        ' Zero or one collected file counts as no data. The exception goes to the
                        ' handler below, so no output is created.
                        If searchfolders.Files.Count <= 1 Then Throw New Exception("No data were found in the selected folder.")
                        ' The old file is removed before constructing the ZipFile, for the same
                        ' reason as the File.Delete in file mode.
                        DeleteFiles({.FileName})
                        Using zipOutputFile As ZipFile = New ZipFile(.FileName)
                            With zipOutputFile
                                .Comment = "EXPORTED BY VPKVIEWER (C) QUABETOR 2016"
                                If m_vpkcompression = "None" Then
                                    .CompressionLevel = Ionic.Zlib.CompressionLevel.None
                                    .CompressionMethod = CompressionMethod.None
                                ElseIf m_vpkcompression = "Highest" Then
                                    .CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                                    .CompressionMethod = CompressionMethod.Deflate
                                ElseIf m_vpkcompression = "Default" Then
                                    .CompressionLevel = Ionic.Zlib.CompressionLevel.Default
                                    .CompressionMethod = CompressionMethod.Deflate
                                ElseIf m_vpkcompression = "Lowest" Then
                                    .CompressionLevel = Ionic.Zlib.CompressionLevel.BestSpeed
                                    .CompressionMethod = CompressionMethod.Deflate
                                Else
                                    .CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                                    .CompressionMethod = CompressionMethod.Deflate
                                End If
                                Dim entryname As String = ""

                                For Each entry As KeyValuePair(Of String, Long) In searchfolders.Files
                                    ' The name is made relative to the loaded folder. For example,
                                    ' VPKFolder "C:\g\ABC" and key "C:\g\ABC\sce_sys\param.sfo"
                                    ' give "sce_sys\param.sfo" once the leading separator is cut
                                    ' off.
                                    entryname = entry.Key.Replace(VPKFolder, "").Substring(1)
                                    ' A key equal to the folder itself leaves an empty name, and
                                    ' that entry is skipped.
                                    If entryname = "" Then Continue For
                                    If entryname.ToLower = "eboot.bin" Then
                                        ' ContainsEntry keeps each entry name in the archive only
                                        ' once. Bytes are read from disk only when an entry is
                                        ' actually added.
                                        If Not .ContainsEntry(entryname) Then
                                            .AddEntry(entryname, ReadBytesFromFile(Nothing, entry.Key))
                                        End If
                                    ElseIf entryname.ToLower = "sce_sys/param.sfo".Replace("/", Path.DirectorySeparatorChar) Then
                                        If Not .ContainsEntry(entryname) Then
                                            .AddEntry(entryname, ReadBytesFromFile(Nothing, entry.Key))
                                        End If
                                    ElseIf entryname.ToLower = "sce_sys/icon0.png".Replace("/", Path.DirectorySeparatorChar) Then
                                        If Not .ContainsEntry(entryname) Then
                                            .AddEntry(entryname, ReadBytesFromFile(Nothing, entry.Key))
                                        End If
                                    ElseIf entryname.ToLower.Contains("mai_moe/".Replace("/", Path.DirectorySeparatorChar)) Then
                                        If Not .ContainsEntry(entryname) Then
                                            .AddEntry(entryname, ReadBytesFromFile(Nothing, entry.Key))
                                        End If
                                    ElseIf entryname.ToLower.Contains("sce_module/".Replace("/", Path.DirectorySeparatorChar)) Then
                                        If Not .ContainsEntry(entryname) Then
                                            .AddEntry(entryname, ReadBytesFromFile(Nothing, entry.Key))
                                        End If
                                    ElseIf entryname.ToLower.Contains("sce_sys/livearea/".Replace("/", Path.DirectorySeparatorChar)) Then
                                        If Not .ContainsEntry(entryname) Then
                                            .AddEntry(entryname, ReadBytesFromFile(Nothing, entry.Key))
                                        End If
                                    End If
                                Next
                                count = .Count
                                ' Save with no argument writes to the path given to the ZipFile
                                ' constructor, which here is the dialog's file name.
                                .Save()
                            End With
                        End Using
                        LogsBuilder.Append("FileName: ").Append(.FileName).AppendLine()
                        LogsBuilder.Append("FileSize: ").Append(RoundBytes(New IO.FileInfo(.FileName).Length)).AppendLine()
                        LogsBuilder.Append("TotalFiles: ").Append(count.ToString).AppendLine()
                        LogsBuilder.Append("CompressionLevel: ").Append(m_vpkcompression.ToString).AppendLine()
                        LogsBuilder.AppendLine("Done.").AppendLine()
                    Catch ex As Exception
                        ReportError(ex)
                    End Try
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Creating VPK FULL Version using IonicZip zipOutputStream
    ''' </summary>
    Public Sub CreateVPKFull()
        ' The default name is the folder's last segment with ".VPK" appended.
        Dim saveVPK As New SaveFileDialog
        With saveVPK
            .OverwritePrompt = True
            .CheckPathExists = True
            .Filter = "VPK file (*.vpk)|*.VPK"
            .FileName = String.Format("{0}{1}", Path.GetFileName(VPKFolder), ".VPK")
            If (.ShowDialog() = DialogResult.OK) Then
                ' The lambda captures the chosen path, and the worker receives it as outfile. The
                ' thread is kept in the shared _thread field so the loop below can watch it.
                _thread = New Threading.Thread(Sub() Me.CreateVPKFullThread(.FileName))
                _thread.Name = "CreateVPKFullThread"
                _thread.Start()
                ' The UI thread keeps pumping messages until the worker finishes or the form's
                ' handle is gone. If IS_ABORTED is set, the exception is raised out of this method
                ' on the UI thread, while the worker checks the same flag on its own.
                Do While Me.IsHandleCreated AndAlso _thread.IsAlive
                    If IS_ABORTED Then Throw New Exception("Operation aborted.")
                    Application.DoEvents()
                Loop
            End If
        End With
    End Sub

    ''' <summary>
    ''' Creating VPK FULL Version using IonicZip zipOutputStream version 2.0
    ''' </summary>
    Public Sub CreateVPKFullThread(outfile As String)
        Try
            ' Turning off the cross-thread check lets this worker call StatusStripTextUpdate and
            ' touch form controls without the framework raising an exception.
            Control.CheckForIllegalCrossThreadCalls = False
            Dim _bufferSize As Integer
            Dim _totalRead As Long = 0
            Dim _totalsize As Long = 0
            ' The byte sizes of all collected files are summed up front. This total is the
            ' denominator of the progress percentage shown while writing.
            For Each entry As KeyValuePair(Of String, Long) In searchfolders.Files
                _totalsize += entry.Value
            Next
            ' Each read takes up to buffersize (4,194,304) bytes.
            _bufferSize = buffersize
            ' Any existing output is removed before ZipOutputStream opens the path.
            DeleteFiles({outfile})
            LogsBuilder.AppendLine("Creating Full VPK...")
            Using zipoutput As New ZipOutputStream(outfile)
                If m_vpkcompression = "None" Then
                    zipoutput.CompressionLevel = Ionic.Zlib.CompressionLevel.None
                    zipoutput.CompressionMethod = CompressionMethod.None
                ElseIf m_vpkcompression = "Highest" Then
                    zipoutput.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                    zipoutput.CompressionMethod = CompressionMethod.Deflate
                ElseIf m_vpkcompression = "Default" Then
                    zipoutput.CompressionLevel = Ionic.Zlib.CompressionLevel.Default
                    zipoutput.CompressionMethod = CompressionMethod.Deflate
                ElseIf m_vpkcompression = "Lowest" Then
                    zipoutput.CompressionLevel = Ionic.Zlib.CompressionLevel.BestSpeed
                    zipoutput.CompressionMethod = CompressionMethod.Deflate
                Else
                    zipoutput.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                    zipoutput.CompressionMethod = CompressionMethod.Deflate
                End If
                zipoutput.Timestamp = ZipEntryTimestamp.Windows
                zipoutput.IgnoreCase = True
                zipoutput.Encryption = EncryptionAlgorithm.None
                zipoutput.Comment = "CREATED BY VPKVIEWER (C) QUABETOR 2016"

                Dim entryname As String
                For Each entry As KeyValuePair(Of String, Long) In searchfolders.Files
                    ' The relative name is derived the same way as in the installer's folder mode.
                    ' Here there is no filter, so every collected file becomes an entry.
                    entryname = entry.Key.Replace(VPKFolder, "").Substring(1)
                    ' PutNextEntry opens a new entry. Every Write that follows goes into it until
                    ' the next PutNextEntry call or disposal.
                    zipoutput.PutNextEntry(entryname)
                    Using _stream As New FileStream(entry.Key, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        Dim _buffer As Byte() = New Byte(_bufferSize - 1) {}
                        ' Files smaller than the buffer get an exact-size buffer. A 1,000-byte
                        ' file gives ReDim(999), which is 1,000 bytes. A 0-byte file gives
                        ' ReDim(-1), an empty array, so the first Read returns 0, the loop is
                        ' skipped, and an empty entry is written.
                        If entry.Value < _bufferSize Then
                            ReDim _buffer(entry.Value - 1)
                        End If
                        Dim _bytesRead As Integer = _stream.Read(_buffer, 0, _buffer.Length)
                        Dim percent As Long = _bytesRead
                        _totalRead += _bytesRead
                        Do While _bytesRead > 0
                            If IS_ABORTED Then Throw New Exception("Operation aborted.")
                            zipoutput.Write(_buffer, 0, _bytesRead)
                            ' Progress is across all files, not the current one. For example,
                            ' 2,097,152 bytes read out of 8,388,608 is 0.25, which the "#0%"
                            ' format shows as "25%".
                            StatusStripTextUpdate(Me.StatusStripDetails, Me.ToolStripStatusLabelStatus, "Creating Full VPK: " & entryname & " - " & Format(_totalRead / _totalsize, "#0%"))
                            Application.DoEvents()
                            _bytesRead = _stream.Read(_buffer, 0, _buffer.Length)
                            _totalRead += _bytesRead
                            percent += _bytesRead
                        Loop
                    End Using
                Next
            End Using
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Creating Complete.")
            LogsBuilder.Append("FileName: ").Append(outfile).AppendLine()
            LogsBuilder.Append("FileSize: ").Append(RoundBytes(New IO.FileInfo(outfile).Length)).AppendLine()
            ' Every collected file was written, so the dictionary count equals the number of
            ' entries.
            LogsBuilder.Append("TotalFiles: ").Append(searchfolders.Files.Count).AppendLine()
            LogsBuilder.Append("CompressionLevel: ").Append(m_vpkcompression.ToString).AppendLine()
            LogsBuilder.AppendLine("Creating Complete.").AppendLine()
            Application.DoEvents()
        Catch ex As Exception
            ' Errors on this thread are sent to ReportWorkerError instead of escaping the thread.
            ReportWorkerError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both the Click and the CheckStateChanged handlers copy the same Checked state into the
    ''' field. The field therefore follows the menu item whichever event fires.
    ''' </summary>
    Private Sub SaveHashesToSFVFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveHashesToSFVFileToolStripMenuItem.Click
        m_savehashes = SaveHashesToSFVFileToolStripMenuItem.Checked
    End Sub

    Private Sub SaveHashesToSFVFileToolStripMenuItem_CheckStateChanged(sender As Object, e As EventArgs) Handles SaveHashesToSFVFileToolStripMenuItem.CheckStateChanged
        m_savehashes = SaveHashesToSFVFileToolStripMenuItem.Checked
    End Sub

    Private Sub FullVPKInsteadOfInstallerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FullVPKInsteadOfInstallerToolStripMenuItem.Click
        m_fullvpk = FullVPKInsteadOfInstallerToolStripMenuItem.Checked
        ' A checked item selects CREATEMODE.Full; an unchecked one selects CREATEMODE.Installer.
        CreateVpkMode = If(m_fullvpk, CREATEMODE.Full, CREATEMODE.Installer)
    End Sub

    Private Sub FullVPKInsteadOfInstallerToolStripMenuItem_CheckStateChanged(sender As Object, e As EventArgs) Handles FullVPKInsteadOfInstallerToolStripMenuItem.CheckStateChanged
        m_fullvpk = FullVPKInsteadOfInstallerToolStripMenuItem.Checked
        CreateVpkMode = If(m_fullvpk, CREATEMODE.Full, CREATEMODE.Installer)
    End Sub

    Private Sub ScanAllFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScanAllFilesToolStripMenuItem.Click
        m_fullvpkscan = ScanAllFilesToolStripMenuItem.Checked
    End Sub

    Private Sub ScanAllFilesToolStripMenuItem_CheckStateChanged(sender As Object, e As EventArgs) Handles ScanAllFilesToolStripMenuItem.CheckStateChanged
        m_fullvpkscan = ScanAllFilesToolStripMenuItem.Checked
    End Sub

    Private Sub ToolStripComboBoxCompression_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBoxCompression.SelectedIndexChanged
        ' Only the text is stored. The builders read it when they run, so a change takes effect at
        ' the next build.
        m_vpkcompression = ToolStripComboBoxCompression.Text
    End Sub

    Private Sub ToolStripComboBoxCompression_DropDownClosed(sender As Object, e As EventArgs) Handles ToolStripComboBoxCompression.DropDownClosed
        m_vpkcompression = ToolStripComboBoxCompression.Text
    End Sub

    ''' <summary>
    ''' Extract current VPK to Directory (All files)
    ''' </summary>
    Private Sub ExtractVPKContentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtractVPKContentsToolStripMenuItem.Click
        ' Nothing is done while IS_ERROR is set. Folder mode is turned away below because
        ' extraction reads from VPKFile.
        If IS_ERROR Then Exit Sub
        If LoadVPKMode = LOADMODE.Folder Then
            MessageBox.Show("Extract VPK contents support only VPK file mode!", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Controls stay disabled and the busy cursor stays on until RunTool returns.
        Call EnableCtrls(False)
        Me.Cursor = Cursors.AppStarting
        RunTool(AddressOf Me.ExtractVPK)
        Me.Cursor = Cursors.Default
        Call EnableCtrls(True)
    End Sub

    ''' <summary>
    ''' Call Folder Browse Dialog and starting threading
    ''' </summary>
    Public Sub ExtractVPK()
        ' The chosen folder becomes the parent of the extraction folder. The worker appends
        ' m_rootname to it.
        Dim BrowseDlg As New FolderBrowserDialogEx
        With BrowseDlg
            .NewStyle = True
            .ShowEditBox = True
            .ShowFullPathInEditBox = True
            .ShowNewFolderButton = True
            .Description = "Choose Folder to Extract VPK files:"
            If (.ShowDialog() = DialogResult.OK) Then
                ' The handoff works as in CreateVPKFull: the worker gets the path, and this method
                ' pumps messages until the worker ends or IS_ABORTED throws.
                _thread = New Threading.Thread(Sub() Me.ExtractVPKThread(.SelectedPath))
                _thread.Name = "ExtractVPKThread"
                _thread.Start()
                Do While Me.IsHandleCreated AndAlso _thread.IsAlive
                    If IS_ABORTED Then Throw New Exception("Operation aborted.")
                    Application.DoEvents()
                Loop
            End If
        End With
    End Sub

    ''' <summary>
    ''' Extract VPK threaded version
    ''' </summary>
    Public Sub ExtractVPKThread(outdir As String)
        Try
            ' Output goes into a subfolder named by m_rootname. For example, "D:\out" becomes
            ' "D:\out\" followed by m_rootname.
            outdir = outdir & IO.Path.DirectorySeparatorChar & m_rootname
            LogsBuilder.AppendLine("Extracting VPK Contents...")
            LogsBuilder.AppendLine(outdir)
            Dim _bufferSize As Integer
            Dim totalRead As Long = 0
            Dim Interval As Integer = 0
            _bufferSize = buffersize
            If Not Directory.Exists(outdir) Then Directory.CreateDirectory(outdir)
            ' The trailing separator makes the prefix test below match whole folder names only.
            ' Without it, a sibling folder such as "D:\out\ROOT2" would pass a check against
            ' "D:\out\ROOT".
            Dim outdirFull As String = IO.Path.GetFullPath(outdir).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            Using _stream As New FileStream(VPKFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                Using zis As New ZipInputStream(_stream, False)
                    Dim ze As ZipEntry = zis.GetNextEntry()
                    Do Until IsNothing(ze)
                        If IS_ABORTED Then
                            Throw New Exception("Operation aborted.")
                        End If
                        If ze.IsDirectory Then
                            ze = zis.GetNextEntry
                            Continue Do
                        End If
                        Dim entryname As String = ze.FileName
                        ' String.Replace removes every occurrence of rootdir in the name, not only
                        ' a leading one.
                        If rootdir <> "" Then entryname = ze.FileName.Replace(rootdir, "")
                        ' GetFullPath resolves ".." segments before the prefix test. With
                        ' outdirFull "D:\out\R\", an entry "../x.bin" resolves to "D:\out\x.bin",
                        ' so it is logged and skipped.
                        Dim targetpath As String = IO.Path.GetFullPath(outdir & IO.Path.DirectorySeparatorChar & entryname)
                        If Not targetpath.StartsWith(outdirFull, StringComparison.OrdinalIgnoreCase) Then
                            LogsBuilder.AppendLine("Skipped entry outside the output folder: " & ze.FileName)
                            ze = zis.GetNextEntry
                            Continue Do
                        End If
                        Dim targetdir As String = IO.Path.GetDirectoryName(targetpath)
                        ' Any missing intermediate folders for the entry are created before its
                        ' file is opened.
                        If Not Directory.Exists(targetdir) Then Directory.CreateDirectory(targetdir)
                        ' FileMode.Create overwrites a file already at the target path. A
                        ' zero-length entry ends with an empty file, because its first Read
                        ' returns 0.
                        Using _streamWriter As New FileStream(targetpath, FileMode.Create, FileAccess.ReadWrite, FileShare.Read)
                            Dim _buffer As Byte() = New Byte(_bufferSize - 1) {}
                            Dim _bytesRead As Integer = zis.Read(_buffer, 0, _buffer.Length)
                            Dim percent As Long = _bytesRead
                            totalRead += _bytesRead
                            Do While _bytesRead > 0
                                If IS_ABORTED Then
                                    Throw New Exception("Operation aborted.")
                                End If
                                _streamWriter.Write(_buffer, 0, _bytesRead)
                                ' Interval is declared outside the entry loop, so its count
                                ' carries across files. It goes 0, 1, 2, 3, and the fourth write
                                ' then refreshes the status and resets it, giving one update every
                                ' fourth buffer.
                                If Interval > 2 Then
                                    ' The percentage divides the running byte total across all
                                    ' entries by decompsize.
                                    StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Extracting: " & entryname & " - " & Format(totalRead / decompsize, "#0%"))
                                    Application.DoEvents()
                                    Interval = 0
                                Else
                                    Interval += 1
                                End If
                                _bytesRead = zis.Read(_buffer, 0, _buffer.Length)
                                totalRead += _bytesRead
                                percent += _bytesRead
                            Loop
                        End Using
                        ze = zis.GetNextEntry
                    Loop
                    ' This status is set only after the last entry. An abort or error exits
                    ' through the handler without it.
                    StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Extracting complete.")
                    Application.DoEvents()
                    LogsBuilder.AppendLine("Extracting complete.")
                    LogsBuilder.AppendLine()
                End Using
            End Using
        Catch ex As Exception
            ReportWorkerError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The menu item only calls FlatView and changes no other state here.
    ''' </summary>
    Private Sub FlatViewFilesFoldersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FlatViewFilesFoldersToolStripMenuItem.Click
        FlatView()
    End Sub

End Class
