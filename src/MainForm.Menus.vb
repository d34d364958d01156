Imports System.IO
Imports Ionic.Zip

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' The UI-thread side of ResizeListView, for calls marshalled from a worker thread.
    ''' </summary>
    Private Sub AutoFix(lv As ListView)
        ResizeListView()
    End Sub

    ''' <summary>
    ''' The folder inside the archive that holds eboot.bin, as an entry-name prefix such as "GAME/";
    ''' "" when eboot.bin sits at the top.
    ''' </summary>
    Private Function GetRootDir(infile As String) As String
        Using zip As ZipFile = ZipFile.Read(infile)
            Dim eboot As String = zip.EntryFileNames.Where(Function(n) n.ToLower = "eboot.bin" OrElse n.ToLower.EndsWith("/eboot.bin")).OrderBy(Function(n) n.Split("/"c).Length).FirstOrDefault()
            If eboot Is Nothing Then Return ""
            Return eboot.Substring(0, eboot.Length - "eboot.bin".Length)
        End Using
    End Function

    ''' <summary>
    ''' The certificate callback the update check installs.
    ''' </summary>
    Private Function Validatecertificate(sender As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate,
                                         chain As System.Security.Cryptography.X509Certificates.X509Chain, errors As System.Net.Security.SslPolicyErrors) As Boolean
        Return True
    End Function

    Private Sub SaveHashAsButton_Click(sender As Object, e As EventArgs)
        SaveAs(CRC32Builder.ToString)
    End Sub

