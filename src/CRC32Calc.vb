''' <summary>
''' GetCRC32 hashes a whole file in one call. HashFromBytes takes blocks one by one, with Clean
''' before each new hash and ToString for the result.
''' </summary>
Friend Class CRC32Calc

#Region "Private Variables and Preperations"

    Private m_isbusy As Boolean = False
    ' Buffer size used when reading the stream
    Public BufferSize As Int32 = 4194304 ' 4194304 = 4 MB (Max Buffer Size)
    ' Contains the calculated CRC32 DWORD
    Private CRC32Result As Integer = -1
    ' Lookup table
    Private CRC32Table(256) As Integer
    Private DWPolynomial As Integer = &HEDB88320
    ' Size of current file '/
    Private m_FileSize As Long
#End Region

#Region "Events"

    Public Event CRC32HashingProgress(ByVal Value As Double, ByVal Percentage As Double)
    Public Event ReportProgressSpeed(ByVal Value As String)

#End Region

#Region "Routines"
    Public Function IsBusy() As Boolean
        Return m_isbusy
    End Function
#End Region

    Function GetCRC32(ByVal sFilePath As String) As String

        ' Amount read so far '/
        Dim prevReadOffset As Long
        Try
            ' Hold our crc stream w/ 4MB/N buffer
            Dim fs As New System.IO.FileStream(sFilePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, BufferSize)
            ' Errors come back as text rather than as an exception. An empty file gives "Zero File
            ' Size!" and any failure gives the exception message, so callers must tell these apart
            ' from an eight-digit hex result.
            If fs.Length < 1 Then fs.Close() : Return "Zero File Size!"
            m_isbusy = True

            Dim i As Integer
            Dim iLookup As Integer
            Dim iTableEntry As Integer
            Dim iCRC32 As Integer
            Dim dwPolynomial As Integer

            iCRC32 = -1

            ' Buffer read in from stream 4MB/N (Max Buffer Size/Buffer) '/
            Dim buffer(BufferSize) As Byte
            ' buffer(BufferSize) holds BufferSize + 1 bytes, and reads never ask for more than
            ' BufferSize.
            Dim CurrentBufferSize As Int32 = BufferSize
            Dim bytesRead As Int32 = fs.Read(buffer, 0, CurrentBufferSize)

            ' In VB the bound is the upper index, so this holds 257 entries, of which only 0 to
            ' 255 are filled.
            Dim aiCRC32Table(256) As Integer

            ' THIS IS THE POLYNOMIAL
            dwPolynomial = &HEDB88320

            For i = 0 To 255

                iTableEntry = i

                For j As Integer = 8 To 1 Step -1

                    If (Convert.ToBoolean(iTableEntry And 1)) Then
                        ' Integer is signed, so a logical right shift is built by clearing bit 0,
                        ' dividing by 2, then clearing the sign bit: -2 (&HFFFFFFFE) becomes
                        ' &H7FFFFFFF.
                        iTableEntry = Convert.ToInt32((iTableEntry And &HFFFFFFFE) \ 2L) And &H7FFFFFFF
                        iTableEntry = iTableEntry Xor dwPolynomial
                    Else
                        iTableEntry = Convert.ToInt32((iTableEntry And &HFFFFFFFE) \ 2L) And &H7FFFFFFF
                    End If
                Next j

                aiCRC32Table(i) = iTableEntry
            Next i

            Dim iStreamSize As Long = fs.Length

            ' THE GOOD PART
            Do Until bytesRead <= 0

                ' Loop THROUGH EACH BYTE.

                For i = 0 To bytesRead - 1

                    ' OPERATION (LOOKUP TABLE->READ POINTER->AFFECT LOOKUP FROM POINTER)
                    iLookup = iCRC32 And &HFF Xor buffer(i)
                    ' Same shift for eight bits: clear the low byte, divide by 256, clear the top
                    ' byte. -1 becomes &H00FFFFFF.
                    iCRC32 = (iCRC32 And &HFFFFFF00) \ 256 And &HFFFFFF
                    iCRC32 = iCRC32 Xor aiCRC32Table(iLookup)

                Next i
                bytesRead = fs.Read(buffer, 0, CurrentBufferSize)
                ' This adds the block just read for the next pass, so the running total trails by
                ' the first block until the final event reports the full size.
                prevReadOffset += bytesRead
                ' The second argument is the total stream length in bytes, not a percentage.
                RaiseEvent CRC32HashingProgress(prevReadOffset, iStreamSize)

            Loop

            '// We are done ------------------------------------------ //

            m_isbusy = False
            RaiseEvent CRC32HashingProgress(iStreamSize, iStreamSize)
            '// Withdraw all data to avoid out of memory conditions '/
            buffer = Nothing
            fs.Close()

            ' FINALLY RETURN THE CRC32 VALUE
            If Hex$(Not iCRC32).Length < 8 Then
                ' Hex drops leading zeros, so a result of &HABCD prints "ABCD" and is padded to
                ' "0000ABCD".
                Return Hex$(Not iCRC32).PadLeft(8, "0"c)
            Else
                Return Hex$(Not iCRC32)
            End If

        Catch ee As Exception
            Return ee.Message
        End Try

    End Function
    ''' <summary>
    ''' buffer is in megabytes, so 4 gives 4194304 bytes. Values of 2048 or more overflow Int32 and
    ''' throw.
    ''' </summary>
    Sub New(ByVal buffer As Integer)
        ' Set buffer size
        BufferSize = 1048576 * buffer
    End Sub
    Sub New()
        BufferSize = 4194304 ' Default 4MB
    End Sub
    Sub Clean()
        ' Restores the all-ones start value, needed before hashing another sequence of blocks.
        CRC32Result = -1
        DWPolynomial = &HEDB88320
    End Sub
    ''' <summary>
    ''' FirstRound True builds the lookup table, so the first call on any instance must pass True.
    ''' It does not reset CRC32Result, which is what Clean is for. FileSize is only stored.
    ''' </summary>
    Sub HashFromBytes(ByVal Bytes As Byte(), ByVal BytesRead As Int32, ByVal FileSize As Long, ByVal FirstRound As Boolean)
        Dim byTableIndex As Integer

        Try
            m_isbusy = True
            m_FileSize = FileSize
            If FirstRound = True Then
                '=======================================================================
                ' Create a lookup table to quicken the process when adding the bytes
                For i As Object = 0 To 255
                    Dim iTableEntry As Object = i
                    For j As Object = 8 To 1 Step -1
                        If Convert.ToBoolean(iTableEntry And 1) Then
                            iTableEntry = Convert.ToInt32((iTableEntry And &HFFFFFFFE) \ 2L) And &H7FFFFFFF
                            iTableEntry = iTableEntry Xor DWPolynomial
                        Else
                            iTableEntry = Convert.ToInt32((iTableEntry And &HFFFFFFFE) \ 2L) And &H7FFFFFFF
                        End If
                    Next j
                    ' Add the entry
                    CRC32Table(i) = iTableEntry
                Next i
                '=======================================================================
            End If
            ' Add bytes as crc32 bit code
            For i As Integer = 0 To BytesRead - 1
                ' And binds tighter than Xor, so this is (CRC32Result And &HFF) Xor Bytes(i).
                byTableIndex = CRC32Result And &HFF Xor Bytes(i)
                CRC32Result = (CRC32Result And &HFFFFFF00) \ 256 And &HFFFFFF
                CRC32Result = CRC32Result Xor CRC32Table(byTableIndex)
            Next i

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the final inversion and clears the busy flag, so call it only after the last block.
    ''' </summary>
    Function ToString()
        m_isbusy = False
        If Hex(Not CRC32Result).Length < 8 Then
            Dim str As String = Hex(Not CRC32Result)
            ' If length of hex crc is less than 8 characters put 0 symbols before crc32 code
            While str.Length < 8
                str = str.Insert(0, "0")
            End While
            Return str
        Else
            Return Hex$(Not CRC32Result)
        End If
    End Function
End Class
