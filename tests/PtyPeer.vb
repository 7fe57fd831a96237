''' <summary>
''' Test helper: the reader's end of a pseudo terminal that socat links at PortName. The test reads
''' what the program sent and writes the reader's replies itself.
''' </summary>
Public Class PtyPeer
    Implements IDisposable

    Public ReadOnly PortName As String = IO.Path.Combine(IO.Path.GetTempPath(), "wedge-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly socat As Process
    Private ReadOnly buffer As New Text.StringBuilder

    Public Sub New()
        Dim info As New ProcessStartInfo("socat", "pty,link=" & PortName & ",raw,echo=0 STDIO")
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        socat = Process.Start(info)
        Dim reader As New Threading.Thread(AddressOf ReadAll)
        reader.IsBackground = True
        reader.Start()
        Do Until IO.File.Exists(PortName)
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Sub ReadAll()
        Dim bytes(255) As Byte
        Dim count As Integer = socat.StandardOutput.BaseStream.Read(bytes, 0, bytes.Length)
        Do While count > 0
            SyncLock buffer
                buffer.Append(Text.Encoding.ASCII.GetString(bytes, 0, count))
            End SyncLock
            count = socat.StandardOutput.BaseStream.Read(bytes, 0, bytes.Length)
        Loop
    End Sub

    ''' <summary>Everything the program has sent so far.</summary>
    Public ReadOnly Property Received As String
        Get
            SyncLock buffer
                Return buffer.ToString()
            End SyncLock
        End Get
    End Property

    Public Sub Reply(ByVal strReply As String)
        socat.StandardInput.Write(strReply & vbCr)
        socat.StandardInput.Flush()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not socat.HasExited Then socat.Kill()
        socat.Dispose()
    End Sub

End Class
