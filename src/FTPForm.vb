' Connects to an FTP server through FluentFTP and uploads either the files of a loaded folder or
' the entries of a zip archive into a chosen remote directory. Connecting and uploading each run
' on a worker thread kept in the shared _thread, while the UI thread loops on DoEvents until that
' worker ends and then re-enables the controls. Workers report through UpdateText and
' UpdateProgress, which read the byte counters fsize and fsizepluser and the shared stopwatch sw.
' Upload is enabled only by a connect that leaves ftpFluent connected. Closing the form sets
' IS_FTPABORTED, which the upload wait loop polls to dispose the open stream and abort the worker.
Imports FluentFTP
Imports System.IO
Imports System.Net
Imports System.Threading

Public Class FTPForm

    ''' <summary>
    ''' Total bytes expected for the current upload, reset by each upload worker; it is the
    ''' denominator of the percentage.
    ''' </summary>
    Private fsize As Long = 0
    ''' <summary>
    ''' Running byte count for the current upload; it grows by each chunk written and by the whole
    ''' size of each skipped file, so it can reach fsize even when files are skipped.
    ''' </summary>
    Private fsizepluser As Long = 0
    Private ftppath As String = ""
    Private currentfile As String = ""
    ''' <summary>
    ''' Chunk size in bytes used for every read and write during upload, set once when the form
    ''' loads.
    ''' </summary>
    Private buffer As Integer = 0
    ''' <summary>
    ''' Set by the catch block of any worker. FTPThread checks it before listing, and FTPUploadStart
    ''' checks it before the optional auto-exit.
    ''' </summary>
    Private IS_FTPERROR As Boolean = False
    ''' <summary>
    ''' Set when the form closes; the upload wait loop polls it to break a running transfer.
    ''' </summary>
    Private IS_FTPABORTED As Boolean = False

#Region "SpeedCalculations"
    Private openstream As Object
    Private Speed As String
    Private Percentage As String
    Private Uploaded As String
    Private RemainingTime As String
    Private tSpan As TimeSpan
#End Region

    Private Sub UpdateText(ByVal str As String)
        Functions.StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, str)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds the one-line status from the counters and the stopwatch. The percentage reads the
    ''' fields rather than the parameters, which matches because every caller passes fsizepluser and
    ''' fsize. For example, 512 of 2048 bytes formats as "25%".
    ''' </summary>
    Private Sub UpdateProgress(ByVal currentsize As Long, ByVal totalsize As Long, ByVal sw As System.Diagnostics.Stopwatch)
        'Speed Calculations
        If sw.ElapsedMilliseconds > 0 Then
            ' Bytes per millisecond times 1000. For example, 2,048,000 bytes in 2000 ms gives 1024
            ' * 1000 = 1,024,000. Before the first millisecond has passed, Speed keeps its
            ' previous value.
            Speed = Functions.RoundBytes(CLng(currentsize / sw.ElapsedMilliseconds * 1000)) & "/s"
        End If
        Uploaded = "( " & Functions.RoundBytes(currentsize) & " / " & Functions.FormatSize(totalsize) & " )"
        Percentage = Format(fsizepluser / fsize, "#0%")
        'Remaining Time
        If currentsize > 0 AndAlso sw.ElapsedMilliseconds > 0 Then
            ' Remaining bytes divided by bytes per millisecond. For example, a total of 10,000,000
            ' with 2,000,000 sent after 1000 ms gives 2000 bytes/ms, so 8,000,000 / 2000 = 4000
            ' ms, shown as "00:00:04".
            tSpan = TimeSpan.FromMilliseconds((totalsize - currentsize) / (currentsize / sw.ElapsedMilliseconds))
            RemainingTime = String.Format("{0:00}:{1:00}:{2:00}", tSpan.Hours, tSpan.Minutes, tSpan.Seconds)
        End If
        'Status
        UpdateText(Percentage & " @ " & Speed & " " & Uploaded)
    End Sub

    ''' <summary>
    ''' Creates one remote folder under the selected root if it is not already there. With root
    ''' "ux0:", target "data/" and path "data/" &amp; "/" &amp; "game", the joined
    ''' "/ux0:/data//game" collapses to "/ux0:/data/game".
    ''' </summary>
    Private Sub FTPCreateDir(ByVal dirpath As String)
        Dim curdir As String = ("/" & ComboBoxRoot.Text & "/" & dirpath).Replace("\", "/").Replace("//", "/")
        ' Only missing folders are created, so repeated uploads into the same tree do not fail on
        ' existing directories.
        If ftpFluent.DirectoryExists(curdir) = False Then
            ftpFluent.CreateDirectory(curdir)
        End If
    End Sub

    ''' <summary>
    ''' Remote path of a file: root, then the chosen target folder, then the relative path, with
    ''' backslashes turned into slashes. For example, "ux0:", "data/" and "game/a.bin" give
    ''' "/ux0:/data/game/a.bin".
    ''' </summary>
    Private Function UpdateFileName(ByVal filepath As String) As String
        Return ("/" & ComboBoxRoot.Text & "/" & ComboBoxUploadToPath.Text & "/" & filepath).Replace("\", "/").Replace("//", "/")
    End Function

    ''' <summary>
    ''' True when any segment, split on either slash kind, is exactly "..". "a/../b" gives True,
    ''' while "a..b/c" gives False because its segment is "a..b".
    ''' </summary>
    Private Function HasParentSegment(ByVal relpath As String) As Boolean
        For Each part As String In relpath.Replace("\", "/").Split("/"c)
            If part = ".." Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Local path of a file inside the loaded folder VPKFolder, with separators normalised to
    ''' slashes.
    ''' </summary>
    Private Function UpdateInputFileNameFromFolder(ByVal filepath As String) As String
        Return (VPKFolder & "/" & filepath).Replace("\", "/").Replace("//", "/")
    End Function

    Private Sub FTPForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ResizeRedraw = True
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Icon = Functions.ImageToIcon(My.Resources.copy, 0, 0)
        MaskedTextBoxHost.Text = m_hostip
        NumericUpDownPort.Value = Val(m_hostport)
        ' m_buffer counts kilobytes: a value of 64 gives 65,536 bytes. Zero, a negative number or
        ' non-numeric text (Val returns 0) falls back to buffersize.
        buffer = If(Val(m_buffer) > 0, Val(m_buffer) * 1024, buffersize) '4 Megabytes Stream buffer
        ButtonCancel.Enabled = True
        UpdateText("...")
        ComboBoxUploadToPath.Items.Clear()
        ComboBoxRoot.Items.Clear()

        ' Only "ux0:" is offered before connecting; FTPThread may add "ur0:" once a listing is
        ' possible.
        ComboBoxRoot.Items.Add("ux0:")
        ComboBoxRoot.Text = "ux0:"
        ' The upload controls stay disabled until a connect succeeds in FTPStart.
        RadioButtonOverwrite.Enabled = False
        RadioButtonOverwriteMismatches.Enabled = False
        ButtonUpload.Enabled = False
        ComboBoxUploadToPath.Enabled = False
        ComboBoxRoot.Enabled = False
    End Sub

    Private Sub FTPForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

    End Sub

    ''' <summary>
    ''' Writes host, port and overwrite mode back to the shared settings, then stops any work in
    ''' progress. A live worker is aborted directly here; an upload wait loop also sees
    ''' IS_FTPABORTED.
    ''' </summary>
    Private Sub FTPForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        m_hostport = NumericUpDownPort.Value
        m_hostip = MaskedTextBoxHost.Text
        ' The stored mode comes from the radio buttons' Checked state, not from their change
        ' handlers, so only All or Mismatches is saved from here.
        OverwriteFilesMode = If(RadioButtonOverwrite.Checked, OVERWRITEMODE.All, OVERWRITEMODE.Mismatches)
        ButtonCancel.Enabled = False
        UpdateText("Closing...")
        If ftpFluent IsNot Nothing Then
            If ftpFluent.IsConnected Then
                IS_FTPABORTED = True
            End If
            If _thread IsNot Nothing Then
                If _thread.IsAlive Then
                    IS_FTPABORTED = True
                    _thread.Abort()
                End If
            End If
        End If
    End Sub

    Private Sub ButtonConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConnect.Click
        ' A host text of five characters or fewer does not start a connection.
        If Not MaskedTextBoxHost.Text = "" AndAlso MaskedTextBoxHost.Text.Length > 5 Then
            FTPStart()
        End If
    End Sub

    Private Sub ButtonUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpload.Click
        ' Upload is enabled only after a successful connect; this check also catches a connection
        ' that has dropped since then.
        If ftpFluent.IsConnected Then
            m_ftpmode = FTPMode.Upload
            FTPUploadStart()
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Locks all inputs, runs FTPThread and waits for it on the UI thread. Afterwards it enables
    ''' the upload controls only if the new client reports a connection.
    ''' </summary>
    Private Sub FTPStart()
        ' The connection goes to what the host and port fields show.
        m_hostip = MaskedTextBoxHost.Text
        m_hostport = NumericUpDownPort.Value
        IS_FTPERROR = False
        IS_FTPABORTED = False
        RadioButtonOverwrite.Enabled = False
        RadioButtonOverwriteMismatches.Enabled = False
        ButtonConnect.Enabled = False
        ButtonUpload.Enabled = False
        MaskedTextBoxHost.Enabled = False
        NumericUpDownPort.Enabled = False
        ComboBoxUploadToPath.Enabled = False
        ComboBoxRoot.Enabled = False
        ComboBoxUploadToPath.Items.Clear()

        ' The worker updates controls through Invoke, so it depends on the UI thread servicing
        ' messages in the loop below.
        _thread = New Thread(AddressOf FTPThread)
        _thread.Name = "FtpThread"
        _thread.Start()

        ' DoEvents lets the worker's Invoke calls and status updates run. Without it, the UI
        ' thread would block on IsAlive while the worker blocks on Invoke. Sleep(1) keeps the loop
        ' from spinning a core, and IsHandleCreated ends the wait once the form is gone.
        While Me.IsHandleCreated AndAlso _thread.IsAlive
            Thread.Sleep(1)
            Application.DoEvents()
        End While

        ButtonConnect.Enabled = True
        If ftpFluent.IsConnected Then
            ButtonUpload.Enabled = True
            ComboBoxUploadToPath.Enabled = True
            ComboBoxRoot.Enabled = True
        End If
        ' A blank line separates this session from the next one in the log.
        LogsBuilder.AppendLine()
        MaskedTextBoxHost.Enabled = True
        NumericUpDownPort.Enabled = True
        RadioButtonOverwrite.Enabled = True
        RadioButtonOverwriteMismatches.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It creates a new FtpClient on every connect, replacing whatever
    ''' ftpFluent held, then connects in auto-passive mode and fills the target-folder list from the
    ''' root's directories.
    ''' </summary>
    Private Sub FTPThread()
        Try
            UpdateText(String.Format("Connecting to {0} ...", m_hostip))
            LogsBuilder.AppendLine(String.Format("Connecting to {0} ...", m_hostip))
            ftpFluent = New FtpClient()
            ftpFluent.Host = m_hostip
            ftpFluent.Port = m_hostport
            ftpFluent.Credentials = New NetworkCredential("vita", "vita")
            ftpFluent.DataConnectionType = FtpDataConnectionType.AutoPassive
            ftpFluent.SocketKeepAlive = True
            ftpFluent.UngracefullDisconnection = True
            ftpFluent.EnableThreadSafeDataConnections = True
            ftpFluent.SetWorkingDirectory("/" & ComboBoxRoot.Text & "/")
            ftpFluent.Connect()
            ' Listing is skipped when the form has begun closing or the connection did not come
            ' up.
            If IS_FTPABORTED = False AndAlso Not IS_FTPERROR AndAlso ftpFluent.IsConnected Then
                UpdateText("Connected.")
                LogsBuilder.AppendLine("Connected.")
                ' "ur0:" is offered only when its root listing returns more than one item.
                If ftpFluent.GetListing("/ur0:/").Length > 1 Then
                    ComboBoxRoot.Invoke(Sub() ComboBoxRoot.Items.Add("ur0:"))
                End If
                Dim dlist As New ArrayList()
                Dim flist As New ArrayList()
                ' Lists the top level of the selected root and splits the entries by type; only
                ' the directory names feed the target list.
                Dim allitems As FtpListItem() = ftpFluent.GetListing("/" & ComboBoxRoot.Text & "/")
                For Each file As FtpListItem In allitems
                    If file.Type = FtpFileSystemObjectType.Directory Then
                        dlist.Add(file.Name)
                    Else
                        flist.Add(file.Name)
                    End If
                Next
                '[Sorters]
                dlist.Sort()
                Dim i As String = ""
                For Each i In dlist
                    ' Four directory names are kept out of the choices, and each remaining name
                    ' gets a trailing slash, so "data" appears as "data/".
                    If Not i = "user" AndAlso Not i = "vsh" AndAlso Not i = "shell" AndAlso Not i = "appmeta" Then
                        ComboBoxUploadToPath.Invoke(Sub() ComboBoxUploadToPath.Items.Add(i & "/"))
                    End If
                Next
            End If
        Catch ex As Exception
            IS_FTPERROR = True
            ' Disposing the open stream or aborting the thread surfaces as one of these two
            ' messages and is reported as an abort. Any other exception shows its own message in
            ' the status bar and the log.
            If ex.Message.ToString.ToLower.Contains("cannot access a disposed object") Or ex.Message.ToString.ToLower.Contains("thread was being aborted.") Then
                Functions.StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Connection was aborted.")
                Functions.TruncateChildTextAccordingToControlWidth(ToolStripStatusLabelStatus, StatusStripDetails, True)
                LogsBuilder.AppendLine("Connection was aborted.")
            Else
                Functions.StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, ex.Message)
                Functions.TruncateChildTextAccordingToControlWidth(ToolStripStatusLabelStatus, StatusStripDetails, True)
                LogsBuilder.AppendLine(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the worker by LoadVPKMode: folder files are read from disk, and anything else is
    ''' streamed out of the archive file. It then waits on the UI thread as FTPStart does.
    ''' </summary>
    Private Sub FTPUploadStart()
        IS_FTPERROR = False
        IS_FTPABORTED = False
        RadioButtonOverwrite.Enabled = False
        RadioButtonOverwriteMismatches.Enabled = False
        ButtonConnect.Enabled = False
        ButtonUpload.Enabled = False
        MaskedTextBoxHost.Enabled = False
        NumericUpDownPort.Enabled = False
        ComboBoxUploadToPath.Enabled = False
        ComboBoxRoot.Enabled = False
        If LoadVPKMode = LOADMODE.Folder Then
            _thread = New Thread(AddressOf FTPUploadFolderThread)
            _thread.Name = "FtpUploadFolderThread"
        Else
            _thread = New Thread(AddressOf FTPUploadVPKThread)
            _thread.Name = "FtpUploadVPKThread"
        End If
        _thread.Start()

        While Me.IsHandleCreated AndAlso _thread.IsAlive
            ' openstream is the stream from the most recent OpenWrite. Disposing it breaks the transfer
            ' before the thread is aborted; before the first file there is no stream yet.
            If IS_FTPABORTED Then
                ' Disposing the stream first makes a blocked write in the worker fail, so the
                ' abort does not wait on the network.
                If openstream IsNot Nothing Then openstream.Dispose()
                _thread.Abort()
            End If
            Application.DoEvents()
        End While
        ' sw is created by the worker; stopping it here freezes the last speed reading.
        sw.Stop()
        ' The client is disposed after every upload, so Upload stays disabled below and another
        ' upload needs a new Connect.
        ftpFluent.Dispose()
        LogsBuilder.AppendLine()
        ButtonConnect.Enabled = True
        MaskedTextBoxHost.Enabled = True
        NumericUpDownPort.Enabled = True
        RadioButtonOverwrite.Enabled = True
        RadioButtonOverwriteMismatches.Enabled = True
        ' The auto-exit runs only when no worker set IS_FTPERROR and the auto-close box was
        ' ticked.
        If Not IS_FTPERROR Then
            If Not IS_FTPERROR Then
                If closeafterupload Then
                    Application.Exit()
                    ' Exit has closed the windows and saved the settings; from this modal window it leaves
                    ' Mono's main loop running, so the process is ended here.
                    End
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uploads the files of a loaded folder. It totals the file sizes, creates the target folder,
    ''' then walks vpkCabinet in order, creating a remote folder for each folder entry and streaming
    ''' each file entry from disk.
    ''' </summary>
    Private Sub FTPUploadFolderThread()
        Try
            UpdateText("Uploading...")
            LogsBuilder.AppendLine("Uploading...")
            fsize = 0 : fsizepluser = 0 : currentfile = ""
            ' Only file entries count toward the total; folder entries add no bytes.
            For Each vpk As VPKArchive In vpkCabinet
                If vpk.Type = VPKArchive.DataType.File Then
                    fsize += vpk.Size
                End If
            Next
            sw = New System.Diagnostics.Stopwatch()
            ' StartNew replaces the instance created on the line above. Timing starts before
            ' folder creation and existence checks, so these count against the speed.
            sw = System.Diagnostics.Stopwatch.StartNew
            ' [Create Root Folder]
            FTPCreateDir(ComboBoxUploadToPath.Text)
            ' [Allocate Data]
            Dim b(buffer - 1) As Byte
            ' [Browse Items]
            For Each vpk As VPKArchive In vpkCabinet
                If vpk.Type = VPKArchive.DataType.Folder Then
                    ' Folder entries are placed under the chosen target, mirroring their FullPath.
                    FTPCreateDir(ComboBoxUploadToPath.Text & "/" & vpk.FullPath)
                Else
                    Dim filename As String = UpdateFileName(vpk.FullPath)
                    ' The local path drops the first segment of FullPath, while the remote path
                    ' keeps it. "game/a.bin" is read from VPKFolder & "/a.bin" but written to
                    ' "/ux0:/data/game/a.bin". With no slash, IndexOf gives -1, so the whole path
                    ' is used.
                    Using fs As New FileStream(UpdateInputFileNameFromFolder(vpk.FullPath.Substring(vpk.FullPath.IndexOf("/") + 1)), IO.FileMode.Open, FileAccess.Read, FileShare.Read)
                        Dim fsizeVPK As Long = fs.Length
                        ' An existing remote file is handled by OverwriteFilesMode: None skips it,
                        ' All deletes it before writing, and Mismatches deletes it only when its
                        ' size differs from the local length.
                        Dim ftpFileExists As Boolean = ftpFluent.FileExists(filename)
                        If ftpFileExists Then
                            If OverwriteFilesMode = OVERWRITEMODE.None Then
                                ' Skipped bytes are still counted so the percentage ends at 100%.
                                fsizepluser += fsizeVPK
                                LogsBuilder.AppendLine("Skipping existing file: %NAME ...".Replace("%NAME", filename))
                                UpdateProgress(fsizepluser, fsize, sw)
                                Continue For
                            ElseIf OverwriteFilesMode = OVERWRITEMODE.All Then
                                ftpFluent.DeleteFile(filename)
                            ElseIf OverwriteFilesMode = OVERWRITEMODE.Mismatches Then
                                ' Only sizes are compared, so a remote file of equal length but
                                ' different content is kept.
                                Dim ftpFileSize As Long = ftpFluent.GetFileSize(filename)
                                If Not ftpFileSize = fsizeVPK Then
                                    ftpFluent.DeleteFile(filename)
                                Else
                                    fsizepluser += fsizeVPK
                                    LogsBuilder.AppendLine("Skipping existing matched file: %NAME ...".Replace("%NAME", filename))
                                    UpdateProgress(fsizepluser, fsize, sw)
                                    Continue For
                                End If
                            End If
                        End If

                        LogsBuilder.AppendLine("Uploading: " & filename)
                        Using s As Stream = ftpFluent.OpenWrite(filename, FtpDataType.Binary)
                            ' The stream is published so that the UI wait loop can dispose it on
                            ' abort.
                            openstream = s
                            ' The buffer is restored to full size for each file, because a smaller
                            ' previous file may have shrunk it.
                            ReDim b(buffer - 1)
                            Dim c As Integer = 0

                            ' A file no larger than the buffer gets a buffer of exactly its
                            ' length. A 1000-byte file reads in one pass, and a zero-length file
                            ' gets an empty array, so Read returns 0 and an empty remote file is
                            ' created.
                            If fsizeVPK <= b.Length Then
                                ReDim b(fsizeVPK - 1)
                            End If

                            ' Reads until Read returns 0 at end of file. Each chunk is counted,
                            ' written with its actual length c, then reported.
                            c = fs.Read(b, 0, b.Length)
                            While c > 0
                                fsizepluser += c
                                s.Write(b, 0, c)
                                UpdateProgress(fsizepluser, fsize, sw)
                                c = fs.Read(b, 0, b.Length)
                            End While
                        End Using
                    End Using
                End If
            Next
            ' Runs on the UI thread because control state cannot be changed from this worker.
            Me.Invoke(Sub()
                          ButtonConnect.Enabled = True
                          ButtonUpload.Enabled = False
                          ComboBoxUploadToPath.Enabled = False
                          ComboBoxRoot.Enabled = False
                      End Sub)
            UpdateText("Uploading complete.")
            LogsBuilder.AppendLine("Uploading complete.")
            ' Disconnecting here ends the session cleanly; FTPUploadStart then disposes the
            ' client.
            ftpFluent.Disconnect()
        Catch ex As Exception
            IS_FTPERROR = True
            If ex.Message.ToString.ToLower.Contains("cannot access a disposed object") Or ex.Message.ToString.ToLower.Contains("thread was being aborted.") Then
                Functions.StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Connection was aborted.")
                Functions.TruncateChildTextAccordingToControlWidth(ToolStripStatusLabelStatus, StatusStripDetails, True)
                LogsBuilder.AppendLine("Connection was aborted.")
            Else
                Functions.StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, ex.Message)
                Functions.TruncateChildTextAccordingToControlWidth(ToolStripStatusLabelStatus, StatusStripDetails, True)
                LogsBuilder.AppendLine(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uploads from the archive file VPKFile. It first recreates the folder tree listed in
    ''' vpkCabinet, then reads the zip forward-only and streams each file entry's decompressed bytes
    ''' straight to the server, with no temporary file.
    ''' </summary>
    Private Sub FTPUploadVPKThread()
        Try
            UpdateText("Uploading...")
            LogsBuilder.AppendLine("Uploading...")
            fsize = 0 : fsizepluser = 0 : currentfile = ""
            ' The total comes from decompsize, the expected decompressed size, rather than a sum
            ' made here.
            fsize = decompsize
            sw = New System.Diagnostics.Stopwatch()
            sw = System.Diagnostics.Stopwatch.StartNew
            ' [Create Root Folder]
            FTPCreateDir(ComboBoxUploadToPath.Text)
            For Each vpk As VPKArchive In vpkCabinet
                If vpk.Type = VPKArchive.DataType.Folder Then
                    ' Folder paths containing a ".." segment are logged and not created.
                    If HasParentSegment(vpk.FullPath) Then
                        LogsBuilder.AppendLine("Skipping invalid folder path: " & vpk.FullPath)
                        Continue For
                    End If
                    Dim output As String = ComboBoxUploadToPath.Text & "/" & vpk.FullPath
                    If Not rootdir = "" Then
                        ' Replace removes every occurrence of rootdir without slashes, not only a
                        ' leading one. Slashes are stripped here but kept for the file paths below.
                        output = output.Replace(rootdir.Replace("/", ""), "")
                    End If
                    FTPCreateDir(output)
                End If
            Next
            ' [Allocate Data]
            Dim b(buffer - 1) As Byte
            ' ZipInputStream yields entries one at a time. Every branch in the loop must call
            ' GetNextEntry before looping again, or the same entry would be handled forever.
            Using fs As New FileStream(VPKFile, IO.FileMode.Open, FileAccess.Read, FileShare.Read)
                Using zip As New Ionic.Zip.ZipInputStream(fs, False)
                    Dim e As Ionic.Zip.ZipEntry = zip.GetNextEntry()
                    While Not IsNothing(e)
                        If e.IsDirectory Then
                            e = zip.GetNextEntry()
                        ElseIf HasParentSegment(m_rootname & "/" & e.FileName) Then
                            fsizepluser += e.UncompressedSize
                            LogsBuilder.AppendLine("Skipping invalid file path: " & e.FileName)
                            e = zip.GetNextEntry()
                        Else
                            ' The entry is placed under m_rootname inside the target folder, and
                            ' any occurrence of rootdir is then cut from the full remote path.
                            Dim filename As String = UpdateFileName(m_rootname & "/" & e.FileName)
                            If Not rootdir = "" Then
                                filename = filename.Replace(rootdir, "")
                            End If

                            ' The decompressed size drives the existence comparison, the progress
                            ' total and the buffer sizing.
                            Dim fsizeVPK As Long = e.UncompressedSize
                            Dim ftpFileExists As Boolean = ftpFluent.FileExists(filename)
                            If ftpFileExists Then
                                If OverwriteFilesMode = OVERWRITEMODE.None Then
                                    fsizepluser += fsizeVPK
                                    LogsBuilder.AppendLine("Skipping existing file: %NAME ...".Replace("%NAME", filename))
                                    UpdateProgress(fsizepluser, fsize, sw)
                                    e = zip.GetNextEntry()
                                    Continue While
                                ElseIf OverwriteFilesMode = OVERWRITEMODE.All Then
                                    ftpFluent.DeleteFile(filename)
                                ElseIf OverwriteFilesMode = OVERWRITEMODE.Mismatches Then
                                    Dim ftpFileSize As Long = ftpFluent.GetFileSize(filename)
                                    If Not ftpFileSize = fsizeVPK Then
                                        ftpFluent.DeleteFile(filename)
                                    Else
                                        fsizepluser += fsizeVPK
                                        LogsBuilder.AppendLine("Skipping existing matched file: %NAME ...".Replace("%NAME", filename))
                                        UpdateProgress(fsizepluser, fsize, sw)
                                        e = zip.GetNextEntry()
                                        Continue While
                                    End If
                                End If
                            End If

                            LogsBuilder.AppendLine("Uploading: " & filename)
                            Using s As Stream = ftpFluent.OpenWrite(filename, FtpDataType.Binary)
                                openstream = s
                                ReDim b(buffer - 1)
                                Dim c As Integer = 0

                                ' An entry no larger than the buffer gets a buffer of its exact
                                ' size, and an empty entry gets an empty buffer that reads
                                ' nothing.
                                If fsizeVPK <= b.Length Then
                                    ReDim b(fsizeVPK - 1)
                                End If

                                ' zip.Read returns bytes of the current entry only and gives 0 at
                                ' that entry's end, which ends this file's loop.
                                c = zip.Read(b, 0, b.Length)
                                While c > 0
                                    fsizepluser += c
                                    s.Write(b, 0, c)
                                    UpdateProgress(fsizepluser, fsize, sw)
                                    c = zip.Read(b, 0, b.Length)
                                End While
                            End Using
                            ' Moves to the next entry once the current one has been fully written.
                            e = zip.GetNextEntry()
                        End If
                    End While
                End Using
            End Using
            UpdateText("Uploading complete.")
            LogsBuilder.AppendLine("Uploading complete.")
            ftpFluent.Disconnect()
        Catch ex As Exception
            IS_FTPERROR = True
            If ex.Message.ToString.ToLower.Contains("cannot access a disposed object") Or ex.Message.ToString.ToLower.Contains("thread was being aborted.") Then
                Functions.StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Connection was aborted.")
                Functions.TruncateChildTextAccordingToControlWidth(ToolStripStatusLabelStatus, StatusStripDetails, True)
                LogsBuilder.AppendLine("Connection was aborted.")
            Else
                Functions.StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, ex.Message)
                Functions.TruncateChildTextAccordingToControlWidth(ToolStripStatusLabelStatus, StatusStripDetails, True)
                LogsBuilder.AppendLine(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a modal log viewer in code, showing the accumulated LogsBuilder text read-only with
    ''' null characters stripped, plus a button that copies it.
    ''' </summary>
    Private Sub ToolStripSplitButtonLog_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripSplitButtonLog.ButtonClick
        Using logsForm As New Form()
            Dim logstextbox As TextBox
            logsForm.Icon = Me.Icon
            logsForm.Text = "Logs"
            logsForm.StartPosition = FormStartPosition.CenterParent
            logsForm.FormBorderStyle = FormBorderStyle.Sizable
            logsForm.Size = New Size(530, 480)
            logsForm.MinimumSize = New Size(400, 300)
            logsForm.MaximizeBox = False
            logsForm.MinimizeBox = False
            logsForm.Font = New Font("Courier New", 8.25)
            logsForm.ShowInTaskbar = False
            logsForm.AutoScaleMode = AutoScaleMode.Font


            logstextbox = New TextBox()
            logstextbox.Font = New Font("Courier New", 8.25)
            logstextbox.Multiline = True
            logstextbox.Dock = DockStyle.Fill
            logstextbox.WordWrap = False
            logstextbox.ReadOnly = True
            logstextbox.ForeColor = Color.Black
            logstextbox.BackColor = Color.FromArgb(244, 244, 244)
            logstextbox.Text = LogsBuilder.ToString.Replace(vbNullChar, "")
            logstextbox.SelectionStart = 0
            logstextbox.BorderStyle = BorderStyle.FixedSingle
            logstextbox.ScrollBars = ScrollBars.Vertical
            Dim CopyLogButton As New Button()
            CopyLogButton.Text = "Copy to Clipboard"
            CopyLogButton.Dock = DockStyle.Bottom
            AddHandler CopyLogButton.Click, Sub() Functions.CopyLog(logstextbox.Text)
            Dim SaveLogButton As New Button()
            SaveLogButton.Text = "Save Hash As"
            SaveLogButton.Dock = DockStyle.Bottom
            AddHandler SaveLogButton.Click, Sub() Publicers.SaveAs(Publicers.CRC32Builder.ToString)
            logsForm.Controls.Add(logstextbox)
            ' The hash-saving button appears only when hash text exists and the hashing class is
            ' not still working.
            If Not Publicers.CRC32Builder.Length <= 0 AndAlso Not Publicers.CRC32Class.IsBusy Then
                logsForm.Controls.Add(SaveLogButton)
            End If
            logsForm.Controls.Add(CopyLogButton)
            logsForm.ShowDialog()
        End Using
    End Sub


    ''' <summary>
    ''' Typed values reach the shared settings on each key release, before any connect.
    ''' </summary>
    Private Sub NumericUpDownPort_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDownPort.KeyUp
        m_hostport = NumericUpDownPort.Value
    End Sub

    Private Sub MaskedTextBoxHost_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MaskedTextBoxHost.KeyUp
        m_hostip = MaskedTextBoxHost.Text
    End Sub

    Private Sub MaskedTextBoxHost_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaskedTextBoxHost.Validating

    End Sub

    ''' <summary>
    ''' Re-lists the directories of the newly chosen root with the same filter as FTPThread. Items
    ''' are cleared first, so choices from the previous root do not remain.
    ''' </summary>
    Private Sub ComboBoxRoot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxRoot.SelectedIndexChanged
        If ftpFluent.IsConnected Then
            ftpFluent.SetWorkingDirectory("/" & ComboBoxRoot.Text)
            Dim dlist As New ArrayList()
            Dim flist As New ArrayList()
            Dim allitems As FtpListItem() = ftpFluent.GetListing("/" & ComboBoxRoot.Text & "/")
            For Each file As FtpListItem In allitems
                If file.Type = FtpFileSystemObjectType.Directory Then
                    dlist.Add(file.Name)
                Else
                    flist.Add(file.Name)
                End If
            Next
            '[Sorters]
            dlist.Sort()
            ComboBoxUploadToPath.Items.Clear()
            Dim i As String = ""
            For Each i In dlist
                If Not i = "user" AndAlso Not i = "vsh" AndAlso Not i = "shell" AndAlso Not i = "appmeta" Then
                    ComboBoxUploadToPath.Invoke(Sub() ComboBoxUploadToPath.Items.Add(i & "/"))
                End If
            Next
        End If
    End Sub

    Private Sub TimerUpdater_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUpdater.Tick

    End Sub

    ''' <summary>
    ''' FormClosing sets OverwriteFilesMode again from RadioButtonOverwrite.Checked, so the saved
    ''' setting follows the checked button.
    ''' </summary>
    Private Sub RadioButtonOverwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonOverwrite.CheckedChanged
        OverwriteFilesMode = OVERWRITEMODE.All
    End Sub

    Private Sub RadioButtonOverwriteMismatches_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonOverwriteMismatches.CheckedChanged
        OverwriteFilesMode = OVERWRITEMODE.Mismatches
    End Sub

    ''' <summary>
    ''' FTPUploadStart reads this flag after an upload that ended without error.
    ''' </summary>
    Private Sub CheckBoxAutoClose_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAutoClose.CheckedChanged
        closeafterupload = CheckBoxAutoClose.Checked
    End Sub
End Class
