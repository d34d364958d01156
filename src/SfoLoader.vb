' Reads an SFO parameter file into a list of Param entries that can then be looked up by name or
' dumped as text. A 20-byte header is checked and gives a name-table offset, a data-table offset
' and an entry count. Each entry's 16-byte index record is read by Param.Load, its name is taken
' as NUL-terminated UTF-8 from the name table, and its value is read from the data table by type.
' Both Loadsfo overloads append to paramList without clearing it, so a second load adds duplicates
' that GetParam never reaches.
Imports System.IO
Imports System.Text

Public Class SfoLoader

    Public paramList As New List(Of Param)

    Public Sub New()
    End Sub

    Public Sub Loadsfo(sfoStream As Stream)
        Using reader As BinaryReader = New BinaryReader(sfoStream)
            ' OrElse reads the second word only when the first matches; either mismatch throws,
            ' and because the reader is in a Using block the caller's stream is closed as well.
            If reader.ReadUInt32() <> 1179865088UL OrElse reader.ReadUInt32() <> 257UL Then
                Throw New Exception("Not a SFO file!")
            End If
            Dim [string] As UInteger = reader.ReadUInt32()
            Dim data As UInteger = reader.ReadUInt32()
            Dim length As UInteger = reader.ReadUInt32()
            ' length is UInteger, so length - 1 widens to Long; an entry count of zero gives -1
            ' and the loop reads nothing.
            For i As Integer = 0 To length - 1
                Dim sfoParam As New Param()
                Dim length2 As Long
                ' Index records follow the five header words at 16 bytes each, matching what
                ' Param.Load reads; entry 2, for example, starts at 20 + 32 = 52.
                reader.BaseStream.Seek(20 + (i * 16), SeekOrigin.Begin)
                sfoParam.Load(reader)
                reader.BaseStream.Seek([string] + sfoParam.nameOffset, SeekOrigin.Begin)
                ' Scans to the NUL after the name to measure it: with [string] = 100, nameOffset =
                ' 8 and TITLE at 108, the NUL is at 113, the position ends at 114, and length2 =
                ' 114 - 100 - 8 - 1 = 5.
                While (reader.ReadByte() <> 0)

                End While
                length2 = (reader.BaseStream.Position - [string] - sfoParam.nameOffset - 1)
                reader.BaseStream.Seek([string] + sfoParam.nameOffset, SeekOrigin.Begin)
                sfoParam.name = Encoding.UTF8.GetString(reader.ReadBytes(CInt(length2)))
                reader.BaseStream.Seek(data + sfoParam.dataOffset, SeekOrigin.Begin)

                ' Only the last entry records padding, which is the gap from the start of its name
                ' to the data table less the name's character count, so the terminating NUL is
                ' counted in it.
                If i + 1 = length Then
                    sfoParam.padding = data - ([string] + sfoParam.nameOffset + sfoParam.name.Length)
                End If

                If sfoParam.dataType = CType(Param.Type.UInt32, UInteger) Then
                    sfoParam.data = reader.ReadUInt32().ToString
                ElseIf sfoParam.dataType = CType(Param.Type.String, UInteger) Then
                    ' Strings with a capacity of 128 keep all dataLength bytes; others drop the
                    ' last byte, where a terminating NUL would sit.
                    If (sfoParam.dataCapacity = CType(128, UInteger)) Then
                        sfoParam.data = Encoding.UTF8.GetString(reader.ReadBytes(CInt(sfoParam.dataLength)))
                    Else
                        sfoParam.data = Encoding.UTF8.GetString(reader.ReadBytes(CInt(sfoParam.dataLength) - 1))
                    End If
                Else
                    ' Any other type is kept as uppercase hex text.
                    sfoParam.data = BytesToHex(reader.ReadBytes(CInt(sfoParam.dataLength)))
                End If
                paramList.Add(sfoParam)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Parses a path the same way, but a missing file does nothing, and any error is shown in a
    ''' message box instead of being thrown; entries parsed before the error stay in paramList.
    ''' </summary>
    Public Sub Loadsfo(sfoFile As String)
        Try
            If File.Exists(sfoFile) Then
                Using reader As BinaryReader = New BinaryReader(File.OpenRead(sfoFile))
                    If reader.ReadUInt32() <> 1179865088UL OrElse reader.ReadUInt32() <> 257UL Then
                        Throw New Exception("Not a SFO file!")
                    End If
                    Dim [string] As UInteger = reader.ReadUInt32()
                    Dim data As UInteger = reader.ReadUInt32()
                    Dim length As UInteger = reader.ReadUInt32()
                    For i As Integer = 0 To length - 1
                        Dim sfoParam As Param = New Param()
                        Dim length2 As Long
                        reader.BaseStream.Seek(20 + (i * 16), SeekOrigin.Begin)
                        sfoParam.Load(reader)
                        reader.BaseStream.Seek([string] + sfoParam.nameOffset, SeekOrigin.Begin)
                        While (reader.ReadByte() <> 0)

                        End While
                        length2 = (reader.BaseStream.Position - [string] - sfoParam.nameOffset - 1)
                        reader.BaseStream.Seek([string] + sfoParam.nameOffset, SeekOrigin.Begin)
                        sfoParam.name = Encoding.UTF8.GetString(reader.ReadBytes(CInt(length2)))
                        reader.BaseStream.Seek(data + sfoParam.dataOffset, SeekOrigin.Begin)

                        If i + 1 = length Then
                            sfoParam.padding = data - ([string] + sfoParam.nameOffset + sfoParam.name.Length)
                        End If

                        If sfoParam.dataType = CType(Param.Type.UInt32, UInteger) Then
                            sfoParam.data = reader.ReadUInt32().ToString
                        ElseIf sfoParam.dataType = CType(Param.Type.String, UInteger) Then
                            If (sfoParam.dataCapacity = CType(128, UInteger)) Then
                                sfoParam.data = Encoding.UTF8.GetString(reader.ReadBytes(CInt(sfoParam.dataLength)))
                            Else
                                sfoParam.data = Encoding.UTF8.GetString(reader.ReadBytes(CInt(sfoParam.dataLength) - 1))
                            End If
                        Else
                            sfoParam.data = BytesToHex(reader.ReadBytes(CInt(sfoParam.dataLength)))
                        End If
                        paramList.Add(sfoParam)
                    Next
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function BytesToHex(bytes_Input As Byte()) As String
        Dim stringBuilder As New StringBuilder(bytes_Input.Length * 2)

        For Each item As Byte In bytes_Input
            ' Hex gives uppercase digits without padding, so byte 10 becomes A and is written as
            ' 0A.
            If Hex(item).Length = 1 Then
                stringBuilder.Append("0" & Hex(item))
            Else
                stringBuilder.Append("" & Hex(item))
            End If
        Next
        Return stringBuilder.ToString()
    End Function

    ''' <summary>
    ''' Names are compared case-insensitively and the first match wins; with no match a new Param
    ''' whose name and data are Nothing is returned, never Nothing itself.
    ''' </summary>
    Public Function GetParam(name As String) As Param
        For Each Param As Param In paramList
            If Param.name.ToUpper = name.ToUpper Then
                Return Param
            End If
        Next
        Return New Param()
    End Function

    Public Function ContainsParam(name As String) As Boolean
        Try
            ' For a missing name data is Nothing and the late-bound Trim throws, which the Catch
            ' turns into False; a found entry counts only when its value is not blank.
            Dim data = GetParam(name).data
            If data.Trim <> "" Then
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    Public Overrides Function ToString() As String
        Dim stringBuilder As New StringBuilder()
        For Each Param As Param In paramList
            stringBuilder.Append(FormatSeparators(Param.name)).Append(" : ").Append(Param.data).AppendLine()
        Next
        Return stringBuilder.ToString()
    End Function

    Private Function FormatSeparators(str As String) As String
        Dim builder As New StringBuilder
        builder.Append(str)
        ' Pads names to 16 characters so the colons line up; longer names are left unchanged.
        While builder.ToString.Length() < 16
            builder.Append(" ")
        End While
        Return builder.ToString
    End Function

    Private Function ConvertToAscii(str As String)
        ' The encoder's replacement text is empty, so characters with no ASCII form are dropped
        ' rather than replaced.
        Return Encoding.ASCII.GetString(System.Text.Encoding.Convert(Encoding.UTF8, Encoding.GetEncoding(Encoding.ASCII.EncodingName, New EncoderReplacementFallback(String.Empty), New DecoderExceptionFallback()), Encoding.UTF8.GetBytes(str)))
    End Function

    ''' <summary>
    ''' Fields are declared in the order Load reads them, the layout of one 16-byte index record.
    ''' </summary>
    Public Class Param

        Public nameOffset As UInt16 = 0
        Public nameType As Byte = 4
        Public dataType As Byte
        Public dataLength As UInt32 = 0
        Public dataCapacity As UInt32
        Public dataOffset As UInt32
        Public name As String
        Public data As Object
        ''' <summary>
        ''' Set only for the last entry of a load and zero for the others.
        ''' </summary>
        Public padding As Integer


        Public Enum Type
            [String] = &H2
            [UInt32] = &H4
        End Enum

        Public Sub Load(br As BinaryReader)
            nameOffset = br.ReadUInt16()
            nameType = br.ReadByte()
            dataType = br.ReadByte()
            dataLength = br.ReadUInt32()
            dataCapacity = br.ReadUInt32()
            dataOffset = br.ReadUInt32()
        End Sub
    End Class

End Class
