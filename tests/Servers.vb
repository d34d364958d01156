''' <summary>
''' Starts a local stand-in server (Python's http.server or pyftpdlib) on a free port of 127.0.0.1.
''' </summary>
Public Class LocalServer
    Implements IDisposable

    ''' <summary>
    ''' The shell execs python3, so this process becomes the server itself and the Kill in Dispose
    ''' stops it.
    ''' </summary>
    Private ReadOnly process As Process
    Public ReadOnly Port As Integer

    ''' <summary>
    ''' Takes a free port from the system, releases it, and passes it to the server through the PORT
    ''' token.
    ''' </summary>
    Public Sub New(arguments As String)
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        process = Process.Start(New ProcessStartInfo("/bin/sh", "-c ""exec /usr/bin/python3 " & arguments.Replace("PORT", Port.ToString) & " > /dev/null 2>&1""") With {.UseShellExecute = False})
        Dim watch = Stopwatch.StartNew()
        ' Retries the connection every 100 ms. After 15 seconds the filter stops matching and the
        ' connection error leaves the constructor.
        Do
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", Port)
                    Exit Do
                End Using
            Catch When watch.Elapsed.TotalSeconds < 15
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        process.Kill()
        process.WaitForExit()
    End Sub
End Class
