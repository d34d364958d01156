' Handles the main window's folder browsing, startup and shutdown. Picking a tree node stores its
' path in m_backwordpath and starts a background thread. That thread hands the list refresh to
' CtrlInvoke, and ReadFolder fills ListViewFiles with the VpkCabinet entries whose parent folder
' matches the path. Double-clicking a folder or the back entry in the list moves the tree to the
' new path. On load the form runs a self-check, reads the parameter database and the ini file,
' applies those values to menus, buttons and the font, and opens command-line arguments; on close
' the same ini keys are written back.
Imports VPK_Viewer.VPKArchive
Imports System.IO
Imports VPK_Viewer.Publicers
Imports VPK_Viewer.Configs

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works from the item's Tag, which ReadFolder fills with the entry's FullPath for folders and
    ''' files and with "..." for the back entry. Only a folder (second column Tag "Folder") or the
    ''' back entry changes the path; double-clicking a file does nothing here.
    ''' </summary>
    Private Sub ListViewFiles_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListViewFiles.MouseDoubleClick
        If ListViewFiles.SelectedItems.Count > 0 Then
            If ListViewFiles.SelectedItems(0).Tag <> "..." AndAlso ListViewFiles.SelectedItems(0).Tag <> "/" Then
                If ListViewFiles.SelectedItems(0).SubItems(1).Tag = "Folder" Then
                    ' Replace("\\", ...) is a literal two-character match in VB, so doubled
                    ' backslashes and doubled slashes collapse to a single "/" before the path is
                    ' handed to SelectFoundedNode.
                    m_backwordpath = ListViewFiles.SelectedItems(0).Tag.ToString.Replace("\\", "/").Replace("//", "/")
                    SelectFoundedNode(TreeViewDirs, m_backwordpath, True)
                End If
            ElseIf ListViewFiles.SelectedItems(0).Tag = "..." Then
                'is back
                m_backwordpath = Path.GetDirectoryName(m_backwordpath).Replace("\", "/")
                SelectFoundedNode(TreeViewDirs, m_backwordpath, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The context menu opens only for a right-click that lands on an item; clicks on empty list
    ''' space are ignored.
    ''' </summary>
    Private Sub ListViewFiles_MouseUp(sender As Object, e As MouseEventArgs) Handles ListViewFiles.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ListViewFiles.GetItemAt(e.X, e.Y) IsNot Nothing Then
                ContextMenuStripMenus.Show(ListViewFiles, e.Location.X, e.Location.Y)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entry point of the worker thread started in TreeViewDirsSelect. It touches no control itself
    ''' and passes m_SelectThread to CtrlInvoke together with the form, so all list work happens
    ''' inside m_SelectThread.
    ''' </summary>
    Private Sub SelectThread()
        CtrlInvoke(Me, AddressOf m_SelectThread)
    End Sub

    Private Sub m_SelectThread()
        ' The tree is repainted and the old items are cleared and repainted before BeginUpdate
        ' suspends list drawing for the refill.
        TreeViewDirs.Update()
        ListViewFiles.Items.Clear()
        ListViewFiles.Update()
        ListViewFiles.BeginUpdate()
        LabelLoading.Visible = True

        ' The first path segment becomes the root name. Example: "ux0/app/ABC" gives "ux0".
        m_rootname = m_backwordpath.Split("/"c)(0)
        ReadFolder(ListViewFiles, m_backwordpath)

        ResizeListView()
        ListViewFiles.EndUpdate()
        ' Hidden after EndUpdate, so that the list repaints the place the label held.
        LabelLoading.Visible = False
        ' Clearing the field once the refill is finished drops the form's reference to the
        ' finished thread.
        m_selthread = Nothing
    End Sub

    Private Sub TreeViewDirsSelect()
        ' No browsing happens while IS_ERROR is set.
        If IS_ERROR Then Return
        ' The path is stored before the thread starts, because m_SelectThread reads m_backwordpath
        ' rather than taking a parameter.
        m_backwordpath = TreeViewDirs.SelectedNode.FullPath

        m_selthread = New Threading.Thread(AddressOf SelectThread)
        m_selthread.Priority = Threading.ThreadPriority.Highest
        m_selthread.Name = "SelectThread"
        m_selthread.IsBackground = True
        m_selthread.Start()
    End Sub
    ''' <summary>
    ''' Fills lvctrl for one folder path in three steps: an optional back entry, then every
    ''' sub-folder, then every file. Folders are added before files, so they come first in insertion
    ''' order. The status bar ends with a count summary.
    ''' </summary>
    Private Sub ReadFolder(ByVal lvctrl As System.Windows.Forms.ListView, ByVal rootname As String)
        Dim m_filecount As Integer
        Dim m_foldercount As Integer

        'read all sub-folders from their "relative path" in the root trigger.
        Dim m_extension As String

        Dim listItem As New ListViewItem
        ' A back entry is added only when the path has a parent. Example: "ux0" has an empty
        ' directory name and gets none; "ux0/app" has parent "ux0" and gets one.
        If Len(Path.GetDirectoryName(rootname)) > 0 Then
            listItem = New ListViewItem("...")
            ' The back entry carries "..." as both item and sub-item Tag; the double-click handler
            ' recognises it through the item Tag.
            listItem.SubItems.Add("").Tag = "..."
            listItem.Tag = "..."
            listItem.ImageKey = "back"
            lvctrl.Items.Add(listItem)
        End If

        'read all file from Me "relative path".
        Dim label As String

        Dim m_lst As List(Of VPKArchive) = New List(Of VPKArchive)
        ' Entries are picked by their parent path (Folder), compared case-insensitively, so the
        ' selected folder lists its sub-folders and files.
        m_lst = VpkCabinet.FindAll(Function(p) p.Folder.ToLower = rootname.ToLower)

        'for folders
        For Each vpki As VPKArchive In m_lst
            ' Folder items keep FullPath in the item Tag for navigation and mark their second
            ' column with "Folder", which is the test the double-click handler uses.
            If vpki.Type = VPKArchive.DataType.Folder Then
                listItem = New ListViewItem(vpki.Name)
                listItem.SubItems.Add(RoundBytes(vpki.Size)).Tag = "Folder"
                listItem.Tag = vpki.FullPath
                listItem.SubItems(1).Tag = "Folder"
                listItem.ImageKey = "folder"
                lvctrl.Items.Add(listItem)
                m_foldercount += 1
                ' DoEvents after every item keeps the window processing messages during long
                ' listings.
                Application.DoEvents()

            End If
        Next

        Dim m_counter As Integer = 0
        For Each vpki As VPKArchive In m_lst
            m_extension = Path.GetExtension(vpki.FullPath)
            'for files
            If vpki.Type = VPKArchive.DataType.File Then
                listItem = New ListViewItem(Path.GetFileName(vpki.FullPath))
                listItem.SubItems.Add(RoundBytes(vpki.Size))
                listItem.Tag = vpki.FullPath
                ' The size column shows the RoundBytes text, while its Tag keeps the raw Size
                ' value.
                listItem.SubItems(1).Tag = vpki.Size

                ' Chooses the icon key in this order: ".png" gives "png", ".sfo" gives "sfo", a
                ' path ending in "eboot.bin" gives "bin", and anything else gives "file".
                ' Extension checks are case-insensitive, and every key must match one added in
                ' MainForm_Load.
                listItem.ImageKey = If(m_extension.ToLower = ".png", "png", If(m_extension.ToLower = ".sfo", "sfo", If(vpki.FullPath.ToLower.EndsWith("eboot.bin"), "bin", "file")))
                lvctrl.Items.Add(listItem)

                m_filecount += 1
                ' The counter runs from 0 to 250 and is then reset, so the progress text is
                ' refreshed once every 251 files: at file 251, then file 502, and so on.
                If m_counter >= 250 Then
                    m_counter = 0
                    ToolStripStatusLabelStatus.Text = m_filecount & " Loading files..."
                Else
                    m_counter += 1
                End If
                Application.DoEvents()
            End If
        Next

        ' "..." remains as the status text when the folder has neither files nor sub-folders.
        label = "..."
        If m_filecount > 0 AndAlso m_foldercount > 0 Then
            ' The placeholders are replaced by the counts. Example: 3 files and 2 folders give "3
            ' Files and 2 Folders".
            label = "#1 Files and #2 Folders".Replace("#1", m_filecount).Replace("#2", m_foldercount)
        ElseIf m_filecount > 0 Then
            label = "#1 Files".Replace("#1", m_filecount)
        ElseIf m_foldercount > 0 Then
            label = "#2 Folders".Replace("#2", m_foldercount)
        End If
        ToolStripStatusLabelStatus.Text = label
        Application.DoEvents()
    End Sub

    Private Sub LoadSettings()

        ' Without an ini file the method returns at once and every setting field keeps the value
        ' it already holds.
        If Not IO.File.Exists(INIFile) Then Exit Sub

        ' Each GetKeyValue call below supplies the value used when its key is absent, typed by the
        ' CfgFile.Types argument. The key names must stay identical to the ones SaveSettings
        ' writes.
        Dim cfg As New CfgFile(INIFile, System.Text.Encoding.UTF8)
        cfg.Load()

        'view
        m_showappregion = cfg.GetKeyValue("ShowAppRegion", True, CfgFile.Types.Booleans)
        m_showappversion = cfg.GetKeyValue("ShowAppVersion", True, CfgFile.Types.Booleans)
        m_showdumpver = cfg.GetKeyValue("ShowDumpVersion", True, CfgFile.Types.Booleans)
        m_showname = cfg.GetKeyValue("ShowName", True, CfgFile.Types.Booleans)
        m_showsafe = cfg.GetKeyValue("ShowSafeState", True, CfgFile.Types.Booleans)
        m_showapptype = cfg.GetKeyValue("ShowApptype", True, CfgFile.Types.Booleans)
        m_bubbleicon = cfg.GetKeyValue("ShowBubbleIcon", True, CfgFile.Types.Booleans)
        m_randomizefontcolor = cfg.GetKeyValue("AutoFontColor", False, CfgFile.Types.Booleans)
        m_expandall = cfg.GetKeyValue("ExpandAllFolders", False, CfgFile.Types.Booleans)
        m_showconfirmation = cfg.GetKeyValue("DisplayConfirmation", True, CfgFile.Types.Booleans)
        m_standardbtn = cfg.GetKeyValue("ShowStandardButtons", False, CfgFile.Types.Booleans)
        'font
        m_customfontfile = cfg.GetKeyValue("FontFile", "VPKViewer.fnt", CfgFile.Types.Strings)
        m_customfontsize = cfg.GetKeyValue("FontSize", 11, CfgFile.Types.Integers)
        m_customfontcolor = cfg.GetKeyValue("FontColorRGB", "64,64,64", CfgFile.Types.Strings)
        m_customfontoutlinecolor = cfg.GetKeyValue("FontOutlineColorRGB", "190,190,255", CfgFile.Types.Strings)
        'create
        m_fullvpk = cfg.GetKeyValue("CreateFullVPKInsteadOfInstaller", False, CfgFile.Types.Booleans)
        m_savehashes = cfg.GetKeyValue("AutoSaveHashesToSFVFile", False, CfgFile.Types.Booleans)
        m_fullvpkscan = cfg.GetKeyValue("ScanAllFiles", False, CfgFile.Types.Booleans)
        m_vpkcompression = cfg.GetKeyValue("VPKCompression", "Default", CfgFile.Types.Strings)
        'ftp server
        m_hostip = cfg.GetKeyValue("HostIP", "192.168.23.1", CfgFile.Types.Strings)
        m_hostport = cfg.GetKeyValue("HostPort", "1337", CfgFile.Types.Strings)
        m_buffer = cfg.GetKeyValue("Buffer", "4096", CfgFile.Types.Strings)
        'update server
        url_input = cfg.GetKeyValue("UpdateURL", "", CfgFile.Types.Strings)
        ' A manual update URL counts as set only when the stored value is non-empty.
        url_manual = url_input <> ""
        'rename
        m_regionlayout = cfg.GetKeyValue("RenameRegionLayout", "USA\EUR\ASIA\KOR\JPN", CfgFile.Types.Strings)
        m_gameidlayout = cfg.GetKeyValue("RenameGameIDLayout", "XXXX#####", CfgFile.Types.Strings)
        m_outputcase = cfg.GetKeyValue("RenameOutputCaseLayout", "Default Case", CfgFile.Types.Strings)
        m_replacespchr = cfg.GetKeyValue("RenameSpecialCharacters", "%SP%>%NONE% | %SPACE%>_", CfgFile.Types.Strings)
        'profiles
        m_profiles = cfg.GetKeyValue("RenameFormats", "%NAME% %ID% %REGION% %APPVER% [%DUMPER%]|%ID% %REGION% %APPVER% [%DUMPER%]", CfgFile.Types.Strings)
        m_selectedprofile = cfg.GetKeyValue("RenameSelectedFormat", "%NAME% %ID% %REGION% %APPVER% [%DUMPER%]", CfgFile.Types.Strings)

    End Sub
    ''' <summary>
    ''' Writes every setting that LoadSettings reads back under the same key names, then saves the
    ''' file in UTF-8.
    ''' </summary>
    Private Sub SaveSettings()
        Dim cfg As New CfgFile(INIFile, System.Text.Encoding.UTF8)

        'view
        cfg.AddKey("ShowAppVersion", m_showappversion)
        cfg.AddKey("ShowAppRegion", m_showappregion)
        cfg.AddKey("ShowDumpVersion", m_showdumpver)
        cfg.AddKey("ShowName", m_showname)
        cfg.AddKey("ShowSafeState", m_showsafe)
        cfg.AddKey("ShowBubbleIcon", m_bubbleicon)
        cfg.AddKey("ShowApptype", m_showapptype)
        cfg.AddKey("AutoFontColor", m_randomizefontcolor)
        cfg.AddKey("ExpandAllFolders", m_expandall)
        cfg.AddKey("DisplayConfirmation", m_showconfirmation)
        cfg.AddKey("ShowStandardButtons", m_standardbtn)
        'create
        cfg.AddKey("CreateFullVPKInsteadOfInstaller", m_fullvpk)
        cfg.AddKey("AutoSaveHashesToSFVFile", m_savehashes)
        cfg.AddKey("ScanAllFiles", m_fullvpkscan)
        cfg.AddKey("VPKCompression", m_vpkcompression)
        'font
        cfg.AddKey("FontFile", If(m_customfontfile.Length > 0, m_customfontfile.ToLower.Replace(Path.GetDirectoryName(Application.ExecutablePath).ToLower, "%CD%"), m_customfontfile))
        cfg.AddKey("FontSize", m_customfontsize)
        cfg.AddKey("FontColorRGB", m_customfontcolor)
        cfg.AddKey("FontOutlineColorRGB", m_customfontoutlinecolor)
        'ftp server
        cfg.AddKey("HostIP", m_hostip)
        cfg.AddKey("HostPort", m_hostport)
        cfg.AddKey("Buffer", m_buffer)
        'update server
        cfg.AddKey("UpdateURL", url_input)
        'rename
        cfg.AddKey("RenameRegionLayout", m_regionlayout)
        cfg.AddKey("RenameGameIDLayout", m_gameidlayout)
        cfg.AddKey("RenameOutputCaseLayout", m_outputcase)
        cfg.AddKey("RenameSpecialCharacters", m_replacespchr)
        'profiles
        cfg.AddKey("RenameFormats", m_profiles)
        cfg.AddKey("RenameSelectedFormat", m_selectedprofile)
        cfg.Save()
    End Sub
    ''' <summary>
    ''' Each call builds a new CRC32Calc with the given buffer size and wires its progress event to
    ''' the status bar before hashing the file.
    ''' </summary>
    Private Function GetCRC32Hash(ByVal strFilePathAndName As String, ByVal bufferSize As Integer) As String
        Dim objCRC32 As New CRC32Calc(bufferSize)
        AddHandler objCRC32.CRC32HashingProgress, AddressOf Me.CRC32HashingProgress
        Return objCRC32.GetCRC32(strFilePathAndName)
    End Function
    Private Sub CRC32HashingProgress(ByVal Value As Double, ByVal MaxValue As Double)
        ' The progress ratio is shown as a percentage. Example: Value 512 of MaxValue 2048 gives
        ' "Calculating Hash: 25.00%".
        StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Calculating Hash: " & Format((Value / MaxValue), "#0.00%"))
    End Sub

    ''' <summary>
    ''' Reads the database file that sits beside the executable into NewParamList and criticalcodes,
    ''' logging progress to both LogsBuilder and loadingdb. A missing file or any exception leaves
    ''' NewParamList as a new empty list.
    ''' </summary>
    Private Sub LoadParamsBase()
        Try
            loadingdb = New Text.StringBuilder
            NewParamList.Clear()
            Dim dbname As String = ""
            dbname = IO.Path.GetDirectoryName(Application.ExecutablePath) & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".db"
            ' Removing ".vshost" makes the debugging host process use the same file name as the
            ' normal executable.
            dbname = dbname.Replace(".vshost", "")
            If IO.File.Exists(dbname) Then
                LogsBuilder.AppendLine("Loading Database From File...")
                LogsBuilder.AppendLine(IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".db")
                loadingdb.AppendLine("Loading Database From File...")
                loadingdb.AppendLine(IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".db")
                Dim xmlfile As New Xml.XmlDocument
                ' With no resolver set, the document does not fetch external resources it refers
                ' to while loading.
                xmlfile.XmlResolver = Nothing
                xmlfile.Load(dbname)
                Dim dumpershash As String = "dumpers"
                Dim suspicionshash As String = "suspisionscode"

                Dim node As Xml.XmlNode = xmlfile.SelectSingleNode("//params/" & dumpershash)
                If node IsNot Nothing Then dumpershash = node.Attributes("hash").Value

                node = xmlfile.SelectSingleNode("//params/" & suspicionshash)
                If node IsNot Nothing Then suspicionshash = node.Attributes("hash").Value

                Dim nodes As Xml.XmlNodeList = xmlfile.GetElementsByTagName("dumper")
                LogsBuilder.Append("Dumpers Versions Count: ").Append(nodes.Count).AppendLine()
                loadingdb.Append("Dumpers Versions Count: ").Append(nodes.Count).AppendLine()
                For Each Item As Xml.XmlNode In nodes
                    ' Every attribute value is uppercased. A dumper element missing any of these
                    ' attributes throws, which ends in the Catch with an empty list.
                    Dim dumperkey As String = Item.Attributes("key").InnerText.ToUpper
                    Dim dumpername As String = Item.Attributes("name").InnerText.ToUpper
                    Dim dumpersize As String = Item.Attributes("size").InnerText.ToUpper
                    Dim dumpercrc32 As String = Item.Attributes("crc32").InnerText.ToUpper
                    Dim dumperpath As String = Item.Attributes("path").InnerText.ToUpper
                    ' Val turns the size text into a number and yields 0 when the text does not
                    ' start with digits.
                    NewParamList.Add(New DumperNames.DumperName With {.Short = dumperkey, .Name = dumpername, .Size = Val(dumpersize), .Crc32 = dumpercrc32, .Suprx = dumperpath})
                Next

                nodes = xmlfile.GetElementsByTagName("code")
                ' The array has one slot per code element, but codes with an empty value are
                ' skipped, so i counts only the filled slots and any remaining slots stay Nothing.
                Dim suscodes(nodes.Count - 1) As String
                Dim i As Integer = 0
                For Each Item As Xml.XmlNode In nodes
                    If Item.Attributes("value").InnerText <> "" Then
                        suscodes(i) = HexToString(Item.Attributes("value").InnerText.ToUpper)
                        i += 1
                    End If
                Next
                ' criticalcodes is replaced only when the file contains at least one code element;
                ' otherwise its earlier value is kept.
                If nodes.Count > 0 Then
                    criticalcodes = suscodes
                End If
                ' The logged count is the number of code elements, including any that were skipped
                ' as empty.
                loadingdb.Append("Suspision Codes Count: ").Append(nodes.Count).AppendLine()
                loadingdb.AppendLine("Done.").AppendLine()
                LogsBuilder.Append("Suspision Codes Count: ").Append(nodes.Count).AppendLine()
                LogsBuilder.AppendLine("Done.").AppendLine()
            Else
                NewParamList = New List(Of DumperNames.DumperName)
            End If
        Catch
            NewParamList = New List(Of DumperNames.DumperName)
        End Try
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'SELF CHECK 
        Dim check As New SelfCheck
        ' When the self-check reports a corrupt hash, a message is shown and End stops the whole
        ' application before any setting is loaded.
        _isok = Not check.corruptHash
        If Not _isok Then
            MessageBox.Show("Application is corrupted!\nPlease re-download it from my official site.".Replace("\n", vbCrLf), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        'load the new app "ini" config values...
        INIFile = IO.Path.GetDirectoryName(Application.ExecutablePath) & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini"
        ' The ini path is built the same way as the database path, so both files sit beside the
        ' executable.
        INIFile = INIFile.Replace(".vshost", "")
        'load default properties.
        AllowDrop = True
        ResizeRedraw = True
        AutoScaleMode = AutoScaleMode.Font
        StatusStripDetails.LayoutStyle = ToolStripLayoutStyle.Flow
        TreeViewDirs.ItemHeight = 18
        ListViewTheme.SetTheme(ListViewFiles)
        ListViewTheme.SetTheme(TreeViewDirs)
        ' These keys are the ImageKey values that ReadFolder assigns to list items.
        ImageListIcons.Images.Add("folder", My.Resources.folderImg)
        ImageListIcons.Images.Add("file", My.Resources.fileImg)
        ImageListIcons.Images.Add("back", My.Resources.backImg)
        ImageListIcons.Images.Add("png", My.Resources.pngImg)
        ImageListIcons.Images.Add("sfo", My.Resources.sfoImg)
        ImageListIcons.Images.Add("folderexcalamation", My.Resources.dir_excalamation)
        ImageListIcons.Images.Add("nuke", My.Resources.nuke)
        ImageListIcons.Images.Add("exclamation", My.Resources.exclamation)
        ImageListIcons.Images.Add("bin", My.Resources.application)
        ImageListIcons.Images.Add("prx", My.Resources.application_prx)

        LogsBuilder.AppendLine(String.Concat(Application.ProductName, " v", Application.ProductVersion, " Copyright (c) ", Application.CompanyName, " 2016")).AppendLine()
        'load the paramsbase
        LoadParamsBase()
        LoadSettings()

        FrameBoxImage.ForeColor = RgbStrToRgbColor(m_customfontcolor)
        FrameBoxImage.FontColor = RgbStrToRgbColor(m_customfontcolor)
        FrameBoxImage.FontColorOutline = RgbStrToRgbColor(m_customfontoutlinecolor)

        'set menu settings
        StandardButtonsToolStripMenuItem.Checked = m_standardbtn
        'view
        ShowDumperVersionToolStripMenuItem.Checked = m_showdumpver
        ShowConfirmationToolStripMenuItem.Checked = m_showconfirmation
        ShowAppVersionToolStripMenuItem.Checked = m_showappversion
        ShowAppTypeToolStripMenuItem.Checked = m_showapptype
        ShowAppRegionToolStripMenuItem.Checked = m_showappregion
        ShowAppPremissionsToolStripMenuItem.Checked = m_showsafe
        ShowAppNameToolStripMenuItem.Checked = m_showname
        ExpandAllFoldersToolStripMenuItem.Checked = m_expandall
        BubbleIconStyleToolStripMenuItem.Checked = m_bubbleicon
        AutoFontColorToolStripMenuItem.Checked = m_randomizefontcolor
        FrameBoxImage.BubbleStyleIcon = m_bubbleicon
        'create
        FullVPKInsteadOfInstallerToolStripMenuItem.Checked = m_fullvpk
        SaveHashesToSFVFileToolStripMenuItem.Checked = m_savehashes
        ScanAllFilesToolStripMenuItem.Checked = m_fullvpkscan
        ToolStripComboBoxCompression.Text = m_vpkcompression
        ' The create mode follows the same stored flag that checks the full-VPK menu item.
        CreateVpkMode = If(m_fullvpk, CREATEMODE.Full, CREATEMODE.Installer)
        'load the buttons
        ButtonDetail.Visible = If(m_standardbtn = True, False, True)
        ButtonBrowse.Visible = If(m_standardbtn = False, False, True)
        ButtonCreate.Visible = If(m_standardbtn = False, False, True)
        ButtonExport.Visible = If(m_standardbtn = False, False, True)
        ButtonImport.Visible = If(m_standardbtn = False, False, True)
        ButtonCheck4Updates.Visible = If(m_standardbtn = False, False, True)
        ButtonCompleteScan.Visible = If(m_standardbtn = False, False, True)
        ButtonDisablePre.Visible = If(m_standardbtn = False, False, True)
        ButtonEnablePre.Visible = If(m_standardbtn = False, False, True)
        ButtonReload.Visible = If(m_standardbtn = False, False, True)
        ButtonOpenFile.Visible = If(m_standardbtn = False, False, True)
        ButtonOpenFolder.Visible = If(m_standardbtn = False, False, True)
        ButtonShowLogs.Visible = If(m_standardbtn = False, False, True)
        ButtonHashFiles.Visible = If(m_standardbtn = False, False, True)
        ButtonInfos.Visible = If(m_standardbtn = False, False, True)
        '--
        customfont = m_customfontfile.ToLower.Replace("%cd%", Path.GetDirectoryName(Application.ExecutablePath))
        customfont = customfont.Replace(".vshost", "")

        ' The default name is redirected to a ".fnt" file next to the executable. Example:
        ' "c:\tools\app.exe" becomes "c:\tools\app.fnt".
        If customfont.ToLower = "vpkviewer.fnt" Then
            customfont = Application.ExecutablePath.ToLower.Replace(".exe", ".fnt")
            m_customfontfile = customfont
        End If

        If IO.File.Exists(customfont) Then
            pfc.AddFontFile(customfont)
            ' The size is mentioned in the log only when it differs from 11 and is at least 6, but
            ' the font is always created with m_customfontsize.
            If m_customfontsize <> 11 AndAlso m_customfontsize >= 6 Then
                LogsBuilder.AppendLine("Custom font has been found and loaded with this size ( " & m_customfontsize & " ) :")
            Else
                LogsBuilder.AppendLine("Custom font has been found and loaded:")
            End If
            LogsBuilder.AppendLine(customfont).AppendLine()
            ' The first family in the private font collection is used, in bold.
            FrameBoxImage.Font = New Font(pfc.Families(0), m_customfontsize, FontStyle.Bold)
        End If

        'update the readme with the correct information....
        Try
            ' Any failure to write the readme next to the executable is ignored, so startup
            ' continues.
            IO.File.WriteAllText(Path.GetDirectoryName(Application.ExecutablePath) & IO.Path.DirectorySeparatorChar & "Readme.txt", My.Resources.Readme)
        Catch
        End Try

        'load the commandline startup arugments
        For Each Item As String In My.Application.CommandLineArgs
            ' Only the first argument that is a package or a folder is opened.
            If OpenSource(Item) Then Exit For
        Next

    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Settings are saved only when the self-check passed, so a failed start leaves the ini
        ' file untouched.
        If _isok Then SaveSettings()
        ' The shared IS_ABORTED flag in Publicers is raised when the form starts to close.
        Publicers.IS_ABORTED = True
    End Sub

    ''' <summary>
    ''' Only file drops get the Copy effect. Any other data keeps the default effect, so it cannot
    ''' be dropped on the form, the split container, the tree or the list.
    ''' </summary>
    Private Sub _DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter, SplitContainer1.DragEnter, TreeViewDirs.DragEnter, ListViewFiles.DragEnter
        ' Make sure file is allowed to be dragged
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
End Class
