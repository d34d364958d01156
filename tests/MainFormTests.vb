Imports VPK_Viewer

''' <summary>
''' Checks how the main form lists a package or folder, draws the preview, and reacts to menu
''' toggles, reloads and drops.
''' </summary>
Public Class MainFormTests
    Inherits SampleTests

    <Fact>
    Public Sub StartCreatesTheFormAndReadsTheSettings()
        INIFile = Path.Combine(dir, "VPKViewer.ini")
        ' Mixes CRLF and LF endings so both must be read. The UpdateURL line switches the update
        ' checker to a manual address.
        File.WriteAllText(INIFile, "ShowName=False" & vbCrLf & "HostIP=127.0.0.1" & vbLf & "UpdateURL=http://127.0.0.1:8000/" & vbLf)
        Dim form = NewForm()
        CallPrivate(form, "LoadSettings")
        Assert.False(m_showname)
        Assert.Equal("127.0.0.1", m_hostip)
        Assert.True(url_manual)
        Assert.Equal("http://127.0.0.1:8000/", url_input)
        Assert.NotNull(form.MenuStripTool.Items.Cast(Of ToolStripItem).FirstOrDefault(Function(i) i.Text = "Help"))
        ' Puts back the shared settings other tests read.
        m_showname = True : url_manual = False : url_input = Nothing
    End Sub

    <Fact>
    Public Sub OpeningAPackageListsTheRootAndFillsThePreview()
        Dim form = Open(NewForm(), Path.Combine(dir, "game.vpk"))
        Assert.False(IS_ERROR)
        ' At the root, folders are listed before files.
        Assert.Equal({"data", "sce_module", "sce_sys", "eboot.bin"}, Items(form).Select(Function(i) i.Split("|"c)(0)))
        ' Each row is "name|size". eboot.bin is the 512-byte sample header.
        Assert.Equal("512 bytes", Items(form).Last.Split("|"c)(1))
        Assert.Equal("Sample Game 01.05", form.FrameBoxImage.TextCenter)
        Assert.Equal({"US", "SAFE", "GAME"}, {form.FrameBoxImage.TextTopLeft, form.FrameBoxImage.TextBottomLeft, form.FrameBoxImage.TextBottomRight})
        Using bmp As New Bitmap(form.FrameBoxImage.Width, form.FrameBoxImage.Height)
            form.FrameBoxImage.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
            ' A point 30 pixels above the bottom centre. Of the sample images, only the livearea
            ' background bg.png is blue; the icon is red.
            Dim pixel As Color = bmp.GetPixel(bmp.Width \ 2, bmp.Height - 30)
            Assert.True(pixel.B > 150 AndAlso pixel.R < 90, pixel.ToString)
        End Using
        ' A custom font (FontFile) comes from a PrivateFontCollection, which under Mono has no height.
        Using fonts As New Drawing.Text.PrivateFontCollection, box As New Frame.FrameBox With {.Size = New Size(320, 180), .Warning = "WARNING", .TextCenter = "Sample Game"}, bmp As New Bitmap(320, 180)
            fonts.AddFontFile("/usr/share/fonts/truetype/dejavu/DejaVuSerif-Bold.ttf")
            box.Font = New Font(fonts.Families(0), 12, FontStyle.Bold)
            ' Only needs to draw without throwing.
            box.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
        End Using
    End Sub

    <Fact>
    Public Sub OpeningAFolderListsItsTree()
        Dim form = Open(NewForm(), Path.Combine(dir, "PCSE00123"))
        Assert.False(IS_ERROR)
        Assert.Equal(LOADMODE.Folder, LoadVPKMode)
        ' The root node, then its three folders.
        Assert.Equal({"PCSE00123", "data", "sce_module", "sce_sys"}, {form.TreeViewDirs.Nodes(0).Text}.Concat(form.TreeViewDirs.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text)))
        ' The root holds eboot.bin and three folders.
        Assert.Equal("1 Files and 3 Folders", form.ToolStripStatusLabelStatus.Text)
        Assert.Contains("eboot.bin|512 bytes", Items(form))
    End Sub

    <Fact>
    Public Sub AFolderListsItsSubFoldersAndFilesAndFlatViewListsAll()
        Dim form = Open(NewForm(), Path.Combine(dir, "game.vpk"))
        form.TreeViewDirs.SelectedNode = form.TreeViewDirs.Nodes.Find("PCSE00123/data", True)(0)
        ' Listing a folder runs on m_selthread, so the test waits until it has ended and the three
        ' rows are in.
        PumpUntil(Function() Items(form).Length = 3 AndAlso form.m_selthread Is Nothing)
        ' "..." leads back to the parent, followed by subfolders and then files.
        Assert.Equal({"...", "sub", "level1.dat"}, Items(form).Select(Function(i) i.Split("|"c)(0)))
        Assert.Equal("1 Files and 1 Folders", form.ToolStripStatusLabelStatus.Text)
        form.FlatViewFilesFoldersToolStripMenuItem.PerformClick()
        ' Flat view lists all 8 files and 6 folders: data, data/sub, sce_module, sce_sys,
        ' sce_sys/livearea and its contents folder.
        Assert.Equal(14, Items(form).Length)
        Assert.Equal("8 Files and 6 Folders", form.ToolStripStatusLabelStatus.Text)
        ' The tree is disabled while the flat list is shown.
        Assert.False(form.TreeViewDirs.Enabled)
    End Sub

    <Fact>
    Public Sub AFolderSizeCountsOnlyTheFilesInsideIt()
        Dim files = Sample.Content()
        ' A 100-byte file at the root must not count toward the size of data.
        files("savedata.bin") = New Byte(99) {}
        Dim written As String = Sample.Write(files, dir)
        For Each source In {Path.Combine(written, "game.vpk"), Path.Combine(written, "PCSE00123")}
            ' data holds level1.dat (15 bytes × 50 = 750) and level2.dat (15 × 30 = 450), 1200
            ' bytes in all, for the package and the folder alike.
            Assert.Contains("data|" & RoundBytes(1200), Items(Open(NewForm(), source)))
        Next
    End Sub

    <Fact>
    Public Sub ReloadLoadsThePackageAgainEachTime()
        Dim form = Open(ShownForm(), Path.Combine(dir, "game.vpk"))
        For reload As Integer = 1 To 6
            form.ReloadToolStripMenuItem.PerformClick()
            ' A reload is over once the loader is idle, no listing thread runs and the four root
            ' rows are back.
            PumpUntil(Function() Not form.BackgroundWorkerLoad.IsBusy AndAlso form.m_selthread Is Nothing AndAlso Items(form).Length = 4, 10)
            Assert.Equal("Sample Game 01.05", form.Text)
        Next
        form.Dispose()
    End Sub

    <Fact>
    Public Sub BrowseShowsThePackageInExplorer()
        Dim form = Open(NewForm(), Path.Combine(dir, "game.vpk"))
        form.BrowseLocationToolStripMenuItem.PerformClick()
        Dim log As String = Environment.GetEnvironmentVariable("VPKVIEWER_STUBLOG")
        ' Passes once the file named by VPKVIEWER_STUBLOG holds the explorer command that selects
        ' the package.
        PumpUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("explorer /select," & VPKFile & vbLf))
    End Sub

    <Fact>
    Public Sub ANonPackageFileIsRefused()
        Dim notvpk As String = Path.Combine(dir, "readme.vpk")
        ' A .vpk name alone is not enough: the content is not a zip.
        File.WriteAllText(notvpk, "not a zip")
        Dim form = NewForm()
        CallPrivate(form, "OpenSource", notvpk)
        Assert.Equal("This file is not valid\supported!", form.ToolStripStatusLabelStatus.Text)
        ' Nothing was loaded, so Reload stays disabled.
        Assert.False(form.ReloadToolStripMenuItem.Enabled)
    End Sub
    <Fact>
    Public Sub AViewOptionToggleRedrawsThePreview()
        Dim form = Open(NewForm(), Path.Combine(dir, "game.vpk"))
        form.ShowAppNameToolStripMenuItem.PerformClick()
        form.ShowAppRegionToolStripMenuItem.PerformClick()
        ' One click on each option hides the name, leaving only the version, and clears the
        ' region.
        Assert.Equal({"01.05", ""}, {form.FrameBoxImage.TextCenter, form.FrameBoxImage.TextTopLeft})
        form.ShowAppNameToolStripMenuItem.PerformClick()
        form.ShowAppRegionToolStripMenuItem.PerformClick()
        Assert.Equal({"Sample Game 01.05", "US"}, {form.FrameBoxImage.TextCenter, form.FrameBoxImage.TextTopLeft})
    End Sub

    <Fact>
    Public Sub ADroppedFolderLoadsLikeAnArgument()
        Dim form = NewForm()
        Dim drop As New DataObject(DataFormats.FileDrop, {Path.Combine(dir, "PCSE00123")})
        ' Calls the private drop handler directly, with the folder in the FileDrop data.
        CallPrivate(form, "_DragDrop", form, New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        ' Loading runs in the background. It is done once the tree has its root and the File menu
        ' is enabled again.
        PumpUntil(Function() form.TreeViewDirs.Nodes.Count = 1 AndAlso Not form.BackgroundWorkerLoad.IsBusy AndAlso form.FileToolStripMenuItem.Enabled)
        Assert.Equal(Path.Combine(dir, "PCSE00123"), VPKFolder)
    End Sub
End Class
