' Test helper: a pseudo-terminal pair (socat) whose one end is ./COM1 (or the port name given) in a fresh
' folder made the current folder, so the program opens it; the test plays the device on the other end.
Public Class LoconetBus
    Implements IDisposable

    Public ReadOnly Folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "bus" & Guid.NewGuid().ToString("N"))
    Private ReadOnly socat As System.Diagnostics.Process
    Private ReadOnly device As System.IO.FileStream
    Private ReadOnly received As New System.Collections.Generic.List(Of Byte)

    Public Sub New(Optional ByVal portName As String = "COM1")
        System.IO.Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        socat = System.Diagnostics.Process.Start("socat", "pty,raw,echo=0,link=" & portName & " pty,raw,echo=0,link=dev")
        While Not (System.IO.File.Exists(portName) And System.IO.File.Exists("dev"))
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

    ''' <summary>Puts the hex bytes on the bus with their checksum added.</summary>
    Public Sub Send(ByVal hex As String)
        Dim bytes As Byte() = Array.ConvertAll((hex & " FF").Split(" "c), Function(s) Convert.ToByte(s, 16))
        For i As Integer = 0 To bytes.Length - 2
            bytes(bytes.Length - 1) = bytes(bytes.Length - 1) Xor bytes(i)
        Next
        device.Write(bytes, 0, bytes.Length)
        device.Flush()
    End Sub

    ''' <summary>Puts the text on the line as it is (ASCII), for a device that talks in text.</summary>
    Public Sub SendText(ByVal text As String)
        Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(text)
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

    Public ReadOnly Property LogFile() As String
        Get
            Return System.IO.Path.Combine(Folder, "loconet.log")
        End Get
    End Property

    ''' <summary>
    ''' Starts the main window on COM1 with logging on and alm.dat in this folder, answers its identification as a DCS100
    ''' (or the station that byte 11 of slot 127 names) behind a LocoBuffer would, and returns it connected. The port
    ''' settings are the ones named after the program's first command-line argument, as LoconetChecker_Load reads them.
    ''' </summary>
    Public Function StartMain(Optional ByVal station As String = "18") As LoconetChecker
        Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Loconet-Checker")
        Dim arg As String = Environment.GetCommandLineArgs()(1)
        key.SetValue("LocoNetComPort_" & arg, "COM1")
        key.SetValue("LocoNetBaudRate_" & arg, "57600")
        key.SetValue("LogLoconet", "True")
        key.SetValue("LogLoconet_Filename", LogFile)
        key.SetValue("StartupPath", Folder)
        Dim main As New LoconetChecker()
        main.Show()
        key.DeleteValue("LocoNetComPort_" & arg)
        key.DeleteValue("LogLoconet")
        Identify(station)
        Return main
    End Function

    ''' <summary>Answers the program's identification as a DCS100 (or the station byte 11 names) behind a LocoBuffer would.</summary>
    Public Sub Identify(Optional ByVal station As String = "18")
        ' The slot 127 request goes out with its checksum; the interface echoes it.
        Expect("BB 7F 00 3B")
        Send("BB 7F 00")
        ' Slot 127: option switches 3 thrown, 4 and 5 closed (byte 11 = 18h, the default) name a DCS100.
        Send("E7 0E 7F 00 00 00 00 07 00 00 00 " & station & " 00")
        Expect("81 7E")
        Send("81")
        Send("E5 10 50 50 01 00 15 00 00 00 00 03 00 00 00")
        Pump(1000)
    End Sub

    ''' <summary>The lines the program has logged so far.</summary>
    Public Function LogLines() As String()
        Using reader As New System.IO.StreamReader(New System.IO.FileStream(LogFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite))
            Return reader.ReadToEnd().Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    Public Shared Function Child(Of T As Form)(ByVal main As LoconetChecker) As T
        Return System.Linq.Enumerable.Single(System.Linq.Enumerable.OfType(Of T)(main.MdiChildren))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        socat.Kill()
        device.Dispose()
    End Sub
End Class
