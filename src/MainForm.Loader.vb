' Loads a package file or an unpacked folder on a background worker and turns its contents into
' the window's state and preview. LoadVPK chooses the source and rejects a file that does not open
' as a non-empty zip archive. It then disables controls and starts BackgroundWorkerLoad, whose
' DoWork handler reads the executable, parameter, template, icon, background and module files.
' That handler fills m_VPKDataByte and the m_ fields, colours the buttons, sets up the
' FrameBoxImage preview and calls FetchContents. RunWorkerCompleted re-enables menus according to
' whether the source path still exists, and uses IS_ERROR, set in the DoWork catch, to keep reload
' off after a failure. ReloadDrawing redraws the preview from the cached bytes and fields without
' reading the source again.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Ionic.Zip
Imports FluentFTP
Imports System.Xml

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Background Loader & Misc Func"

    ''' <summary>
    ''' Runs off the UI thread. The package branch and the folder branch perform the same steps in
    ''' the same order and differ only in how bytes are read and in the compression markers, so a
    ''' change to one branch usually needs the same change in the other. Only a missing eboot.bin or
    ''' param.sfo throws on purpose; any other exception lands in the same catch and is reported as
    ''' a corrupted file.
    ''' </summary>
    Private Sub BackgroundWorkerLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerLoad.DoWork
        Try
            ' Cleared at the start of every run so that a failure from an earlier load does not
            ' keep reload disabled after a later successful one.
            IS_ERROR = False
            ' With this check off, the control assignments after the Invoke block run from the
            ' worker thread without raising InvalidOperationException.
            Control.CheckForIllegalCrossThreadCalls = False
            ' Invoked on the form, so that these controls, the hidden label's window among them, are
            ' changed on the UI thread.
            Me.Invoke(Sub()
                          Me.Cursor = Cursors.AppStarting
                          LabelLoading.Visible = True
                          Me.ButtonDetail.Text = "Loading infos..."
                          ToolStripStatusLabelStatus.Text = "Loading file..."
                          FileToolStripMenuItem.Enabled = False
                          ToolsToolStripMenuItem.Enabled = False
                          ButtonOpenFile.Enabled = False
                          ButtonOpenFolder.Enabled = False
                      End Sub)

            Application.DoEvents()
            '=========================================================================================================
            If LoadVPKMode = LOADMODE.File Then
                ' Each load appends its log text to LogsBuilder; the steps in this branch match
                ' the folder branch one for one.
                LogsBuilder.AppendLine("Loading File:").AppendLine(VPKFile).AppendLine()
                ' Every entry below is looked up as rootdir followed by a relative path, and a
                ' Nothing result is treated as an absent entry.
                rootdir = GetRootDir(VPKFile)
                'EBOOT
                m_VPKDataByte.EBOOT = ReadByteFromVPK(VPKFile, rootdir & "eboot.bin")
                ' eboot.bin and param.sfo are the only required entries, and their exact message
                ' text is matched again in the catch block.
                If m_VPKDataByte.EBOOT Is Nothing Then Throw New Exception("No eboot.bin were found in the selected package.")
                'PARAM.SFO
                m_VPKDataByte.SFO = ReadByteFromVPK(VPKFile, rootdir & "sce_sys/param.sfo")
                If m_VPKDataByte.SFO Is Nothing Then Throw New Exception("No param.sfo were found in the selected package.")
                'Comment
                m_comment = ReadCommentFromVPK(VPKFile)
                'TEMPLATE.XML
                m_VPKDataByte.XML = ReadByteFromVPK(VPKFile, rootdir & "sce_sys/livearea/contents/template.xml")
                ' The template is parsed only when it exists; a missing template is not an error.
                If m_VPKDataByte.XML IsNot Nothing Then LoadXML(m_VPKDataByte.XML)
                'ICON0.PNG
                m_VPKDataByte.ICON0 = ReadByteFromVPK(VPKFile, rootdir & "sce_sys/icon0.png")
                'Background type 1
                m_VPKDataByte.BG = ReadByteFromVPK(VPKFile, rootdir & "sce_sys/livearea/contents/" & livearea_background)
                'STARTUP.PNG
                m_VPKDataByte.STARTUP = ReadByteFromVPK(VPKFile, rootdir & "sce_sys/livearea/contents/startup.png")
                'EBOOT ORIGIN
                m_VPKDataByte.EBOOTORIGIN = ReadByteFromVPK(VPKFile, rootdir & "mai_moe/eboot_origin.bin")
                ' Package loads mark both compression values as 0, while folder loads use -1. The
                ' background lookups that follow run only while BG is still Nothing, so the first
                ' file found wins, in this order: the file named by livearea_background, pic1.png,
                ' bg.png, bg0.png.
                m_VPKDataByte.EBOOTCompression = 0
                m_VPKDataByte.VPKCompression = 0
                'Background type 2
                If m_VPKDataByte.BG Is Nothing Then m_VPKDataByte.BG = ReadByteFromVPK(VPKFile, rootdir & "sce_sys/pic1.png")
                'Background type 3
                If m_VPKDataByte.BG Is Nothing Then m_VPKDataByte.BG = ReadByteFromVPK(VPKFile, rootdir & "sce_sys/livearea/contents/bg.png")
                'Background type 4
                If m_VPKDataByte.BG Is Nothing Then m_VPKDataByte.BG = ReadByteFromVPK(VPKFile, rootdir & "sce_sys/livearea/contents/bg0.png")
                'PARAM.SFO DATA
                If m_VPKDataByte.SFO IsNot Nothing Then
                    'PARAM.SFO DATA
                    Dim sfo As New SfoLoader()
                    ' The parameter data is parsed from a MemoryStream over the bytes already held
                    ' in m_VPKDataByte.SFO, so the file is not read a second time.
                    sfo.Loadsfo(New IO.MemoryStream(m_VPKDataByte.SFO))
                    '
                    m_appver = sfo.GetParam("APP_VER").data.ToString.Replace(vbNullChar, "")
                    ' Null characters are stripped first, then a zero version is blanked. For
                    ' example, "01.00" followed by a null becomes "01.00", while "00.00" becomes
                    ' an empty string, so no version text is shown.
                    m_appver = If(m_appver = "0.00" Or m_appver = "00.00", "", m_appver)
                    '
                    m_name = RemoveWhiteSpaces(sfo.GetParam("TITLE").data.ToString)
                    '
                    m_rootname = sfo.GetParam("TITLE_ID").data.ToUpper
                    '
                    m_region = m_rootname
                    '
                    If sfo.ContainsParam("CONTENT_ID") Then
                        ' A CONTENT_ID of at least 36 characters marks the content as GAME and
                        ' anything shorter as APP; for example, a 36-character ID gives GAME and a
                        ' 9-character one gives APP.
                        If sfo.GetParam("CONTENT_ID").data.ToString.Length >= 36 Then m_apptype = "GAME" Else m_apptype = "APP"
                        If m_apptype = "" Then If sfo.ContainsParam("SAVEDATA_MAX_SIZE") Then m_apptype = "GAME"
                    Else
                        ' Without a CONTENT_ID, the presence of SAVEDATA_MAX_SIZE alone decides
                        ' between GAME and APP.
                        If sfo.ContainsParam("SAVEDATA_MAX_SIZE") Then m_apptype = "GAME" Else m_apptype = "APP"
                    End If
                End If
                'SuprxDumper Checker
                If m_rootname <> "VITAMIN00" Then
                    ' The steroid.suprx check is skipped when the title ID is VITAMIN00.
                    Dim DataFromVPKEx As Byte()
                    DataFromVPKEx = ReadByteFromVPK(VPKFile, rootdir & "sce_module/steroid.suprx")
                    If DataFromVPKEx IsNot Nothing Then
                        Dim DS As New DumperNames
                        DS.SetDumpersList = NewParamList
                        ' The module's CRC-32, in the string form returned by ComputeChecksumStr,
                        ' is matched against the list given through NewParamList, and Dumper()
                        ' then supplies the name, checksum and short label stored below.
                        DS.CheckCrc32(New Crc32().ComputeChecksumStr(DataFromVPKEx))
                        m_dumpver = DS.Dumper().Name
                        m_dumpcrc32 = DS.Dumper().Crc32
                        m_dumpvershort = DS.Dumper().Short
                    End If
                End If
                ' mai.suprx is checked after steroid.suprx and writes the same three fields, so
                ' when both modules exist the mai.suprx result is the one kept.
                Dim DataFromVPK As Byte()
                DataFromVPK = ReadByteFromVPK(VPKFile, rootdir & "mai_moe/mai.suprx")
                If DataFromVPK IsNot Nothing Then
                    Dim DS As New DumperNames
                    DS.SetDumpersList = NewParamList
                    DS.CheckCrc32(New Crc32().ComputeChecksumStr(DataFromVPK))
                    m_dumpver = DS.Dumper().Name
                    m_dumpcrc32 = DS.Dumper().Crc32
                    m_dumpvershort = DS.Dumper().Short
                End If
                'EBOOT Permission
                If m_VPKDataByte.EBOOT IsNot Nothing Then
                    ' Permissions are parsed only for an eboot.bin longer than 144 bytes; a
                    ' shorter file leaves m_safe as it was.
                    If m_VPKDataByte.EBOOT.Length > 144 Then
                        Dim permissions() As String = New EBOOTPremission(m_VPKDataByte.EBOOT).Permissions.Split(":")
                        ' Only the first colon-separated field is kept. For example, "UNSAFE:X"
                        ' gives "UNSAFE", which the button colouring below compares against.
                        m_safe = permissions(0)
                    End If
                End If
                'Set name
                If m_name <> "" Then Me.Text = m_name & If(m_showappversion, " " & m_appver, "")
                'Set ICON0.PNG
                If m_VPKDataByte.ICON0 IsNot Nothing Then
                    ' The window icon is built from icon0.png, passed through BubbleIconImage at
                    ' 32 by 32 first when m_bubbleicon is set. With no icon0.png, the window icon
                    ' is left unchanged.
                    If m_bubbleicon Then
                        Icon = ImageToIcon(BubbleIconImage(BytesToImage(m_VPKDataByte.ICON0), New System.Drawing.Size(32, 32)), 0, 0)
                    Else
                        Icon = ImageToIcon(BytesToImage(m_VPKDataByte.ICON0), 0, 0)
                    End If
                End If
                'Enable prerelease modules
                FrameBoxImage.SuspendDrawing()
                ' An UNSAFE value tints the enable button light red and leaves the disable button
                ' white. Any other value, including an empty one, tints the disable button light
                ' green instead.
                If m_safe = "UNSAFE" Then
                    ButtonEnablePre.BackColor = Color.FromArgb(255, 192, 192)
                    ButtonDisablePre.BackColor = Color.White
                Else
                    ButtonEnablePre.BackColor = Color.White
                    ButtonDisablePre.BackColor = Color.FromArgb(192, 255, 192)
                End If

                'Preview
                If pfc.Families.Length > 0 Then FrameBoxImage.Font = New System.Drawing.Font(pfc.Families(0), m_customfontsize, FontStyle.Bold)
                ' The preview properties are grouped between the SuspendDrawing call above and
                ' ResumeDrawing below.
                FrameBoxImage.Icon = BytesToImage(m_VPKDataByte.ICON0)
                FrameBoxImage.Image = BytesToImage(m_VPKDataByte.BG)
                FrameBoxImage.BubbleStyleIcon = m_bubbleicon
                If m_randomizefontcolor Then FrameBoxImage.RandomeFontColor = True Else FrameBoxImage.RandomeFontColor = False
                ' The centre text is decided in two steps: this line sets or clears it, then the
                ' next line overrides it when the version is shown. With name "Foo" and version
                ' "1.01", both flags give "Foo 1.01", only the version flag gives "1.01", only the
                ' name flag gives "Foo", and neither gives Nothing.
                If m_showname Then FrameBoxImage.TextCenter = m_name Else FrameBoxImage.TextCenter = Nothing
                If m_showappversion Then FrameBoxImage.TextCenter = If(m_showname, m_name & " " & m_appver, m_appver)
                ' GetRegion receives m_region, which holds the upper-cased TITLE_ID set above.
                If m_showappregion Then FrameBoxImage.TextTopLeft = GetRegion(m_region) Else FrameBoxImage.TextTopLeft = Nothing
                If m_showdumpver Then FrameBoxImage.TextTopRight = m_dumpvershort Else FrameBoxImage.TextTopRight = Nothing
                If m_showsafe Then FrameBoxImage.TextBottomLeft = m_safe Else FrameBoxImage.TextBottomLeft = Nothing
                If m_showapptype Then FrameBoxImage.TextBottomRight = m_apptype Else FrameBoxImage.TextBottomRight = Nothing
                FrameBoxImage.ResumeDrawing()

                'Files Manager + Dump Names
                FetchContents(VPKFile, m_rootname)

                ' Returning here keeps the folder steps below from running after a package load.
                Exit Sub
            End If
            '=========================================================================================================
            LogsBuilder.AppendLine("Loading Contents From Folder:").AppendLine(VPKFolder).AppendLine()
            '=========================================================================================================
            'EBOOT
            If (IO.File.Exists(VPKFolder & IO.Path.DirectorySeparatorChar & "eboot.bin") = False) Then Throw New Exception("No eboot.bin were found in the selected folder.")
            'PARAM.SFO
            If (IO.File.Exists(VPKFolder & IO.Path.DirectorySeparatorChar & "sce_sys" & IO.Path.DirectorySeparatorChar & "param.sfo") = False) Then Throw New Exception("No param.sfo were found in the selected folder.")
            'TEMPLATE.XML
            m_VPKDataByte.XML = ReadBytesFromFile(VPKFolder, "sce_sys/livearea/contents/template.xml")
            ' Unlike in the package branch, the two required files are only checked for existence
            ' above and are read afterwards through ReadBytesFromFile, with paths relative to
            ' VPKFolder.
            If m_VPKDataByte.XML IsNot Nothing Then LoadXML(m_VPKDataByte.XML)
            'PARAM.SFO
            m_VPKDataByte.SFO = ReadBytesFromFile(VPKFolder, "sce_sys/param.sfo")
            'ICON0.PNG
            m_VPKDataByte.ICON0 = ReadBytesFromFile(VPKFolder, "sce_sys/icon0.png")
            'Background type 1
            m_VPKDataByte.BG = ReadBytesFromFile(VPKFolder, "sce_sys/livearea/contents/" & livearea_background)
            'STARTUP.PNG
            m_VPKDataByte.STARTUP = ReadBytesFromFile(VPKFolder, "sce_sys/livearea/contents/startup.png")
            'EBOOT
            m_VPKDataByte.EBOOT = ReadBytesFromFile(VPKFolder, "eboot.bin")
            'EBOOT ORIGIN
            m_VPKDataByte.EBOOTORIGIN = ReadBytesFromFile(VPKFolder, "mai_moe/eboot_origin.bin")
            ' Folder loads mark both compression values as -1, where package loads use 0; the
            ' background fallback order that follows is the same as in the package branch.
            m_VPKDataByte.EBOOTCompression = -1
            m_VPKDataByte.VPKCompression = -1
            'Background type 2
            If m_VPKDataByte.BG Is Nothing Then m_VPKDataByte.BG = ReadBytesFromFile(VPKFolder, "sce_sys/pic1.png")
            'Background type 3
            If m_VPKDataByte.BG Is Nothing Then m_VPKDataByte.BG = ReadBytesFromFile(VPKFolder, "sce_sys/livearea/contents/bg.png")
            'Background type 4
            If m_VPKDataByte.BG Is Nothing Then m_VPKDataByte.BG = ReadBytesFromFile(VPKFolder, "sce_sys/livearea/contents/bg0.png")
            'PARAM.SFO DATA
            If m_VPKDataByte.SFO IsNot Nothing Then
                'PARAM.SFO DATA
                Dim sfo As New SfoLoader()
                ' From here on, the folder branch repeats the package branch's parsing, module
                ' checks, permissions and preview steps, using the bytes read from disk.
                sfo.Loadsfo(New IO.MemoryStream(m_VPKDataByte.SFO))
                '
                m_appver = sfo.GetParam("APP_VER").data.ToString.Replace(vbNullChar, "")
                m_appver = If(m_appver = "0.00" Or m_appver = "00.00", "", m_appver)
                '
                m_name = RemoveWhiteSpaces(sfo.GetParam("TITLE").data.ToString)
                '
                m_rootname = sfo.GetParam("TITLE_ID").data.ToUpper
                '
                m_region = m_rootname
                '
                If sfo.ContainsParam("CONTENT_ID") Then
                    If sfo.GetParam("CONTENT_ID").data.ToString.Length >= 36 Then m_apptype = "GAME" Else m_apptype = "APP"
                    If m_apptype = "" Then If sfo.ContainsParam("SAVEDATA_MAX_SIZE") Then m_apptype = "GAME"
                Else
                    If sfo.ContainsParam("SAVEDATA_MAX_SIZE") Then m_apptype = "GAME" Else m_apptype = "APP"
                End If
            End If

            'SuprxDumper Checker
            If m_rootname <> "VITAMIN00" Then
                ' The module order matches the package branch: steroid.suprx first unless the
                ' title ID is VITAMIN00, then mai.suprx, whose match overwrites the first.
                Dim DataFromFolderEx As Byte()
                DataFromFolderEx = ReadBytesFromFile(VPKFolder, "sce_module/steroid.suprx")
                If DataFromFolderEx IsNot Nothing Then
                    Dim DS As New DumperNames
                    DS.SetDumpersList = NewParamList
                    DS.CheckCrc32(New Crc32().ComputeChecksumStr(DataFromFolderEx))
                    m_dumpver = DS.Dumper().Name
                    m_dumpcrc32 = DS.Dumper().Crc32
                    m_dumpvershort = DS.Dumper().Short
                End If
            End If
            Dim DataFromFolder As Byte()
            DataFromFolder = ReadBytesFromFile(VPKFolder, "mai_moe/mai.suprx")
            If DataFromFolder IsNot Nothing Then
                Dim DS As New DumperNames
                DS.SetDumpersList = NewParamList
                DS.CheckCrc32(New Crc32().ComputeChecksumStr(DataFromFolder))
                m_dumpver = DS.Dumper().Name
                m_dumpcrc32 = DS.Dumper().Crc32
                m_dumpvershort = DS.Dumper().Short
            End If

            'EBOOT Permission
            If m_VPKDataByte.EBOOT IsNot Nothing Then
                If m_VPKDataByte.EBOOT.Length > 144 Then
                    Dim permissions() As String = New EBOOTPremission(m_VPKDataByte.EBOOT).Permissions.Split(":")
                    m_safe = permissions(0)
                End If
            End If
            'Set name
            If m_name <> "" Then Me.Text = m_name & If(m_showappversion, " " & m_appver, "")
            'Set ICON0.PNG
            If m_VPKDataByte.ICON0 IsNot Nothing Then
                If m_bubbleicon Then
                    Icon = ImageToIcon(BubbleIconImage(BytesToImage(m_VPKDataByte.ICON0), New System.Drawing.Size(32, 32)), 0, 0)
                Else
                    Icon = ImageToIcon(BytesToImage(m_VPKDataByte.ICON0), 0, 0)
                End If
            End If
            'Enable prerelease modules
            FrameBoxImage.SuspendDrawing()
            If m_safe = "UNSAFE" Then
                ButtonEnablePre.BackColor = Color.FromArgb(255, 192, 192)
                ButtonDisablePre.BackColor = Color.White
            Else
                ButtonEnablePre.BackColor = Color.White
                ButtonDisablePre.BackColor = Color.FromArgb(192, 255, 192)
            End If

            'Preview
            If pfc.Families.Length > 0 Then FrameBoxImage.Font = New System.Drawing.Font(pfc.Families(0), m_customfontsize, FontStyle.Bold)
            FrameBoxImage.Icon = BytesToImage(m_VPKDataByte.ICON0)
            FrameBoxImage.Image = BytesToImage(m_VPKDataByte.BG)
            FrameBoxImage.BubbleStyleIcon = m_bubbleicon
            If m_randomizefontcolor Then FrameBoxImage.RandomeFontColor = True Else FrameBoxImage.RandomeFontColor = False
            If m_showname Then FrameBoxImage.TextCenter = m_name Else FrameBoxImage.TextCenter = Nothing
            If m_showappversion Then FrameBoxImage.TextCenter = If(m_showname, m_name & " " & m_appver, m_appver)
            If m_showappregion Then FrameBoxImage.TextTopLeft = GetRegion(m_region) Else FrameBoxImage.TextTopLeft = Nothing
            If m_showdumpver Then FrameBoxImage.TextTopRight = m_dumpvershort Else FrameBoxImage.TextTopRight = Nothing
            If m_showsafe Then FrameBoxImage.TextBottomLeft = m_safe Else FrameBoxImage.TextBottomLeft = Nothing
            If m_showapptype Then FrameBoxImage.TextBottomRight = m_apptype Else FrameBoxImage.TextBottomRight = Nothing
            FrameBoxImage.ResumeDrawing()

            'Files Manager + Dump Names
            FetchContents(VPKFolder, m_rootname)
        Catch ex As Exception
            ' IS_ERROR is read by RunWorkerCompleted to disable reload after this load.
            IS_ERROR = True
            ButtonDetail.Text = "..."
            ' Only the four messages thrown for a missing eboot.bin or param.sfo are shown as they
            ' are. The comparison uses the exact text, so editing a throw message above without
            ' editing it here turns that case into the generic corrupted-file status.
            If ex.Message = "No eboot.bin were found in the selected folder." Or _
               ex.Message = "No param.sfo were found in the selected folder." Or _
               ex.Message = "No param.sfo were found in the selected package." Or _
               ex.Message = "No eboot.bin were found in the selected package." Then
                ToolStripStatusLabelStatus.Text = ex.Message
                LogsBuilder.AppendLine(ex.Message).AppendLine()
            Else
                ToolStripStatusLabelStatus.Text = "Corrupted\Incomplete file!"
                LogsBuilder.AppendLine("Corrupted\Incomplete file!").AppendLine()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after DoWork ends, whether it finished normally or through its catch, and undoes the
    ''' disabling done by LoadVPK and at the start of DoWork.
    ''' </summary>
    Private Sub BackgroundWorkerLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerLoad.RunWorkerCompleted
        Me.Cursor = Cursors.Default
        LabelLoading.Visible = False
        'Enable/Disable Load button
        If LoadVPKMode = LOADMODE.File Then
            ' Each menu item and button that needs a source is enabled only if VPKFile still
            ' exists on disk at this moment, regardless of whether the load worked; the IS_ERROR
            ' step at the end narrows this for reload only.
            If IO.File.Exists(VPKFile) Then BrowseLocationToolStripMenuItem.Enabled = True Else BrowseLocationToolStripMenuItem.Enabled = False
            If IO.File.Exists(VPKFile) Then
                ReloadToolStripMenuItem.Enabled = True
                ButtonReload.Enabled = True
            Else
                ReloadToolStripMenuItem.Enabled = False
                ButtonReload.Enabled = False
            End If
            If IO.File.Exists(VPKFile) Then FTPToolStripMenuItem.Enabled = True Else FTPToolStripMenuItem.Enabled = False
            If IO.File.Exists(VPKFile) Then FindToolStripMenuItem.Enabled = True Else FindToolStripMenuItem.Enabled = False
            If IO.File.Exists(VPKFile) Then InfosToolStripMenuItem.Enabled = True Else InfosToolStripMenuItem.Enabled = False
            If IO.File.Exists(VPKFile) Then RenameToolStripMenuItem.Enabled = True Else RenameToolStripMenuItem.Enabled = False
            If IO.File.Exists(VPKFile) Then ButtonInfos.Enabled = True Else ButtonInfos.Enabled = False
        Else
            ' Folder mode follows the same rules, keyed on VPKFolder existing as a directory.
            If IO.Directory.Exists(VPKFolder) Then BrowseLocationToolStripMenuItem.Enabled = True Else BrowseLocationToolStripMenuItem.Enabled = False
            If IO.Directory.Exists(VPKFolder) Then
                ReloadToolStripMenuItem.Enabled = True
                ButtonReload.Enabled = True
            Else
                ReloadToolStripMenuItem.Enabled = False
                ButtonReload.Enabled = False
            End If
            If IO.Directory.Exists(VPKFolder) Then FTPToolStripMenuItem.Enabled = True Else FTPToolStripMenuItem.Enabled = False
            If IO.Directory.Exists(VPKFolder) Then FindToolStripMenuItem.Enabled = True Else FindToolStripMenuItem.Enabled = False
            If IO.Directory.Exists(VPKFolder) Then InfosToolStripMenuItem.Enabled = True Else InfosToolStripMenuItem.Enabled = False
            If IO.Directory.Exists(VPKFolder) Then RenameToolStripMenuItem.Enabled = True Else RenameToolStripMenuItem.Enabled = False
            If IO.Directory.Exists(VPKFolder) Then ButtonInfos.Enabled = True Else ButtonInfos.Enabled = False
        End If
        FileToolStripMenuItem.Enabled = True
        ToolsToolStripMenuItem.Enabled = True
        ButtonOpenFile.Enabled = True
        ButtonOpenFolder.Enabled = True
        ' This re-enables the controls that LoadVPK disabled before starting the worker.
        EnableCtrls(True)
        'If Error
        If IS_ERROR Then
            ' Placed after the existence checks so that a failed load always leaves reload
            ' disabled, even when the path exists.
            ReloadToolStripMenuItem.Enabled = False
            ButtonReload.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the window icon, button colours and preview from the cached m_VPKDataByte and m_
    ''' fields, so display options can change without the package or folder being read again.
    ''' </summary>
    Private Sub ReloadDrawing()
        'Set ICON0.PNG
        If m_VPKDataByte.ICON0 IsNot Nothing Then
            If m_bubbleicon Then
                Icon = ImageToIcon(BubbleIconImage(BytesToImage(m_VPKDataByte.ICON0), New System.Drawing.Size(32, 32)), 0, 0)
            Else
                Icon = ImageToIcon(BytesToImage(m_VPKDataByte.ICON0), 0, 0)
            End If
        End If
        'Enable prerelease modules
        FrameBoxImage.SuspendDrawing()
        If m_safe = "UNSAFE" Then
            ButtonEnablePre.BackColor = Color.FromArgb(255, 192, 192)
            ButtonDisablePre.BackColor = Color.White
        Else
            ButtonEnablePre.BackColor = Color.White
            ButtonDisablePre.BackColor = Color.FromArgb(192, 255, 192)
        End If

        'Preview
        If LoadVPKMode = LOADMODE.File Then
            ' When the source path no longer exists, the built-in resource icon replaces the
            ' package icon. When the path exists but no icon0.png was found, the preview icon is
            ' cleared.
            If IO.File.Exists(VPKFile) Then
                If m_VPKDataByte.ICON0 IsNot Nothing Then
                    FrameBoxImage.Icon = BytesToImage(m_VPKDataByte.ICON0)
                Else
                    FrameBoxImage.Icon = Nothing
                End If
            Else
                FrameBoxImage.Icon = My.Resources.ico
            End If
        Else
            If IO.Directory.Exists(VPKFolder) Then
                If m_VPKDataByte.ICON0 IsNot Nothing Then
                    FrameBoxImage.Icon = BytesToImage(m_VPKDataByte.ICON0)
                Else
                    FrameBoxImage.Icon = Nothing
                End If
            Else
                FrameBoxImage.Icon = My.Resources.ico
            End If
        End If
        '
        If pfc.Families.Length > 0 Then FrameBoxImage.Font = New System.Drawing.Font(pfc.Families(0), m_customfontsize, FontStyle.Bold)
        ' The background comes from the cached bytes, so it is the one found by the fallback order
        ' during the last load.
        FrameBoxImage.Image = BytesToImage(m_VPKDataByte.BG)
        FrameBoxImage.BubbleStyleIcon = m_bubbleicon
        If m_randomizefontcolor Then FrameBoxImage.RandomeFontColor = True Else FrameBoxImage.RandomeFontColor = False
        If m_showname Then FrameBoxImage.TextCenter = m_name Else FrameBoxImage.TextCenter = Nothing
        If m_showappversion Then FrameBoxImage.TextCenter = If(m_showname, m_name & " " & m_appver, m_appver)
        If m_showappregion Then FrameBoxImage.TextTopLeft = GetRegion(m_region) Else FrameBoxImage.TextTopLeft = Nothing
        If m_showdumpver Then FrameBoxImage.TextTopRight = m_dumpvershort Else FrameBoxImage.TextTopRight = Nothing
        If m_showsafe Then FrameBoxImage.TextBottomLeft = m_safe Else FrameBoxImage.TextBottomLeft = Nothing
        If m_showapptype Then FrameBoxImage.TextBottomRight = m_apptype Else FrameBoxImage.TextBottomRight = Nothing
        FrameBoxImage.ResumeDrawing()
    End Sub

    ''' <summary>
    ''' Treats a path as a package when it opens as a zip archive with at least one entry. An empty
    ''' archive, a non-zip file or any exception while opening all give False.
    ''' </summary>
    Public Function IsVPKFile(ByVal infile As String) As Boolean
        Try
            ' Using disposes the archive before returning, so the file handle is released before
            ' the worker reads the package.
            Using zipTester As New ZipFile(infile)
                If zipTester.Entries.Count > 0 Then
                    Return True
                End If
            End Using
            Return False
        Catch tEx As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Entry point for a load: an existing VPKFile is checked first, and VPKFolder is tried only
    ''' when no such file exists.
    ''' </summary>
    Private Sub LoadVPK()
        ' Controls are reset before any check, so even a rejected file leaves a cleared form.
        ResetCtrls()
        If IO.File.Exists(VPKFile) Then
            '----------------------------------------------------------------------------------------- If file not vpk
            If IsVPKFile(VPKFile) = False Then
                ' A non-zip file never reaches the worker. Reload is disabled, the rejection is
                ' logged and shown, and drag-and-drop is re-enabled on the form, file list,
                ' directory tree and split container.
                ButtonReload.Enabled = False
                ReloadToolStripMenuItem.Enabled = False
                LogsBuilder.AppendLine("Loading File:").AppendLine(VPKFile).AppendLine()
                ToolStripStatusLabelStatus.Text = "This file is not valid\supported!"
                LogsBuilder.AppendLine("This file is not valid\supported!").AppendLine()
                Me.AllowDrop = True
                ListViewFiles.AllowDrop = True
                TreeViewDirs.AllowDrop = True
                SplitContainer1.AllowDrop = True
                Exit Sub
            End If
            ' The IsBusy guard skips the start while a load is running, because RunWorkerAsync on
            ' a busy worker throws. Controls are disabled only when the worker is actually
            ' started, and RunWorkerCompleted re-enables them.
            If BackgroundWorkerLoad.IsBusy = False Then
                EnableCtrls(False)
                BackgroundWorkerLoad.RunWorkerAsync()
            End If
            Exit Sub
        End If
        ' Reached only when VPKFile does not exist; if the folder is missing too, the form stays
        ' in its reset state and the worker is not started.
        If IO.Directory.Exists(VPKFolder) Then
            If BackgroundWorkerLoad.IsBusy = False Then
                EnableCtrls(False)
                BackgroundWorkerLoad.RunWorkerAsync()
            End If
        End If
    End Sub

#End Region

End Class
