' Shared helpers for a Windows Forms tool: file and folder housekeeping, size and hex formatting,
' image and icon conversion, thread-marshalled updates of tree views and status strips, registry
' file associations, and a byte-pattern search over large files. Module fields carry shared state:
' tid, url_manual and url_input are read by RefreshUrl, which writes hmacsha256 and url_final, so
' tid must be set before it is called. The chunked search runs ReadAndProcessLargeFile, then
' ProcessChunk, then the three-argument FindByte, which raises the shared exitwhile flag on a hit
' so the read loop stops. The UI helpers re-run themselves on the control's thread through Invoke
' and then call Application.DoEvents.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Module Functions
    ''' <summary>
    ''' When True, RefreshUrl builds url_final from url_input instead of the built-in template.
    ''' </summary>
    Public url_manual As Boolean
    Public tid As String
    Public url_input As String
    Public hmacsha256 As String
    Public url_final As String

    ''' <summary>
    ''' Template whose %tid% placeholder appears twice and %hash% once; RefreshUrl replaces every
    ''' occurrence.
    ''' </summary>
    Private ReadOnly url As String =
            "https://gs-sec.ww.np.dl.playstation.net/pl/np/%tid%/%hash%/%tid%-ver.xml"

    ''' <summary>
    ''' Key for the HMAC-SHA256 in HMACHash256.
    ''' </summary>
    Private ReadOnly pkey As Byte() =
            {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0,
             &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}

    ''' <summary>
    ''' Module-wide flag shared by every search in progress: ReadAndProcessLargeFile clears it at
    ''' the start and the three-argument FindByte sets it on a match.
    ''' </summary>
    Public exitwhile As Boolean = False
    ''' <summary>
    ''' Chunk length for ReadAndProcessLargeFile; file offsets there advance by this amount per
    ''' read.
    ''' </summary>
    Public buffersize As Integer = 4194304 '4MB

    ''' <summary>
    ''' A single try wraps the whole loop, so the first exception stops it silently and the
    ''' remaining files are left in place.
    ''' </summary>
    Public Sub DeleteFiles(files As String())
        Try
            For Each fileName As String In files
                If IO.File.Exists(fileName) Then IO.File.Delete(fileName)
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' With recursive False a non-empty directory throws, which silently ends the loop for the
    ''' directories after it.
    ''' </summary>
    Public Sub DeleteFolders(dirs As String(), Optional recursive As Boolean = False)
        Try
            For Each dirName As String In dirs
                If IO.Directory.Exists(dirName) Then IO.Directory.Delete(dirName, recursive)
            Next
        Catch
        End Try
    End Sub

    Public Sub CreateDir(dirname As String)
        Try
            If Not IO.Directory.Exists(dirname) Then
                IO.Directory.CreateDirectory(dirname)
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Takes a file path and creates only its parent directory; errors, including a path with no
    ''' directory part, are swallowed.
    ''' </summary>
    Public Sub CreateDirFromFilename(dirname As String)
        Try
            If Not IO.Directory.Exists(IO.Path.GetDirectoryName(dirname)) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(dirname))
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Maps the first four characters, compared in upper case, to a region code, e.g. "pcsb12345"
    ''' gives "PCSB" and so "EU". Nothing comes back for a null ID, one shorter than four characters
    ''' or an unknown prefix.
    ''' </summary>
    Public Function GetRegion(ID As String) As String
        If Not ID Is Nothing Then
            If ID.Length >= 4 Then
                Select Case ID.ToUpper.Substring(0, 4)
                    Case "PCSA", "PCSD", "PCSE"
                        Return "US"

                    Case "PCSB"
                        Return "EU"

                    Case "PCSF"
                        Return "AU"

                    Case "VCAS", "PCSH", "VLAS"
                        Return "AS"

                    Case "PCSC", "PCSG", "VCJS", "VLJS", "VLJM"
                        Return "JP"

                    Case Else
                        Return Nothing
                End Select
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Pads on the right with spaces up to strnum characters, e.g. ("ab", 5) gives "ab   "; a
    ''' string already that long is returned unchanged.
    ''' </summary>
    Public Function FormatString(str As String, strnum As Integer) As String
        Do Until str.Length >= strnum
            str &= " "
        Loop
        Return str
    End Function

    ''' <summary>
    ''' Every run of whitespace, newlines included, becomes one space, e.g.
    ''' "a&lt;tab&gt;&lt;newline&gt; b" gives "a b"; IgnoreCase has no effect on this pattern.
    ''' </summary>
    Public Function RemoveWhiteSpaces(str As String) As String
        str = str.Replace(vbTab, " ")
        str = Regex.Replace(str, "\s+", " ", RegexOptions.IgnoreCase)
        Return str
    End Function

    ''' <summary>
    ''' Uses 1024-based steps; bytes and KB are shown without decimals, larger units with two, e.g.
    ''' 5,242,880 gives "5.00 MB". Digit grouping and the decimal mark follow the current culture.
    ''' </summary>
    Function FormatSize(fileSize As Double) As String
        If fileSize < (1024) Then
            Return String.Format("{0:N0}", fileSize) & " Byte"
        ElseIf fileSize < (1024 * 1024) Then
            Return String.Format("{0:N0}", (fileSize / 1024)) & " KB"
        ElseIf fileSize < (1024 * 1024 * 1024) Then
            Return String.Format("{0:N2}", (fileSize / (1024 * 1024))) & " MB"
        ElseIf fileSize < (CLng(1024) * 1024 * 1024 * 1024) Then
            Return String.Format("{0:N2}", (fileSize / (1024 * 1024 * 1024))) & " GB"
        Else
            Return String.Format("{0:N2}", (fileSize / (CLng(1024) * 1024 * 1024 * 1024))) & " TB"
        End If
    End Function

    ''' <summary>
    ''' Same thresholds and output as FormatSize.
    ''' </summary>
    Public Function GetSizeByFormat(fileSize As Double) As String
        If fileSize < 1024 Then
            Return String.Format("{0:N0}", fileSize) & " Byte"
        ElseIf fileSize < (1024 * 1024) Then
            Return String.Format("{0:N0}", (fileSize / 1024)) & " KB"
        ElseIf fileSize < (1024 * 1024 * 1024) Then
            Return String.Format("{0:N2}", (fileSize / (1024 * 1024))) & " MB"
        ElseIf fileSize < (CLng(1024) * 1024 * 1024 * 1024) Then
            Return String.Format("{0:N2}", (fileSize / (1024 * 1024 * 1024))) & " GB"
        Else
            Return String.Format("{0:N2}", (fileSize / (CLng(1024) * 1024 * 1024 * 1024))) & " TB"
        End If
    End Function

    ''' <summary>
    ''' Invoke blocks until the action has run on the control's thread; DoEvents then runs on
    ''' whichever thread made the call.
    ''' </summary>
    Public Sub CtrlInvoke(control As Control, action As Action)
        If control.InvokeRequired Then
            control.Invoke(New MethodInvoker(Sub() action.Invoke()))
        Else
            action.Invoke()
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Signature matches SelectFoundedNode so the method can re-enter itself on the tree view's
    ''' thread.
    ''' </summary>
    Private Delegate Sub SelectFoundedNodeCallback(treeview As TreeView, findstr As String, searchall As Boolean)

    ''' <summary>
    ''' Find matches the node key (Name), not its Text; with searchall True all descendants are
    ''' searched, and the first match is selected.
    ''' </summary>
    Public Sub SelectFoundedNode(treeview As TreeView, findstr As String, searchall As Boolean)
        If treeview.InvokeRequired Then
            Dim d As New SelectFoundedNodeCallback(AddressOf SelectFoundedNode)
            treeview.Invoke(d, New Object() {treeview, findstr, searchall})
        Else
            Dim t As TreeNode() = treeview.Nodes.Find(findstr, searchall)
            ' Find gives an empty array, never Nothing, when no node has the key.
            If t.Length > 0 Then
                treeview.SelectedNode = t(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Redraws the image into a new bitmap of the same size and reads one pixel from it. X and Y
    ''' must lie inside the image or GetPixel throws; a null image gives the default Color.
    ''' </summary>
    Public Function GetColor(pic As Image, X As Integer, Y As Integer) As Color
        Dim resultBmp As Color

        If Not pic Is Nothing Then
            Using BMP As New Bitmap(pic.Width, pic.Height)
                Dim rc As Rectangle = New Rectangle(0, 0, BMP.Width, BMP.Height)
                Using g As Graphics = Graphics.FromImage(BMP)
                    g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    g.DrawImage(pic, rc, rc, GraphicsUnit.Pixel)
                End Using
                resultBmp = BMP.GetPixel(X, Y)
            End Using
        End If

        Return resultBmp
    End Function

    ''' <summary>
    ''' Any failure, such as bytes that are not an image, yields Nothing.
    ''' </summary>
    Public Function BytesToIcon(ImageBytes As Byte()) As Icon
        Try

            Dim ico As Icon
            Dim img As Image
            Dim bmp As Bitmap
            Dim hIcon As IntPtr

            ' The copy is made while the stream is open, since the image reads its data from it.
            Using ms As MemoryStream = New MemoryStream(ImageBytes)
                img = Image.FromStream(ms)
                bmp = New Bitmap(img)
            End Using

            hIcon = bmp.GetHicon()
            ico = Icon.FromHandle(hIcon)

            Return ico
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' imageToByteArray encodes in the given format; byteArrayToImage decodes whatever format the
    ''' bytes hold.
    ''' </summary>
    Public Class ImageConverter
        Public Shared Function imageToByteArray(ByRef imageIn As Image, ByVal fmt As ImageFormat) As Byte()
            Dim ms As New MemoryStream()
            imageIn.Save(ms, fmt)
            Return ms.ToArray()
        End Function

        Public Shared Function byteArrayToImage(ByRef byteArrayIn As Byte(), ByVal fmt As ImageFormat) As Image
            Dim ms As New MemoryStream(byteArrayIn)
            Dim returnImage As Image = Image.FromStream(ms)
            fmt = returnImage.RawFormat
            Return returnImage
        End Function
    End Class

    ''' <summary>
    ''' The stream stays open because an image made by Image.FromStream keeps reading from it for
    ''' its lifetime.
    ''' </summary>
    Public Function BytesToImage(ImageBytes As Byte()) As Image
        Dim ImageIn As Image = Nothing

        If Not ImageBytes Is Nothing Then
            Dim iStream As New MemoryStream(ImageBytes)
            ImageIn = Image.FromStream(iStream)
        End If

        Return ImageIn
    End Function

    ''' <summary>
    ''' Saves in the image's own RawFormat, so the bytes keep the encoding the image was loaded
    ''' from.
    ''' </summary>
    Public Function ImageToBytes(Image As Image) As Byte()
        Dim ImageBytes As Byte() = Nothing

        If Not Image Is Nothing Then
            Dim oStream As New MemoryStream
            Image.Save(oStream, Image.RawFormat)
            ImageBytes = oStream.ToArray
        End If

        Return ImageBytes
    End Function

    ''' <summary>
    ''' Resolution is set only when at least one DPI value is non-zero. GetHicon makes a separate
    ''' icon handle, so the bitmap can be disposed as the Using block ends after the Return; any
    ''' failure gives Nothing.
    ''' </summary>
    Public Function ImageToIcon(Img As Image, Optional xDpi As Single = 0, Optional yDpi As Single = 0) As Icon
        If Not Img Is Nothing Then
            Try
                Using objSmallIcon As New Bitmap(Img)
                    If xDpi <> 0 Or yDpi <> 0 Then
                        objSmallIcon.SetResolution(xDpi, yDpi)
                    End If
                    Dim hIcon As IntPtr = objSmallIcon.GetHicon()
                    Return Icon.FromHandle(hIcon)
                End Using
            Catch
            End Try
        End If

        Return Nothing
    End Function

    Public Function GetImage(fbytes As Byte()) As Image
        If Not fbytes Is Nothing Then
            Return BytesToImage(fbytes)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The bitmap takes the icon's own width and height and the icon is drawn at its top-left
    ''' corner.
    ''' </summary>
    Public Function GetBitmap(icon As Icon) As Bitmap
        Dim bmp As New Bitmap(icon.Width, icon.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.DrawIcon(icon, 0, 0)
        g.Dispose()
        Return bmp
    End Function

    ''' <summary>
    ''' Steps by powers of 1024 and rounds to two decimals, e.g. 1536 gives "1.5 KB". From 1024 to
    ''' the fifth power upward the plain number is returned as text with no unit.
    ''' </summary>
    Public Function RoundBytes(num As Long) As String
        If num < 1024 Then
            Return num & " bytes"
        ElseIf num < 1048576 Then
            Return Math.Round((num / 1024), 2) & " KB"
        ElseIf num < 1073741824 Then
            Return Math.Round((num / 1048576), 2) & " MB"
        ElseIf num < 1099511627776 Then
            Return Math.Round((num / 1073741824), 2) & " GB"
        ElseIf num < 1125899906842624 Then
            Return Math.Round((num / 1099511627776), 2) & " TB"
        Else
            Return num
        End If
    End Function

    ''' <summary>
    ''' Gives CompSize/TotalSize as a whole percentage padded to two digits, e.g. 250 of 1000 gives
    ''' "25%" and 50 of 1000 gives "05%".
    ''' </summary>
    Public Function GetCompressionRatio(TotalSize As Long, CompSize As Long) As String
        Return Format(CompSize / TotalSize, "#00%")
    End Function

    ''' <summary>
    ''' Level 0 is named; any other level is returned as its number in text.
    ''' </summary>
    Public Function GetCompressionLevel(lvl As Integer) As String
        Select Case lvl
            Case 0
                Return "Uncompressed"
            Case Else
                Return lvl
        End Select
    End Function

    Public Function SeparateSlashes(str As String) As String()
        Return str.Split("/"c)
    End Function

    ''' <summary>
    ''' Compares each item's Tag text with the search string, ignoring case, starting at startIndex;
    ''' an empty search string gives False without looking.
    ''' </summary>
    Public Function FindMySpecificStringInListViewTag(ByVal searchString As String, ByVal listctrl As ListView, Optional ByVal startIndex As Integer = 0) As Boolean
        Dim resultFound As Boolean = False

        If searchString <> String.Empty Then
            For i As Integer = startIndex To listctrl.Items.Count - 1
                If listctrl.Items(i).Tag.ToString.ToLower = searchString.ToLower Then
                    resultFound = True
                    Exit For
                End If
            Next
        End If

        Return resultFound
    End Function

    ''' <summary>
    ''' Writes under HKEY_CLASSES_ROOT: each extension key points to ClassName, the class key gets a
    ''' display name with underscores turned into spaces, and shell\open gets a verb label, an icon
    ''' and a command that passes the file as %l. Writing there needs the matching registry rights;
    ''' errors are shown in a message box.
    ''' </summary>
    Public Sub CreateFileAssociation(Extension As String(), ClassName As String, OpenWith As String, Optional IconNum As Integer = 0)
        Try
            For Each ext As String In Extension
                My.Computer.Registry.ClassesRoot.CreateSubKey(ext).SetValue("", ClassName, Microsoft.Win32.RegistryValueKind.String)
            Next
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName).SetValue("", ClassName.Replace("_", " "), Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName & "\shell\open").SetValue("", "&" & OpenWith, Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName & "\shell\open").SetValue("icon", Application.ExecutablePath & "," & IconNum.ToString, Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName & "\shell\open\command").SetValue("", Application.ExecutablePath & " ""%l"" ", Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName & "\DefaultIcon").SetValue("", Application.ExecutablePath & "," & IconNum.ToString, Microsoft.Win32.RegistryValueKind.String)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            My.Computer.Registry.ClassesRoot.Close()
            ' The Finally block tells the shell that associations changed, even when an error came
            ' first.
            RefreshExplorer.SHChangeNotify(RefreshExplorer.HChangeNotifyEventID.SHCNE_ASSOCCHANGED, RefreshExplorer.HChangeNotifyFlags.SHCNF_IDLIST, IntPtr.Zero, IntPtr.Zero)
        End Try
    End Sub

    ''' <summary>
    ''' DeleteSubKey throws for a missing key or one that has subkeys, which ends the loop; only
    ''' errors with Err.Number 5 are kept from the message box.
    ''' </summary>
    Public Sub DeleteFileAssociation(Extension As String(), ClassName As String)
        Try
            For Each ext As String In Extension
                My.Computer.Registry.ClassesRoot.DeleteSubKey(ext)
            Next
            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(ClassName)
        Catch ex As Exception
            If Err.Number <> 5 Then
                MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            My.Computer.Registry.ClassesRoot.Close()
            RefreshExplorer.SHChangeNotify(RefreshExplorer.HChangeNotifyEventID.SHCNE_ASSOCCHANGED, RefreshExplorer.HChangeNotifyFlags.SHCNF_IDLIST, IntPtr.Zero, IntPtr.Zero)
        End Try
    End Sub

    ''' <summary>
    ''' Expands the last root node, then the whole tree when expandall is True; an empty tree throws
    ''' on the index and the error is swallowed.
    ''' </summary>
    Public Sub ExpandNodesInvoker(tv As TreeView, expandall As Boolean)
        Try
            If tv.InvokeRequired Then
                tv.Invoke(New MethodInvoker(Sub() ExpandNodesInvoker(tv, expandall)))
            Else
                tv.Nodes(tv.Nodes.Count - 1).Expand()
                If expandall Then
                    tv.ExpandAll()
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' With no dirname, adds a bold root node keyed and labelled rootname unless a root with that
    ''' text is already there. With a dirname, walks the "/"-separated path and makes sure each
    ''' level has the next part as a child, ending with rootname as the leaf.
    ''' </summary>
    Public Sub AddFolderInvoker(tv As TreeView, rootname As String, Optional dirname As String = "")
        If tv.InvokeRequired Then
            tv.Invoke(New MethodInvoker(Sub() AddFolderInvoker(tv, rootname, dirname)))
        Else
            If dirname = "" Then
                For i As Integer = 0 To tv.Nodes.Count - 1
                    If tv.Nodes(i).Text = rootname Then
                        Return
                    End If
                Next
                Dim _rootnode As TreeNode = tv.Nodes.Add(rootname, rootname)
                _rootnode.NodeFont = New Font(tv.Font.Name, tv.Font.Size, FontStyle.Bold)
                _rootnode.ForeColor = Color.Black
                _rootnode.ImageKey = "folder"
                _rootnode.StateImageKey = "folder"
                _rootnode.SelectedImageKey = "folder"
            Else
                ' E.g. dirname "root/sub" with rootname "file": the first pass finds the node
                ' keyed "root" and adds "sub" under it, and the second finds "root/sub" and adds
                ' "file".
                Dim parts As String() = Split(dirname, "/")
                Dim currentnodename As String

                ' Each pass rebuilds the key of the first i parts joined by "/", so the parent
                ' level must already exist with that key; if it is not found, nothing is added for
                ' that pass.
                For i As Integer = 1 To parts.Length
                    Try
                        currentnodename = ""
                        For a As Integer = 0 To i - 1
                            If a > 0 Then
                                currentnodename &= "/" & parts(a)
                            Else
                                currentnodename = parts(a)
                            End If
                        Next

                        Dim currentfound As TreeNode() = tv.Nodes.Find(currentnodename, True)

                        ' The child to add is the next path part, or rootname once the last part
                        ' has been reached.
                        If i < parts.Length Then
                            currentnodename = parts(i)
                        Else
                            currentnodename = rootname
                        End If

                        Dim foundkey As Boolean = False

                        ' Only the first node found with the key is used, and an existing child is
                        ' matched by its Text.
                        If currentfound.Length > 0 Then
                            For a As Integer = 0 To currentfound(0).Nodes.Count - 1
                                If currentfound(0).Nodes(a).Text = currentnodename Then
                                    foundkey = True
                                End If
                            Next
                        End If

                        If Not foundkey Then
                            If currentfound.Length > 0 Then
                                ' The new key is built from the parent's FullPath, so later
                                ' lookups by "a/b" succeed only when the tree's PathSeparator
                                ' joins names the same way.
                                currentfound(0).Nodes.Add(currentfound(0).FullPath & "/" & currentnodename,
                                                          currentnodename)
                            End If
                        End If
                    Catch
                    End Try
                    Application.DoEvents()
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The hash is always recomputed, but url_final changes only when tid is four letters followed
    ''' by five digits or five letters followed by four digits, e.g. "ABCD12345"; otherwise it keeps
    ''' its previous value.
    ''' </summary>
    Public Sub RefreshUrl()
        hmacsha256 = HMACHash256(tid)
        Dim tidReg As New Regex("^[A-Z]{4}\d{5}$|^[A-Z]{4}[A-Z]\d{4}$", RegexOptions.IgnoreCase)
        Dim mtch As Match = tidReg.Match(tid)

        If mtch.Success Then
            If url_manual Then
                If url_input.EndsWith("/") Then
                    ' Replace binds to the literal template before the concatenation, so only the
                    ' appended part has its placeholders filled and url_input is used as given;
                    ' the branch only picks whether a "/" is needed.
                    url_final = url_input & "%tid%/%hash%/%tid%-ver.xml".Replace("%tid%", tid).Replace("%hash%", hmacsha256)
                Else
                    url_final = url_input & "/%tid%/%hash%/%tid%-ver.xml".Replace("%tid%", tid).Replace("%hash%", hmacsha256)
                End If
            Else
                url_final = url.Replace("%tid%", tid).Replace("%hash%", hmacsha256)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Computes HMAC-SHA256 over the ASCII bytes of "np_" plus tid, e.g. "np_ABCD12345", and
    ''' returns the 32-byte digest as 64 lower-case hex characters.
    ''' </summary>
    Public Function HMACHash256(tid As String)
        Dim message As String = "np_" & tid
        Dim hashString As New StringBuilder()
        Dim encoding As New ASCIIEncoding()
        Using hmac As New HMACSHA256(pkey)
            Dim message2 As [Byte]() = encoding.GetBytes(message)
            Dim hashmessage As [Byte]() = hmac.ComputeHash(message2)
            For i As Integer = 0 To hashmessage.Length - 1
                hashString.Append(hashmessage(i).ToString("X2"))
            Next
        End Using
        Return hashString.ToString().ToLower()
    End Function

    ''' <summary>
    ''' Returns the first index where findvalue occurs in src, or -1. E.g. src {1,2,1,2,3} and
    ''' findvalue {2,3}: the candidate at 1 fails on the second byte, the next at 3 matches, and 3
    ''' is returned.
    ''' </summary>
    Public Function FindByte(src As Byte(), findvalue As Byte()) As Long
        Dim startIndex As Integer = Array.IndexOf(src, findvalue(0))

        While startIndex <> -1
            ' Stops when fewer bytes remain than the pattern holds, which also keeps the
            ' comparison below inside the array.
            If src.Length - startIndex < findvalue.Length Then
                Exit While
            End If

            Dim foundCount As Integer = 0

            For i As Integer = 0 To findvalue.Length - 1
                If findvalue(i) <> src(startIndex + i) Then
                    Exit For
                End If
                foundCount += 1
            Next

            If foundCount = findvalue.Length Then
                Return startIndex
            End If

            ' The next try starts one byte further on, so a match that begins inside this partial
            ' one is still found, and the loop ends.
            startIndex = Array.IndexOf(src, findvalue(0), startIndex + 1)
        End While

        Return -1
    End Function

    ''' <summary>
    ''' Scales img to iconsize inside an ellipse clip, which gives a round image on a transparent
    ''' background, then draws a 1-pixel outline in the colour of the source pixel at (1,1) with
    ''' alpha 85 of 255.
    ''' </summary>
    Public Function BubbleIconImage(img As Image, iconsize As Size) As Image
        If img Is Nothing Then
            Return Nothing
        End If

        Dim _result As New Bitmap(iconsize.Width, iconsize.Height)

        Using gfx As Graphics = Graphics.FromImage(_result)
            gfx.Clear(Color.Transparent)

            gfx.PageUnit = GraphicsUnit.Pixel
            gfx.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            gfx.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            gfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            gfx.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
            gfx.CompositingMode = Drawing2D.CompositingMode.SourceOver

            Using GP As New Drawing2D.GraphicsPath()
                GP.AddEllipse(New Rectangle(0, 0, iconsize.Width, iconsize.Height))

                gfx.SetClip(GP)
                gfx.DrawImage(img, New Rectangle(0, 0, iconsize.Width, iconsize.Height))

                Dim _thickness As Single = iconsize.Width
                gfx.SetClip(GP)

                Dim bt As Color = GetColor(img, 1, 1)
                gfx.DrawEllipse(New Pen(Color.FromArgb(85, bt), 1), New Rectangle(0, 0, iconsize.Width, iconsize.Height))
            End Using
        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Joins folder and file name with the platform separator; with no folder the file name is used
    ''' as given. A missing file or a read error gives Nothing.
    ''' </summary>
    Public Function ReadBytesFromFile(folderpath As String, filename As String) As Byte()
        Try
            If folderpath IsNot Nothing Then
                If File.Exists(folderpath & Path.DirectorySeparatorChar & filename) Then
                    Return File.ReadAllBytes(folderpath & Path.DirectorySeparatorChar & filename)
                End If
            ElseIf File.Exists(filename) Then
                Return File.ReadAllBytes(filename)
            End If
        Catch
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the file for reading while others may still write it, starts at Position and searches
    ''' it in buffersize chunks. The result is Position plus the chunk's start plus the index in it,
    ''' e.g. Position 100 and a hit at index 10 of the second chunk give 100 + 4,194,304 + 10. It is
    ''' -1 when the end is reached with no match.
    ''' </summary>
    Public Function ReadAndProcessLargeFile(theFilename As String, findbytes As Byte(), Optional Position As Long = 0) As Long
        Using fs As New FileStream(theFilename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            exitwhile = False
            Dim result As Long = 0
            ' One buffer is reused for every read; ProcessChunk is told bytesRead, so stale bytes
            ' from an earlier, longer read are never searched.
            Dim chunk As Byte() = New Byte(buffersize - 1) {}
            fs.Seek(Position, SeekOrigin.Begin)
            Dim bytesRead As Integer = fs.Read(chunk, 0, buffersize) ' Read the first chunk of data
            Dim starts As Long = 0
            While bytesRead > 0 ' Loop through the file until the end
                ' Only the bytes of this read are searched; a hit is turned into its offset in the file.
                result = ProcessChunk(chunk, bytesRead, findbytes)
                If result <> -1 Then result += Position + starts
                bytesRead = fs.Read(chunk, 0, buffersize)
                starts += buffersize
                ' The flag is checked only after the next read, so a match still costs one more
                ' read. result keeps the value from the matching chunk.
                If exitwhile Then
                    Return result
                End If
            End While
        End Using
        Return -1
    End Function

    ''' <summary>
    ''' Passes the chunk to the three-argument FindByte.
    ''' </summary>
    Public Function ProcessChunk(ByVal buffer As Byte(), bytesRead As Integer, findbytes As Byte()) As Long
        Return FindByte(buffer, findbytes, bytesRead)
    End Function

    Public Function FindByte(src As Byte(), findvalue As Byte(), bytesRead As Long) As Long
        ' findvalue must hold at least one byte, since an empty pattern throws here. Only the first
        ' bytesRead bytes of src are searched.
        Dim startIndex As Integer = Array.IndexOf(src, findvalue(0), 0, CInt(bytesRead))

        While startIndex <> -1
            ' The guard uses bytesRead rather than src.Length, so a match can never reach into
            ' bytes left over from an earlier read.
            If bytesRead - startIndex < findvalue.Length Then
                Exit While
            End If

            Dim foundCount As Integer = 0

            For i As Integer = 0 To findvalue.Length - 1
                If findvalue(i) <> src(startIndex + i) Then
                    Exit For
                End If
                foundCount += 1
            Next

            If foundCount = findvalue.Length Then
                ' Setting the shared flag is what makes ReadAndProcessLargeFile leave its read
                ' loop.
                exitwhile = True
                Return startIndex
            End If

            ' The count keeps the next search inside the first bytesRead bytes, e.g. bytesRead 10
            ' and startIndex 3 search indices 4 to 9 (count 6).
            startIndex = Array.IndexOf(src, findvalue(0), startIndex + 1, CInt(bytesRead) - startIndex - 1)
        End While

        Return -1
    End Function

    ''' <summary>
    ''' Returns the first bytes followed by the second, e.g. {1,2} and {3} give {1,2,3}.
    ''' </summary>
    Public Function MergeBytes(FirstBytes As Byte(), SecondBytes As Byte()) As Byte()
        Dim a As Byte() = FirstBytes
        Dim b As Byte() = SecondBytes
        Dim i As Integer = a.Length
        Array.Resize(a, a.Length + b.Length)
        b.CopyTo(a, i)
        Return a
    End Function

    ''' <summary>
    ''' Turns each pair of hex digits into the character with that code, e.g. "4142" gives "AB"; a
    ''' trailing odd digit is ignored because the loop stops at Length - 2.
    ''' </summary>
    Public Function HexToString(hex As String) As String
        Dim result As New StringBuilder(hex.Length \ 2)
        For i As Integer = 0 To hex.Length - 2 Step 2
            result.Append(Chr(Convert.ToByte((hex.Substring(i, 2)), 16)))
        Next
        Return result.ToString
    End Function

    ''' <summary>
    ''' Hex gives upper-case digits, and PadLeft only pads, e.g. (255, 4) gives "0x00FF"; a longer
    ''' value is not cut.
    ''' </summary>
    Public Function GetHexFromValue(value As ULong, hexlength As Integer, Optional hexstart As String = "0x")
        Return hexstart & Hex(value).PadLeft(hexlength, "0"c)
    End Function

    ''' <summary>
    ''' Writes length bytes from pos as two upper-case hex digits each, with sep between them, e.g.
    ''' {10,255} with " " gives "0A FF".
    ''' </summary>
    Public Function BytesToHex(bytes As Byte(), pos As Integer, length As Integer, sep As String) As String
        Dim result As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim bis As String

        For i As Integer = 0 To length - 1
            bis = Hex(bytes(pos + i))
            If bis.Length = 1 Then
                result.Append((If(i > 0, sep, "")) & ("0") & (bis))
            Else
                result.Append((If(i > 0, sep, "")) & (bis))
            End If
        Next

        Return result.ToString
    End Function

    ''' <summary>
    ''' Each byte becomes the character with the same code, 0 to 255, so no text encoding is
    ''' applied.
    ''' </summary>
    Public Function BytesToString(bytes As Byte(), pos As Integer, length As Integer) As String
        Dim result As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim bis As Byte

        For i As Integer = 0 To length - 1
            bis = bytes(pos + i)
            result.Append(Convert.ToChar(bis))
        Next

        Return result.ToString
    End Function

    ''' <summary>
    ''' Removes tabs and null characters, then blank lines, meaning lines holding only non-newline
    ''' whitespace, first in pairs and then singly, and finally turns every CR and LF into a space.
    ''' E.g. "a CRLF CRLF b" loses its blank line and becomes "a" followed by two spaces and "b".
    ''' </summary>
    Public Function trimChar(str As String) As String
        If str.Length > 0 Then
            str = str.Replace(vbTab, "")
            str = str.Replace(vbNullChar, "")
            str = Regex.Replace(str, "^(?([^\r\n])\s)*\r?$\r?\n^(?([^\r\n])\s)*\r?$\r?\n", "", RegexOptions.Multiline)
            str = Regex.Replace(str, "^(?([^\r\n])\s)*\r?$\r?\n", "", RegexOptions.Multiline)
            str = Regex.Replace(str, "\r", " ", RegexOptions.Multiline)
            str = Regex.Replace(str, "\n", " ", RegexOptions.Multiline)
        Else
            str = ""
        End If

        Return str
    End Function

    ''' <summary>
    ''' Gives the same result as RemoveWhiteSpaces.
    ''' </summary>
    Public Function RemoveWhiteSpacesWithSingleSpace(str As String) As String
        str = str.Replace(vbTab, " ")
        str = Regex.Replace(str, "\s+", " ", RegexOptions.IgnoreCase)
        Return str
    End Function


    ''' <summary>
    ''' Reads two hex digits per byte in either case, e.g. "0aFF" gives {10,255}; the string needs
    ''' an even length, since an odd last digit makes Substring throw.
    ''' </summary>
    Public Function StringToByteArray(hex As String) As Byte()
        Dim NumberChars As Integer = hex.Length
        Dim bytes As Byte() = New Byte(CInt(NumberChars / 2 - 1)) {}
        For i As Integer = 0 To NumberChars - 1 Step 2
            bytes(CInt((i / 2))) = Convert.ToByte(hex.Substring(i, 2), 16)
        Next
        Return bytes
    End Function

    ''' <summary>
    ''' Inverse of StringToByteArray: lower-case hex with no separators, e.g. {10,255} gives "0aff".
    ''' </summary>
    Public Function ByteArrayToString(ba As Byte()) As String
        Dim hex As New StringBuilder(ba.Length * 2)
        For Each b As Byte In ba
            hex.AppendFormat("{0:x2}", b)
        Next
        Return hex.ToString()
    End Function

    ''' <summary>
    ''' Upper-case hex with no separators, e.g. {10,255} gives "0AFF".
    ''' </summary>
    Public Function BytesToHex(bytes As Byte()) As String
        Return BitConverter.ToString(bytes).Replace("-", "")
    End Function

    ''' <summary>
    ''' Re-enters itself on the status strip's thread; Update repaints at once rather than waiting
    ''' for the next paint message.
    ''' </summary>
    Public Sub StatusStripImageUpdate(statusstrip As StatusStrip, toolstripstatuslabel As ToolStripStatusLabel, img As Image)
        If statusstrip.InvokeRequired Then
            statusstrip.Invoke(New MethodInvoker(Sub() StatusStripImageUpdate(statusstrip, toolstripstatuslabel, img)))
        Else
            toolstripstatuslabel.Image = img
            statusstrip.Update()
        End If
        Application.DoEvents()
    End Sub

    Public Sub StatusStripTextUpdate(statusstrip As StatusStrip, toolstripstatuslabel As ToolStripStatusLabel, text As String)
        ' Any error is skipped and execution continues with the next statement.
        On Error Resume Next
        If statusstrip.InvokeRequired Then
            statusstrip.Invoke(New MethodInvoker(Sub() StatusStripTextUpdate(statusstrip, toolstripstatuslabel, text)))
        Else
            toolstripstatuslabel.Text = text
            statusstrip.Update()
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Val reads the leading number of each field, so non-numeric text becomes 0, and each value
    ''' must be 0 to 255. With four fields, Color.FromArgb's four-argument form takes alpha first,
    ''' so "10,20,30,40" gives alpha 10, red 20, green 30, blue 40.
    ''' </summary>
    Public Function RgbStrToRgbColor(Rgb As String) As Color
        Dim Red As String, Green As String, Blue As String, Alpha As String

        If Rgb.Split(","c).Length > 3 Then
            Red = Val(Rgb.Split(","c)(0))
            Green = Val(Rgb.Split(","c)(1))
            Blue = Val(Rgb.Split(","c)(2))
            Alpha = Val(Rgb.Split(","c)(3))
            Return Color.FromArgb(CInt(Red), CInt(Green), CInt(Blue), CInt(Alpha))
        Else
            Red = Val(Rgb.Split(","c)(0))
            Green = Val(Rgb.Split(","c)(1))
            Blue = Val(Rgb.Split(","c)(2))
            Return Color.FromArgb(CInt(Red), CInt(Green), CInt(Blue))
        End If
    End Function

    ''' <summary>
    ''' Collects the Text of every item from startIndex on that contains the search string, ignoring
    ''' case; an empty search string gives an empty list.
    ''' </summary>
    Public Function SearchInListViewItems(ByVal searchString As String, ByVal listCtrl As ListView, Optional ByVal startIndex As Integer = 0) As ArrayList
        Dim resultList As ArrayList = New ArrayList

        If searchString <> String.Empty Then
            For i As Integer = startIndex To listCtrl.Items.Count - 1
                If listCtrl.Items(i).Text.ToLower.Contains(searchString.ToLower) Then
                    resultList.Add(listCtrl.Items(i).Text)
                End If
            Next
        End If

        Return resultList
    End Function

    ''' <summary>
    ''' The Windows Forms clipboard needs an STA thread, so this is meant to be called from the UI
    ''' thread.
    ''' </summary>
    Public Sub CopyLog(str As String)
        My.Computer.Clipboard.SetText(str)
    End Sub

    ''' <summary>
    ''' Opens a web address in the browser. Mono fails a shell-execute of a web address, so on Unix
    ''' the desktop's opener (xdg-open) is asked directly.
    ''' </summary>
    Public Sub OpenWebAddress(address As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", address)
        Else
            Process.Start(address)
        End If
    End Sub

    ''' <summary>
    ''' Keeps Text.Length divided by twice the width ratio in characters, less three when an
    ''' ellipsis is added, never fewer than zero. E.g. child 300 and parent 200 give a ratio of 1.5,
    ''' so a 60-character text keeps 20 characters, or 17 plus "...".
    ''' </summary>
    Public Sub TruncateChildTextAccordingToControlWidth(child As ToolStripStatusLabel, parent As Control, appendEllipsis As Boolean)
        If child.Size.Width > parent.Size.Width Then
            Dim percentage As Decimal = New Decimal(child.Size.Width) / New Decimal(parent.Size.Width)
            Dim index As Integer = Convert.ToInt32(New Decimal(child.Text.Length) / (New Decimal(2) * percentage))
            If appendEllipsis Then
                index -= 3
            End If
            If index < 0 Then
                index = 0
            End If
            child.Text = child.Text.Substring(0, index)
            If appendEllipsis Then
                child.Text &= "..."
            End If
        End If
    End Sub
End Module
