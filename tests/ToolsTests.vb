Imports Ionic.Zip
Imports VPK_Viewer

''' <summary>
''' Runs the patch, export and import tools on the sample package and folder, and checks the files
''' they change.
''' </summary>
Public Class ToolsTests
    Inherits SampleTests

    ''' <summary>
    ''' Reads byte 0x80 of the eboot inside the package: 1 for unsafe, 2 for safe, as Sample.Eboot
    ''' writes it.
    ''' </summary>
    Private Function EbootByteInPackage() As Byte
        Using zip As ZipFile = ZipFile.Read(Path.Combine(dir, "game.vpk")), data As New MemoryStream
            zip("eboot.bin").Extract(data)
            Return data.ToArray()(&H80)
        End Using
    End Function

    ''' <summary>Waits until the package is loaded again with the given access mode.</summary>
    Private Sub WaitForReload(form As MainForm, mode As String)
        ' Patching reloads the source, so the test waits for the new mode label and for the File
        ' menu to be enabled again.
        PumpUntil(Function() form.FrameBoxImage.TextBottomLeft = mode AndAlso form.FileToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub UnsafeAndSafePatchTheEbootInsideThePackage()
        Dim form = Open(NewForm(), Path.Combine(dir, "game.vpk"))
        form.EnableUNSAFEToolStripMenuItem.PerformClick()
        WaitForReload(form, "UNSAFE")
        Assert.Equal(1, EbootByteInPackage())
        ' The button turns light red in unsafe mode and back to white in safe mode.
        Assert.Equal(Color.FromArgb(255, 192, 192).ToArgb, form.ButtonEnablePre.BackColor.ToArgb)
        form.DisableSAFEToolStripMenuItem.PerformClick()
        WaitForReload(form, "SAFE")
        Assert.Equal(2, EbootByteInPackage())
        Assert.Equal(Color.White.ToArgb, form.ButtonEnablePre.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub UnsafePatchesTheEbootOfAFolder()
        Dim form = Open(NewForm(), Path.Combine(dir, "PCSE00123"))
        form.EnableUNSAFEToolStripMenuItem.PerformClick()
        WaitForReload(form, "UNSAFE")
        ' For a folder, the eboot.bin on disk is patched in place.
        Assert.Equal(1, File.ReadAllBytes(Path.Combine(dir, "PCSE00123", "eboot.bin"))(&H80))
    End Sub
    ''' <summary>
    ''' Reads every entry of a zip into a dictionary keyed by entry name.
    ''' </summary>
    Private Function Entries(package As String) As Dictionary(Of String, Byte())
        Dim result As New Dictionary(Of String, Byte())
        Using zip As ZipFile = ZipFile.Read(package)
            For Each entry As ZipEntry In zip
                Using data As New MemoryStream
                    entry.Extract(data)
                    result(entry.FileName) = data.ToArray
                End Using
            Next
        End Using
        Return result
    End Function

    <Fact>
    Public Sub ExportWritesEbootAndModulesOfAPackageInAFolder()
        Dim files = Sample.Content()
        ' Moves the game one folder down, under GAME, where the export must find it.
        files("GAME/eboot.bin") = files("eboot.bin") : files.Remove("eboot.bin")
        files("GAME/sce_sys/param.sfo") = files("sce_sys/param.sfo") : files.Remove("sce_sys/param.sfo")
        files("GAME/sce_module/libc.suprx") = files("sce_module/libc.suprx") : files.Remove("sce_module/libc.suprx")
        ' A module under mai_moe must be exported too.
        files("GAME/mai_moe/mai.suprx") = {1, 2, 3}
        Dim nested As String = Sample.Write(files, dir)
        Dim form = Open(NewForm(), Path.Combine(nested, "game.vpk"))
        Dim output As String = Path.Combine(dir, "modules.zip")
        form.ExportLoaderModules(output)
        Dim exported = Entries(output)
        ' Paths are relative to the game folder. param.sfo and the data files are left out.
        Assert.Equal({"eboot.bin", "mai_moe/mai.suprx", "sce_module/libc.suprx"}, exported.Keys.OrderBy(Function(k) k))
        Assert.Equal(files("GAME/eboot.bin"), exported("eboot.bin"))
    End Sub

    <Fact>
    Public Sub ImportPutsAnotherEbootIntoThePackageAndTheFolder()
        Dim modules As String = Path.Combine(dir, "modules.zip")
        Using zip As New ZipFile
            ' The imported eboot is unsafe, so a reload into UNSAFE shows that the import took
            ' effect.
            zip.AddEntry("eboot.bin", Sample.Eboot(unsafe:=True))
            zip.Save(modules)
        End Using
        For Each source In {Path.Combine(dir, "game.vpk"), Path.Combine(dir, "PCSE00123")}
            Dim form = Open(NewForm(), source)
            form.ImportLoaderModules(modules)
            WaitForReload(form, "UNSAFE")
        Next
        Dim package = Entries(Path.Combine(dir, "game.vpk"))
        Assert.Equal(1, package("eboot.bin")(&H80))
        ' The other entries of the package keep their bytes.
        Assert.Equal(Sample.Content()("data/level1.dat"), package("data/level1.dat"))
        Assert.Equal(1, File.ReadAllBytes(Path.Combine(dir, "PCSE00123", "eboot.bin"))(&H80))
    End Sub
End Class
