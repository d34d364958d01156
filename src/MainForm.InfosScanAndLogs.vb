' Shows package information, scans package files for suspicious byte patterns, starts CRC32
' hashing, applies two display toggles and shows the log. The Infos handler parses the loaded SFO
' bytes with SfoLoader and lists dumper, region, type, comment and SFO parameter lines in a modal
' read-only window. The scan handler asks for confirmation, disables controls and passes DataScan
' to RunTool. DataScan starts DataScanThread on its own thread and pumps UI messages until that
' thread ends. The worker records hits in IS_SUSP, IS_SUSP_FILE, IS_SUSP_FILE_COUNT and
' LogsBuilder, and the log window later displays LogsBuilder.
Imports System.Threading
Imports Ionic.Zip
Imports System.IO
Imports VPK_Viewer.Frame
Imports System.Security.Cryptography
Imports FluentFTP


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a plain-text report and shows it only when SFO bytes are loaded; otherwise nothing is
    ''' shown. Drag-and-drop is turned off while the modal window is open. It is turned back on
    ''' after the Try block, so it is restored whether the report succeeded, failed or had no SFO.
    ''' </summary>
    Private Sub InfosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InfosToolStripMenuItem.Click
        Try

            ' Leaves before drag-and-drop is changed, so an error state leaves both AllowDrop
            ' flags as they were.
            If IS_ERROR Then Exit Sub

            Me.AllowDrop = False
            SplitContainer1.AllowDrop = False

            If m_VPKDataByte.SFO IsNot Nothing Then

                Dim strbd_result As New System.Text.StringBuilder

                Dim sfo As New SfoLoader
                ' The SFO parameters are read from an in-memory stream over the stored bytes; the
                ' loader's paramList is listed further down.
                sfo.Loadsfo(New MemoryStream(m_VPKDataByte.SFO))

                Dim temp As String = ""

                strbd_result.AppendLine("****************************************************").AppendLine()

                ' Each label goes through FormatString with width 20 followed by " : ", so values
                ' line up in one column under the fixed-width Courier New font set on the window.
                strbd_result.Append(Functions.FormatString("ACCESS MODE", 20) & " : ").Append(m_safe).AppendLine()

                ' An empty short dumper version shows UNKNOWN. For the APP file type the next line
                ' overrides either value with N/A, so APP entries never show dumper data.
                temp = If(m_dumpvershort <> "", m_dumpvershort.ToUpper, "UNKNOWN")
                If m_apptype = "APP" Then temp = "N/A"
                strbd_result.Append(Functions.FormatString("DUMPER NAME\VER", 20) & " : ").Append(temp).AppendLine()

                temp = If(m_dumpcrc32 <> "", m_dumpcrc32, "UNKNOWN")
                If m_apptype = "APP" Then temp = "N/A"
                strbd_result.Append(Functions.FormatString("DUMPER HASH CRC32", 20) & " : ").Append(temp).AppendLine()

                ' GetRegion is called twice, once to test for Nothing and once for the value; N/A
                ' is used when it gives Nothing.
                strbd_result.Append(Functions.FormatString("FILE REGION", 20) & " : ").Append(If(Functions.GetRegion(m_region) IsNot Nothing, Functions.GetRegion(m_region), "N/A")).AppendLine()

                strbd_result.Append(Functions.FormatString("FILE TYPE", 20) & " : ").Append(If(m_apptype <> "", m_apptype, "UNKNOWN")).AppendLine()


                ' The comment may span several lines separated by carriage returns. The first
                ' non-empty line is labelled COMMENT and later ones are indented past the label.
                If Not m_comment Is Nothing AndAlso m_comment <> "" Then

                    Dim added As Boolean = False
                    For Each line In m_comment.Split(vbCr)

                        ' Null characters and double quotes are stripped after trimming. A line
                        ' made only of these characters becomes empty and is skipped.
                        line = line.Trim.Replace(vbNullChar, "").Replace(Chr(&H22), "")
                        If line <> "" Then
                            If added = False Then
                                strbd_result.Append(Functions.FormatString("COMMENT", 20) & " : ").Append(If(line <> "", line, "N/A")).AppendLine()
                                added = True
                            Else
                                ' Three spaces take the place of the " : " separator, so
                                ' continuation lines start in the same column as the first comment
                                ' line.
                                strbd_result.Append(Functions.FormatString("", 20) & "   ").Append(line).AppendLine()
                            End If
                        End If
                    Next

                End If

                strbd_result.AppendLine()
                strbd_result.AppendLine("****************************************************").AppendLine()


                ' Every SFO parameter is listed in the loader's order. Its name is padded like the
                ' labels above and its data is passed through trimChar.
                For Each xparam In sfo.paramList

                    strbd_result.Append(Functions.FormatString(xparam.Name.ToString.Trim, 20) & " : ").Append(Functions.trimChar(xparam.Data.ToString.Trim)).AppendLine()
                Next

                strbd_result.AppendLine()
                strbd_result.AppendLine("****************************************************").AppendLine()


                Using newWindow As New Form
                    Dim txtb As TextBox = Nothing
                    Dim btncp As Button = Nothing
                    ' The closure holds the text box, so the copy button's handler can reach it
                    ' after this method has built the window.
                    Dim managed As New InfosClipboardClosure

                    newWindow.Icon = Me.Icon
                    newWindow.Text = "Infos"
                    newWindow.StartPosition = FormStartPosition.CenterParent
                    newWindow.FormBorderStyle = FormBorderStyle.Sizable
                    newWindow.Size = New Size(530, 480)
                    newWindow.MinimumSize = New Size(400, 300)
                    newWindow.MaximizeBox = False
                    newWindow.MinimizeBox = False
                    ' The monospaced font keeps the padded label columns aligned.
                    newWindow.Font = New Font("Courier New", 8.25)
                    newWindow.ShowInTaskbar = False
                    newWindow.AutoScaleMode = AutoScaleMode.Font

                    managed.InfosTextBox = New TextBox
                    txtb = managed.InfosTextBox

                    txtb.Multiline = True
                    txtb.Dock = DockStyle.Fill
                    txtb.WordWrap = False
                    txtb.ReadOnly = True
                    ' Null characters are removed before display. A Win32 edit control ends its
                    ' text at the first null, so a null taken from SFO data would otherwise hide
                    ' everything after it.
                    txtb.Text = strbd_result.ToString.Replace(vbNullChar, "")
                    txtb.SelectionStart = 0
                    txtb.ForeColor = Color.Black

                    txtb.BackColor = Color.LightYellow
                    txtb.BorderStyle = BorderStyle.FixedSingle
                    txtb.ScrollBars = ScrollBars.Vertical

                    btncp = New Button
                    btncp.Text = "Copy to Clipboard"
                    btncp.Dock = DockStyle.Bottom

                    AddHandler btncp.Click, AddressOf managed.CopyInfosText

                    ' The Fill text box is added before the Bottom-docked button. WinForms docks
                    ' later-added controls first, so the button takes the bottom strip and the
                    ' text box fills the rest.
                    newWindow.Controls.Add(txtb)
                    newWindow.Controls.Add(btncp)

                    ' ShowDialog blocks until the window closes; the Using block then disposes the
                    ' window along with its controls.
                    newWindow.ShowDialog()
                End Using

            End If

        Catch ex As Exception
            ' Errors are appended to the log and reported in a message box rather than rethrown,
            ' so execution always reaches the AllowDrop lines below.
            LogsBuilder.AppendLine(ex.Message).AppendLine()
            MessageBox.Show("An error occurred while getting infos...", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Me.AllowDrop = True
        SplitContainer1.AllowDrop = True

    End Sub


    ''' <summary>
    ''' Shared by the menu item and ButtonCompleteScan. It needs an existing VPK file or extracted
    ''' folder, and the scan itself runs by passing DataScan to RunTool.
    ''' </summary>
    Private Sub CompleteFilesScanToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompleteFilesScanToolStripMenuItem.Click, ButtonCompleteScan.Click

        If IS_ERROR Then Exit Sub

        ' The scan proceeds if either the file or the folder exists; it stops only when neither
        ' does.
        If Not (IO.File.Exists(VPKFile)) And Not IO.Directory.Exists(VPKFolder) Then Exit Sub

        Dim strbd_result As New System.Text.StringBuilder


        ' m_fullvpkscan picks the wording: either every file, or only names that match the filter
        ' list in DataScanThread.
        If m_fullvpkscan Then
            strbd_result.AppendLine("This will check all files for any critical codes.").AppendLine()
            strbd_result.AppendLine("This may take a while depending on data size...").AppendLine()
        Else
            strbd_result.AppendLine("This will check eboot\self\suprx\lua files for any critical codes.").AppendLine()
            strbd_result.AppendLine("This may take a while depending on number of files...").AppendLine()
        End If
        strbd_result.AppendLine("Do you want to continue?")

        ' Defaults to Yes, so with confirmations turned off the scan starts without asking.
        Dim oResp As DialogResult = DialogResult.Yes

        If m_showconfirmation Then
            oResp = MessageBox.Show(strbd_result.ToString, "Confirmation: Complete Files Check", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        End If

        If oResp = Windows.Forms.DialogResult.No Then Exit Sub

        ' Controls and the two menu items are disabled for the duration. DoEvents lets the cursor
        ' and the disabled state repaint before the long call.
        Me.EnableCtrls(False)

        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        Me.CompleteFilesScanToolStripMenuItem.Enabled = False
        Me.VPKsCompressionToolStripMenuItem.Enabled = False
        Application.DoEvents()

        RunTool(AddressOf Me.DataScan)

        ' These run after RunTool returns, restoring the controls, cursor and menu items changed
        ' above.
        Me.EnableCtrls(True)

        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.CompleteFilesScanToolStripMenuItem.Enabled = True
        Me.VPKsCompressionToolStripMenuItem.Enabled = True
        Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Uses the same guard and confirmation flow as the scan but passes CRC32Hasher to RunTool. The
    ''' two menu items are not disabled here.
    ''' </summary>
    Private Sub HashFilesCrc32ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HashFilesCrc32ToolStripMenuItem.Click, ButtonHashFiles.Click

        If IS_ERROR Then Exit Sub

        If Not (IO.File.Exists(VPKFile)) And Not IO.Directory.Exists(VPKFolder) Then Exit Sub

        Dim strbd_result As New System.Text.StringBuilder

        strbd_result.AppendLine("This will hash all files using crc32.").AppendLine()
        strbd_result.AppendLine("This may take a while depending on data size...").AppendLine()
        strbd_result.AppendLine("Do you want to continue?")

        Dim oResp As DialogResult = DialogResult.Yes

        If m_showconfirmation Then
            oResp = MessageBox.Show(strbd_result.ToString, "Confirmation: Complete Hash Files", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        End If

        If oResp = Windows.Forms.DialogResult.No Then Exit Sub

        Me.Cursor = System.Windows.Forms.Cursors.AppStarting

        Me.EnableCtrls(False)

        RunTool(AddressOf Me.CRC32Hasher)

        Me.EnableCtrls(True)

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs the scan on a background thread while keeping the UI responsive. The loop pumps
    ''' messages with DoEvents until the thread ends or the form's handle no longer exists.
    ''' </summary>
    Public Sub DataScan()

        ' The thread is kept in _thread so the liveness check below can poll it.
        _thread = New Thread(New ThreadStart(AddressOf DataScanThread))
        _thread.Name = "DataScanThread"
        _thread.Start()

        While Me.IsHandleCreated = True AndAlso _thread.IsAlive = True

            ' An abort raises an exception on the calling thread; the worker checks the same flag
            ' and stops on its own.
            If IS_ABORTED Then Throw New Exception("Operation aborted.")

            Application.DoEvents()

        End While

        ' IS_SUSP is read only after the loop, so the warning reflects the finished or stopped
        ' scan. It also stays set when the user stopped at a hit.
        If IS_SUSP Then
            Me.FrameBoxImage.Warning = "WARNING: FOUND SUSPECION CODE!"
        End If

    End Sub

    ''' <summary>
    ''' Walks either the zip entries of VPKFile or the files in searchfolders and reads each one in
    ''' buffers of Functions.buffersize bytes. Every buffer is searched for every criticalcodes
    ''' string. Each hit is logged with a 16-byte dump, and when confirmations are on the user may
    ''' stop the scan. Status text is updated directly from this thread.
    ''' </summary>
    Public Sub DataScanThread()

        ' Cross-thread checks are turned off so this thread can update status controls created on
        ' the UI thread.
        Control.CheckForIllegalCrossThreadCalls = False

        StatusStripTextUpdate(Me.StatusStripDetails, Me.ToolStripStatusLabelStatus, "Scanning Files...")
        Application.DoEvents()
        LogsBuilder.AppendLine("Scanning Files...").AppendLine()

        ' Dumper version lines are logged only for the GAME type.
        If m_apptype = "GAME" Then

            LogsBuilder.AppendLine("Checking Dumpers Versions...")

            If m_dumpver Is Nothing Or m_dumpver = "" Then
                LogsBuilder.AppendLine("Warning: Unknwon Dumpers Versions Detected! ( maybe a new version )")
            Else
                LogsBuilder.AppendLine(m_dumpver & " Detected.").AppendLine()
            End If

        End If

        ' Hit state from an earlier scan is cleared before any file is read, because DataScan and
        ' the summary below read these fields.
        IS_SUSP = False
        IS_SUSP_FILE = Nothing
        IS_SUSP_FILE_COUNT = 0

        ' Without a full scan, a name passes when its lower-cased text contains any of these
        ' strings. ".lua" therefore matches anywhere in the path, so "data/script.lua.bak" passes
        ' too.
        Dim filesToCheck As String() = {"eboot.bin", "eboot_origin.bin", ".self", ".suprx", ".lua"}

        Try

            Dim statuscount As Integer = 0

            If LoadVPKMode = LOADMODE.File Then

                'VPK File mode

                Dim zipReadOffset As Long = 0
                Dim bufferSize As Integer = Functions.buffersize

                ' Entries are read in order from a ZipInputStream, and GetNextEntry returns
                ' Nothing after the last one, which ends the loop.
                Using zStr = New FileStream(VPKFile, FileMode.Open, FileAccess.Read, FileShare.Read)

                    Using zIStr = New ZipInputStream(zStr, False)

                        Dim entry As ZipEntry = zIStr.GetNextEntry()
                        Dim readbytes As Integer
                        Dim buffer() As Byte = Nothing

                        While Not IsNothing(entry)

                            If Not m_fullvpkscan Then

                                Dim filenameOK As Boolean = False

                                For Each eboot In filesToCheck

                                    If IS_ABORTED Then
                                        Throw New Exception("Operation aborted.")
                                    End If

                                    If entry.FileName.ToLower.Contains(eboot) Or entry.FileName.ToLower.Contains(eboot) Or entry.FileName.ToLower.Contains(eboot) Then
                                        filenameOK = True
                                        Exit For
                                    End If
                                Next

                                ' A filtered-out entry is passed over by calling GetNextEntry
                                ' without reading its data.
                                If Not filenameOK Then
                                    entry = zIStr.GetNextEntry()
                                    Continue While
                                End If

                            End If

                            If IS_ABORTED Then
                                Throw New Exception("Operation aborted.")
                            End If

                            ' Directory entries are not logged but still go through the read loop
                            ' below.
                            If Not entry.IsDirectory Then
                                LogsBuilder.AppendLine(entry.FileName)
                            End If

                            ' A fresh buffer is allocated for each entry and zipReadOffset is
                            ' reset to 0. zipReadOffset holds the offset within the entry of the
                            ' current buffer's first byte.
                            ReDim buffer(bufferSize - 1)
                            zipReadOffset = 0
                            readbytes = zIStr.Read(buffer, 0, buffer.Length)
                            ' zipCurRead counts bytes read so far in this entry and drives the
                            ' progress percentage.
                            Dim zipCurRead As Long = readbytes
                            ' Read returns 0 when the entry's data is exhausted, which ends the
                            ' loop for this entry.
                            While readbytes > 0

                                If IS_ABORTED Then
                                    Throw New Exception("Operation aborted.")
                                End If

                                ' Each pattern is searched separately in the same buffer, so one
                                ' buffer can produce several hits, each with its own prompt.
                                For Each criticalcode In criticalcodes

                                    If IS_ABORTED Then
                                        Throw New Exception("Operation aborted.")
                                    End If

                                    ' Each pattern is turned into bytes with ASCII encoding, so
                                    ' any non-ASCII character in criticalcodes becomes "?" before
                                    ' the search. Only the bytes of this read are searched.
                                    Dim findcode As Long = Functions.FindByte(buffer, System.Text.Encoding.ASCII.GetBytes(criticalcode), readbytes)
                                    ' FindByte gives -1 when the code is absent; a hit at offset 0 counts too.
                                    If findcode >= 0 Then
                                        IS_SUSP = True
                                        IS_SUSP_FILE = entry.FileName
                                        IS_SUSP_FILE_COUNT += 1

                                        Dim msgtext As New System.Text.StringBuilder

                                        msgtext.AppendLine()
                                        msgtext.Append("Found suspicion code in this file:")
                                        msgtext.AppendLine().AppendLine()
                                        msgtext.Append(entry.FileName)
                                        msgtext.AppendLine().AppendLine()
                                        msgtext.Append("Offset").Append(vbTab).Append(vbTab).Append("00 01 02 03 04 05 06 07 08 09 0A 0B 0C 0D 0E 0F")
                                        msgtext.AppendLine()
                                        ' The reported offset is the match index in the buffer
                                        ' plus the bytes read before it. With a 4096-byte buffer,
                                        ' a hit at index 16 of the third read gives 8192 + 16 =
                                        ' 8208. The hex and text columns show 16 bytes starting at
                                        ' the hit.
                                        msgtext.Append(Functions.GetHexFromValue(findcode + zipReadOffset, 10, "")).Append(vbTab).Append(Functions.BytesToHex(buffer, findcode, 16, " ")).Append(vbTab).Append(Functions.BytesToString(buffer, findcode, 16))
                                        msgtext.AppendLine()
                                        ' The hit is logged before the user is asked, so it stays
                                        ' in the log whatever the answer.
                                        LogsBuilder.AppendLine(msgtext.ToString)

                                        msgtext.AppendLine()
                                        msgtext.Append("Do you want the scan to continue?")


                                        ' Defaults to Yes, so with confirmations off every hit is
                                        ' logged and the scan continues. IS_SUSP_FILE_COUNT then
                                        ' counts hits rather than files, and one pattern found in
                                        ' several buffers adds more than one.
                                        Dim oResp As DialogResult = DialogResult.Yes

                                        If m_showconfirmation Then
                                            oResp = MessageBox.Show(msgtext.ToString, "Confirmation: SUSPICION FILE", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                                        End If

                                        If oResp = Windows.Forms.DialogResult.No Then
                                            StatusStripTextUpdate(Me.StatusStripDetails, Me.ToolStripStatusLabelStatus, "FOUND SUSPICION FILE: " & entry.FileName & " ( DO NOT INSTALL THIS FILE FROM UNKNOWN SOURCE )")
                                            Application.DoEvents()
                                            ' Stopping here leaves both Using blocks, which closes
                                            ' the streams, and skips the final summary. IS_SUSP
                                            ' remains True for DataScan.
                                            Exit Sub
                                        End If

                                    End If

                                Next

                                ' statuscount goes 0, 1, 2, 3 and is then reset, so the status bar is
                                ' refreshed on every fourth buffer. The counter is shared across
                                ' files and is not reset per file.
                                If statuscount > 2 Then
                                    ' For example, after 3 of 4 equal reads of an entry,
                                    ' zipCurRead / UncompressedSize is 0.75 and the status shows
                                    ' 75%.
                                    StatusStripTextUpdate(Me.StatusStripDetails, Me.ToolStripStatusLabelStatus, "Scanning: " & entry.FileName & " - " & CStr(Format((zipCurRead / entry.UncompressedSize), "#0%")))
                                    Application.DoEvents()
                                    statuscount = 0
                                Else
                                    statuscount += 1
                                End If

                                ' zipReadOffset moves past the searched buffer before the next
                                ' read, so it keeps giving the entry offset of the new buffer's
                                ' first byte.
                                zipReadOffset += readbytes
                                readbytes = zIStr.Read(buffer, 0, buffer.Length)
                                zipCurRead += readbytes
                            End While

                            entry = zIStr.GetNextEntry()

                        End While
                        LogsBuilder.AppendLine()

                    End Using
                End Using

            Else
                ' In folder mode each key of searchfolders.Files is a full path that is opened
                ' directly. Its value is used as the total for the progress figure.
                For Each file In searchfolders.Files

                    If Not m_fullvpkscan Then

                        Dim filenameOK As Boolean = False

                        For Each eboot In filesToCheck

                            If IS_ABORTED Then
                                Throw New Exception("Operation aborted.")
                            End If

                            ' Applies the same name filter as file mode, here to the full path.
                            If file.Key.ToLower.Contains(eboot) Or file.Key.ToLower.Contains(eboot) Or file.Key.ToLower.Contains(eboot) Then
                                filenameOK = True
                                Exit For
                            End If
                        Next

                        If Not filenameOK Then
                            Continue For
                        End If

                    End If

                    If IS_ABORTED Then
                        Throw New Exception("Operation aborted.")
                    End If

                    ' The path is made relative by removing VPKFolder and the separator after it.
                    ' For VPKFolder "C:\app" and key "C:\app\eboot.bin", this gives "eboot.bin".
                    Dim _filename As String = file.Key.Replace(VPKFolder, "").Substring(1)
                    LogsBuilder.AppendLine(_filename)

                    'VPK Extracted mode                

                    Using zStr = New FileStream(file.Key, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

                        ' The offset, buffer and read counter are local to each file, so each
                        ' file's offsets start at 0.
                        Dim zipReadOffset As Long = 0
                        Dim bufferSize As Integer = Functions.buffersize
                        Dim buffer() As Byte
                        ReDim buffer(bufferSize - 1)
                        Dim readbytes As Integer = zStr.Read(buffer, 0, buffer.Length)
                        'record the total bytes read in the most recent read
                        Dim zipCurRead As Long = readbytes
                        ' Read returns 0 at end of file, which ends the loop; an empty file is
                        ' logged by name only and never searched.
                        While readbytes > 0

                            If IS_ABORTED Then
                                Throw New Exception("Operation aborted.")
                            End If

                            For Each criticalcode In criticalcodes

                                If IS_ABORTED Then
                                    Throw New Exception("Operation aborted.")
                                End If

                                Dim findcode As Long = Functions.FindByte(buffer, System.Text.Encoding.ASCII.GetBytes(criticalcode), readbytes)
                                If findcode >= 0 Then
                                    IS_SUSP = True
                                    IS_SUSP_FILE = _filename
                                    IS_SUSP_FILE_COUNT += 1

                                    Dim msgtext As New System.Text.StringBuilder

                                    msgtext.AppendLine()
                                    msgtext.Append("Found suspicion code in this file:")
                                    msgtext.AppendLine().AppendLine()
                                    msgtext.Append(_filename)
                                    msgtext.AppendLine().AppendLine()
                                    msgtext.Append("Offset").Append(vbTab).Append(vbTab).Append("00 01 02 03 04 05 06 07 08 09 0A 0B 0C 0D 0E 0F")
                                    msgtext.AppendLine()
                                    ' Uses the same offset rule as file mode: the index in the
                                    ' buffer plus zipReadOffset.
                                    msgtext.Append(Functions.GetHexFromValue(findcode + zipReadOffset, 10, "")).Append(vbTab).Append(Functions.BytesToHex(buffer, findcode, 16, " ")).Append(vbTab).Append(Functions.BytesToString(buffer, findcode, 16))
                                    msgtext.AppendLine()
                                    LogsBuilder.AppendLine(msgtext.ToString)

                                    msgtext.AppendLine()
                                    msgtext.Append("Do you want the scan to continue?")

                                    Dim oResp As DialogResult = DialogResult.Yes

                                    If m_showconfirmation Then
                                        oResp = MessageBox.Show(msgtext.ToString, "Confirmation: SUSPICION FILE", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                                    End If

                                    If oResp = Windows.Forms.DialogResult.No Then
                                        StatusStripTextUpdate(Me.StatusStripDetails, Me.ToolStripStatusLabelStatus, "FOUND SUSPICION FILE: " & _filename & " ( DO NOT INSTALL THIS FILE FROM UNKNOWN SOURCE )")
                                        Application.DoEvents()
                                        ' Same early exit as file mode: the file stream is closed
                                        ' and the summary is skipped.
                                        Exit Sub
                                    End If

                                End If

                            Next

                            If statuscount > 2 Then
                                ' Progress here divides zipReadOffset, taken before the current
                                ' buffer is added, by file.Value, so it trails the bytes actually
                                ' read by one buffer.
                                StatusStripTextUpdate(Me.StatusStripDetails, Me.ToolStripStatusLabelStatus, "Scanning: " & _filename & " - " & CStr(Format((zipReadOffset / file.Value), "#0%")))
                                Application.DoEvents()
                                statuscount = 0
                            Else
                                statuscount += 1
                            End If

                            'repeat read operation and write. Update the total bytes read and those currently read
                            zipReadOffset += readbytes
                            readbytes = zStr.Read(buffer, 0, buffer.Length)
                            zipCurRead += readbytes

                        End While
                    End Using

                Next

                LogsBuilder.AppendLine()
            End If

            ' The summary names the last file with a hit, taken from IS_SUSP_FILE, and reports the
            ' total hit count.
            If Not IS_SUSP Then
                StatusStripTextUpdate(Me.StatusStripDetails, Me.ToolStripStatusLabelStatus, "Scan complete, no suspicion data were found ( Mark it as SAFE before install it )")
                LogsBuilder.AppendLine("Scan complete, no suspicion data were found ( Mark it as SAFE before install it )").AppendLine()
            Else
                StatusStripTextUpdate(Me.StatusStripDetails, Me.ToolStripStatusLabelStatus, "FOUND SUSPICION FILE: " & IS_SUSP_FILE & " ( DO NOT INSTALL THIS FILE FROM UNKNOWN SOURCE )")
                ' The "#" placeholder is replaced with the count, so 3 hits give "Found 3
                ' suspicion codes".
                LogsBuilder.AppendLine("Found # suspicion codes".Replace("#", IS_SUSP_FILE_COUNT) & " ( DO NOT INSTALL THIS FILE FROM UNKNOWN SOURCE )").AppendLine()
            End If
            Application.DoEvents()


        Catch ex As Exception
            ' Any exception in the worker, including the "Operation aborted." ones thrown on
            ' IS_ABORTED, is passed to ReportWorkerError.
            ReportWorkerError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Both this handler and the CheckStateChanged handler copy the checked state into
    ''' m_showconfirmation. A change made in code therefore keeps the flag in step, just as a user
    ''' click does.
    ''' </summary>
    Private Sub ShowConfirmationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowConfirmationToolStripMenuItem.Click
        m_showconfirmation = Me.ShowConfirmationToolStripMenuItem.Checked
    End Sub

    Private Sub ShowConfirmationToolStripMenuItem_CheckStateChanged(sender As Object, e As EventArgs) Handles ShowConfirmationToolStripMenuItem.CheckStateChanged
        m_showconfirmation = Me.ShowConfirmationToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' ButtonDetail is shown only when standard buttons are hidden, and every other listed button
    ''' follows m_standardbtn. The CheckStateChanged handler below repeats this, so a programmatic
    ''' change to Checked also applies it.
    ''' </summary>
    Private Sub StandardButtonsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StandardButtonsToolStripMenuItem.Click
        m_standardbtn = Me.StandardButtonsToolStripMenuItem.Checked
        Me.ButtonDetail.Visible = If(m_standardbtn, False, True)
        Me.ButtonBrowse.Visible = m_standardbtn
        Me.ButtonCreate.Visible = m_standardbtn
        Me.ButtonExport.Visible = m_standardbtn
        Me.ButtonImport.Visible = m_standardbtn
        Me.ButtonCheck4Updates.Visible = m_standardbtn
        Me.ButtonCompleteScan.Visible = m_standardbtn
        Me.ButtonDisablePre.Visible = m_standardbtn
        Me.ButtonEnablePre.Visible = m_standardbtn
        Me.ButtonReload.Visible = m_standardbtn
        Me.ButtonOpenFile.Visible = m_standardbtn
        Me.ButtonOpenFolder.Visible = m_standardbtn
        Me.ButtonShowLogs.Visible = m_standardbtn
        Me.ButtonHashFiles.Visible = m_standardbtn
        Me.ButtonInfos.Visible = m_standardbtn
    End Sub

    Private Sub StandardButtonsToolStripMenuItem_CheckStateChanged(sender As Object, e As EventArgs) Handles StandardButtonsToolStripMenuItem.CheckStateChanged
        m_standardbtn = Me.StandardButtonsToolStripMenuItem.Checked
        Me.ButtonDetail.Visible = If(m_standardbtn, False, True)
        Me.ButtonBrowse.Visible = m_standardbtn
        Me.ButtonCreate.Visible = m_standardbtn
        Me.ButtonExport.Visible = m_standardbtn
        Me.ButtonImport.Visible = m_standardbtn
        Me.ButtonCheck4Updates.Visible = m_standardbtn
        Me.ButtonCompleteScan.Visible = m_standardbtn
        Me.ButtonDisablePre.Visible = m_standardbtn
        Me.ButtonEnablePre.Visible = m_standardbtn
        Me.ButtonReload.Visible = m_standardbtn
        Me.ButtonOpenFile.Visible = m_standardbtn
        Me.ButtonOpenFolder.Visible = m_standardbtn
        Me.ButtonShowLogs.Visible = m_standardbtn
        Me.ButtonHashFiles.Visible = m_standardbtn
        Me.ButtonInfos.Visible = m_standardbtn
    End Sub

    ''' <summary>
    ''' Shows LogsBuilder in a modal read-only window with a copy button. When hash results exist,
    ''' it also adds a Save Hash As button wired to SaveHashAsButton_Click.
    ''' </summary>
    Private Sub ToolStripSplitButtonLog_ButtonClick(sender As Object, e As EventArgs) Handles ToolStripSplitButtonLog.ButtonClick, ButtonShowLogs.Click

        Using newWindow As New Form
            Dim txtb As TextBox = Nothing
            Dim btns As Button = Nothing
            Dim btncp As Button = Nothing
            Dim managed As New LogsClipboardClosure

            newWindow.Icon = Me.Icon
            newWindow.Text = "Logs"
            newWindow.StartPosition = FormStartPosition.CenterParent
            newWindow.FormBorderStyle = FormBorderStyle.Sizable
            newWindow.Size = New Size(530, 480)
            newWindow.MinimumSize = New Size(400, 300)
            newWindow.MaximizeBox = False
            newWindow.MinimizeBox = False
            newWindow.Font = New Font("Courier New", 8.25)
            newWindow.ShowInTaskbar = False
            newWindow.AutoScaleMode = AutoScaleMode.Font

            managed.LogsTextBox = New TextBox
            txtb = managed.LogsTextBox

            txtb.Font = New Font("Courier New", 8.25)
            txtb.Multiline = True
            txtb.Dock = DockStyle.Fill
            txtb.WordWrap = False
            txtb.ReadOnly = True
            txtb.BackColor = Color.FromArgb(244, 244, 244)
            ' Null characters are removed before display, as in the Infos window.
            txtb.Text = LogsBuilder.ToString.Replace(vbNullChar, "")
            txtb.SelectionStart = 0
            txtb.BorderStyle = BorderStyle.FixedSingle
            txtb.ScrollBars = ScrollBars.Vertical

            btncp = New Button
            btncp.Text = "Copy to Clipboard"
            btncp.Dock = DockStyle.Bottom
            AddHandler btncp.Click, AddressOf managed.CopyLogsText

            btns = New Button
            btns.Text = "Save Hash As"
            btns.Dock = DockStyle.Bottom
            AddHandler btns.Click, AddressOf SaveHashAsButton_Click


            newWindow.Controls.Add(txtb)
            ' Save Hash As is offered only when CRC32Builder has text and CRC32Class is not busy,
            ' so output from a running hash job cannot be saved from here.
            If CRC32Builder.Length > 0 AndAlso Not CRC32Class.IsBusy Then newWindow.Controls.Add(btns)
            ' Docking works in reverse order of adding, so the copy button sits at the very
            ' bottom, Save Hash As above it, and the text box fills the rest.
            newWindow.Controls.Add(btncp)

            newWindow.ShowDialog()
        End Using

    End Sub

End Class
