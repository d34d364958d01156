Imports Ionic.Zip
Imports VPK_Viewer

Public Class ToolsTests
    Implements IDisposable

    Private ReadOnly dir As String = Sample.Write()

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    Private Function EbootByteInPackage() As Byte
        Using zip As ZipFile = ZipFile.Read(Path.Combine(dir, "game.vpk")), data As New MemoryStream
            zip("eboot.bin").Extract(data)
            Return data.ToArray()(&H80)
        End Using
    End Function

    <Fact>
    Public Sub UnsafeAndSafePatchTheEbootInsideThePackage()
        Dim form = Open(NewForm(), Path.Combine(dir, "game.vpk"))
        form.EnableUNSAFEToolStripMenuItem.PerformClick()
        PumpUntil(Function() form.FrameBoxImage.TextBottomLeft = "UNSAFE" AndAlso form.FileToolStripMenuItem.Enabled)
        Assert.Equal(1, EbootByteInPackage())
        Assert.Equal(Color.FromArgb(255, 192, 192).ToArgb, form.ButtonEnablePre.BackColor.ToArgb)
        form.DisableSAFEToolStripMenuItem.PerformClick()
        PumpUntil(Function() form.FrameBoxImage.TextBottomLeft = "SAFE" AndAlso form.FileToolStripMenuItem.Enabled)
        Assert.Equal(2, EbootByteInPackage())
        Assert.Equal(Color.White.ToArgb, form.ButtonEnablePre.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub UnsafePatchesTheEbootOfAFolder()
        Dim form = Open(NewForm(), Path.Combine(dir, "PCSE00123"))
        form.EnableUNSAFEToolStripMenuItem.PerformClick()
        PumpUntil(Function() form.FrameBoxImage.TextBottomLeft = "UNSAFE" AndAlso form.FileToolStripMenuItem.Enabled)
        Assert.Equal(1, File.ReadAllBytes(Path.Combine(dir, "PCSE00123", "eboot.bin"))(&H80))
    End Sub
End Class
