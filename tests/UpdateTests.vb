Imports System.Reflection
Imports VPK_Viewer

''' <summary>
''' Runs the update checker against a local HTTP server that serves a title's -ver.xml file.
''' </summary>
Public Class UpdateTests
    ''' <summary>
    ''' Sets the title ID and rebuilds the URL. It then runs the worker's DoWork on this thread and
    ''' returns the message left in the private field.
    ''' </summary>
    Private Shared Function Check(form As MainForm) As String
        tid = "PCSE00123"
        RefreshUrl()
        CallPrivate(form, "BackgroundWorkerUpdateChecker_DoWork", Nothing, Nothing)
        Return form.GetType().GetField("UpdateChecker_Msg", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form)
    End Function

    <Fact>
    Public Sub TheCheckerReadsTheTitlesVerXmlFromTheServerOfTheSettings()
        Dim root As String = Path.Combine(Path.GetTempPath(), "vpkupdate_" & Guid.NewGuid.ToString("N"))
        ' The server path is the title ID, then its HMACHash256, then the XML file.
        Dim folder As String = Path.Combine(root, "PCSE00123", HMACHash256("PCSE00123"))
        Directory.CreateDirectory(folder)
        Using server As New LocalServer("-m http.server PORT --bind 127.0.0.1 --directory " & root)
            File.WriteAllText(Path.Combine(folder, "PCSE00123-ver.xml"), "<titlepatch titleid=""PCSE00123""><tag name=""PCSE00123_00""><package version=""01.06"" size=""1048576"" digest=""0123abcd"" manifest_url=""http://127.0.0.1:" & server.Port & "/x.pkg"" psp2_system_ver=""56623104""><paramsfo><title>Sample Game</title></paramsfo></package></tag></titlepatch>")
            ' Makes the checker use this server instead of its default address.
            url_manual = True : url_input = "http://127.0.0.1:" & server.Port
            Dim form = NewForm()
            Dim message As String = Check(form)
            Assert.StartsWith("An update were found:", message)
            Assert.Contains("TitleID: PCSE00123", message)
            Assert.Contains("Version: 01.06", message)
            ' 1048576 bytes is shown as 1.00 MB.
            Assert.Contains("Size: 1.00 MB", message)
            Assert.Contains("http://127.0.0.1:" & server.Port & "/x.pkg", message)
            File.Delete(Path.Combine(folder, "PCSE00123-ver.xml"))
            ' Without the file, the same check reports no update.
            Assert.Equal("No game\update were found!", Check(form))
        End Using
        ' Restores the shared update settings.
        url_manual = False : url_input = Nothing
        Directory.Delete(root, True)
    End Sub
End Class
