''' <summary>
''' Standard CRC-32 as used by ZIP and PNG, with the reflected polynomial &amp;HEDB88320.
''' </summary>
Public Class Crc32
    Dim table() As UInt32

    Public Sub New()
        Dim poly As UInt32 = &HEDB88320UI

        Dim temp As UInt32
        table = New UInt32(255) {}

        ' Each entry is the CRC of one byte value after eight bit shifts.
        For i As UInt32 = 0 To table.Length - 1
            temp = i
            For j As Integer = 8 To 1 Step -1
                If ((temp And 1) = 1) Then
                    temp = (temp >> 1) Xor poly
                Else
                    temp >>= 1
                End If
            Next
            table(i) = temp
        Next
    End Sub

    Private Function ComputeChecksum(ByVal bytes As Byte()) As UInt32
        ' Starts with all bits set and inverts at the end. "123456789" yields CBF43926, and an
        ' empty array yields 0.
        Dim crc As UInt32 = 4294967295UI
        For i As Integer = 0 To bytes.Length - 1
            Dim index As Byte = CType(((crc) And &HFF) Xor bytes(i), Byte)
            crc = (crc >> 8) Xor table(index)
        Next
        Return Not crc
    End Function
    Public Function ComputeChecksumStr(ByVal bytes As Byte()) As String
        ' X8 always gives eight uppercase hex digits, keeping leading zeros.
        Return String.Format("{0:X8}", ComputeChecksum(bytes))
    End Function

End Class
