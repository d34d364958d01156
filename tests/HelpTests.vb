Imports Microsoft.Win32
Imports VPK_Viewer

Public Class HelpTests
    <Fact>
    Public Sub ReadmeShowsTheTextAndWritesReadmeTxt()
        Dim readme As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Readme.txt")
        File.Delete(readme)
        Dim text As String = Nothing
        CloseWhenShown(Of ReadmeForm)(Sub(f) text = f.RichBoxReadme.Text)
        NewForm().ReadmeToolStripMenuItem.PerformClick()
        Assert.Contains("Create VPK File", text)
        Assert.Equal(text.Replace(vbCr, ""), File.ReadAllText(readme).Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub HomepageAndDonateOpenTheirAddresses()
        Dim log As String = Environment.GetEnvironmentVariable("VPKVIEWER_STUBLOG")
        Dim form = NewForm()
        form.HomepageToolStripMenuItem.PerformClick()
        form.DonateToolStripMenuItem.PerformClick()
        PumpUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("browser https://viewer-home.example/donate"))
        Assert.Contains("browser https://viewer-home.example" & vbLf, File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub AssociateWritesTheVpkClassAndUnAssociateRemovesIt()
        Dim form = NewForm()
        form.AssociateToolStripMenuItem.PerformClick()
        Assert.Equal("VPKViewer_Package", Registry.ClassesRoot.OpenSubKey(".vpk").GetValue(""))
        Dim command As String = Registry.ClassesRoot.OpenSubKey("VPKViewer_Package\shell\open\command").GetValue("")
        Assert.StartsWith(Application.ExecutablePath & " ""%l""", command)
        form.UnAssociateToolStripMenuItem.PerformClick()
        Assert.Null(Registry.ClassesRoot.OpenSubKey(".vpk"))
        Assert.Null(Registry.ClassesRoot.OpenSubKey("VPKViewer_Package"))
        Assert.Contains("SHChangeNotify 0x8000000 0x0", File.ReadAllText(Environment.GetEnvironmentVariable("VPKVIEWER_STUBLOG")))
    End Sub
End Class
