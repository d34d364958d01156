' Extracts chosen entries from the loaded archive to disk, and computes CRC32 checksums for every
' archive entry or every file of a loaded folder. The archive is read forward-only through an
' Ionic.Zip ZipInputStream. The extract menu handler has GetSelectedItems build a dictionary of
' entry paths and a byte total. ExtractSelectedVPK then asks for a destination and runs
' ExtractSelectedVPKThread on a worker thread, pumping UI messages until it ends. CRC32Hasher uses
' the same start-and-pump pattern around CRC32HashThread. Form state links the steps: _thread,
' IS_ABORTED, LogsBuilder, CRC32Builder, and overall_sel_size, which must be filled before
' extraction because progress divides by it.
Option Explicit On
Imports System.IO
Imports System.Text
Imports Ionic.Zip

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the extraction mode. Exactly one selected non-folder row opens a save-file dialog and
    ''' passes that item's key as singleFile. Any other selection opens a folder browser and
    ''' extracts every key in alist beneath it.
    ''' </summary>
    Public Sub ExtractSelectedVPK(alist As Object) 'dictionary

        ' Folder rows carry the string "Folder" in SubItems(1).Tag, while file rows keep their
        ' byte size there, which GetSelectedItems adds to overall_sel_size.
        If (Me.ListViewFiles.SelectedItems.Count = 1) AndAlso (Me.ListViewFiles.SelectedItems(0).SubItems(1).Tag <> "Folder") Then

            Dim savefiles As New SaveFileDialog With {
                .CheckPathExists = True,
                .OverwritePrompt = True,
                .FileName = Me.ListViewFiles.SelectedItems(0).Text,
                .Filter = String.Concat(Me.ListViewFiles.SelectedItems(0).Text, "|")
           }

            If savefiles.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The row Tag is the full entry path including its first segment, which the worker
                ' strips before matching entry names.
                Dim selectedfile As String = Me.ListViewFiles.SelectedItems(0).Tag.ToString
                ' Supplying singleFile switches the worker into its single-file branch, where
                ' outdir is the chosen output file path rather than a folder.
                _thread = New Threading.Thread(Sub() Me.ExtractSelectedVPKThread(savefiles.FileName, alist, selectedfile))
                _thread.Name = "ExtractSelectedVPKThread"
                _thread.Start()
                ' Keeps the UI thread pumping messages until the worker ends or the form handle is
                ' gone. If IS_ABORTED is set meanwhile, the exception is raised here on the UI
                ' thread while the worker notices the flag on its own.
                Do While Me.IsHandleCreated AndAlso _thread.IsAlive
                    If IS_ABORTED Then Throw New Exception("Operation aborted.")
                    Application.DoEvents()
                Loop
            End If

            savefiles = Nothing
        Else
            Dim browseFolder As New FolderBrowserDialogEx With {
                .NewStyle = True,
                .ShowEditBox = True,
                .ShowFullPathInEditBox = True,
                .ShowNewFolderButton = True,
                .Description = "Choose Folder to Extract Selected Files\Folders from VPK:"
            }

            If browseFolder.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' With no singleFile, the worker treats SelectedPath as a base folder and extracts
                ' under a subfolder named m_rootname.
                _thread = New Threading.Thread(Sub() Me.ExtractSelectedVPKThread(browseFolder.SelectedPath, alist))
                _thread.Name = "ExtractSelectedVPKThread"
                _thread.Start()
                Do While Me.IsHandleCreated AndAlso _thread.IsAlive
                    If IS_ABORTED Then Throw New Exception("Operation aborted.")
                    Application.DoEvents()
                Loop
            End If

            browseFolder = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Because the zip stream is forward-only, both branches scan the
    ''' archive from the start and match each entry by name instead of seeking to it.
    ''' </summary>
    Public Sub ExtractSelectedVPKThread(outdir As String, alist As Object, Optional singleFile As String = Nothing)
        'dictionary
        Try
            If singleFile Is Nothing Then
                ' Output goes under m_rootname inside the chosen folder. For example, "D:\out"
                ' with m_rootname "pak01" becomes "D:\out\pak01".
                outdir = outdir + Path.DirectorySeparatorChar + m_rootname

                LogsBuilder.AppendLine("Extracting Selected Files\Folders...")
                LogsBuilder.AppendLine(outdir)

                Dim m_chunksize As Integer
                Dim m_decompsize As Long = 0
                Dim statuscount As Integer = 0
                ' buffersize, 4 MiB, is the read buffer size per chunk.
                m_chunksize = buffersize

                If Not Directory.Exists(outdir) Then Directory.CreateDirectory(outdir)

                Using m_stream As New IO.FileStream(VPKFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                    Using zipinput As New ZipInputStream(m_stream, False)
                        Dim e As ZipEntry = zipinput.GetNextEntry()

                        While (Not IsNothing(e))

                            ' Each entry is compared against every selected key, so the cost grows
                            ' with entries times keys.
                            For Each it As KeyValuePair(Of String, DataType) In alist

                                Dim filename As String = e.FileName
                                Dim inname As String = it.Key

                                ' Both names drop every occurrence of rootdir before the compare.
                                ' For example, with rootdir "root/", "root/maps/a.bsp" and the key
                                ' "root/maps/a.bsp" both become "maps/a.bsp" and match.
                                If rootdir <> "" Then
                                    filename = filename.Replace(rootdir, "")
                                    inname = inname.Replace(rootdir, "")
                                End If

                                If filename = inname Then
                                    If (IS_ABORTED) Then Throw New Exception("Operation aborted.")
                                    ' Skips entries whose resolved path leaves outdir. For
                                    ' example, a name such as "../x.txt" resolves above the folder
                                    ' and is not written.
                                    If Not IsInsideFolder(outdir, outdir + Path.DirectorySeparatorChar + filename) Then Continue For

                                    ' Directory entries only need their folder created. Because e
                                    ' has already been advanced here, jumping to
                                    ' SkipToNextFileEntry passes over the advance at the bottom of
                                    ' the loop, so the following entry is not skipped.
                                    If (e.IsDirectory) AndAlso (Not Directory.Exists(outdir + Path.DirectorySeparatorChar + Path.GetDirectoryName(filename))) Then
                                        Directory.CreateDirectory(outdir + Path.DirectorySeparatorChar + Path.GetDirectoryName(filename))
                                        e = zipinput.GetNextEntry()
                                        GoTo SkipToNextFileEntry

                                    ElseIf (Not Directory.Exists(outdir + Path.DirectorySeparatorChar + Path.GetDirectoryName(filename))) Then
                                        ' CreateDirectory builds every missing intermediate level,
                                        ' so nested entries need no separate parent handling.
                                        Directory.CreateDirectory(outdir + Path.DirectorySeparatorChar + Path.GetDirectoryName(filename))
                                    End If

                                    ' FileMode.Create truncates a file that already exists at that
                                    ' path.
                                    Dim write_stream As New IO.FileStream(outdir + Path.DirectorySeparatorChar + filename, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.Read)

                                    Using write_stream
                                        Dim m_stream_read As Integer

                                        Dim j As Long
                                        Dim chunk(m_chunksize - 1) As Byte
                                        ' Read returns decompressed bytes of the current entry
                                        ' only and returns 0 at its end, which ends the copy loop.
                                        m_stream_read = zipinput.Read(chunk, 0, chunk.Length)
                                        j = m_stream_read
                                        ' m_decompsize accumulates across all extracted files, so
                                        ' progress is a share of the whole selection. For example,
                                        ' 8 MiB written of a 32 MiB selection shows "25%".
                                        m_decompsize += m_stream_read

                                        While (m_stream_read > 0)
                                            If (IS_ABORTED) Then Throw New Exception("Operation aborted.")
                                            write_stream.Write(chunk, 0, m_stream_read)

                                            ' statuscount counts 0 to 3, so the status refreshes on
                                            ' every fourth 4 MiB chunk, about every 16 MiB. statuscount
                                            ' is not reset between files.
                                            If statuscount > 2 Then
                                                ' Format with "#0%" multiplies by 100 and rounds.
                                                ' For example, 0.256 prints as "26%".
                                                StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Extracting: " & filename & " - " & Format((m_decompsize / overall_sel_size), "#0%"))
                                                Application.DoEvents()
                                                statuscount = 0
                                            Else
                                                statuscount += 1
                                            End If

                                            m_stream_read = zipinput.Read(chunk, 0, chunk.Length)
                                            m_decompsize += m_stream_read
                                            j += m_stream_read
                                        End While

                                    End Using

                                End If

                            Next

                            ' Advances only after every key has been checked against the current
                            ' entry.
                            e = zipinput.GetNextEntry()

SkipToNextFileEntry:
                        End While

                        ' The completion text is written even when no entry matched any key.
                        StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Extracting selected files\folders complete.")
                        Application.DoEvents()

                        LogsBuilder.AppendLine("Extracting selected files\folders complete.")
                        LogsBuilder.AppendLine()
                    End Using
                End Using
            Else

                LogsBuilder.AppendLine("Extracting Selected File...")
                LogsBuilder.AppendLine(outdir)

                Dim m_chunksize As Integer
                Dim m_decompsize As Long = 0
                Dim statuscount As Integer = 0
                m_chunksize = buffersize

                Using m_stream As New IO.FileStream(VPKFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                    Using zipinput As New ZipInputStream(m_stream, False)
                        Dim e As ZipEntry = zipinput.GetNextEntry()

                        While (Not IsNothing(e))
                            ' The key loses everything up to its first "/" so it compares with zip
                            ' entry names. For example, "pak/maps/a.bsp" becomes "maps/a.bsp".
                            ' With no "/", IndexOf gives -1, the start index becomes 0 and the
                            ' whole string is used.
                            If e.FileName = singleFile.Substring(singleFile.IndexOf("/") + 1) Then
                                If (IS_ABORTED) Then Throw New Exception("Operation aborted.")
                                ' A directory with the requested name is passed over and the scan
                                ' continues.
                                If (e.IsDirectory) Then
                                    e = zipinput.GetNextEntry()
                                Else
                                    Dim filename As String = e.FileName

                                    If rootdir <> "" Then
                                        filename = e.FileName.Replace(rootdir, "")
                                    End If

                                    ' In this mode outdir is the full target file path from the
                                    ' save dialog, so the data is written straight to it.
                                    Dim write_stream As New IO.FileStream(outdir, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.Read)

                                    Using write_stream
                                        Dim m_stream_read As Integer

                                        Dim j As Long
                                        Dim chunk(m_chunksize - 1) As Byte
                                        m_stream_read = zipinput.Read(chunk, 0, chunk.Length)
                                        j = m_stream_read
                                        m_decompsize += m_stream_read

                                        While (m_stream_read > 0)
                                            If (IS_ABORTED) Then Throw New Exception("Operation aborted.")
                                            write_stream.Write(chunk, 0, m_stream_read)

                                            If statuscount > 2 Then
                                                StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Extracting: " & outdir & " - " & Format((m_decompsize / overall_sel_size), "#0%"))
                                                Application.DoEvents()
                                                statuscount = 0
                                            Else
                                                statuscount += 1
                                            End If

                                            m_stream_read = zipinput.Read(chunk, 0, chunk.Length)
                                            m_decompsize += m_stream_read
                                            j += m_stream_read
                                        End While

                                        ' Stops scanning once the single file is written. Leaving
                                        ' the While from inside Using still disposes write_stream.
                                        Exit While
                                    End Using
                                End If
                            Else
                                ' Non-matching entries are stepped over, and the loop ends when
                                ' GetNextEntry returns Nothing.
                                e = zipinput.GetNextEntry()
                            End If
                        End While

                        StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Extracting selected file complete.")
                        Application.DoEvents()

                        LogsBuilder.AppendLine("Extracting selected file complete.")
                        LogsBuilder.AppendLine()
                    End Using
                End Using
            End If

        Catch ex As Exception
            ' Any failure, including the abort exception, ends extraction with its message shown
            ' in the status strip and logged. Files already written stay on disk.
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, ex.Message)
            LogsBuilder.AppendLine(ex.Message)
        End Try
    End Sub

#Region "Extract"
    ''' <summary>
    ''' Normalizes both paths and appends one separator to the root, so "C:\out" does not accept
    ''' "C:\output\x". The prefix test ignores case.
    ''' </summary>
    Private Shared Function IsInsideFolder(baseDir As String, target As String) As Boolean
        Dim root As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim full As String = Path.GetFullPath(target)
        Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub ExtractToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExtractToolStripMenuItem.Click
        If IS_ERROR Then Exit Sub
        ' Extraction reads VPKFile as a zip stream, so folder mode has nothing to extract from.
        If LoadVPKMode = LOADMODE.Folder Then
            MessageBox.Show("Extract VPK contents support only VPK file mode!", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Controls are disabled and the cursor changed until RunTool returns, then both are
        ' restored.
        EnableCtrls(False)
        Me.Cursor = Cursors.AppStarting

        Dim alist As New Dictionary(Of String, DataType)
        ' Fills alist with entry keys and resets and recomputes overall_sel_size, which the worker
        ' divides by for progress.
        Dim hasfiles As Boolean = GetSelectedItems(alist)

        If hasfiles Then
            RunTool(Sub() ExtractSelectedVPK(alist))
        Else
            ' Shown when nothing selected yields a file, for example only folders with no file
            ' entries beneath them.
            MessageBox.Show("No files were found in the selected folder!", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Me.Cursor = Cursors.Default
        EnableCtrls(True)
    End Sub

    ''' <summary>
    ''' alist is late-bound as Object and used as a Dictionary(Of String, DataType). File rows are
    ''' added directly. Folder rows are expanded into every file entry of VpkCabinet under that
    ''' folder. Returns True once any file row is seen or any file is added through a folder.
    ''' </summary>
    Function GetSelectedItems(ByRef alist As Object) As Boolean 'dictionary
        Dim valid As Boolean = False
        overall_sel_size = 0

        ' The New instance is replaced by the loop variable on the first pass.
        Dim selfile As New ListViewItem()
        For Each selfile In ListViewFiles.SelectedItems
            If selfile.SubItems(1).Tag <> "Folder" Then
                valid = True
                ' Keys drop everything up to the first "/". A file selected both on its own and
                ' through its folder is taken, and counted, once.
                Dim key As String = selfile.Tag.ToString.Substring(selfile.Tag.ToString.IndexOf("/") + 1)
                If Not alist.ContainsKey(key) Then
                    alist.Add(key, DataType.File)
                    overall_sel_size += selfile.SubItems(1).Tag
                End If
            Else
                Dim count As Integer = 0
                ' Find only confirms that the folder exists in VpkCabinet before its entries are
                ' walked.
                Dim avpk As VPKArchive = VpkCabinet.Find(Function(vpk) vpk.FullPath = selfile.Tag.ToString)
                If Not avpk Is Nothing Then
                    For Each fentry In VpkCabinet
                        ' The trailing "/" keeps folder "maps" from matching entries under
                        ' "maps2/". The key check stops files already taken through another
                        ' selection from being added or counted twice.
                        If count > 0 AndAlso _
                           (fentry.Type = VPKArchive.DataType.File) AndAlso fentry.FullPath.StartsWith(selfile.Tag.ToString + "/") AndAlso
                           Not alist.ContainsKey(fentry.FullPath.Substring(fentry.FullPath.IndexOf("/") + 1)) Then
                            alist.Add(fentry.FullPath.Substring(fentry.FullPath.IndexOf("/") + 1), DataType.File)
                            ' Folder-derived files take their size from the cabinet entry, since
                            ' they have no selected row.
                            overall_sel_size += fentry.Size
                            valid = True
                        End If
                        count += 1
                    Next
                End If
            End If
        Next selfile
        Return valid
    End Function
