' Reads a package, either a zip archive or a plain folder tree, into the flat VpkCabinet list of
' folder and file entries, then shows its folders in the form's tree view. FetchContents sets the
' order: GetListOfDatas rebuilds VpkCabinet, ListBuilder, the counters and the summary text. Only
' when IS_ERROR stays False does GetListOfFolders turn the folder entries into nodes, followed by
' FlatView. LoadVPKMode picks the source, and both branches make the same three passes: collect
' raw entries with sizes, derive every folder path with a summed size, then add the file entries.
' Every stored path starts with rootname and uses "/".
Imports System.IO
Imports Ionic.Zip

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Variables "

    Private Shared NewParamList As New List(Of DumperNames.DumperName)

    Private Shared criticalcodes As String() = {"os0:", "os%s0:", "os%s", "vshIoMount", "vshPowerRequestColdReset", "sceAppMgrExec", "System.launchEboot"}

#End Region

#Region " Procedures & Functions "

    ''' <summary>
    ''' Gives the size column a fixed 95 pixels and lets the name column take the rest less 25
    ''' pixels of margin, so a 600-pixel list gets a 480-pixel name column. When called from another
    ''' thread it marshals AutoFix onto the UI thread instead of setting the widths here.
    ''' </summary>
    Private Sub ResizeListView()
        If ListViewFiles.InvokeRequired Then
            ListViewFiles.Invoke(Sub() AutoFix(ListViewFiles))
        Else
            ListViewFiles.Columns(1).Width = 95
            ListViewFiles.Columns(0).Width = ListViewFiles.Width - ListViewFiles.Columns(1).Width - 25
            ListViewFiles.Update()
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Tree repainting is suspended for the whole load. EndUpdate is still reached when listing
    ''' fails, because GetListOfDatas reports failure through IS_ERROR and its own catch rather than
    ''' by throwing.
    ''' </summary>
    Public Sub FetchContents(ByVal infile As String, ByVal rootname As String)
        TreeViewDirs.BeginUpdate()
        GetListOfDatas(infile, rootname)
        If Not IS_ERROR Then
            GetListOfFolders(TreeViewDirs, rootname)
            If TreeViewDirs.Nodes.Count > 0 Then FlatView()
        End If
        TreeViewDirs.EndUpdate()
    End Sub

#End Region

