' Decides whether the running executable has changed by comparing a value computed from its
' contents with a value stored in its last 384 bytes. corruptHash hashes everything before that
' trailer with SHA-512 and writes the digest as lowercase hex. It re-encodes that text through
' getHex and compares the result with the trailer read as trimmed ASCII. It returns False only on
' an exact match, and True on a mismatch or an exception.
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Public Class SelfCheck
    ''' <summary>
    ''' Retura un hash SHA512
    ''' </summary>
    Private Function getSHA512Hash(ByVal str As String) As String
        Dim sb As New StringBuilder()
        Try
            Dim FileConts() As Byte
            Using fs As New FileStream(str, FileMode.Open, FileAccess.Read, FileShare.Read)
                If fs.Length < 1 Then Return Nothing

                ' The array covers the file minus its 384-byte trailer, so the stored value is not
                ' part of its own hash; a file of exactly 384 bytes hashes an empty array.
                ReDim FileConts(fs.Length - 384 - 1)
                fs.Read(FileConts, 0, FileConts.Length)
            End Using

            Dim Hash() As Byte = SHA512.Create.ComputeHash(FileConts)
            Dim i As Integer
            For i = 0 To Hash.Length - 1
                sb.Append(Hash(i).ToString("x2"))
            Next
            Array.Clear(Hash, 0, Hash.Length)
            Return sb.ToString
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Retorna HEX de los bytes Unicode de una cadena
    ''' </summary>
    Private Function getHex(ByVal str As String) As String
        Try
            Dim objUniEncoding As New UnicodeEncoding
            Dim sb As New StringBuilder
            For Each byt As Byte In objUniEncoding.GetBytes(str)
                ' Hex writes no leading zero, so each UTF-16 character of the digest gives its
                ' code as two digits plus a single 0 for the high byte: f becomes 660, and the
                ' 128-character digest becomes 384 characters, the trailer's size.
                sb.Append(Hex(byt))
            Next
            Return sb.ToString
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Retorna el Hex guardado en el final del archivo ejecutable
    ''' </summary>
    Private Function readSelfCheckInputValue(ByVal str As String) As String
        Try
            Dim fil As String = str
            Dim Bytes(384 - 1) As Byte
            Dim hexValue As String
            Using fs As New FileStream(fil, FileMode.Open, FileAccess.Read, FileShare.Read)
                ' Reads exactly the trailer that getSHA512Hash leaves out of the hash.
                fs.Seek(fs.Length - 384, SeekOrigin.Begin)
                fs.Read(Bytes, 0, Bytes.Length)
                hexValue = (System.Text.Encoding.ASCII.GetString(Bytes, 0, Bytes.Length)).Trim
                Array.Clear(Bytes, 0, Bytes.Length)
            End Using
            Return hexValue
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Private Function getSelfCheck(ByVal str As String) As String
        Return getHex(getSHA512Hash(str))
    End Function
    Public Function corruptHash() As Boolean
        Try
            Dim fil As String = Application.ExecutablePath
            If getSelfCheck(fil) = readSelfCheckInputValue(fil) Then
                Return False
            End If
        Catch ex As Exception
            Return True
        End Try
        Return True
    End Function
End Class
