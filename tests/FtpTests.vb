Imports VPK_Viewer

Public Class FtpTests
    Inherits SampleTests

    Private ReadOnly console As String = Path.Combine(dir, "console")

    ''' <summary>Connects and uploads through the FTP window as a user does, with the port typed in its field, and returns its log.</summary>
    Private Function Upload(port As Integer, mode As OVERWRITEMODE) As String
        m_hostip = "127.0.0.1" : m_hostport = "1"
        LogsBuilder.Clear()
        Using ftp As New FTPForm
            ftp.Show()
            ftp.NumericUpDownPort.Value = port
            ftp.ButtonConnect.PerformClick()
            ftp.ComboBoxRoot.SelectedItem = "ur0:"
            Assert.Equal({"tai/", "temp/"}, ftp.ComboBoxUploadToPath.Items.Cast(Of String))
            ftp.ComboBoxRoot.SelectedItem = "ux0:"
            ftp.ComboBoxUploadToPath.Text = "data/"
            If mode = OVERWRITEMODE.All Then ftp.RadioButtonOverwrite.Checked = True Else ftp.RadioButtonOverwriteMismatches.Checked = True
            ftp.ButtonUpload.PerformClick()
            Assert.Equal("Uploading complete.", ftp.ToolStripStatusLabelStatus.Text)
        End Using
        Return LogsBuilder.ToString
    End Function

    <Fact>
    Public Sub UploadsThePackageAndSkipsMatchedFilesTheSecondTime()
        For Each root In {"ux0:/data", "ur0:/tai", "ur0:/temp"}
            Directory.CreateDirectory(Path.Combine(console, root))
        Next
        Using server As New LocalServer("-m pyftpdlib -i 127.0.0.1 -p PORT -u vita -P vita -w -d " & console)
            Open(NewForm(), Path.Combine(dir, "game.vpk"))
            Upload(server.Port, OVERWRITEMODE.All)
            For Each file In Sample.Content()
                Assert.Equal(file.Value, IO.File.ReadAllBytes(Path.Combine(console, "ux0:", "data", "PCSE00123", file.Key)))
            Next
            Assert.Contains("Skipping existing matched file: /ux0:/data/PCSE00123/eboot.bin", Upload(server.Port, OVERWRITEMODE.Mismatches))
            Open(NewForm(), Path.Combine(dir, "PCSE00123"))
            Assert.Contains("Skipping existing matched file: /ux0:/data/PCSE00123/data/sub/level2.dat", Upload(server.Port, OVERWRITEMODE.Mismatches))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWindowBeforeTheFirstFileEndsTheUpload()
        Directory.CreateDirectory(Path.Combine(console, "ux0:", "data"))
        Dim files = Sample.Content()
        For folder As Integer = 1 To 300
            files("data/f" & folder & "/x.dat") = {1}
        Next
        Dim written As String = Sample.Write(files, dir)
        Using server As New LocalServer("-m pyftpdlib -i 127.0.0.1 -p PORT -u vita -P vita -w -d " & console)
            Open(NewForm(), Path.Combine(written, "game.vpk"))
            m_hostip = "127.0.0.1" : m_hostport = server.Port
            Dim failure As Exception = Nothing
            Dim report As Threading.ThreadExceptionEventHandler = Sub(sender, e) failure = e.Exception
            AddHandler Application.ThreadException, report
            ' Shown modally, as the program shows it; the window is closed while the folders are made.
            Using ftp As New FTPForm, start As New Timer With {.Interval = 100}, closer As New Timer With {.Interval = 50}
                AddHandler closer.Tick, Sub()
                                            closer.Stop()
                                            ftp.Close()
                                        End Sub
                AddHandler start.Tick, Sub()
                                           start.Stop()
                                           ftp.ButtonConnect.PerformClick()
                                           ftp.ComboBoxUploadToPath.Text = "data/"
                                           closer.Start()
                                           ftp.ButtonUpload.PerformClick()
                                       End Sub
                start.Start()
                ftp.ShowDialog()
            End Using
            RemoveHandler Application.ThreadException, report
            Assert.Null(failure)
            Assert.Contains("Connection was aborted.", LogsBuilder.ToString)
            Assert.False(File.Exists(Path.Combine(console, "ux0:", "data", "PCSE00123", "eboot.bin")))
        End Using
    End Sub

    <Fact>
    Public Sub AWrongPortShowsTheConnectionError()
        Open(NewForm(), Path.Combine(dir, "game.vpk"))
        m_hostip = "127.0.0.1" : m_hostport = "1"
        Using ftp As New FTPForm
            ftp.Show()
            ftp.ButtonConnect.PerformClick()
            Assert.Contains("refused", ftp.ToolStripStatusLabelStatus.Text.ToLower)
            Assert.False(ftp.ButtonUpload.Enabled)
        End Using
    End Sub
End Class