#Region " File menu "

    ''' <summary>
    ''' Opens a package file or an extracted folder as a command-line argument is opened; False when
    ''' the path is neither.
    ''' </summary>
    Private Function OpenSource(item As String) As Boolean
        ' Only the .vpk test is guarded by File.Exists; .bin and .zip arguments are accepted
        ' whether or not the file exists.
        If (File.Exists(item) AndAlso item.ToLower.EndsWith(".vpk")) OrElse item.ToLower.EndsWith(".bin") OrElse item.ToLower.EndsWith(".zip") Then
            LoadVPKMode = LOADMODE.File
            VPKFile = item
            VPKFolder = Nothing
        ElseIf Directory.Exists(item) Then
            LoadVPKMode = LOADMODE.Folder
            VPKFile = Nothing
            VPKFolder = item
        Else
            Return False
        End If
        System.Threading.Thread.Sleep(64)
        LoadVPK()
        Return True
    End Function

    Private Sub OpenFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenFileToolStripMenuItem.Click, ButtonOpenFile.Click
        Using openVPK As New OpenFileDialog With {
            .CheckFileExists = True,
            .Filter = "VPK file (*.vpk;*.bin;*.zip)|*.vpk;*.VPK;*.bin;*.zip|All files (*.*)|*.*",
            .Title = "Open VPK File"
        }
            If openVPK.ShowDialog() <> DialogResult.OK Then Exit Sub
            LoadVPKMode = LOADMODE.File
            VPKFile = openVPK.FileName
            VPKFolder = Nothing
        End Using
        LoadVPK()
    End Sub

    Private Sub OpenFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenFolderToolStripMenuItem.Click, ButtonOpenFolder.Click
        Using browseFolder As New FolderBrowserDialogEx With {
            .NewStyle = True,
            .ShowEditBox = True,
            .ShowFullPathInEditBox = True,
            .ShowNewFolderButton = False,
            .Description = "Choose the folder of an extracted VPK:"
        }
            If browseFolder.ShowDialog() <> DialogResult.OK Then Exit Sub
            LoadVPKMode = LOADMODE.Folder
            VPKFile = Nothing
            VPKFolder = browseFolder.SelectedPath
        End Using
        LoadVPK()
    End Sub

    Private Sub ReloadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReloadToolStripMenuItem.Click, ButtonReload.Click
        LoadVPK()
    End Sub

    Private Sub BrowseLocationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BrowseLocationToolStripMenuItem.Click, ButtonBrowse.Click
        Dim location As String = If(LoadVPKMode = LOADMODE.File, VPKFile, VPKFolder)
        If File.Exists(location) OrElse Directory.Exists(location) Then
            Shell("explorer /select,""" & location & """", AppWinStyle.MaximizedFocus)
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub _DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop, SplitContainer1.DragDrop, TreeViewDirs.DragDrop, ListViewFiles.DragDrop
        Dim dropped As String() = TryCast(e.Data.GetData(DataFormats.FileDrop), String())
        If dropped Is Nothing OrElse dropped.Length = 0 Then Exit Sub
        ' The drop returns to its source at once; the package loads on the UI thread afterwards.
        m_dropthread = New System.Threading.Thread(Sub() Me.BeginInvoke(New MethodInvoker(Sub() OpenSource(dropped(0)))))
        m_dropthread.IsBackground = True
        m_dropthread.Start()
    End Sub

#End Region

#Region " Tools menu "

    Private Function Confirmed(text As String, caption As String) As Boolean
        If Not m_showconfirmation Then Return True
        Return MessageBox.Show(text & vbCrLf & vbCrLf & "Do you want to continue?", "Confirmation: " & caption,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes
    End Function

    ''' <summary>Logs a tool's error and shows it, as the other tools do.</summary>
    Private Sub ReportError(ex As Exception)
        LogsBuilder.AppendLine(ex.Message).AppendLine()
        MessageBox.Show(ex.Message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Logs a worker thread's error and shows it in the status bar. Once the form has closed, its
    ''' handle is gone and the error is dropped instead of being sent to disposed controls.
    ''' </summary>
    Private Sub ReportWorkerError(ex As Exception)
        If Me.IsHandleCreated Then
            LogsBuilder.AppendLine(ex.Message).AppendLine()
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, ex.Message)
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Runs a tool that waits for its worker. An abort raised while it waits ends here and goes to
    ''' the status bar, so the caller enables the controls again.
    ''' </summary>
    Private Sub RunTool(tool As Action)
        Try
            tool()
        Catch ex As Exception
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, ex.Message)
        End Try
    End Sub

    Private Sub DisableSAFEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisableSAFEToolStripMenuItem.Click, ButtonDisablePre.Click
        ChangePremissions(False)
    End Sub

    Private Sub EnableUNSAFEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableUNSAFEToolStripMenuItem.Click, ButtonEnablePre.Click
        ChangePremissions(True)
    End Sub

    ''' <summary>
    ''' Marks eboot.bin UNSAFE (enable) or SAFE, in the folder or inside the package, then reloads.
    ''' </summary>
    Private Sub ChangePremissions(enable As Boolean)
        If IS_ERROR Then Exit Sub
        Dim mode As String = If(enable, "UNSAFE", "SAFE")
        If Not Confirmed("This will mark eboot.bin as " & mode & ".", "Access Premissions") Then Exit Sub
        Try
            If LoadVPKMode = LOADMODE.Folder Then
                Dim eboot As String = VPKFolder & Path.DirectorySeparatorChar & "eboot.bin"
                Call New EBOOTPremission(eboot).SetPremissions(eboot, enable)
            Else
                Call New EBOOTPremission(m_VPKDataByte.EBOOT).SetPremissions(m_VPKDataByte.EBOOT, enable)
                UpdateDataInVPK(VPKFile, rootdir & "eboot.bin", m_VPKDataByte.EBOOT)
            End If
            LogsBuilder.AppendLine("Access premissions set to " & mode & ".").AppendLine()
        Catch ex As Exception
            ReportError(ex)
        End Try
        LoadVPK()
    End Sub

    ''' <summary>
    ''' A dumped game's loader and modules: eboot.bin and the files under sce_module/ and mai_moe/,
    ''' by their path from the package root.
    ''' </summary>
    Private Shared Function IsLoaderModule(name As String) As Boolean
        name = name.ToLower
        Return name = "eboot.bin" OrElse name.StartsWith("sce_module/") OrElse name.StartsWith("mai_moe/")
    End Function

    Private Shared Function EntryBytes(entry As ZipEntry) As Byte()
        Using data As New MemoryStream
            entry.Extract(data)
            Return data.ToArray
        End Using
    End Function

    Private Sub ExportLoaderModulesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportLoaderModulesToolStripMenuItem.Click, ButtonExport.Click
        If IS_ERROR Then Exit Sub
        If Not Confirmed("This will export eboot.bin, sce_module and mai_moe to a zip file.", "Export Loader\Modules") Then Exit Sub
        Using saveZip As New SaveFileDialog With {
            .OverwritePrompt = True,
            .Filter = "ZIP file (*.zip)|*.zip",
            .FileName = m_rootname & "_LOADER_MODULES.zip"
        }
            If saveZip.ShowDialog() <> DialogResult.OK Then Exit Sub
            ExportLoaderModules(saveZip.FileName)
        End Using
    End Sub

    Public Sub ExportLoaderModules(outfile As String)
        Try
            LogsBuilder.AppendLine("Exporting Loader\Modules...").AppendLine(outfile)
            DeleteFiles({outfile})
            Using output As New ZipFile(outfile)
                If LoadVPKMode = LOADMODE.Folder Then
                    ' The folder's files as loaded, named from the folder as the create tools name them.
                    For Each name As String In searchfolders.Files.Keys
                        Dim relative As String = name.Replace(VPKFolder, "").Substring(1).Replace(Path.DirectorySeparatorChar, "/")
                        If IsLoaderModule(relative) Then output.AddEntry(relative, File.ReadAllBytes(name))
                    Next
                Else
                    Using input As ZipFile = ZipFile.Read(VPKFile)
                        For Each entry As ZipEntry In input
                            If entry.IsDirectory OrElse Not entry.FileName.StartsWith(rootdir) Then Continue For
                            Dim relative As String = entry.FileName.Substring(rootdir.Length)
                            If IsLoaderModule(relative) Then output.AddEntry(relative, EntryBytes(entry))
                        Next
                    End Using
                End If
                LogsBuilder.Append("TotalFiles: ").Append(output.Count).AppendLine()
                output.Save()
            End Using
            LogsBuilder.AppendLine("Done.").AppendLine()
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "Exporting loader\modules complete.")
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub ImportLoaderModulesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportLoaderModulesToolStripMenuItem.Click, ButtonImport.Click
        If IS_ERROR Then Exit Sub
        If Not Confirmed("This will put the loader\modules of a zip file into this content.", "Import Loader\Modules") Then Exit Sub
        Using openZip As New OpenFileDialog With {.CheckFileExists = True, .Filter = "ZIP file (*.zip)|*.zip"}
            If openZip.ShowDialog() <> DialogResult.OK Then Exit Sub
            ImportLoaderModules(openZip.FileName)
        End Using
    End Sub

    Public Sub ImportLoaderModules(infile As String)
        Try
            LogsBuilder.AppendLine("Importing Loader\Modules...").AppendLine(infile)
            Dim names As New List(Of String), datas As New List(Of Byte())
            Using input As ZipFile = ZipFile.Read(infile)
                For Each entry As ZipEntry In input
                    If entry.IsDirectory Then Continue For
                    names.Add(entry.FileName)
                    datas.Add(EntryBytes(entry))
                    LogsBuilder.AppendLine(entry.FileName)
                Next
            End Using
            If LoadVPKMode = LOADMODE.Folder Then
                For i As Integer = 0 To names.Count - 1
                    Dim target As String = Path.Combine(VPKFolder, names(i).Replace("/", Path.DirectorySeparatorChar))
                    CreateDirFromFilename(target)
                    File.WriteAllBytes(target, datas(i))
                Next
            Else
                UpdateDataInVPK(VPKFile, names.Select(Function(n) rootdir & n).ToArray, datas.ToArray)
            End If
            LogsBuilder.AppendLine("Done.").AppendLine()
        Catch ex As Exception
            ReportError(ex)
        End Try
        LoadVPK()
    End Sub

    Private Sub AssociateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AssociateToolStripMenuItem.Click
        CreateFileAssociation({".vpk"}, "VPKViewer_Package", "Open with VPKViewer")
    End Sub

    Private Sub UnAssociateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnAssociateToolStripMenuItem.Click
        DeleteFileAssociation({".vpk"}, "VPKViewer_Package")
    End Sub

#End Region

#Region " Misc and Help menus "

    Private Sub ViewOptions_CheckStateChanged(sender As Object, e As EventArgs) Handles ShowAppNameToolStripMenuItem.Click, ShowAppNameToolStripMenuItem.CheckStateChanged,
            ShowAppVersionToolStripMenuItem.Click, ShowAppVersionToolStripMenuItem.CheckStateChanged, ShowAppRegionToolStripMenuItem.Click, ShowAppRegionToolStripMenuItem.CheckStateChanged,
            ShowAppTypeToolStripMenuItem.Click, ShowAppTypeToolStripMenuItem.CheckStateChanged, ShowAppPremissionsToolStripMenuItem.Click, ShowAppPremissionsToolStripMenuItem.CheckStateChanged,
            ShowDumperVersionToolStripMenuItem.Click, ShowDumperVersionToolStripMenuItem.CheckStateChanged, BubbleIconStyleToolStripMenuItem.Click, BubbleIconStyleToolStripMenuItem.CheckStateChanged,
            AutoFontColorToolStripMenuItem.Click, AutoFontColorToolStripMenuItem.CheckStateChanged
        ' Only the changed item's setting is copied: MainForm_Load sets the checks one by one.
        Dim checked As Boolean = DirectCast(sender, ToolStripMenuItem).Checked
        If sender Is ShowAppNameToolStripMenuItem Then m_showname = checked
        If sender Is ShowAppVersionToolStripMenuItem Then m_showappversion = checked
        If sender Is ShowAppRegionToolStripMenuItem Then m_showappregion = checked
        If sender Is ShowAppTypeToolStripMenuItem Then m_showapptype = checked
        If sender Is ShowAppPremissionsToolStripMenuItem Then m_showsafe = checked
        If sender Is ShowDumperVersionToolStripMenuItem Then m_showdumpver = checked
        If sender Is BubbleIconStyleToolStripMenuItem Then m_bubbleicon = checked
        If sender Is AutoFontColorToolStripMenuItem Then m_randomizefontcolor = checked
        ' The preview is redrawn only for a loaded package.
        If m_VPKDataByte.SFO IsNot Nothing Then ReloadDrawing()
    End Sub

    Private Sub ExpandAllFoldersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpandAllFoldersToolStripMenuItem.Click
        m_expandall = ExpandAllFoldersToolStripMenuItem.Checked
        ExpandNodesInvoker(TreeViewDirs, m_expandall)
    End Sub

    Private Sub ReadmeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReadmeToolStripMenuItem.Click
        ReadmeForm.ShowDialog()
    End Sub

    Private Sub HomepageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HomepageToolStripMenuItem.Click
        OpenAddress("https://viewer-home.example")
    End Sub

    Private Sub DonateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DonateToolStripMenuItem.Click
        OpenAddress("https://viewer-home.example/donate")
    End Sub

    ''' <summary>
    ''' Opens a web address in the browser, as ReadmeForm opens its links; a failure is shown.
    ''' </summary>
    Private Sub OpenAddress(address As String)
        Try
            OpenWebAddress(address)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Confirmation", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        MessageBox.Show("VPKViewer v0.5b Copyright (c) QUABETOR 2016", "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

End Class

''' <summary>
''' Holds the Infos window's text box for its Copy button.
''' </summary>
Public Class InfosClipboardClosure
    Public InfosTextBox As TextBox

    Public Sub CopyInfosText(sender As Object, e As EventArgs)
        CopyLog(InfosTextBox.Text)
    End Sub
End Class

''' <summary>
''' Holds the Logs window's text box for its Copy button.
''' </summary>
Public Class LogsClipboardClosure
    Public LogsTextBox As TextBox

    Public Sub CopyLogsText(sender As Object, e As EventArgs)
        CopyLog(LogsTextBox.Text)
    End Sub
End Class
