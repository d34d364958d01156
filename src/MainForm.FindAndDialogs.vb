' Fills the file list of the main form either with every entry of VpkCabinet (flat view) or with
' the entries whose Name contains one of the semicolon-separated terms typed in findFRM. It also
' opens modal dialogs: FTP, renamer, and an "Infos" window assembled from the loaded SFO bytes and
' the m_ header fields. The list rows built here share one layout: the item Tag holds the entry's
' FullPath and SubItems(1) shows RoundBytes of the size. Most dialog handlers save the AllowDrop
' flags of the form, SplitContainer1, TreeViewDirs and ListViewFiles, turn them off for the
' dialog's lifetime, then put each one back. The Infos handler instead sets two of them to True
' afterwards.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Imports Ionic.Zip

Imports FluentFTP

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Flat view and find "

    ''' <summary>
    ''' Two modes decided by the flat-view menu check. When it is checked and a cabinet is loaded,
    ''' every entry except the first is listed. Otherwise, if the tree has nodes, the list is
    ''' cleared and the root is reselected. If the tree is empty in that second mode, the list is
    ''' left untouched.
    ''' </summary>
    Public Sub FlatView()
        If FlatViewFilesFoldersToolStripMenuItem.Checked AndAlso VpkCabinet IsNot Nothing Then 'view files in flat mode
            ListViewFiles.Items.Clear()

            ListViewFiles.BeginUpdate()

            ' Checked is always True in this branch, so the tree is disabled while the flat list
            ' is shown.
            TreeViewDirs.Enabled = Not FlatViewFilesFoldersToolStripMenuItem.Checked

            ' indx only serves to skip the first element of VpkCabinet; the "*" search below skips
            ' the same element with RemoveAt(0).
            Dim indx As Integer = 0
            For Each vpkArchitem As VPKArchive In VpkCabinet
                If indx > 0 Then
                    Dim lstV As ListViewItem, ext As String = Path.GetExtension(vpkArchitem.FullPath)

                    ' Entries whose Type is neither File nor Folder get no row.
                    If vpkArchitem.Type = VPKArchive.DataType.File Then
                        lstV = New ListViewItem(Path.GetFileName(vpkArchitem.FullPath))
                        lstV.SubItems.Add(RoundBytes(vpkArchitem.Size))
                        lstV.Tag = vpkArchitem.FullPath
                        ' The raw size is kept on the sub-item next to the rounded text that
                        ' RoundBytes produces for display.
                        lstV.SubItems(1).Tag = vpkArchitem.Size
                        ' Icon choice: extension ".png" gives "png", ".sfo" gives "sfo", and a
                        ' full path ending in "eboot.bin" (any case) gives "bin"; anything else
                        ' gives "file". For example, "sce_sys/icon0.PNG" has ext ".PNG", which
                        ' lowercases to ".png".
                        lstV.ImageKey = If(ext.ToLower = ".png", "png", If(ext.ToLower = ".sfo", "sfo", If(vpkArchitem.FullPath.ToLower.EndsWith("eboot.bin"), "bin", "file")))
                        ListViewFiles.Items.Add(lstV)
                    ElseIf vpkArchitem.Type = VPKArchive.DataType.Folder Then
                        lstV = New ListViewItem(Path.GetFileName(vpkArchitem.FullPath))
                        lstV.SubItems.Add(RoundBytes(vpkArchitem.Size))
                        lstV.Tag = vpkArchitem.FullPath
                        lstV.SubItems(1).Tag = vpkArchitem.Size
                        lstV.ImageKey = "folder"
                        ListViewFiles.Items.Add(lstV)
                    End If
                End If
                indx += 1
            Next
            ListViewFiles.EndUpdate()

            ' The counts are inserted into the template by Replace, and the folder count is
            ' reduced by one. A count of 120 files and 15 folders shows as "120 Files and 14
            ' Folders".
            StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "F% Files and D% Folders".Replace("F%", VpkCabinetFilesCount).Replace("D%", VpkCabinetFoldersCount - 1))
            ' Lets the status label repaint before control returns to the message loop.
            Application.DoEvents()
        Else
            If TreeViewDirs.Nodes.Count > 0 Then
                ListViewFiles.BeginUpdate()

                ListViewFiles.Items.Clear()

                TreeViewDirs.SelectedNode = Nothing
                ' Clearing first makes assigning Nodes(0) a real selection change even when the
                ' root was already selected.
                TreeViewDirs.SelectedNode = TreeViewDirs.Nodes(0)

                ListViewFiles.EndUpdate()

                ' Checked is False on this path, so the tree is re-enabled.
                TreeViewDirs.Enabled = Not FlatViewFilesFoldersToolStripMenuItem.Checked
            End If
        End If
    End Sub

    ''' <summary>
    ''' findFRM is shown modally, and its FindString is read only after the dialog closes.
    ''' </summary>
    Private Sub FindToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles FindToolStripMenuItem.Click
        If VpkCabinet Is Nothing Then
            Return
        End If
        findFRM.ShowDialog()

        Dim lst As New List(Of VPKArchive)

        Dim FIND As String = ""

        Select Case findFRM.FindString
            ' A Nothing or empty search returns before the list is cleared, so the current view
            ' stays as it was.
            Case Nothing, ""
                Return
            Case Else
                ListViewFiles.Items.Clear()

                StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "...")
                Application.DoEvents()

                ' "*" takes the whole cabinet minus its first entry, matching what the flat view
                ' lists.
                If (findFRM.FindString = "*") Then 'find all
                    lst.AddRange(VpkCabinet)
                    lst.RemoveAt(0)
                Else 'Find file, folder or with extension
                    ' Each term is an ordinal, case-sensitive substring test on Name. "png;sfo"
                    ' runs two searches and concatenates the results, so an entry matching both
                    ' terms is listed twice. Empty pieces, as from a trailing ";", are skipped.
                    For Each findItem In findFRM.FindString.Split(";")
                        FIND = findItem

                        If (FIND <> "") Then
                            Dim l = VpkCabinet.FindAll(Function(k As VPKArchive) k.Name.Contains(FIND))

                            If (l.Count > 0) Then lst.AddRange(l)
                        End If
                    Next
                End If

                ' With no matches, the list stays empty from the earlier Clear and the status
                ' keeps showing "...".
                If lst.Count > 0 Then
                    Dim f = 0, d = 0 'file found

                    ListViewFiles.BeginUpdate()
                    ListViewFiles.Items.Clear()

                    For Each vpkArchitem As VPKArchive In lst
                        Dim lstV As ListViewItem, ext As String = Path.GetExtension(vpkArchitem.FullPath)

                        If vpkArchitem.Type = VPKArchive.DataType.File Then
                            lstV = New ListViewItem(Path.GetFileName(vpkArchitem.FullPath))
                            lstV.SubItems.Add(RoundBytes(vpkArchitem.Size))
                            lstV.Tag = vpkArchitem.FullPath
                            lstV.SubItems(1).Tag = vpkArchitem.Size
                            lstV.ImageKey = If(ext.ToLower = ".png", "png", If(ext.ToLower = ".sfo", "sfo", If(vpkArchitem.FullPath.ToLower.EndsWith("eboot.bin"), "bin", "file")))
                            ' f and d count rows actually added, so duplicates from overlapping
                            ' terms are counted each time.
                            f += 1
                            ListViewFiles.Items.Add(lstV)
                        ElseIf vpkArchitem.Type = VPKArchive.DataType.Folder Then
                            lstV = New ListViewItem(Path.GetFileName(vpkArchitem.FullPath))
                            lstV.SubItems.Add(RoundBytes(vpkArchitem.Size))
                            lstV.Tag = vpkArchitem.FullPath
                            lstV.SubItems(1).Tag = vpkArchitem.Size
                            lstV.ImageKey = "folder"
                            ListViewFiles.Items.Add(lstV)
                            d += 1
                        End If
                    Next

                    ListViewFiles.EndUpdate()
                    StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "F% Files and D% Folders".Replace("F%", f).Replace("D%", d))
                    Application.DoEvents()
                End If
        End Select

    End Sub


#End Region

    ''' <summary>
    ''' The four drop flags are captured first so they can be restored to their previous values, not
    ''' forced on.
    ''' </summary>
    Private Sub FTPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTPToolStripMenuItem.Click
        Dim Form_AllowDrop As Boolean = Me.AllowDrop,
                ListView_AllowDrop As Boolean = ListViewFiles.AllowDrop,
                TreeView_AllowDrop As Boolean = TreeViewDirs.AllowDrop,
                SplitContainer_AllowDrop As Boolean = SplitContainer1.AllowDrop

        Me.AllowDrop = False
        SplitContainer1.AllowDrop = False
        TreeViewDirs.AllowDrop = False
        ListViewFiles.AllowDrop = False

        FTPForm.ShowDialog()
        Me.AllowDrop = Form_AllowDrop
        SplitContainer1.AllowDrop = SplitContainer_AllowDrop
        TreeViewDirs.AllowDrop = TreeView_AllowDrop
        ListViewFiles.AllowDrop = ListView_AllowDrop

        ' Only this FTP handler resets the form to full opacity after the dialog; the FTP transfer
        ' handler below does not.
        Me.Opacity = 1
    End Sub

    Private Sub ContextMenuStripMenus_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripMenus.Opening
        ' In folder mode, Browse replaces Extract in the context menu; in any other mode it is the
        ' reverse.
        If LoadVPKMode = LOADMODE.Folder Then
            BrowseToolStripMenuItem.Enabled = True
            BrowseToolStripMenuItem.Visible = True
            ExtractToolStripMenuItem.Enabled = False
            ExtractToolStripMenuItem.Visible = False
        Else
            BrowseToolStripMenuItem.Enabled = False
            BrowseToolStripMenuItem.Visible = False
            ExtractToolStripMenuItem.Enabled = True
            ExtractToolStripMenuItem.Visible = True
        End If

        ' A lone "..." selection cancels the menu. The item visibility above has already been set
        ' by then.
        If ListViewFiles.SelectedItems.Count = 1 AndAlso ListViewFiles.SelectedItems(0).Text = "..." Then
            e.Cancel = True
            Return
        End If
    End Sub

    Private Sub BrowseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseToolStripMenuItem.Click
        ' Everything up to and including the first "/" of the selected row's Tag is dropped. For
        ' example, "root/sce_sys/icon0.png" becomes "sce_sys/icon0.png". With no "/", IndexOf
        ' returns -1, so the whole Tag is kept. A selected row is required.
        Dim SelectedFn As String = ListViewFiles.SelectedItems(0).Tag.Substring(ListViewFiles.SelectedItems(0).Tag.IndexOf("/") + 1)
        ' Joins onto VPKFolder, turns both slash kinds into the platform separator, then collapses
        ' doubled separators. With a "\" separator, "C:\game\\sce_sys/icon0.png" ends as
        ' "C:\game\sce_sys\icon0.png".
        SelectedFn = (VPKFolder & IO.Path.DirectorySeparatorChar & SelectedFn).Replace("\", IO.Path.DirectorySeparatorChar).Replace("/", IO.Path.DirectorySeparatorChar).Replace("\\", "\").Replace("//", "/")
        If IO.File.Exists(SelectedFn) Then
            ' "explorer /select," opens an Explorer window with the item highlighted. The same
            ' command is used whether the path is a file or a directory.
            Shell("explorer /select,""" & SelectedFn & """", AppWinStyle.MaximizedFocus)
        End If
        If IO.Directory.Exists(SelectedFn) Then
            Shell("explorer /select,""" & SelectedFn & """", AppWinStyle.MaximizedFocus)
        End If
    End Sub

    ''' <summary>
    ''' The same save, disable and restore of drop flags as the FTP handler, around the renamer
    ''' dialog.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        Dim Form_AllowDrop As Boolean = Me.AllowDrop,
                ListView_AllowDrop As Boolean = ListViewFiles.AllowDrop,
                TreeView_AllowDrop As Boolean = TreeViewDirs.AllowDrop,
                SplitContainer_AllowDrop As Boolean = SplitContainer1.AllowDrop

        Me.AllowDrop = False
        SplitContainer1.AllowDrop = False
        TreeViewDirs.AllowDrop = False
        ListViewFiles.AllowDrop = False

        RenamerForm.ShowDialog()


        Me.AllowDrop = Form_AllowDrop
        SplitContainer1.AllowDrop = SplitContainer_AllowDrop
        TreeViewDirs.AllowDrop = TreeView_AllowDrop
        ListViewFiles.AllowDrop = ListView_AllowDrop
    End Sub

    ''' <summary>
    ''' Same pattern around FTPForm, without the opacity reset.
    ''' </summary>
    Private Sub FTPTransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTPTransferToolStripMenuItem.Click
        Dim Form_AllowDrop As Boolean = Me.AllowDrop,
                ListView_AllowDrop As Boolean = ListViewFiles.AllowDrop,
                TreeView_AllowDrop As Boolean = TreeViewDirs.AllowDrop,
                SplitContainer_AllowDrop As Boolean = SplitContainer1.AllowDrop

        Me.AllowDrop = False
        SplitContainer1.AllowDrop = False
        TreeViewDirs.AllowDrop = False
        ListViewFiles.AllowDrop = False

        FTPForm.ShowDialog()

        Me.AllowDrop = Form_AllowDrop
        SplitContainer1.AllowDrop = SplitContainer_AllowDrop
        TreeViewDirs.AllowDrop = TreeView_AllowDrop
        ListViewFiles.AllowDrop = ListView_AllowDrop

    End Sub

    ''' <summary>
    ''' Identical search flow to FindToolStripMenuItem_Click, except that folder rows store the
    ''' string "Folder" in the size sub-item Tag instead of the size.
    ''' </summary>
    Private Sub FindFilesFoldersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FindFilesFoldersToolStripMenuItem.Click
        If VpkCabinet Is Nothing Then
            Return
        End If

        findFRM.ShowDialog()

        Dim lst As New List(Of VPKArchive)

        Dim FIND As String = ""

        Select Case findFRM.FindString
            Case Nothing, ""
                Return
            Case Else
                ListViewFiles.Items.Clear()

                StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "...")
                Application.DoEvents()

                If (findFRM.FindString = "*") Then 'find all
                    lst.AddRange(VpkCabinet)
                    lst.RemoveAt(0)
                Else 'Find file, folder or with extension
                    For Each findItem In findFRM.FindString.Split(";")
                        FIND = findItem

                        If (FIND <> "") Then
                            Dim l = VpkCabinet.FindAll(Function(k As VPKArchive) k.Name.Contains(FIND))

                            If (l.Count > 0) Then lst.AddRange(l)
                        End If
                    Next
                End If

                If lst.Count > 0 Then
                    Dim f = 0, d = 0 'file found

                    ListViewFiles.BeginUpdate()
                    ListViewFiles.Items.Clear()

                    For Each vpkArchitem As VPKArchive In lst
                        Dim lstV As ListViewItem, ext As String = Path.GetExtension(vpkArchitem.FullPath)

                        If vpkArchitem.Type = VPKArchive.DataType.File Then
                            lstV = New ListViewItem(Path.GetFileName(vpkArchitem.FullPath))
                            lstV.SubItems.Add(RoundBytes(vpkArchitem.Size))
                            lstV.Tag = vpkArchitem.FullPath
                            lstV.SubItems(1).Tag = vpkArchitem.Size
                            lstV.ImageKey = If(ext.ToLower = ".png", "png", If(ext.ToLower = ".sfo", "sfo", If(vpkArchitem.FullPath.ToLower.EndsWith("eboot.bin"), "bin", "file")))
                            f += 1
                            ListViewFiles.Items.Add(lstV)
                        ElseIf vpkArchitem.Type = VPKArchive.DataType.Folder Then
                            lstV = New ListViewItem(Path.GetFileName(vpkArchitem.FullPath))
                            lstV.SubItems.Add(RoundBytes(vpkArchitem.Size))
                            lstV.Tag = vpkArchitem.FullPath
                            ' This list therefore holds a size value for file rows and a string
                            ' for folder rows in the same sub-item Tag.
                            lstV.SubItems(1).Tag = "Folder"
                            lstV.ImageKey = "folder"
                            ListViewFiles.Items.Add(lstV)
                            d += 1
                        End If
                    Next

                    ListViewFiles.EndUpdate()
                    StatusStripTextUpdate(StatusStripDetails, ToolStripStatusLabelStatus, "F% Files and D% Folders".Replace("F%", f).Replace("D%", d))
                    Application.DoEvents()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Second renamer menu entry, with the same drop-flag handling as
    ''' RenameToolStripMenuItem_Click.
    ''' </summary>
    Private Sub RenameToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem1.Click
        Dim Form_AllowDrop As Boolean = Me.AllowDrop,
                ListView_AllowDrop As Boolean = ListViewFiles.AllowDrop,
                TreeView_AllowDrop As Boolean = TreeViewDirs.AllowDrop,
                SplitContainer_AllowDrop As Boolean = SplitContainer1.AllowDrop

        Me.AllowDrop = False
        SplitContainer1.AllowDrop = False
        TreeViewDirs.AllowDrop = False
        ListViewFiles.AllowDrop = False

        RenamerForm.ShowDialog()

        Me.AllowDrop = Form_AllowDrop
        SplitContainer1.AllowDrop = SplitContainer_AllowDrop
        TreeViewDirs.AllowDrop = TreeView_AllowDrop
        ListViewFiles.AllowDrop = ListView_AllowDrop
    End Sub

    ''' <summary>
    ''' Builds a plain-text report with three star-line sections: dump header fields, then the SFO
    ''' parameters. The report is shown in a throwaway modal window with a copy button. Nothing is
    ''' shown when no SFO bytes are loaded, but drop is still re-enabled at the end.
    ''' </summary>
    Private Sub ButtonInfos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInfos.Click
        Try
            ' Returning here skips both the disabling and the later re-enabling of drop.
            If IS_ERROR Then Return

            Me.AllowDrop = False
            SplitContainer1.AllowDrop = False

            If m_VPKDataByte.SFO IsNot Nothing Then
                Dim LS As New StringBuilder
                Dim sfo As New SfoLoader
                Dim dumpver As String = ""

                ' The SFO bytes are parsed from memory; the resulting paramList feeds the second
                ' section.
                sfo.Loadsfo(New MemoryStream(m_VPKDataByte.SFO))
                LS.AppendLine("****************************************************").AppendLine()

                ' Every label passes through FormatString with width 20, including the blank label
                ' used for continuation comment lines, so all values start after " : ".
                LS.Append(FormatString("ACCESS MODE", 20) & " : ").Append(m_safe).AppendLine()

                ' dumpver is reused for both dumper rows. An empty field becomes "UNKNOWN", and an
                ' app type of "APP" overrides either value with "N/A".
                dumpver = If(m_dumpvershort <> "", m_dumpvershort.ToUpper, "UNKNOWN")
                If m_apptype = "APP" Then dumpver = "N/A"

                LS.Append(FormatString("DUMPER NAME\VER", 20) & " : ").Append(dumpver).AppendLine()

                dumpver = If(m_dumpcrc32 <> "", m_dumpcrc32, "UNKNOWN")
                If m_apptype = "APP" Then dumpver = "N/A"

                LS.Append(FormatString("DUMPER HASH CRC32", 20) & " : ").Append(dumpver).AppendLine()
                ' A Nothing region from GetRegion is shown as "N/A".
                LS.Append(FormatString("FILE REGION", 20) & " : ").Append(If(GetRegion(m_region) IsNot Nothing, GetRegion(m_region), "N/A")).AppendLine()
                LS.Append(FormatString("FILE TYPE", 20) & " : ").Append(If(m_apptype <> "", m_apptype, "UNKNOWN")).AppendLine()

                If m_comment IsNot Nothing AndAlso m_comment <> "" Then
                    Dim added As Boolean = False
                    ' The comment is split on CR only. Each piece is trimmed, and NULs and double
                    ' quotes are removed. The first non-empty piece gets the COMMENT label; later
                    ' ones are indented under it. For "abc" CR LF CR LF "def", the pieces are
                    ' "abc", LF and LF "def". Trimming leaves "abc", an empty piece that is
                    ' skipped, and "def".
                    For Each l As String In m_comment.Split(ControlChars.Cr)
                        l = l.Trim.Replace(ControlChars.NullChar, "").Replace(ControlChars.Quote, "")
                        If (l <> "") Then
                            If Not added Then
                                LS.Append(FormatString("COMMENT", 20) & " : ").Append(If(l <> "", l, "N/A")).AppendLine()
                                added = True
                            Else
                                LS.Append(FormatString("", 20) & "   ").Append(l).AppendLine()
                            End If
                        End If
                    Next
                End If

                LS.AppendLine()
                LS.AppendLine("****************************************************").AppendLine()

                ' Each SFO parameter becomes one row: the trimmed name, then its trimmed data
                ' passed through trimChar.
                For Each item As SfoLoader.Param In sfo.paramList
                    LS.Append(FormatString(item.name.ToString.Trim, 20) & " : ").Append(trimChar(item.data.ToString.Trim)).AppendLine()
                Next

                LS.AppendLine()
                LS.AppendLine("****************************************************").AppendLine()

                ' Using disposes the ad hoc window once ShowDialog returns.
                Using newWindow As New Form
                    With newWindow
                        .Icon = Me.Icon
                        .Text = "Infos"
                        .StartPosition = FormStartPosition.CenterParent
                        .FormBorderStyle = FormBorderStyle.Sizable
                        .Size = New Size(530, 480)
                        .MinimumSize = New Size(400, 300)
                        .MaximizeBox = False
                        .MinimizeBox = False
                        .Font = New Font("Courier New", 8.25F)
                        .ShowInTaskbar = False
                        .AutoScaleMode = AutoScaleMode.Font

                        Dim t As New TextBox
                        t.Multiline = True
                        t.Dock = DockStyle.Fill
                        t.WordWrap = False
                        t.ReadOnly = True
                        ' NULs are stripped from the whole report, SFO values included, so they
                        ' cannot cut off the text shown in the TextBox.
                        t.Text = LS.ToString.Replace(ControlChars.NullChar, "")
                        t.SelectionStart = 0
                        t.ForeColor = Color.Black
                        t.BackColor = Color.FromArgb(244, 244, 244)
                        t.BorderStyle = BorderStyle.FixedSingle
                        t.ScrollBars = ScrollBars.Vertical

                        Dim bu As New Button
                        bu.Text = "Copy to Clipboard"
                        bu.Dock = DockStyle.Bottom
                        ' The handler reads t.Text when clicked, so the copy holds the text
                        ' currently in the box.
                        AddHandler bu.Click, Sub() CopyLog(t.Text)

                        ' Add order matters for docking: the later-added button is docked to the
                        ' bottom first, and the TextBox fills what remains instead of running
                        ' under the button.
                        .Controls.Add(t)
                        .Controls.Add(bu)

                        .ShowDialog()
                    End With
                End Using
            End If
        Catch ex As Exception
            ' The error text goes to LogsBuilder and a warning is shown; execution then continues
            ' to the drop reset below.
            LogsBuilder.AppendLine(ex.Message).AppendLine()
            MessageBox.Show("An error occurred while getting infos...", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Drop is set to True here, not to its previous value, and only on the form and
        ' SplitContainer1.
        Me.AllowDrop = True
        SplitContainer1.AllowDrop = True
    End Sub


End Class
