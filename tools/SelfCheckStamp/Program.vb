Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Stamps the built exe the way SelfCheck reads it: the last 384 bytes are the hex (as SelfCheck's
''' getHex gives it) of the UTF-16 bytes of the SHA-512 hex of everything before them. A file that
''' already carries its own stamp is left as it is.
''' </summary>
Module Program
    Private Function Trailer(data As Byte(), length As Integer) As Byte()
        Dim hash As String = String.Concat(SHA512.Create().ComputeHash(data, 0, length).Select(Function(b) b.ToString("x2")))
        Return Encoding.ASCII.GetBytes(String.Concat(Encoding.Unicode.GetBytes(hash).Select(Function(b) b.ToString("X"))))
    End Function

    Sub Main(args As String())
        Dim data As Byte() = File.ReadAllBytes(args(0))
        If data.Length > 384 AndAlso Trailer(data, data.Length - 384).SequenceEqual(data.Skip(data.Length - 384)) Then Return
        Using fs As New FileStream(args(0), FileMode.Append)
            Dim stamp As Byte() = Trailer(data, data.Length)
            fs.Write(stamp, 0, stamp.Length)
        End Using
    End Sub
End Module
