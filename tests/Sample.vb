Imports System.Text
Imports Ionic.Zip

''' <summary>
''' Writes a small game package: DIR/game.vpk and the same content as the folder DIR/PCSE00123.
''' </summary>
Public Module Sample
    ''' <summary>
    ''' Builds an SFO-style table: a 20-byte header, one 16-byte index entry per parameter, the
    ''' NUL-terminated names padded to a multiple of 4, then the values.
    ''' </summary>
    Public Function Sfo(params As (Name As String, Value As Object)()) As Byte()
        Dim keys As New List(Of Byte), data As New List(Of Byte), index As New List(Of Byte)
        For Each p In params
            ' Both offsets are taken before anything is appended, so each index entry points at
            ' the start of its own key and value.
            Dim keyOffset As Integer = keys.Count
            keys.AddRange(Encoding.ASCII.GetBytes(p.Name & vbNullChar))
            Dim raw As Byte(), format As Short
            ' Integers are stored as four raw bytes and other values as NUL-terminated UTF-8, each
            ' with its own format code.
            If TypeOf p.Value Is Integer Then
                raw = BitConverter.GetBytes(CUInt(p.Value)) : format = &H404
            Else
                raw = Encoding.UTF8.GetBytes(p.Value & vbNullChar) : format = &H204
            End If
            ' Each value gets at least 8 bytes of room. For example, "01.05" takes 6 bytes plus 2
            ' bytes of padding.
            Dim length As Integer = raw.Length, capacity As Integer = Math.Max(length, 8)
            ' CShort overflows once the key table passes 32767 bytes.
            index.AddRange(BitConverter.GetBytes(CShort(keyOffset))) : index.AddRange(BitConverter.GetBytes(format))
            index.AddRange(BitConverter.GetBytes(length)) : index.AddRange(BitConverter.GetBytes(capacity)) : index.AddRange(BitConverter.GetBytes(data.Count))
            data.AddRange(raw) : data.AddRange(New Byte(capacity - length - 1) {})
        Next
        While keys.Count Mod 4 <> 0 : keys.Add(0) : End While
        Dim head As New List(Of Byte)
        ' The key table starts after the header and the index, and the value table starts after
        ' the keys. The last value is the parameter count.
        For Each v As Integer In {&H46535000, &H101, 20 + index.Count, 20 + index.Count + keys.Count, params.Length}
            head.AddRange(BitConverter.GetBytes(v))
        Next
        Return head.Concat(index).Concat(keys).Concat(data).ToArray
    End Function

    ''' <summary>
    ''' A PNG of the given size filled with one colour.
    ''' </summary>
    Public Function Png(width As Integer, height As Integer, color As Color) As Byte()
        Using bmp As New Bitmap(width, height), g As Graphics = Graphics.FromImage(bmp), ms As New MemoryStream
            g.Clear(color)
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray
        End Using
    End Function

    ''' <summary>
    ''' Byte 0x80 is 1 for unsafe and 2 for safe; the tests read it back as the access mode. Any
    ''' extra text goes after the 512 bytes.
    ''' </summary>
    Public Function Eboot(unsafe As Boolean, Optional extra As String = "") As Byte()
        Dim b(511) As Byte
        b(0) = AscW("S"c) : b(1) = AscW("C"c) : b(2) = AscW("E"c)
        b(&H80) = If(unsafe, 1, 2) : b(&H87) = &H2F
        Return b.Concat(Encoding.ASCII.GetBytes(extra)).ToArray
    End Function

    ''' <summary>
    ''' The eight sample files, keyed by forward-slash paths that serve both as zip entry names and
    ''' as folder paths.
    ''' </summary>
    Public Function Content(Optional unsafe As Boolean = False, Optional extra As String = "", Optional contentId As String = "UP9000-PCSE00123_00-SAMPLEGAME000000") As Dictionary(Of String, Byte())
        Return New Dictionary(Of String, Byte()) From {
            {"eboot.bin", Eboot(unsafe, extra)},
            {"sce_sys/param.sfo", Sfo({("APP_VER", "01.05"), ("CATEGORY", "gd"), ("CONTENT_ID", contentId),
                                       ("SAVEDATA_MAX_SIZE", 1024), ("TITLE", "Sample Game"), ("TITLE_ID", "PCSE00123")})},
            {"sce_sys/icon0.png", Png(128, 128, Color.FromArgb(200, 40, 40))},
            {"sce_sys/livearea/contents/template.xml", Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><livearea><livearea-background><image>bg.png</image></livearea-background><gate><startup-image>startup.png</startup-image></gate></livearea>")},
            {"sce_sys/livearea/contents/bg.png", Png(84, 50, Color.FromArgb(30, 90, 200))},
            {"sce_module/libc.suprx", Encoding.ASCII.GetBytes(String.Concat(Enumerable.Repeat("MODULE", 20)))},
            {"data/level1.dat", Encoding.ASCII.GetBytes(String.Concat(Enumerable.Repeat("level one data" & vbLf, 50)))},
            {"data/sub/level2.dat", Encoding.ASCII.GetBytes(String.Concat(Enumerable.Repeat("level two data" & vbLf, 30)))}
        }
    End Function

    ''' <summary>Writes the package and the folder into a new directory (of the temporary one, or of parent); returns it.</summary>
    Public Function Write(Optional files As Dictionary(Of String, Byte()) = Nothing, Optional parent As String = Nothing) As String
        files = If(files, Content())
        ' A new GUID-named directory on each call, so samples never share files.
        Dim dir As String = Path.Combine(If(parent, Path.GetTempPath()), "vpktest_" & Guid.NewGuid.ToString("N"))
        Using zip As New ZipFile
            For Each f In files
                zip.AddEntry(f.Key, f.Value)
                ' Each file goes into the zip and into the PCSE00123 folder, with its parent
                ' folders created first.
                Dim target As String = Path.Combine(dir, "PCSE00123", f.Key)
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                File.WriteAllBytes(target, f.Value)
            Next
            zip.Save(Path.Combine(dir, "game.vpk"))
        End Using
        Return dir
    End Function
End Module
