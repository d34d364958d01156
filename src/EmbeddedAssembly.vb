Imports System.IO

Public Class EmbeddedAssembly

    Shared dic As Dictionary(Of String, System.Reflection.Assembly) = Nothing

    ''' <summary>
    ''' Loads an embedded assembly by resource name, first from memory and otherwise through a copy
    ''' in the temp folder, and keeps the result under its FullName.
    ''' </summary>
    Shared Sub Load(ByVal embeddedResource As String, ByVal fileName As String)
        If dic Is Nothing Then
            dic = New Dictionary(Of String, System.Reflection.Assembly)()
        End If

        Dim assemblyData As Byte() = Nothing
        Dim assembly As System.Reflection.Assembly = Nothing

        Dim curAsm = System.Reflection.Assembly.GetExecutingAssembly()
        Using stream As Stream = curAsm.GetManifestResourceStream(embeddedResource)
            If stream Is Nothing Then

                Throw New Exception(embeddedResource + " is not found in Embedded Resources.")
            End If

            ' VB array bounds are upper indices, so Length - 1 gives exactly Length bytes; a
            ' 4096-byte resource becomes New Byte(4095).
            assemblyData = New [Byte](CInt(stream.Length) - 1) {}
            stream.Read(assemblyData, 0, CInt(stream.Length))

            'Load the assembly from memory
            Try
                ' Any load failure is swallowed so the temp-file path below runs instead; on
                ' success the method returns before touching the disk.
                assembly = System.Reflection.Assembly.Load(assemblyData)
                dic.Add(assembly.FullName, assembly)
                Return
            Catch
            End Try
        End Using

        'Format of fileName when passing in should be assemblyname.version.dll
        Dim bCopy As Boolean = False
        Dim sTempFile As String = ""
        ' Comparing SHA-1 hex strings lets an identical temp copy be reused instead of rewritten;
        ' any mismatch overwrites the existing file.
        Using sha1 As System.Security.Cryptography.SHA1 = New System.Security.Cryptography.SHA1CryptoServiceProvider()
            Dim str As String = BitConverter.ToString(sha1.ComputeHash(assemblyData)).Replace("-", String.Empty)
            ' GetTempPath ends with a separator, so fileName is appended directly.
            sTempFile = System.IO.Path.GetTempPath() & fileName
            If System.IO.File.Exists(sTempFile) Then
                Dim filebytes As Byte() = System.IO.File.ReadAllBytes(sTempFile)
                Dim str2 As String = BitConverter.ToString(sha1.ComputeHash(filebytes)).Replace("-", String.Empty)
                If str = str2 Then
                    bCopy = True
                Else
                    ' There's a different version in TEMP directory. Get rid of it.
                    bCopy = False
                End If
            Else
                bCopy = False
            End If
        End Using
        If Not bCopy Then
            System.IO.File.WriteAllBytes(sTempFile, assemblyData)
        End If

        assembly = System.Reflection.Assembly.LoadFile(sTempFile)
        ' Add throws on a FullName already present, so each assembly can be loaded only once.
        dic.Add(assembly.FullName, assembly)

    End Sub

    ''' <summary>
    ''' Returns Nothing when nothing was loaded or the name is not a key; the lookup is an exact
    ''' match on FullName.
    ''' </summary>
    Shared Function [Get](ByVal assemblyFullName As String) As System.Reflection.Assembly
        If dic Is Nothing OrElse dic.Count = 0 Then
            Return Nothing
        End If

        If dic.ContainsKey(assemblyFullName) Then
            Return dic(assemblyFullName)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same temp-file handling as the resource overload; the assembly kept in the dictionary is the
    ''' one loaded from the temp file.
    ''' </summary>
    Shared Sub Load(ByVal embeddedResourceBytes As Byte(), ByVal fileName As String)

        If dic Is Nothing Then
            dic = New Dictionary(Of String, System.Reflection.Assembly)()
        End If

        Dim assembly As System.Reflection.Assembly = Nothing
        assembly = System.Reflection.Assembly.Load(embeddedResourceBytes)

        Dim bCopy As Boolean = False
        Dim sTempFile As String = ""
        Using sha1 As System.Security.Cryptography.SHA1 = New System.Security.Cryptography.SHA1CryptoServiceProvider()
            Dim str As String = BitConverter.ToString(sha1.ComputeHash(embeddedResourceBytes)).Replace("-", String.Empty)
            sTempFile = System.IO.Path.GetTempPath() + fileName
            If System.IO.File.Exists(sTempFile) Then
                Dim filebytes As Byte() = System.IO.File.ReadAllBytes(sTempFile)
                Dim str2 As String = BitConverter.ToString(sha1.ComputeHash(filebytes)).Replace("-", String.Empty)
                If str = str2 Then
                    bCopy = True
                Else
                    ' There's a different version in TEMP directory. Get rid of it.
                    bCopy = False
                End If
            Else
                bCopy = False
            End If
        End Using
        If Not bCopy Then
            System.IO.File.WriteAllBytes(sTempFile, embeddedResourceBytes)
        End If

        assembly = System.Reflection.Assembly.LoadFile(sTempFile)
        dic.Add(assembly.FullName, assembly)
    End Sub
End Class
