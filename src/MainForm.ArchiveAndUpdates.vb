Imports System.Xml
Imports Ionic.Zip
Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports System.Security.AccessControl

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Important Functions"

    ''' <summary>
    ''' Opens the archive, takes the first entry that SelectEntries matches for datafilename, and
    ''' extracts it into a memory buffer. No match gives Nothing, and so does any exception,
    ''' including an entry over Int32.MaxValue bytes, where CInt overflows. Callers cannot tell a
    ''' missing entry from an unreadable archive.
    ''' </summary>
    Public Function ReadByteFromVPK(ByVal infile As String, ByVal datafilename As String) As Byte()
        Try
            Dim result As Byte() = Nothing
            Using zip As ZipFile = New ZipFile(infile)
                Dim fileData As ZipEntry = zip.SelectEntries(datafilename).FirstOrDefault()

                If fileData IsNot Nothing Then
                    ' The capacity is only a starting size; the stream still grows if extraction
                    ' writes more.
                    Using file = New MemoryStream(CInt(fileData.UncompressedSize))
                        fileData.Extract(file)
                        file.Position = 0
                        result = file.ToArray
                    End Using
                End If
            End Using
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Walks the entry headers one at a time with ZipInputStream instead of loading the archive
    ''' directory. Returns the compression level of the first entry whose name equals datafilename
    ''' exactly, case included. A missing entry and a read error both return 0.
    ''' </summary>
    Public Function ReadDataCompression(ByVal infile As String, ByVal datafilename As String) As Integer

        Try
            Using fs As FileStream = New FileStream(infile, FileMode.Open, FileAccess.Read, FileShare.Read)
                Using s As ZipInputStream = New ZipInputStream(fs, False)
                    Dim e As ZipEntry = s.GetNextEntry
                    Do Until IsNothing(e)
                        If e.FileName = datafilename Then
                            Return e.CompressionLevel
                        End If
                        e = s.GetNextEntry
                    Loop
                End Using
            End Using
            Return 0
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the archive-wide CompressionLevel from ZipFile.Read, or -1 when the archive cannot
    ''' be read, unlike the 0 that ReadDataCompression returns on failure.
    ''' </summary>
    Public Function ReadVPKCompression(ByVal infile As String) As Integer
        Try
            Using zip = Ionic.Zip.ZipFile.Read(infile)
                Return zip.CompressionLevel
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Adds the disk file newdatafile under the archive folder datafiledirpath, or replaces it
    ''' there, and sets the level used for entries written by this save. The comment is replaced
    ''' only when one is given, and Save rewrites the archive at infile. There is no Try, so read,
    ''' update and save errors reach the caller.
    ''' </summary>
    Public Sub UpdateDataInVPK(ByVal infile As String, ByVal newdatafile As String,
                               ByVal datafiledirpath As String, Optional ByVal comment As String = Nothing,
                               Optional ByVal compressionlevel As Ionic.Zlib.CompressionLevel = Ionic.Zlib.CompressionLevel.Default)
        Using zip As ZipFile = ZipFile.Read(infile)
            zip.CompressionLevel = compressionlevel
            zip.UpdateFile(newdatafile, datafiledirpath)
            If comment IsNot Nothing Then
                zip.Comment = comment
            End If
            zip.Save()
        End Using
    End Sub

    ''' <summary>
    ''' Same as the single-file overload, but for many files in one save. The arrays are paired by
    ''' index through the counter int, so datafiledirpath needs at least as many items as
    ''' newdatafile.
    ''' </summary>
    Public Sub UpdateDataInVPK(ByVal infile As String, ByVal newdatafile() As String,
                               ByVal datafiledirpath() As String, Optional ByVal comment As String = Nothing,
                               Optional ByVal compressionlevel As Ionic.Zlib.CompressionLevel = Ionic.Zlib.CompressionLevel.Default)
        Using zip As ZipFile = ZipFile.Read(infile)
            zip.CompressionLevel = compressionlevel
            Dim int As Integer = 0
            For Each item As String In newdatafile
                zip.UpdateFile(newdatafile(int), datafiledirpath(int))
                int += 1
            Next
            If comment IsNot Nothing Then
                zip.Comment = comment
            End If
            zip.Save()
        End Using
    End Sub

    ''' <summary>
    ''' Writes contents from memory: each name in dataname becomes, or replaces, an entry holding
    ''' the byte array at the same index in newdatabyte. All of them are written by one Save.
    ''' </summary>
    Public Sub UpdateDataInVPK(ByVal infile As String, ByVal dataname() As String, ByVal newdatabyte()() As Byte,
                               Optional ByVal comment As String = Nothing,
                               Optional ByVal compressionlevel As Ionic.Zlib.CompressionLevel = Ionic.Zlib.CompressionLevel.Default)
        Using zip As ZipFile = ZipFile.Read(infile)
            zip.CompressionLevel = compressionlevel
            Dim int As Integer = 0
            For Each item As String In dataname
                zip.UpdateEntry(dataname(int), newdatabyte(int))
                int += 1
            Next
            If comment IsNot Nothing Then
                zip.Comment = comment
            End If
            zip.Save()
        End Using
    End Sub

    ''' <summary>
    ''' Single-entry form of the byte overload; each call rewrites the archive once.
    ''' </summary>
    Public Sub UpdateDataInVPK(ByVal infile As String, ByVal dataname As String, ByVal newdatabyte() As Byte,
                               Optional ByVal comment As String = Nothing,
                               Optional ByVal compressionlevel As Ionic.Zlib.CompressionLevel = Ionic.Zlib.CompressionLevel.Default)
        Using zip As ZipFile = ZipFile.Read(infile)
            zip.CompressionLevel = compressionlevel
            zip.UpdateEntry(dataname, newdatabyte)
            If comment IsNot Nothing Then
                zip.Comment = comment
            End If
            zip.Save()
        End Using
    End Sub

    ''' <summary>
    ''' Returns Nothing when the archive cannot be opened or read.
    ''' </summary>
    Private Function ReadCommentFromVPK(ByVal infile As String) As String
        Try
            Using zip As ZipFile = New ZipFile(infile)
                Return zip.Comment
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region "MainForm Load&Open&Reset&Error"

    ''' <summary>
    ''' Returns the form to its no-archive state. Clears the archive list, the scan flags and the
    ''' values read from the last archive, empties the preview, disables the archive tools, and
    ''' restarts the log with the banner line.
    ''' </summary>
    Private Sub ResetCtrls()
        Me.Icon = (ImageToIcon(My.Resources.icon, 0, 0))
        Me.Text = "VPKViewer"
        Me.AllowDrop = False
        Publicers.VpkCabinet = New List(Of VPKArchive)
        ListViewFiles.AllowDrop = False
        TreeViewDirs.AllowDrop = False
        SplitContainer1.AllowDrop = False
        Publicers.LogsBuilder.Clear()
        Publicers.LogsBuilder.AppendLine("VPKViewer v0.5b Copyright (c) QUABETOR 2016").AppendLine()
        ' A font file at Publicers.customfont becomes the preview font. The log names the size
        ' only when it is not 11 and at least 6, but the font is created with m_customfontsize
        ' either way.
        If File.Exists(Publicers.customfont) Then
            Publicers.pfc = New Drawing.Text.PrivateFontCollection
            Publicers.pfc.AddFontFile(Publicers.customfont)
            If Configs.m_customfontsize <> 11 AndAlso Configs.m_customfontsize >= 6 Then
                Publicers.LogsBuilder.AppendLine("Custom font has been found and loaded with this size ( " & Configs.m_customfontsize & " ) :")
            Else
                Publicers.LogsBuilder.AppendLine("Custom font has been found and loaded:")
            End If
            Publicers.LogsBuilder.AppendLine(Publicers.customfont).AppendLine()
            Me.FrameBoxImage.Font = New Drawing.Font(Publicers.pfc.Families(0), Configs.m_customfontsize, FontStyle.Bold)
        End If
        ' These flags are cleared so that checks such as the IS_ERROR guard at the top of the tool
        ' handlers do not carry over from the last archive.
        Publicers.IS_SUSP = False
        Publicers.IS_SUSP_FILE = Nothing
        Publicers.IS_SUSP_FILE_COUNT = 0
        Publicers.IS_ERROR = False
        Publicers.IS_ABORTED = False
        Publicers.m_comment = Nothing
        Publicers.m_name = Nothing
        Publicers.m_rootname = Nothing
        Publicers.m_region = Nothing
        Publicers.m_appver = Nothing
        Publicers.m_safe = Nothing
        Publicers.m_dumpver = Nothing
        Publicers.m_dumpvershort = Nothing
        Publicers.m_dumpcrc32 = Nothing
        Publicers.m_apptype = Nothing
        Publicers.CRC32Builder.Clear()
        ButtonDetail.Text = "..."
        TreeViewDirs.Nodes.Clear()
        ListViewFiles.Items.Clear()
        ListViewFiles.Enabled = False
        TreeViewDirs.Enabled = False
        LabelLoading.Visible = False
        SplitContainer1.Enabled = False
        BrowseLocationToolStripMenuItem.Enabled = False
        ReloadToolStripMenuItem.Enabled = False
        FTPToolStripMenuItem.Enabled = False
        FindToolStripMenuItem.Enabled = False
        InfosToolStripMenuItem.Enabled = False
        RenameToolStripMenuItem.Enabled = False
        ButtonInfos.Enabled = False
        Publicers.m_VPKDataByte = Nothing
        ' Clean and the Icon setter each call Redraw, so drawing is held around them and the
        ' preview repaints once.
        RedrawSuspenderResumer.SuspendDrawing(Me.FrameBoxImage)
        Me.FrameBoxImage.Clean()
        Me.FrameBoxImage.Icon = My.Resources.ico
        RedrawSuspenderResumer.ResumeDrawing(Me.FrameBoxImage)
        CreateVPKInstallerToolStripMenuItem.Enabled = False
        ExportLoaderModulesToolStripMenuItem.Enabled = False
        ImportLoaderModulesToolStripMenuItem.Enabled = False
        CheckForGameUpdatesToolStripMenuItem.Enabled = False
        CompleteFilesScanToolStripMenuItem.Enabled = False
        VPKsCompressionToolStripMenuItem.Enabled = False
        ExtractVPKContentsToolStripMenuItem.Enabled = False
        AccessPremissionsToolStripMenuItem.Enabled = False
        EnableUNSAFEToolStripMenuItem.Enabled = False
        DisableSAFEToolStripMenuItem.Enabled = False
        HashFilesCrc32ToolStripMenuItem.Enabled = False
        FTPTransferToolStripMenuItem.Enabled = False
        RenameToolStripMenuItem1.Enabled = False
        FindFilesFoldersToolStripMenuItem.Enabled = False
        ButtonCreate.Enabled = False
        ButtonExport.Enabled = False
        ButtonImport.Enabled = False
        ButtonCheck4Updates.Enabled = False
        ButtonCompleteScan.Enabled = False
        ButtonDisablePre.Enabled = False
        ButtonEnablePre.Enabled = False
        ButtonReload.Enabled = False
        ButtonBrowse.Enabled = False
        ButtonHashFiles.Enabled = False
        ButtonEnablePre.BackColor = Color.White
        ButtonDisablePre.BackColor = Color.White
        ' DoEvents lets the disabled controls and cleared views paint before the caller continues.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Toggles the controls that need an open archive. The archive tools follow _Enabled only when
    ''' the loaded data has an SFO. For an APP type, the update check and loader module import and
    ''' export stay off.
    ''' </summary>
    Private Sub EnableCtrls(ByVal _Enabled As Boolean)
        OpenFileToolStripMenuItem.Enabled = _Enabled
        OpenFolderToolStripMenuItem.Enabled = _Enabled
        BrowseLocationToolStripMenuItem.Enabled = _Enabled
        ReloadToolStripMenuItem.Enabled = _Enabled
        ButtonBrowse.Enabled = _Enabled
        ButtonOpenFile.Enabled = _Enabled
        ButtonOpenFolder.Enabled = _Enabled
        ButtonReload.Enabled = _Enabled
        ListViewFiles.Enabled = _Enabled
        TreeViewDirs.Enabled = _Enabled
        SplitContainer1.Enabled = _Enabled
        SplitContainer1.AllowDrop = _Enabled
        ListViewFiles.AllowDrop = _Enabled
        TreeViewDirs.AllowDrop = _Enabled
        FTPToolStripMenuItem.Enabled = _Enabled
        FindToolStripMenuItem.Enabled = _Enabled
        InfosToolStripMenuItem.Enabled = _Enabled
        RenameToolStripMenuItem.Enabled = _Enabled
        ButtonInfos.Enabled = _Enabled
        Me.AllowDrop = _Enabled
        If Publicers.m_VPKDataByte.SFO IsNot Nothing Then
            ButtonCreate.Enabled = _Enabled
            ButtonExport.Enabled = If(Publicers.m_apptype = "APP", False, _Enabled)
            ButtonImport.Enabled = If(Publicers.m_apptype = "APP", False, _Enabled)
            ButtonCheck4Updates.Enabled = If(Publicers.m_apptype = "APP", False, _Enabled)
            ButtonCompleteScan.Enabled = _Enabled
            ButtonDisablePre.Enabled = _Enabled
            ButtonEnablePre.Enabled = _Enabled
            ButtonHashFiles.Enabled = _Enabled
            CreateVPKInstallerToolStripMenuItem.Enabled = _Enabled
            ExportLoaderModulesToolStripMenuItem.Enabled = _Enabled
            ImportLoaderModulesToolStripMenuItem.Enabled = _Enabled
            CheckForGameUpdatesToolStripMenuItem.Enabled = If(Publicers.m_apptype = "APP", False, _Enabled)
            ' These two items are set a second time; this later value, off for APP, is the one
            ' that stays.
            ExportLoaderModulesToolStripMenuItem.Enabled = If(Publicers.m_apptype = "APP", False, _Enabled)
            ImportLoaderModulesToolStripMenuItem.Enabled = If(Publicers.m_apptype = "APP", False, _Enabled)
            CompleteFilesScanToolStripMenuItem.Enabled = _Enabled
            ExtractVPKContentsToolStripMenuItem.Enabled = _Enabled
            VPKsCompressionToolStripMenuItem.Enabled = _Enabled
            AccessPremissionsToolStripMenuItem.Enabled = _Enabled
            EnableUNSAFEToolStripMenuItem.Enabled = _Enabled
            DisableSAFEToolStripMenuItem.Enabled = _Enabled
            HashFilesCrc32ToolStripMenuItem.Enabled = _Enabled
            FTPTransferToolStripMenuItem.Enabled = _Enabled
            RenameToolStripMenuItem1.Enabled = _Enabled
            FindFilesFoldersToolStripMenuItem.Enabled = _Enabled
        Else
            ' Without an SFO, reload, browse, FTP, find, info and rename stay off even when
            ' _Enabled is True, overriding the values set at the top.
            ReloadToolStripMenuItem.Enabled = False
            ButtonReload.Enabled = False
            BrowseLocationToolStripMenuItem.Enabled = False
            ButtonBrowse.Enabled = False
            FTPToolStripMenuItem.Enabled = False
            FindToolStripMenuItem.Enabled = False
            InfosToolStripMenuItem.Enabled = False
            RenameToolStripMenuItem.Enabled = False
            ButtonInfos.Enabled = False
        End If
        ' While flat view is checked, the folder tree stays disabled even when the other controls
        ' are enabled.
        If _Enabled AndAlso FlatViewFilesFoldersToolStripMenuItem.Checked Then
            TreeViewDirs.Enabled = False
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Fills livearea_background and startup_image from the first livearea-background and gate
    ''' elements, each empty when absent. Both are cleared first, so a parse failure leaves them
    ''' empty rather than holding the previous archive's values. All errors are swallowed.
    ''' </summary>
    Public Sub LoadXML(ByVal XML() As Byte)
        Try
            livearea_background = ""
            startup_image = ""
            Dim xmldoc As New XmlDocument
            ' With no resolver, loading cannot pull in external DTDs or entities.
            xmldoc.XmlResolver = Nothing
            Dim ms As New IO.MemoryStream(XML)
            xmldoc.Load(ms)
            Dim node_livearea_background As XmlNodeList = xmldoc.GetElementsByTagName("livearea-background")
            livearea_background = If(node_livearea_background.Count > 0, node_livearea_background.Item(0).InnerText, "")
            Dim node_startup_image As XmlNodeList = xmldoc.GetElementsByTagName("gate")
            startup_image = If(node_startup_image.Count > 0, node_startup_image.Item(0).InnerText, "")
            Try
                Dim node_image As XmlNodeList = xmldoc.GetElementsByTagName("lang")
                ' When a lang element exists, the background comes instead from the first image
                ' element, with the first lang text, null characters and outer spaces removed. For
                ' example, image "en/bg.png" with lang "en" gives "/bg.png". A failure here keeps
                ' the values found above.
                If node_image.Count > 0 Then
                    livearea_background = xmldoc.GetElementsByTagName("image").Item(0).InnerText.Replace(xmldoc.GetElementsByTagName("lang").Item(0).InnerText, "").Replace(vbNullChar, "").Trim
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs the creation chosen by Publicers.CreateVpkMode; Full mode needs Publicers.VPKFolder to
    ''' be an existing folder. When Configs.m_showconfirmation is off, the dialog is skipped and the
    ''' answer counts as Yes. Controls and cursor are changed for the run and restored after RunTool
    ''' returns.
    ''' </summary>
    Private Sub CreateVPKInstallerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreateVPKInstallerToolStripMenuItem.Click, ButtonCreate.Click
        If Publicers.IS_ERROR Then Exit Sub
        If Not Directory.Exists(Publicers.VPKFolder) AndAlso Publicers.CreateVpkMode = Publicers.CREATEMODE.Full Then
            MessageBox.Show("Full VPK creation supports only folders mode!", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim msg As New StringBuilder
        If Publicers.CreateVpkMode = Publicers.CREATEMODE.Full Then
            msg.AppendLine("This will create full vpk file from this content.").AppendLine()
            msg.AppendLine("This may take a while depending on data size...").AppendLine()
        Else
            msg.AppendLine("This will create vpk installer file from this content.").AppendLine()
        End If
        msg.AppendLine("Do you want to continue?")
        Dim mResult As DialogResult = DialogResult.Yes
        If Configs.m_showconfirmation Then
            mResult = MessageBox.Show(msg.ToString, "Confirmation: Create VPK",
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        End If
        If mResult = DialogResult.No Then Exit Sub
        EnableCtrls(False)
        Me.Cursor = Cursors.AppStarting
        Application.DoEvents()
        RunTool(Sub()
                    If Publicers.CreateVpkMode = Publicers.CREATEMODE.Full Then
                        CreateVPKFull()
                    Else
                        CreateVPKInstaller()
                    End If
                End Sub)
        EnableCtrls(True)
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Starts the update check on the background worker. A region that is non-empty but shorter
    ''' than 9 characters shows a message and stops. An empty title ID, or an empty url_final after
    ''' RefreshUrl, stops without a message. A check that is already running is not started again.
    ''' </summary>
    Private Sub CheckForGameUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForGameUpdatesToolStripMenuItem.Click, ButtonCheck4Updates.Click
        If Publicers.IS_ERROR Then Exit Sub
        If Publicers.m_region <> "" AndAlso Publicers.m_region.Length < 9 Then
            MessageBox.Show("First you need to load any vpk game to check for updates!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' tid is a field that the worker reads when it builds its result.
        tid = Publicers.m_region
        If tid Is Nothing Or tid = "" Then
            Exit Sub
        End If
        RefreshUrl()
        If url_final Is Nothing Or url_final = "" Then
            Exit Sub
        End If
        If Not BackgroundWorkerUpdateChecker.IsBusy = True Then
            Publicers.LogsBuilder.AppendLine("Checking for game updates...").AppendLine()
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Checking for game updates...")
            Application.DoEvents()
            BackgroundWorkerUpdateChecker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Downloads the XML at url_final and builds UpdateChecker_Msg and UpdateChecker_MsgLink, which
    ''' RunWorkerCompleted then shows. Both are cleared first, so a failed check never shows the
    ''' previous result.
    ''' </summary>
    Private Sub BackgroundWorkerUpdateChecker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerUpdateChecker.DoWork
        Control.CheckForIllegalCrossThreadCalls = False
        ' The buttons belong to the UI thread, so they are changed there.
        Me.Invoke(Sub()
                      CheckForGameUpdatesToolStripMenuItem.Enabled = False
                      ButtonCheck4Updates.Enabled = False
                  End Sub)
        Dim mID As Integer = 0
        UpdateChecker_Msg = Nothing
        UpdateChecker_MsgLink = Nothing
        Dim xmls_string As String = Nothing
        Try
            Dim downloadsite As String
            Dim data_xml As String
            Dim xmls_url As String
            data_xml = ""
            downloadsite = url_final

            ' ServicePointManager is process-wide, so this callback governs certificate checks for
            ' this download and for any later HTTPS request in the process.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf Validatecertificate)
            Dim client As WebClient = New WebClient
            client.Encoding = System.Text.Encoding.UTF8
            data_xml = client.DownloadString(downloadsite)
            Dim xmls_title As String = ""
            Dim xmls_comment As String = ""
            Dim xmls_latestver As String = "N/A"
            ' Each section reads the text with a new XmlReader, because an XmlReader only moves
            ' forward.
            Using reader As XmlReader = XmlReader.Create(New IO.StringReader(data_xml))
                reader.ReadToFollowing("title")
                xmls_title = reader.ReadElementContentAsString
            End Using
            Using reader As XmlReader = XmlReader.Create(New IO.StringReader(data_xml))
                reader.ReadToFollowing("package")
                ' Attributes are taken by position, not by name: the first is the URL, the second
                ' the size, the fourth the title and the fifth the version. Each package found
                ' overwrites xmls_string, so the last one is reported.
                While reader.HasAttributes
                    reader.MoveToFirstAttribute()
                    xmls_url = reader.Value
                    reader.MoveToNextAttribute()
                    Dim xmls_sizebyte_Unformated As String = reader.Value
                    Dim xmls_sizebyte As String = GetSizeByFormat(xmls_sizebyte_Unformated)
                    reader.MoveToNextAttribute()
                    Dim xmls_sha1 As String = reader.Value
                    reader.MoveToNextAttribute()
                    Dim xmls_title_release As String = reader.Value
                    reader.MoveToNextAttribute()
                    ' The version attribute is rendered in hex, and its first three digits become
                    ' major.minor: a hex form of 1000000 gives v1.00.
                    Dim xmls_latestver_release As String = "v" & Hex(reader.Value).Substring(0, 3).Insert(1, ".")
                    xmls_latestver = xmls_latestver_release & " (!)"
                    reader.MoveToNextAttribute()
                    Dim xmls_minsysver As String = reader.Value
                    ' The minimum shows N/A when it equals the formatted version, and the maximum
                    ' shows N/A when it equals the minimum.
                    xmls_minsysver = If(xmls_minsysver = xmls_latestver_release, "N/A", xmls_minsysver)
                    reader.MoveToNextAttribute()
                    Dim xmls_maxsysver As String = reader.Value
                    xmls_maxsysver = If(xmls_maxsysver = xmls_minsysver, "N/A", xmls_maxsysver)
                    ' The result is packed as title ID, URL, size and title, joined by "|", and
                    ' split apart again for the message.
                    xmls_string = tid & "|" & xmls_url & "|" & xmls_sizebyte & "|" & xmls_title_release
                    reader.ReadToFollowing("package")
                End While
            End Using

            Using reader As XmlReader = XmlReader.Create(New IO.StringReader(data_xml))
                ' A hybrid_package replaces any package result. From the element,
                ' MoveToNextAttribute lands on the first attribute, so here the size is read
                ' first, then the hash, title and version.
                reader.ReadToFollowing("hybrid_package")
                While reader.HasAttributes
                    reader.MoveToNextAttribute()
                    Dim xmls_sizebyte_Unformated As String = reader.Value
                    Dim xmls_sizebyte As String = GetSizeByFormat(xmls_sizebyte_Unformated)
                    reader.MoveToNextAttribute()
                    Dim xmls_sha1 As String = reader.Value
                    reader.MoveToNextAttribute()
                    Dim xmls_title_release_game As String = reader.Value
                    reader.MoveToNextAttribute()
                    Dim xmls_latestver_Version_game As String = reader.Value
                    Dim xmls_latestver_release As String = "N/A"
                    ' The version is the four digits after -A in the title, with a dot after the
                    ' first two: a title containing -A0105 gives 01.05. Without a match it stays
                    ' N/A.
                    Dim game_regex_pattern As New System.Text.RegularExpressions.Regex("(?<cid>-A)(?<ver>\d\d\d\d)")
                    Dim mGame As System.Text.RegularExpressions.Match = game_regex_pattern.Match(xmls_title_release_game)
                    If mGame.Success Then
                        xmls_latestver_release = mGame.Groups("ver").Value.Insert(2, ".")
                    End If
                    ' Here the second field holds the version instead of a URL.
                    xmls_string = tid & "|" & xmls_latestver_release & "|" & xmls_sizebyte & "|" & xmls_title_release_game
                    reader.ReadToFollowing("hybrid_package")
                End While
            End Using

            Dim changeinfo_allbuilder As New StringBuilder
            Dim changeinfo As String = ""
            Using reader As XmlReader = XmlReader.Create(New IO.StringReader(data_xml))
                ' Every changeinfo element with a non-empty first attribute is appended to the
                ' builder, and changeinfo keeps the last such value.
                reader.ReadToFollowing("changeinfo")
                While reader.HasAttributes
                    reader.MoveToFirstAttribute()
                    xmls_comment = reader.Value
                    reader.ReadToFollowing("changeinfo")
                    If xmls_comment <> "" Then
                        changeinfo_allbuilder.AppendLine(xmls_comment)
                        changeinfo = xmls_comment
                    End If
                End While
            End Using
            ' The numbered sections changeinfo_00 through changeinfo_20, 21 names in all, are
            ' searched in turn, each with a fresh reader.
            For i As Integer = 0 To 20
                xmls_comment = ""
                Using reader As XmlReader = XmlReader.Create(New IO.StringReader(data_xml))
                    reader.ReadToFollowing("changeinfo_" & i.ToString("00"))
                    While reader.HasAttributes
                        reader.MoveToFirstAttribute()
                        xmls_comment = reader.Value
                        reader.ReadToFollowing("changeinfo_" & i.ToString("00"))
                        If xmls_comment <> "" Then
                            changeinfo_allbuilder.AppendLine(xmls_comment)
                        End If
                    End While
                End Using
            Next

            ' VB string literals have no escapes, so the \n markers are plain text until Replace
            ' turns them into line breaks. If no package or hybrid_package was found, xmls_string
            ' is still Nothing, Split throws, and the Catch reports that nothing was found.
            UpdateChecker_Msg = String.Format("An update were found:\n\nTitleID: {0}\nVersion: {1}\nSize: {2}\n\nUpdate Link:\n{3}",
                                  xmls_string.Split("|")(0),
                                  xmls_string.Split("|")(1),
                                  xmls_string.Split("|")(2),
                                  xmls_string.Split("|")(3)).Replace("\n", vbCrLf)
            UpdateChecker_Msg = UpdateChecker_Msg & vbCrLf & vbCrLf & "For more infos on any updates try VitaUpdateChecker!"
            ' The link offered for the clipboard is the fourth field, the title value of the last
            ' package or hybrid_package.
            UpdateChecker_MsgLink = xmls_string.Split("|")(3)
            For Each item As String In UpdateChecker_Msg.Split(vbCrLf)
                If (item.Trim <> "") Then
                    Publicers.LogsBuilder.AppendLine(item).AppendLine()
                End If
            Next
        Catch ex As Exception
            ' Only a failed name lookup, recognised by the start of the exception message, is
            ' shown as it is. Every other error, including a missing package, becomes the
            ' not-found message.
            If ex.Message.Contains("The remote name could not be resolved:") Then
                UpdateChecker_Msg = ex.Message
                UpdateChecker_MsgLink = Nothing
                Publicers.LogsBuilder.AppendLine(ex.Message).AppendLine()
            Else
                UpdateChecker_Msg = "No game\update were found!"
                UpdateChecker_MsgLink = Nothing
                Publicers.LogsBuilder.AppendLine("No game\update were found!").AppendLine()
            End If
        End Try
        ' Only the menu item is re-enabled here; RunWorkerCompleted re-enables both the item and
        ' the button.
        Me.Invoke(Sub() CheckForGameUpdatesToolStripMenuItem.Enabled = True)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork, and a link that is not Nothing means DoWork built a
    ''' result. Answering Yes copies the link to the clipboard; otherwise only the status bar shows
    ''' the message.
    ''' </summary>
    Private Sub BackgroundWorkerUpdateChecker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerUpdateChecker.RunWorkerCompleted
        Publicers.LogsBuilder.AppendLine("Operation complete.")
        If UpdateChecker_MsgLink IsNot Nothing Then
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "An update file were found.")
            Application.DoEvents()
            Dim msg As New StringBuilder
            msg.AppendLine(UpdateChecker_Msg).AppendLine()
            msg.AppendLine("Do you want to copy the download link to clipboard?")
            Dim mResult As DialogResult = MessageBox.Show(msg.ToString, "Confirmation: Update Loader\Modules",
                                                    MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If mResult <> DialogResult.No Then
                My.Computer.Clipboard.SetText(UpdateChecker_MsgLink)
            End If
        Else
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, UpdateChecker_Msg)
            Application.DoEvents()
        End If
        CheckForGameUpdatesToolStripMenuItem.Enabled = True
        ButtonCheck4Updates.Enabled = True
    End Sub

#End Region

End Class