#End Region

#Region "Replace"
    Private Sub ReplaceToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReplaceToolStripMenuItem.Click

    End Sub
#End Region

#Region "Delete"
    Private Sub DeleteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteToolStripMenuItem.Click

    End Sub

#End Region

#Region "CRC32 Hash"
    ''' <summary>
    ''' Starts hashing on a worker thread and pumps UI messages until it ends. An abort throws here
    ''' on the UI thread.
    ''' </summary>
    Public Sub CRC32Hasher()
        _thread = New Threading.Thread(AddressOf CRC32HashThread)
        _thread.Name = "CRC32HashThread"
        _thread.Start()
        Do While Me.IsHandleCreated AndAlso _thread.IsAlive
            If IS_ABORTED Then Throw New Exception("Operation aborted.")
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Hashes either each archive entry (file mode) or each file on disk (folder mode) with one
    ''' reused CRC32Calc. Each item produces a "name hash" line in CRC32Builder and a
    ''' "hash&lt;tab&gt;name" line in the log, and the calculator is cleaned between items.
    ''' </summary>
    Public Sub CRC32HashThread()

        ' This static switch stops WinForms from raising cross-thread exceptions when this worker
        ' updates controls directly. It applies to the whole process.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        Try
            CRC32Class = New CRC32Calc
            CRC32Builder = New StringBuilder
            ' Header lines begin with ";", which .sfv readers treat as comments.
            CRC32Builder.AppendLine("; Generated by VPKViewer on " & DateTime.Now.ToString)
            CRC32Builder.AppendLine("; https://viewer-home.example")
            CRC32Builder.AppendLine()

            If (LoadVPKMode = LOADMODE.File) Then
                Dim m_decompsize As Long = 0
                Dim statuscount As Integer = 0
                Dim m_chunksize As Integer = buffersize

                Using m_stream As New IO.FileStream(VPKFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                    Using zipinput As New Ionic.Zip.ZipInputStream(m_stream, False)

                        LogsBuilder.AppendLine("Hashing Files:").AppendLine()
                        StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Hashing Files...")
                        Dim e As ZipEntry = zipinput.GetNextEntry()

                        While Not IsNothing(e)
                            If (IS_ABORTED) Then Throw New Exception("Operation aborted.")
                            ' Entries of size 0 or less, such as directories, get no hash line,
                            ' and this also keeps the percentage below from dividing by zero.
                            If (e.UncompressedSize <= 0L) Then e = zipinput.GetNextEntry() : Continue While

                            Dim m_stream_read As Integer
                            Dim chunk(m_chunksize - 1) As Byte
                            m_stream_read = zipinput.Read(chunk, 0, chunk.Length)
                            Dim j As Long = m_stream_read
                            ' Percent of the current entry. For example, the first 4 MiB of a 10
                            ' MiB entry shows "40%".
                            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Hashing: " & e.FileName & " - " & Format((j / e.UncompressedSize), "#0%"))

                            ' In this branch the last argument is True only for an entry's first
                            ' chunk and False for the chunks after it.
                            CRC32Class.HashFromBytes(chunk, m_stream_read, decompsize, True)
                            While (m_stream_read > 0)
                                If (IS_ABORTED) Then Throw New Exception("Operation aborted.")

                                ' The status refreshes on the seventh chunk of the run and then
                                ' every sixth, roughly every 24 MiB. statuscount carries over between
                                ' entries.
                                If statuscount > 5 Then
                                    StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Hashing: " & e.FileName & " - " & Format((j / e.UncompressedSize), "#0%"))
                                    Application.DoEvents()
                                    statuscount = 0
                                End If
                                statuscount += 1

                                m_stream_read = zipinput.Read(chunk, 0, chunk.Length)
                                CRC32Class.HashFromBytes(chunk, m_stream_read, decompsize, False)
                                m_decompsize += m_stream_read
                                j += m_stream_read
                            End While

                            ' The hash is read before Clean resets the calculator for the next
                            ' entry.
                            CRC32Builder.Append(e.FileName).Append(" ").Append(CRC32Class.ToString).AppendLine()
                            LogsBuilder.Append(CRC32Class.ToString).Append(vbTab).Append(e.FileName).AppendLine()
                            CRC32Class.Clean()
                            e = zipinput.GetNextEntry()
                        End While

                        LogsBuilder.AppendLine().AppendLine("Hashing complete, check the logs for detailed hash.").AppendLine()
                        StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Hashing complete, check the logs for detailed hash.")
                    End Using
                End Using

            Else
                ' Folder mode enumerates files under VPKFolder; one file or none is treated as no
                ' data.
                searchfolders = New SearchInsideFolders(VPKFolder, True)
                searchfolders.Search()

                If searchfolders.Files.Count <= 1 Then
                    Throw New Exception("No data were found in the selected folder.")
                End If

                Dim msize As Long = searchfolders.Size
                Dim statuscount As Integer = 0

                LogsBuilder.AppendLine("Hashing Files:").AppendLine()

                Dim chunksize As Integer = buffersize

                For Each it In searchfolders.Files
                    ' Builds the name relative to VPKFolder by removing it and the leading
                    ' separator. For example, "C:\data\vpk\maps\a.bsp" with VPKFolder
                    ' "C:\data\vpk" gives "maps\a.bsp".
                    Dim m_rfile As String = it.Key.Replace(VPKFolder, "").Substring(1)

                    ' FileShare.ReadWrite lets the file be hashed while another process still has
                    ' it open for writing.
                    Using m_stream As New IO.FileStream(it.Key, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                        Dim m_decompsize As Long = 0

                        Dim m_stream_read As Integer
                        Dim chunk(chunksize - 1) As Byte
                        m_stream_read = m_stream.Read(chunk, 0, chunk.Length)
                        Dim j As Long = m_stream_read
                        ' Here j counts bytes of the current file but msize is the whole folder's
                        ' size. For example, 4 MiB into a file in a 400 MiB folder shows "1%".
                        StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Hashing: " & m_rfile & " - " & Format((j / msize), "#0%"))

                        CRC32Class.HashFromBytes(chunk, m_stream_read, decompsize, True)
                        While (m_stream_read > 0)
                            If (IS_ABORTED) Then Throw New Exception("Operation aborted.")

                            If statuscount > 5 Then
                                StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Hashing: " & m_rfile & " - " & Format((j / msize), "#0%"))
                                Application.DoEvents()
                                statuscount = 0
                            End If
                            statuscount += 1

                            m_stream_read = m_stream.Read(chunk, 0, chunk.Length)
                            CRC32Class.HashFromBytes(chunk, m_stream_read, decompsize, True)
                            m_decompsize += m_stream_read
                            j += m_stream_read
                        End While

                        CRC32Builder.Append(m_rfile).Append(" ").Append(CRC32Class.ToString).AppendLine()
                        LogsBuilder.Append(CRC32Class.ToString).Append(vbTab).Append(m_rfile).AppendLine()
                        CRC32Class.Clean()
                    End Using
                Next

                LogsBuilder.AppendLine().AppendLine("Hashing complete, check the logs for detailed hash.").AppendLine()
                StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Hashing complete, check the logs for detailed hash.")
            End If

            ' The .sfv file takes the archive's base name beside the archive, or the folder's name
            ' inside the folder. For example, "D:\g\pak01.vpk" gives "D:\g\pak01.sfv". An existing
            ' file is overwritten, and Encoding.Default is the system code page.
            If m_savehashes Then
                Dim filename As String = String.Format("{0}.sfv", If(LoadVPKMode = LOADMODE.File, Path.GetFileNameWithoutExtension(VPKFile), Path.GetFileName(VPKFolder)))
                filename = If(LoadVPKMode = LOADMODE.File, Path.GetDirectoryName(VPKFile) + Path.DirectorySeparatorChar, VPKFolder + Path.DirectorySeparatorChar) & filename

                LogsBuilder.AppendLine("Saving Hash to:").AppendLine().AppendLine(filename).AppendLine()

                My.Computer.FileSystem.WriteAllText(filename, CRC32Builder.ToString(), False, Encoding.Default)

                LogsBuilder.AppendLine("Saving complete.").AppendLine()
            End If

        Catch ex As Exception
            ' Errors and aborts from either branch are passed to ReportWorkerError instead of
            ' escaping the thread.
            ReportWorkerError(ex)
        End Try
    End Sub
#End Region

#Region "[Resize/Minimize]"
    Private Sub MainForm_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize

    End Sub
#End Region

End Class
