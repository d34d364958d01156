Imports System.IO

''' <summary>
''' Reads the eight bytes at offset 0x80 of an executable. Only one exact value counts as
''' restricted; every other value counts as extended permissions.
''' </summary>
Class EBOOTPremission
    Public Sub New(ByVal ebootbyte() As Byte)
        Dim strvers As String
        Dim extended As Boolean
        Using stream As New MemoryStream(ebootbyte)
            stream.Seek(&H80, SeekOrigin.Begin)
            ' Hex drops leading zeros, so the bytes 02 00 00 00 00 00 00 2F read big-endian give
            ' "20000000000002F", the string matched below.
            strvers = Hex(ReadInt64(stream))

            Select Case strvers.ToUpper

                Case "20000000000002F"
                    extended = False

                Case Else
                    extended = True

            End Select
        End Using
        m_ExtendedPermissions = extended
        Permissions = If(extended, "UNSAFE: ( UnRestricted APIs ~ FileSystem\Partitions Can Be Modified! )", "SAFE: ( Restricted APIs ~ FileSystem\Partitions Can't Be Modified. )")
    End Sub
    Public Sub New(ByVal ebootfile As String)
        Dim strvers As String
        Dim extended As Boolean
        Using stream As New FileStream(ebootfile, FileMode.Open, FileAccess.Read, FileShare.Read)
            stream.Seek(&H80, SeekOrigin.Begin)
            strvers = Hex(ReadInt64(stream))

            Select Case strvers.ToUpper
                Case "20000000000002F"
                    extended = False

                Case Else
                    extended = True

            End Select
        End Using
        m_ExtendedPermissions = extended
        Permissions = If(extended, "UNSAFE: ( UnRestricted APIs ~ FileSystem\Partitions Can Be Modified! )", "SAFE: ( Restricted APIs ~ FileSystem\Partitions Can't Be Modified. )")
    End Sub
    ''' <summary>
    ''' Rewrites only the first byte at 0x80. Writing 1 makes the constructor report extended
    ''' permissions; writing 2 gives restricted only if the other seven bytes already match.
    ''' </summary>
    Public Sub SetPremissions(ByVal ebootfile As String, ByVal enablepremission As Boolean)
        Using stream = New FileStream(ebootfile, FileMode.Open, FileAccess.ReadWrite, FileShare.Read)
            stream.Seek(&H80, SeekOrigin.Begin)
            If enablepremission Then
                stream.WriteByte(CByte(1))
            Else : stream.WriteByte(CByte(2))
            End If
        End Using
    End Sub
    Public Sub SetPremissions(ByRef ebootdata() As Byte, ByVal enablepremission As Boolean)
        ' The MemoryStream wraps the caller's array, so the byte changes in place; the array must
        ' be at least 0x81 bytes long.
        Using stream = New MemoryStream(ebootdata)
            stream.Seek(&H80, SeekOrigin.Begin)
            If enablepremission Then
                stream.WriteByte(CByte(1))
            Else : stream.WriteByte(CByte(2))
            End If
        End Using
    End Sub
    Private Function ReadInt64(ByVal stream As Stream) As UInt64
        Dim data As Byte() = New Byte(7) {}
        stream.Read(data, 0, 8)
        ' Reversing turns the big-endian field into the little-endian order BitConverter expects
        ' on a little-endian machine.
        Array.Reverse(data, 0, 8)
        Return BitConverter.ToUInt64(data, 0)
    End Function
    Private m_Permissions As String
    Public Property Permissions() As String
        Get
            Return m_Permissions
        End Get
        Set(ByVal value As String)
            m_Permissions = value
        End Set
    End Property
    Private m_ExtendedPermissions As Boolean
    Public Property ExtendedPermissions() As Boolean
        Get
            Return m_ExtendedPermissions
        End Get
        Set(ByVal value As Boolean)
            m_ExtendedPermissions = value
        End Set
    End Property
End Class
