''' <summary>
''' Identifies the dumping tool by an exact CRC32 match against a shared table whose last entry is
''' the fallback.
''' </summary>
Class DumperNames
    ' Dumpers Object
    Public Structure DumperName
        Public [Short], Name As String
        Public Size As Integer
        Public Crc32 As String
        Public Suprx As String
    End Structure
    ' Dumpers Array
    Private Shared DumperNameList As New List(Of DumperName) From
        {
            New DumperName With {.[Short] = "VTLeak", .Name = "Vitamin Leaked Version", .Size = 110535, .Crc32 = "4FD25E74", .Suprx = "sce_module/steroid.suprx"},
            New DumperName With {.[Short] = "VT1.0", .Name = "Vitamin 1.0", .Size = 107851, .Crc32 = "8EDEEAF8", .Suprx = "sce_module/steroid.suprx"},
            New DumperName With {.[Short] = "VT1.1", .Name = "Vitamin 1.1", .Size = 107091, .Crc32 = "A3A1CC5B", .Suprx = "sce_module/steroid.suprx"},
            New DumperName With {.[Short] = "VT2.0", .Name = "Vitamin 2.0", .Size = 78682, .Crc32 = "1DF8B729", .Suprx = "sce_module/steroid.suprx"},
            New DumperName With {.[Short] = "MaiV233.0", .Name = "Mai v233.0", .Size = 86442, .Crc32 = "8F554660", .Suprx = "mai_moe/mai.suprx"},
            New DumperName With {.[Short] = "MaiV233.1", .Name = "Mai v233.1", .Size = 87056, .Crc32 = "B392D8BE", .Suprx = "mai_moe/mai.suprx"},
            New DumperName With {.[Short] = "MaiV233.2z2", .Name = "Mai v233.2z2", .Size = 87954, .Crc32 = "67B037E4", .Suprx = "mai_moe/mai.suprx"},
            New DumperName With {.[Short] = "MaiV233.2z7,8,9", .Name = "Mai v233.2z (7,8,9)", .Size = 87866, .Crc32 = "BA7B8611", .Suprx = "mai_moe/mai.suprx"},
            New DumperName With {.[Short] = "MaiV233.2z10,Ex", .Name = "Mai v233.2z (10,Ex)", .Size = 87866, .Crc32 = "246ECE3C", .Suprx = "mai_moe/mai.suprx"},
            New DumperName With {.[Short] = "Unknown", .Name = "Unknown", .Size = -1, .Crc32 = "Unknown", .Suprx = "Unknown"}
        }

    ' Dumper Code
    Private m_Dumper As New DumperName
    Public Sub CheckCrc32(ByVal crc32 As String)
        ' Starting from the last entry means a miss leaves Dumper as Unknown; the first match
        ' wins. Input is uppercased, so table CRCs must be uppercase hex. Size is not compared,
        ' and two entries share 87866.
        Dumper = DumperNameList.Item(DumperNameList.Count - 1)
        For Each fnd As DumperName In DumperNameList
            If crc32.ToUpper = fnd.Crc32 Then
                Dumper = fnd
                Return
            End If
        Next
    End Sub
    Public Property Dumper() As DumperName
        Get
            Return m_Dumper
        End Get
        Set(ByVal value As DumperName)
            m_Dumper = value
        End Set
    End Property
    ''' <summary>
    ''' The list is Shared, so a replacement affects every instance. An empty list is ignored so
    ''' Count - 1 stays valid, and CheckCrc32 uses the replacement's last entry as its fallback.
    ''' </summary>
    Public Property SetDumpersList As List(Of DumperName)
        Get
            Return DumperNameList
        End Get
        Set(value As List(Of DumperName))
            If value.Count > 0 Then
                DumperNameList = value
            End If
        End Set
    End Property
End Class