#Region " Procedures & Functions: Listing "

    ''' <summary>
    ''' Rebuilds VpkCabinet from scratch, clearing old nodes, items, counts and listing text first,
    ''' so a failed load leaves an emptied view with IS_ERROR set. TmpVpkCabinet holds raw entries
    ''' typed -1 and serves only for size lookups. VpkCabinet receives all folders first, in sorted
    ''' order, then the files in the order they were met.
    ''' </summary>
    Private Sub GetListOfDatas(ByVal infile As String, ByVal rootname As String)
        If LoadVPKMode = LOADMODE.File Then
            Try
                IS_ERROR = False
                VpkCabinetFoldersCount = 0
                VpkCabinetFilesCount = 0
                TreeViewDirs.Nodes.Clear()
                ListViewFiles.Items.Clear()
                VpkCabinet = New List(Of VPKArchive)

                Dim BigListOfFilesDirectories As New ArrayList, BigListOfFilesPaths As New ArrayList, TmpVpkCabinet As New List(Of VPKArchive)

                ListBuilder = New Text.StringBuilder
                ' These running totals are not locals, so they are reset here before summing. The
                ' folder branch declares locals with the same names instead.
                compsize = Nothing : decompsize = Nothing

                Dim _infilestream As FileStream, _infilesize As Long
                ' The stream only gives the size, so it is closed at once, before the archive is read.
                _infilestream = File.OpenRead(infile) : _infilesize = _infilestream.Length : _infilestream.Dispose()

                Using _zip As ZipFile = New ZipFile(infile)

                    ' Each entry, directory entries included, gets a raw record whose full path is
                    ' rootname/entry name, so entry "data/a.bin" under root "app" becomes
                    ' "app/data/a.bin" in folder "app/data".
                    For Each entry As ZipEntry In _zip

                        Dim filename As String = entry.FileName
                        If Not BigListOfFilesDirectories.Contains(Path.GetDirectoryName(filename)) Then BigListOfFilesDirectories.Add(Path.GetDirectoryName(filename))
                        If Not BigListOfFilesPaths.Contains(filename) Then BigListOfFilesPaths.Add(filename)

                        Dim fnamep As String = filename
                        Dim _FullPath As String = Path.GetDirectoryName(fnamep).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _RealFolderPath As String = Path.GetDirectoryName(String.Concat(rootname, "/", fnamep)).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _name As String = Path.GetFileName(fnamep).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _rawsize As String = entry.UncompressedSize

                        TmpVpkCabinet.Add(New VPKArchive(_RealFolderPath, _name, String.Concat(rootname, "/", fnamep), -1, _rawsize))
                        ' Both sizes are summed over all entries and later feed the summary text
                        ' and the ratio.
                        compsize += entry.CompressedSize
                        decompsize += entry.UncompressedSize
                    Next

                End Using

                Dim BigListOfVpkPaths As New ArrayList
                ' Every prefix of each directory becomes a folder path, the root included.
                ' Directory "data\sub" under root "app" splits into app, data and sub, and yields
                ' "app", "app/data" and "app/data/sub". Top-level entries have an empty directory
                ' and add no folder here.
                For Each dirpath In BigListOfFilesDirectories
                    Dim _FullPath As String = dirpath.Replace(Path.DirectorySeparatorChar, "/")
                    If _FullPath <> "" Then
                        Dim dirs = Strings.Split(String.Concat(rootname, "/", _FullPath), "/")
                        For index As Integer = 1 To dirs.Length
                            Dim alldir As String = ""
                            For _index As Integer = 0 To index - 1
                                If (_index > 0) Then
                                    alldir &= "/" & dirs(_index)
                                Else
                                    alldir = dirs(_index)
                                End If
                            Next
                            If Not BigListOfVpkPaths.Contains(alldir) Then BigListOfVpkPaths.Add(alldir)
                        Next
                    End If
                Next

                ' After sorting, a path sorts ahead of longer paths that begin with it, so each
                ' folder follows its parent. GetListOfFolders later builds the tree in this order.
                BigListOfVpkPaths.Sort()

                For Each vpkpath In BigListOfVpkPaths
                    Dim _RealFolderPath As String = Path.GetDirectoryName(vpkpath).Replace(Path.DirectorySeparatorChar, "/")
                    Dim _name As String = Path.GetFileName(vpkpath).Replace(Path.DirectorySeparatorChar, "/")
                    VpkCabinet.Add(New VPKArchive(_RealFolderPath, _name, vpkpath, VPKArchive.DataType.Folder, 0))
                    VpkCabinetFoldersCount += 1
                    Dim _size As Long = 0
                    ' A folder's size is the sum of every entry under the folder's path, in
                    ' sub-folders too. Every full path starts with the root, so the root entry
                    ' totals the whole package.
                    For Each tosearch As VPKArchive In TmpVpkCabinet
                        If tosearch.FullPath.StartsWith(vpkpath & "/") Then _size += tosearch.Size
                    Next
                    ListBuilder.Append(vpkpath).Append(vbTab).Append(RoundBytes(_size)).AppendLine()
                    ' The folder just added is the last item, so its size is filled in once the
                    ' sum is known.
                    VpkCabinet(VpkCabinet.Count - 1).Size = _size
                Next

                Dim Filerelative_path As String = ""
                Dim statuscount As Integer = 0
                ' Each unique file path is matched back to its raw record by full path to get its
                ' size. Names ending in "/" are zip directory entries and are left out, because
                ' their folders were already added above.
                For Each Filerelative_path In BigListOfFilesPaths
                    Dim where As List(Of VPKArchive) = TmpVpkCabinet.FindAll(Function(item As VPKArchive) item.FullPath = String.Concat(rootname, "/", Filerelative_path))
                    If where.Count > 0 AndAlso Not Filerelative_path.EndsWith("/") Then
                        Dim fnamep As String = Filerelative_path
                        Dim _FullPath As String = Path.GetDirectoryName(fnamep).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _rawsize As String = where(0).Size
                        Dim _RealFolderPath As String = Path.GetDirectoryName(String.Concat(rootname, "/", fnamep)).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _name As String = Path.GetFileName(fnamep).Replace(Path.DirectorySeparatorChar, "/")
                        VpkCabinet.Add(New VPKArchive(_RealFolderPath, _name, String.Concat(rootname, "/", fnamep), VPKArchive.DataType.File, _rawsize))
                        VpkCabinetFilesCount += 1
                        ListBuilder.Append(String.Concat(rootname, "/", fnamep)).Append(vbTab).Append(RoundBytes(_rawsize)).AppendLine()
                        ' The counter is checked before it is raised and restarts at 0. The status
                        ' therefore refreshes on the 7th file and then every 6th (13th, 19th,
                        ' ...), with DoEvents letting the label repaint mid-loop.
                        If statuscount > 5 Then
                            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "(#) Loading files...".Replace("#", VpkCabinetFilesCount))
                            Application.DoEvents()
                            statuscount = 0
                        End If
                        statuscount += 1
                    End If
                Next

                ' The folder count is shown one lower to leave out the root folder entry.
                StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "F% Files and D% Folders".Replace("F%", VpkCabinetFilesCount).Replace("D%", VpkCabinetFoldersCount - 1))
                Application.DoEvents()

                ' "Size" shows the total compressed bytes. The line labelled "Compressed Size"
                ' shows uncompressed minus compressed bytes. The ratio comes from
                ' GetCompressionRatio applied to the two totals.
                ButtonDetail.Text = "Size:" & vbNewLine & RoundBytes(compsize) & vbNewLine & vbNewLine
                With ButtonDetail
                    .Text &= "Compressed Size:" & vbNewLine & RoundBytes((decompsize - compsize)) & vbNewLine & vbNewLine
                    .Text &= "Decompressed Size:" & vbNewLine & RoundBytes(decompsize) & vbNewLine & vbNewLine
                    .Text &= "Ratio:" & vbNewLine & GetCompressionRatio(decompsize, compsize) & vbNewLine & vbNewLine
                    .Text &= "Total Entries:" & vbNewLine & VpkCabinetFoldersCount - 1 & " Folders - " & VpkCabinetFilesCount & " Files" & vbNewLine & vbNewLine
                End With

                LogsBuilder.AppendLine("Size:").AppendLine(RoundBytes(compsize)).AppendLine()
                LogsBuilder.AppendLine("Compressed Size:").AppendLine(RoundBytes((decompsize - compsize))).AppendLine()
                LogsBuilder.AppendLine("Decompressed Size:").AppendLine(RoundBytes(decompsize)).AppendLine()
                LogsBuilder.AppendLine("Ratio:").AppendLine(GetCompressionRatio(decompsize, compsize)).AppendLine()
                LogsBuilder.AppendLine("Total Entries:").Append(VpkCabinetFoldersCount - 1 & " Folders").Append(" - ").Append(VpkCabinetFilesCount & " Files").AppendLine.AppendLine()

            Catch ex As Exception
                ' IS_ERROR makes FetchContents skip building the tree. The two matched texts come
                ' from the zip library while it reads headers: a wrong local header signature is
                ' reported as an unsupported file, and an end of file inside a header as a
                ' corrupted or incomplete one.
                IS_ERROR = True
                If ex.Message.Contains("Wrong Local header signature:") Then
                    LogsBuilder.AppendLine("Unsupported file!").AppendLine()
                    ToolStripStatusLabelStatus.Text = "Unsupported file!"
                    ButtonDetail.Text = "..."
                ElseIf ex.Message.Contains("EOF in header") Then
                    LogsBuilder.AppendLine("Corrupted\Uncompleted file!").AppendLine()
                    ToolStripStatusLabelStatus.Text = "Corrupted\Uncompleted file!"
                    ButtonDetail.Text = "..."
                Else
                    LogsBuilder.AppendLine(ex.Message).AppendLine()
                    ToolStripStatusLabelStatus.Text = ex.Message
                    ButtonDetail.Text = "..."
                End If
            End Try
        Else
            Try
                ' In folder mode nothing is compressed, so both totals below add the same plain
                ' file sizes.
                Dim compsize As Long, decompsize As Long
                IS_ERROR = False
                VpkCabinetFoldersCount = 0
                VpkCabinetFilesCount = 0
                TreeViewDirs.Nodes.Clear()
                ListViewFiles.Items.Clear()
                VpkCabinet = New List(Of VPKArchive)

                Dim BigListOfFilesDirectories As New ArrayList, BigListOfFilesPaths As New ArrayList, TmpVpkCabinet As New List(Of VPKArchive)

                ListBuilder = New Text.StringBuilder
                ' Search has to run before Files and Size are read. A result with one entry or
                ' none is raised as "no data" and lands in the catch below.
                searchfolders = New SearchInsideFolders(infile, True)
                searchfolders.Search()
                If searchfolders.Files.Count <= 1 Then Throw New Exception("No data were found in the selected folder.")
                Dim totalsize As Long = searchfolders.Size

                Dim RootDir As String = Nothing
                For Each fileentry As KeyValuePair(Of String, Long) In searchfolders.Files
                    ' Stripping the selected folder's path leaves each file's path relative to it,
                    ' and a key equal to that path becomes empty and is skipped. The relative part
                    ' keeps the platform's own separators: if a key leaves "\sub\a.bin", the full
                    ' path becomes "root/\sub\a.bin", which later steps normalise.
                    Dim filename As String = fileentry.Key.Replace(infile, "")
                    If filename <> "" Then

                        If Not BigListOfFilesDirectories.Contains(Path.GetDirectoryName(filename)) Then BigListOfFilesDirectories.Add(Path.GetDirectoryName(filename))
                        If Not BigListOfFilesPaths.Contains(filename) Then BigListOfFilesPaths.Add(filename)

                        Dim fnamep As String = filename

                        Dim _FullPath As String = Path.GetDirectoryName(fnamep).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _rawsize As String = fileentry.Value
                        Dim _RealFolderPath As String = Path.GetDirectoryName(String.Concat(rootname, "/", fnamep)).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _name As String = Path.GetFileName(fnamep).Replace(Path.DirectorySeparatorChar, "/")
                        TmpVpkCabinet.Add(New VPKArchive(_RealFolderPath, _name, String.Concat(rootname, "/", fnamep), -1, _rawsize))

                        compsize += _rawsize
                        decompsize += _rawsize
                    End If
                Next

                Dim BigListOfVpkPaths As New ArrayList
                For Each dirpath In BigListOfFilesDirectories
                    Dim _FullPath As String = dirpath.Replace(Path.DirectorySeparatorChar, "/")
                    ' Both the empty directory and one equal to rootname are skipped.
                    If _FullPath <> "" AndAlso _FullPath <> rootname Then
                        Dim dirs = Strings.Split(String.Concat(rootname, "/", _FullPath), "/")
                        For index As Integer = 1 To dirs.Length
                            Dim alldir As String = ""
                            For _index As Integer = 0 To index - 1
                                If (_index > 0) Then
                                    alldir &= "/" & dirs(_index)
                                Else
                                    alldir = dirs(_index)
                                End If
                            Next
                            ' With a leading separator, "\sub" gives "root//sub", which splits
                            ' into root, an empty part and sub. The prefixes come out as "root",
                            ' "root/" and, after "//" is collapsed, "root/sub".
                            alldir = alldir.Replace("//", "/")
                            If Not BigListOfVpkPaths.Contains(alldir) Then BigListOfVpkPaths.Add(alldir)
                        Next
                    End If
                Next

                BigListOfVpkPaths.Sort()

                ' Full paths here hold the folder's own separators after the root, so each is put in
                ' the folders' form once, before the folder sizes are added up.
                Dim tmpfolderpaths As List(Of String) = TmpVpkCabinet.Select(Function(item) item.FullPath.Replace(Path.DirectorySeparatorChar, "/").Replace("//", "/")).ToList

                For Each vpkpath In BigListOfVpkPaths
                    Dim _RealFolderPath As String = Path.GetDirectoryName(vpkpath).Replace(Path.DirectorySeparatorChar, "/")
                    Dim _name As String = Path.GetFileName(vpkpath).Replace(Path.DirectorySeparatorChar, "/")
                    ' Prefixes ending in "/", such as "root/", have an empty file name and are
                    ' dropped here rather than added as a folder.
                    If _name <> "" Then
                        VpkCabinet.Add(New VPKArchive(_RealFolderPath, _name, vpkpath, VPKArchive.DataType.Folder, 0))
                        VpkCabinetFoldersCount += 1
                        Dim _size As Long = 0
                        ' Indexing by position keeps each normalised path in tmpfolderpaths
                        ' aligned with the raw record that holds its size.
                        For position As Integer = 0 To TmpVpkCabinet.Count - 1
                            If tmpfolderpaths(position).StartsWith(vpkpath & "/") Then _size += TmpVpkCabinet(position).Size
                        Next
                        ListBuilder.Append(vpkpath).Append(vbTab).Append(RoundBytes(_size)).AppendLine()
                        VpkCabinet(VpkCabinet.Count - 1).Size = _size
                    End If
                Next

                Dim Filerelative_path As String = ""
                Dim statuscount As Integer = 0
                For Each Filerelative_path In BigListOfFilesPaths
                    ' This match compares the raw, unnormalised full paths, so it must rebuild
                    ' exactly the rootname/relative form used when the raw records were made.
                    Dim where As List(Of VPKArchive) = TmpVpkCabinet.FindAll(Function(item As VPKArchive) item.FullPath = String.Concat(rootname, "/", Filerelative_path))
                    If where.Count > 0 AndAlso Not Filerelative_path.EndsWith("/") Then
                        Dim fnamep As String = Filerelative_path
                        Dim _FullPath As String = Path.GetDirectoryName(fnamep).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _rawsize As String = where(0).Size
                        Dim _RealFolderPath As String = Path.GetDirectoryName(String.Concat(rootname, "/", fnamep)).Replace(Path.DirectorySeparatorChar, "/")
                        Dim _name As String = Path.GetFileName(fnamep).Replace(Path.DirectorySeparatorChar, "/")
                        VpkCabinet.Add(New VPKArchive(_RealFolderPath, _name, String.Concat(rootname, "/", fnamep), VPKArchive.DataType.File, _rawsize))
                        VpkCabinetFilesCount += 1
                        ListBuilder.Append(String.Concat(rootname, "/", fnamep)).Append(vbTab).Append(RoundBytes(_rawsize)).AppendLine()
                        If statuscount > 5 Then
                            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "(#) Loading files...".Replace("#", VpkCabinetFilesCount))
                            Application.DoEvents()
                            statuscount = 0
                        End If
                        statuscount += 1
                    End If
                Next

                StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "F% Files and D% Folders".Replace("F%", VpkCabinetFilesCount).Replace("D%", VpkCabinetFoldersCount - 1))
                Application.DoEvents()

                ' Only the size and the entry counts are shown, since a plain folder has no
                ' compressed size or ratio.
                ButtonDetail.Text = "Size:" & vbNewLine & RoundBytes(compsize) & vbNewLine & vbNewLine
                With ButtonDetail
                    .Text &= "Total Entries:" & vbNewLine & VpkCabinetFoldersCount - 1 & " Folders - " & VpkCabinetFilesCount & " Files" & vbNewLine & vbNewLine
                End With

                LogsBuilder.AppendLine("Size:").AppendLine(RoundBytes(compsize)).AppendLine()
                LogsBuilder.AppendLine("Total Entries:").Append(VpkCabinetFoldersCount - 1 & " Folders").Append(" - ").Append(VpkCabinetFilesCount & " Files").AppendLine.AppendLine()

            Catch ex As Exception
                ' Any failure, the empty-folder case included, shows its message unchanged in the
                ' status, the detail button and the log.
                IS_ERROR = True
                ToolStripStatusLabelStatus.Text = ex.Message
                ButtonDetail.Text = "..."
                LogsBuilder.AppendLine(ex.Message).AppendLine()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds the root node under an empty parent, then one node per folder entry under its parent
    ''' path, in VpkCabinet order. The sorted listing therefore delivers parents before children.
    ''' Files never become tree nodes, and expansion at the end follows m_expandall.
    ''' </summary>
    Private Sub GetListOfFolders(ByVal tv As TreeView, ByVal rootname As String)

        AddFolderInvoker(tv, rootname, "")
        Application.DoEvents()

        For Each folder As VPKArchive In VpkCabinet
            If folder.Type = VPKArchive.DataType.Folder Then
                AddFolderInvoker(tv, folder.Name, folder.Folder)
                Application.DoEvents()
            End If
        Next

        ExpandNodesInvoker(tv, m_expandall)
    End Sub

    Private Sub TreeViewDirs_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewDirs.BeforeCollapse
        ' Stops any top-level node, such as the package root, from collapsing.
        If e.Node.Level = 0 Then e.Cancel = True
    End Sub

    Private Sub TreeViewDirs_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewDirs.AfterSelect
        TreeViewDirsSelect()
    End Sub

#End Region

End Class
