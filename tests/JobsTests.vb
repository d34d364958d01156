Imports Ionic.Zip
Imports VPK_Viewer

''' <summary>
''' Runs the main form's long jobs directly on the test thread against the sample package and folder
''' under dir: build, extract, scan, hash, find, rename and settings.
''' </summary>
Public Class JobsTests
    Inherits SampleTests

    ''' <summary>
    ''' Clears the two shared option flags that the hash and full-scan tests turn on, so the next
    ''' test starts with both off.
    ''' </summary>
    Public Overrides Sub Dispose()
        m_savehashes = False : m_fullvpkscan = False
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The tests that add an entry to the package or rename it change this file itself.
    ''' </summary>
    Private Function Package() As String
        Return Path.Combine(dir, "game.vpk")
    End Function

    <Fact>
    Public Sub FullVpkFromAFolderHoldsEveryFile()
        Dim form = Open(NewForm(), Path.Combine(dir, "PCSE00123"))
        ' The option is read when the build runs, so setting it after Open still applies. "None"
        ' lets the test check that entries are stored uncompressed.
        m_vpkcompression = "None"
        Dim output As String = Path.Combine(dir, "full.vpk")
        ' Called directly, the build has finished when it returns, so its archive can be opened at
        ' once.
        form.CreateVPKFullThread(output)
        Using zip As ZipFile = ZipFile.Read(output)
            ' Folders get no entries of their own, so the count is exactly the 8 sample files.
            Assert.Equal(Sample.Content().Count, zip.Count)
            Assert.Equal(CompressionMethod.None, zip("sce_sys\param.sfo").CompressionMethod)
            Using data As New MemoryStream
                zip("data\sub\level2.dat").Extract(data)
                ' A file two folders deep keeps its bytes through the build.
                Assert.Equal(Sample.Content()("data/sub/level2.dat"), data.ToArray)
            End Using
        End Using
        ' Puts back the shared compression value the other tests expect.
        m_vpkcompression = "Default"
    End Sub

    <Fact>
    Public Sub ExtractWritesEveryFileAndSkipsEntriesLeavingTheFolder()
        Using zip As ZipFile = ZipFile.Read(Package())
            ' The added entry climbs two levels out of its "data" folder, so writing it as named
            ' would land outside the package folder. Save rewrites the sample package in place.
            zip.AddEntry("data/../../evil.txt", "x")
            zip.Save()
        End Using
        Dim form = Open(NewForm(), Package())
        Dim output As String = Path.Combine(dir, "out")
        ' The output goes into out/PCSE00123, the folder named after the title, as the path checks
        ' below show.
        form.ExtractVPKThread(output)
        For Each file In Sample.Content()
            ' Every sample file must come out byte for byte under that folder.
            Assert.Equal(file.Value, IO.File.ReadAllBytes(Path.Combine(output, "PCSE00123", file.Key)))
        Next
        Assert.False(IO.File.Exists(Path.Combine(dir, "evil.txt")))
        ' The climbing entry must be neither written nor silently dropped: the log has to name the
        ' skip.
        Assert.Contains("Skipped entry outside the output folder", LogsBuilder.ToString)
        ' A file where the package's folder would go: the error is reported, the program goes on.
        Dim blocked As String = Path.Combine(dir, "blocked")
        Directory.CreateDirectory(blocked)
        ' An empty file named PCSE00123 sits where the package folder must be created, so creating
        ' that folder fails.
        File.WriteAllText(Path.Combine(blocked, "PCSE00123"), "")
        form.ExtractVPKThread(blocked)
        ' Any status other than the success text shows that the failure was caught and reported.
        Assert.NotEqual("Extracting complete.", form.ToolStripStatusLabelStatus.Text)
    End Sub

    <Fact>
    Public Sub ExtractSelectedWritesTheFilesOfASelectedFolder()
        Dim form = Open(NewForm(), Package())
        ' Selecting the "data" row alone must pull in the files below it.
        form.ListViewFiles.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "data").Selected = True
        Dim selected As New Dictionary(Of String, DataType)
        Assert.True(form.GetSelectedItems(selected))
        Dim output As String = Path.Combine(dir, "out")
        form.ExtractSelectedVPKThread(output, selected)
        ' The file from data/sub keeps its full relative path instead of being flattened into the
        ' output folder.
        Assert.Equal(Sample.Content()("data/sub/level2.dat"), File.ReadAllBytes(Path.Combine(output, "PCSE00123", "data", "sub", "level2.dat")))
        ' Files outside the selected folder are not extracted.
        Assert.False(File.Exists(Path.Combine(output, "PCSE00123", "eboot.bin")))
        ' Among all that Find "*" lists, a folder and a file inside it are taken once.
        CloseWhenShown(Of FindForm)(Sub(f)
                                        f.TextBoxFind.Text = "*"
                                        f.ButtonFind.PerformClick()
                                    End Sub)
        form.FindFilesFoldersToolStripMenuItem.PerformClick()
        ' Clears the search term left in the shared find form.
        findFRM.FindString = ""
        For Each item As ListViewItem In form.ListViewFiles.Items
            ' Selects both the folder "sub" and the file inside it from the flat results.
            item.Selected = item.Text = "sub" OrElse item.Text = "level2.dat"
        Next
        selected.Clear()
        Assert.True(form.GetSelectedItems(selected))
        ' Expanding the folder and taking the selected file give the same path, and the dictionary
        ' holds it once.
        Assert.Equal({"data/sub/level2.dat"}, selected.Keys)
    End Sub

    <Fact>
    Public Sub ScanReportsSuspiciousCodeAndWarnsInThePreview()
        ' The extra text follows the 512-byte eboot header and starts with two dots, so the code
        ' begins at 512 + 2 = 514 = 0x202.
        Dim form = Open(NewForm(), Path.Combine(Sample.Write(Sample.Content(extra:="..vshIoMount.."), dir), "game.vpk"))
        form.DataScan()
        Assert.True(IS_SUSP)
        Assert.Equal("WARNING: FOUND SUSPECION CODE!", form.FrameBoxImage.Warning)
        ' The log line is the offset as ten hex digits, a tab, then the matched bytes in hex.
        Assert.Contains("0000000202" & vbTab & "76 73 68 49 6F 4D 6F 75 6E 74", LogsBuilder.ToString)
        form = Open(NewForm(), Package())
        form.DataScan()
        ' A package without the code must end with the clean status.
        Assert.StartsWith("Scan complete, no suspicion data were found", form.ToolStripStatusLabelStatus.Text)
        ' A code whose start repeats is found right after a part of it.
        Dim codes = form.GetType().GetField("criticalcodes", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        Dim builtin As Object = codes.GetValue(Nothing)
        codes.SetValue(Nothing, {"osos0:"})
        ' In "ososos0:" the first try matches "osos" and then fails on the fifth byte, while the
        ' code really starts two bytes in. A matcher that resumed after the failed bytes would
        ' miss it.
        Open(form, Path.Combine(Sample.Write(Sample.Content(extra:="ososos0:"), dir), "game.vpk")).DataScan()
        codes.SetValue(Nothing, builtin)
        ' Asserted only after the built-in list is back, so a failure here cannot leave the
        ' swapped list behind.
        Assert.True(IS_SUSP)
        ' An abort while the window waits for the scan ends the scan and gives the controls back.
        IS_ABORTED = True
        form.CompleteFilesScanToolStripMenuItem.PerformClick()
        PumpUntil(Function() Not _thread.IsAlive)
        ' Cleared again so that later scans run to the end.
        IS_ABORTED = False
        ' After the aborted scan, the menu item must be usable again.
        Assert.True(form.CompleteFilesScanToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub ScanReportsEachCodeOnceAtItsOffsetInTheFile()
        ' eboot.bin is 6 MiB, read in two parts, with a code at 0x500000; libc.suprx, scanned after it, has one at 3.
        Dim files = Sample.Content(extra:=New String("."c, &H500000 - 512) & "vshIoMount" & New String("."c, &H100000 - 10))
        ' The module becomes 13 bytes whose code begins after "abc", at offset 3.
        files("sce_module/libc.suprx") = Text.Encoding.ASCII.GetBytes("abcvshIoMount")
        Dim written As String = Sample.Write(files, dir)
        ' This is the flag the "scan all files" option saves, as the settings test shows. It makes
        ' the module part of the scan.
        m_fullvpkscan = True
        For Each source In {Path.Combine(written, "game.vpk"), Path.Combine(written, "PCSE00123")}
            Open(NewForm(), source).DataScan()
            Dim logs As String = LogsBuilder.ToString
            ' Splitting on the header and subtracting one counts its occurrences. Two means one
            ' report per file, with no repeat where the eboot is read in two parts.
            Assert.Equal(2, logs.Split({"Found suspicion code in this file:"}, StringSplitOptions.None).Length - 1)
            ' Offsets are counted from the start of each file, not from the start of the package.
            Assert.Contains("0000500000" & vbTab, logs)
            Assert.Contains("0000000003" & vbTab, logs)
        Next
    End Sub

    <Fact>
    Public Sub HashWritesOneSfvLinePerFileWithItsCrc32()
        ' With this option set, the hasher also writes game.sfv next to the package.
        m_savehashes = True
        Dim form = Open(NewForm(), Package())
        form.CRC32Hasher()
        Dim sfv As String = File.ReadAllText(Path.Combine(dir, "game.sfv"))
        Using zip As ZipFile = ZipFile.Read(Package())
            For Each entry As ZipEntry In zip
                ' Each line pairs the entry name with its CRC32 as eight uppercase hex digits, the
                ' same value the zip stores.
                Assert.Contains(entry.FileName & " " & entry.Crc.ToString("X8"), sfv)
            Next
        End Using
        form = Open(NewForm(), Path.Combine(dir, "PCSE00123"))
        form.CRC32Hasher()
        ' For a folder, the names use the platform's path separator and a space precedes the
        ' checksum.
        Assert.Contains(Path.Combine("data", "sub", "level2.dat") & " ", CRC32Builder.ToString)
    End Sub

    <Fact>
    Public Sub FindListsAllOrTheMatchesOfEachTerm()
        Dim form = Open(NewForm(), Package())
        CloseWhenShown(Of FindForm)(Sub(f)
                                        f.TextBoxFind.Text = ""
                                        ' Find stays disabled while the box is empty.
                                        Assert.False(f.ButtonFind.Enabled)
                                        f.TextBoxFind.Text = "png;sfo"
                                    End Sub)
        form.FindFilesFoldersToolStripMenuItem.PerformClick()
        ' Closing the dialog without pressing Find leaves no search term.
        Assert.Equal("", findFRM.FindString)
        ' This second showing only presses Find, so the "png;sfo" typed the first time must still
        ' be in the box.
        CloseWhenShown(Of FindForm)(Sub(f) f.ButtonFind.PerformClick())
        form.FindFilesFoldersToolStripMenuItem.PerformClick()
        ' ";" splits the terms. The two png files and the one sfo file match, in list order.
        Assert.Equal({"icon0.png", "bg.png", "param.sfo"}, Items(form).Select(Function(i) i.Split("|"c)(0)))
        Assert.Equal("3 Files and 0 Folders", form.ToolStripStatusLabelStatus.Text)
    End Sub

    <Fact>
    Public Sub RenameFollowsTheProfileAndRenamesThePackage()
        Open(NewForm(), Package())
        Using renamer As New RenamerForm
            renamer.Show()
            ' The default profile joins the title, title ID, region and version, with spaces
            ' turned into underscores.
            Assert.Equal("Sample_Game_PCSE00123_USA_01.05.vpk", renamer.TextBoxNewName.Text)
            renamer.ComboBoxCase.SelectedIndex = 1
            ' Case option 1 upper-cases the whole name, extension included.
            Assert.Equal("SAMPLE_GAME_PCSE00123_USA_01.05.VPK", renamer.TextBoxNewName.Text)
            renamer.ButtonRename.PerformClick()
        End Using
        ' VPKFile now holds the new path, so later actions follow the renamed package.
        Assert.Equal(Path.Combine(dir, "SAMPLE_GAME_PCSE00123_USA_01.05.VPK"), VPKFile)
        Assert.True(File.Exists(VPKFile))
    End Sub

    <Fact>
    Public Sub AProfileTypedKeyByKeyRenamesTheFolder()
        Open(NewForm(), Path.Combine(dir, "PCSE00123"))
        Using renamer As New RenamerForm
            renamer.Show()
            ' Case option 0 keeps the letters as they come.
            renamer.ComboBoxCase.SelectedIndex = 0
            renamer.ComboBoxFormatProfile.Text = ""
            For Each key As Char In "%ID% %NAME%"
                ' Typing one character at a time recomputes the name on each change, including
                ' while a token is only half typed, such as "%I".
                renamer.ComboBoxFormatProfile.Text &= key
            Next
            ' %ID% and %NAME% become the title ID and the title, and the space between them
            ' becomes an underscore.
            Assert.Equal("PCSE00123_Sample_Game", renamer.TextBoxNewName.Text)
            renamer.ButtonRename.PerformClick()
        End Using
        ' The folder itself is renamed and its contents stay inside it.
        Assert.True(Directory.Exists(Path.Combine(dir, "PCSE00123_Sample_Game", "data")))
    End Sub

    <Fact>
    Public Sub OptionsAreKeptInTheIniAcrossARestart()
        ' Keeps the settings in a file under dir.
        INIFile = Path.Combine(dir, "VPKViewer.ini")
        Dim form = NewForm()
        form.SaveHashesToSFVFileToolStripMenuItem.Checked = True
        form.ScanAllFilesToolStripMenuItem.Checked = True
        form.StandardButtonsToolStripMenuItem.Checked = False
        form.ToolStripComboBoxCompression.Text = "Lowest"
        CallPrivate(form, "SaveSettings")
        ' Sets every flag away from the saved value, so only LoadSettings on a fresh form can
        ' bring the saved values back.
        m_savehashes = False : m_fullvpkscan = False : m_standardbtn = True : m_vpkcompression = "Default"
        CallPrivate(NewForm(), "LoadSettings")
        Assert.Equal({True, True, False}, {m_savehashes, m_fullvpkscan, m_standardbtn})
        Assert.Equal("Lowest", m_vpkcompression)
        ' Restores the shared defaults the other tests expect.
        m_standardbtn = True : m_vpkcompression = "Default"
    End Sub

    <Fact>
    Public Sub DetailsAndLogsShowTheDumperFromTheDatabase()
        ' Ten bytes, matching the size attribute the database gives this dumper.
        Dim maimodule As Byte() = Text.Encoding.ASCII.GetBytes("mai module")
        Dim files = Sample.Content()
        files("mai_moe/mai.suprx") = maimodule
        ' The database is looked up next to the executable, under its name with a .db extension.
        Dim database As String = Path.ChangeExtension(Application.ExecutablePath, ".db")
        ' The dumper is matched by the module's path, size and CRC32, computed here from the same
        ' bytes. The code entry replaces the scan list.
        File.WriteAllText(database, "<params><dumpers hash=""x""/><dumper key=""MaiTest"" name=""Mai Test"" size=""10"" crc32=""" & New Crc32().ComputeChecksumStr(maimodule) & """ path=""mai_moe/mai.suprx"">mai</dumper><code value=""4D4F44554C45""/></params>")
        Dim form = NewForm()
        Dim codes = form.GetType().GetField("criticalcodes", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        Dim builtin As Object = codes.GetValue(Nothing)
        CallPrivate(form, "LoadParamsBase")
        ' Deleted right after loading so no other test picks up this database.
        File.Delete(database)
        ' The hex value ends up in the list as text, as this assert shows.
        Assert.Equal({"MODULE"}, codes.GetValue(Nothing))
        Open(form, Path.Combine(Sample.Write(files, dir), "game.vpk"))
        ' The preview shows the detected dumper's key in upper case.
        Assert.Equal("MAITEST", form.FrameBoxImage.TextTopRight)
        Dim details As String = Nothing
        ' Captures the text of the window titled "Infos" before it closes.
        CloseWhenShown(Of Form)(Sub(f) details = f.Controls.OfType(Of TextBox).Single.Text, "Infos")
        form.InfosToolStripMenuItem.PerformClick()
        ' The pattern escapes the backslash in "NAME\VER" and allows any run of spaces before the
        ' colon.
        Assert.Matches("DUMPER NAME\\VER +: MAITEST", details)
        Assert.Matches("ACCESS MODE +: SAFE", details)
        Assert.Matches("TITLE_ID +: PCSE00123", details)
        ' The sample's libc.suprx repeats the loaded code's text, so this scan reports a find.
        form.DataScan()
        codes.SetValue(Nothing, builtin)
        Dim logs As String = Nothing
        CloseWhenShown(Of Form)(Sub(f) logs = f.Controls.OfType(Of TextBox).Single.Text, "Logs")
        form.ToolStripSplitButtonLog.PerformButtonClick()
        ' The dumper's display name appears upper-cased in the log.
        Assert.Contains("MAI TEST Detected.", logs)
        Assert.Contains("Found suspicion code in this file:", logs)
    End Sub
End Class
