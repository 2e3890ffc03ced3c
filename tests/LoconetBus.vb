' Test helper: a pseudo-terminal pair (socat) whose one end is ./COM1 in a fresh folder made the
' current folder, so the program's LoconetService opens it; the test plays the device on the other end.
Public Class LoconetBus
    Implements IDisposable

    Public ReadOnly Folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "bus" & Guid.NewGuid().ToString("N"))
    Private ReadOnly socat As System.Diagnostics.Process
    Private ReadOnly device As System.IO.FileStream
    Private ReadOnly received As New System.Collections.Generic.List(Of Byte)

    Public Sub New()
        System.IO.Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        socat = System.Diagnostics.Process.Start("socat", "pty,raw,echo=0,link=COM1 pty,raw,echo=0,link=dev")
        While Not (System.IO.File.Exists("COM1") And System.IO.File.Exists("dev"))
            Threading.Thread.Sleep(20)
        End While
        device = New System.IO.FileStream("dev", System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite)
        Dim reader As New Threading.Thread(AddressOf ReadDevice)
        reader.IsBackground = True
        reader.Start()
    End Sub

    Private Sub ReadDevice()
        Dim b(255) As Byte
        Try
            Do
                Dim n As Integer = device.Read(b, 0, b.Length)
                If n <= 0 Then Exit Do
                SyncLock received
                    For i As Integer = 0 To n - 1
                        received.Add(b(i))
                    Next
                End SyncLock
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Pumps the UI until what the program sent so far contains the hex text, or fails after 5 s.</summary>
    Public Sub Expect(ByVal hex As String)
        Dim until As DateTime = DateTime.Now.AddSeconds(5)
        Do
            Application.DoEvents()
            SyncLock received
                If BitConverter.ToString(received.ToArray()).Replace("-", " ").Contains(hex) Then
                    received.Clear()
                    Return
                End If
            End SyncLock
            Threading.Thread.Sleep(10)
        Loop While DateTime.Now < until
        Assert.True(False, "not sent: " & hex & " (sent: " & BitConverter.ToString(received.ToArray()) & ")")
    End Sub

    ''' <summary>Puts the hex bytes on the bus as they are (checksum included).</summary>
    Public Sub Send(ByVal hex As String)
        Dim bytes As Byte() = Array.ConvertAll(hex.Split(" "c), Function(s) Convert.ToByte(s, 16))
        device.Write(bytes, 0, bytes.Length)
        device.Flush()
    End Sub

    Public Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        socat.Kill()
        device.Dispose()
    End Sub
End Class
