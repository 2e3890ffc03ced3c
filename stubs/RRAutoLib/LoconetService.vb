' Stand-in for the LocoNet library the program imports (RRAutoLib): the serial LocoNet service,
' written from the program's callers and the public LocoNet protocol (message framing by opcode,
' length and checksum) over System.IO.Ports.SerialPort.
Option Strict Off
Option Explicit On

Imports System.IO.Ports
Imports System.Threading
Imports RRAutoLib.Framework

Namespace RRAutoLib.Loconet

    ''' <summary>
    ''' Sends packets through a writer thread (priority queue first) and reads the port on a
    ''' receiver thread. Every valid message received is raised as RxPacketOnSyncThread through
    ''' RaiseEventsSyncContext, the interface's echo of a packet sent here included (IsEchoe).
    ''' </summary>
    Public Class LoconetService

        Public Delegate Sub RxPacketHandler(ByVal objPacket As Packet)

        Public Event RxPacketOnSyncThread As RxPacketHandler

        Private Class Sent
            Public Bytes() As Byte
            Public ID As Guid
        End Class

        Private _port As SerialPort
        Private _running As Boolean
        Private _rxThread As Thread
        Private _txThread As Thread
        Private ReadOnly _lock As New Object()
        Private ReadOnly _txNormal As New Queue(Of Sent)()
        Private ReadOnly _txPriority As New Queue(Of Sent)()
        ' packets written and not yet seen back, oldest first
        Private ReadOnly _awaitEcho As New List(Of Sent)()
        ' last request sent per opcode, until a reply takes it
        Private ReadOnly _requests As New Dictionary(Of Byte, Guid)()

        Public Property ComPort() As ComPort = ComPort.COM1
        Public Property BaudRate() As BaudRate = BaudRate.LocoBuffer_57600
        Public Property RaiseEventsSyncContext() As SyncContext

        ''' <summary>Opens the port ("COM1".."COM8") and starts the threads; returns the failure, or Nothing.</summary>
        Public Function Start() As Exception
            Try
                If _running Then Return Nothing
                _port = New SerialPort(ComPort.ToString(), CInt(BaudRate), Parity.None, 8, StopBits.One)
                _port.ReadTimeout = 200
                _port.Open()
                _running = True
                _rxThread = New Thread(AddressOf RxLoop)
                _rxThread.IsBackground = True
                _rxThread.Start()
                _txThread = New Thread(AddressOf TxLoop)
                _txThread.IsBackground = True
                _txThread.Start()
                Return Nothing
            Catch ex As Exception
                _port = Nothing
                Return ex
            End Try
        End Function

        Public Sub [Stop]()
            SyncLock _lock
                _running = False
                Monitor.PulseAll(_lock)
            End SyncLock
            Try
                If _port IsNot Nothing Then _port.Close()
            Catch
            End Try
            If _rxThread IsNot Nothing Then _rxThread.Join(1000)
            If _txThread IsNot Nothing Then _txThread.Join(1000)
            _port = Nothing
        End Sub

        ''' <summary>Queues the packet; count and checksum are filled in here.</summary>
        Public Sub TxPacket(ByVal objPacket As Packet)
            Enqueue(objPacket, _txNormal)
        End Sub

        ''' <summary>Queues the packet ahead of those sent with TxPacket.</summary>
        Public Sub TxPriorityPacket(ByVal objPacket As Packet)
            Enqueue(objPacket, _txPriority)
        End Sub

        ''' <summary>A loco speed message on the priority queue (the third argument is not used).</summary>
        Public Sub TxPriorityBufferedSpeed(ByVal intSlot As Integer, ByVal intSpeed As Integer, ByVal objUnused As Object)
            TxPriorityPacket(New PkSetSlotSpeed(intSlot, intSpeed, Nothing))
        End Sub

        Private Sub Enqueue(ByVal objPacket As Packet, ByVal q As Queue(Of Sent))
            Dim s As New Sent()
            s.Bytes = objPacket.ToWire()
            s.ID = objPacket.ID
            SyncLock _lock
                q.Enqueue(s)
                Monitor.PulseAll(_lock)
            End SyncLock
        End Sub

        Private Sub TxLoop()
            Do
                Dim s As Sent
                SyncLock _lock
                    While _running And _txPriority.Count = 0 And _txNormal.Count = 0
                        Monitor.Wait(_lock)
                    End While
                    If Not _running Then Return
                    If _txPriority.Count > 0 Then s = _txPriority.Dequeue() Else s = _txNormal.Dequeue()
                    ' A packet lost on the bus is never echoed; only the latest 32 are awaited.
                    If _awaitEcho.Count >= 32 Then _awaitEcho.RemoveAt(0)
                    _awaitEcho.Add(s)
                    _requests(s.Bytes(0)) = s.ID
                End SyncLock
                Try
                    _port.Write(s.Bytes, 0, s.Bytes.Length)
                Catch
                End Try
            Loop
        End Sub

        ''' <summary>
        ''' Frames messages: a byte with bit 7 set starts one; its length comes from opcode bits
        ''' 6-5 (2, 4, 6 bytes, or the count in byte 1). A message is kept when the XOR of all its
        ''' bytes is FF; anything else is dropped.
        ''' </summary>
        Private Sub RxLoop()
            Dim buf(255) As Byte
            Dim msg As New List(Of Byte)()
            Dim need As Integer = 0
            Do While _running
                Dim n As Integer
                Try
                    n = _port.Read(buf, 0, buf.Length)
                Catch ex As TimeoutException
                    Continue Do
                Catch
                    If Not _running Then Exit Do
                    Thread.Sleep(100)
                    Continue Do
                End Try
                For i As Integer = 0 To n - 1
                    Dim b As Byte = buf(i)
                    If (b And &H80) <> 0 Then
                        msg.Clear()
                        msg.Add(b)
                        need = {2, 4, 6, 0}((b >> 5) And 3)
                        Continue For
                    End If
                    If msg.Count = 0 Then Continue For
                    msg.Add(b)
                    If need = 0 Then
                        need = b
                        If need < 3 Then
                            msg.Clear()
                            Continue For
                        End If
                    End If
                    If msg.Count = need Then
                        Dim m() As Byte = msg.ToArray()
                        msg.Clear()
                        Dim x As Byte = 0
                        For Each c As Byte In m
                            x = x Xor c
                        Next
                        If x = &HFF Then Dispatch(m)
                    End If
                Next
            Loop
        End Sub

        Private Sub Dispatch(ByVal m() As Byte)
            Dim p As Packet = Packet.FromWire(m)
            SyncLock _lock
                For i As Integer = 0 To _awaitEcho.Count - 1
                    If SameBytes(_awaitEcho(i).Bytes, m) Then
                        p._blnEchoe = True
                        p._sctID = _awaitEcho(i).ID
                        _awaitEcho.RemoveAt(i)
                        Exit For
                    End If
                Next
                If Not p._blnEchoe Then
                    ' the request a reply answers: PEER_XFER answers BUSY, SL_RD_DATA answers
                    ' RQ_SL_DATA, a LONG_ACK names its request in byte 1
                    Dim req As Byte = 0
                    Select Case m(0)
                        Case &HE5 : req = &H81
                        Case &HE7 : req = &HBB
                        Case &HB4 : req = CByte(m(1) Or &H80)
                    End Select
                    If req <> 0 AndAlso _requests.ContainsKey(req) Then
                        p._sctReqID = _requests(req)
                        _requests.Remove(req)
                    End If
                End If
            End SyncLock
            Dim ctx As SyncContext = RaiseEventsSyncContext
            If ctx Is Nothing Then
                RaiseEvent RxPacketOnSyncThread(p)
            Else
                ctx.Post(AddressOf RaiseOnSync, p)
            End If
        End Sub

        Private Sub RaiseOnSync(ByVal state As Object)
            RaiseEvent RxPacketOnSyncThread(DirectCast(state, Packet))
        End Sub

        Private Shared Function SameBytes(ByVal a() As Byte, ByVal b() As Byte) As Boolean
            If a.Length <> b.Length Then Return False
            For i As Integer = 0 To a.Length - 1
                If a(i) <> b(i) Then Return False
            Next
            Return True
        End Function

    End Class

End Namespace

Namespace RRAutoLib.Framework

    ''' <summary>Captures the SynchronizationContext of the thread that creates it (the UI thread) and posts to it.</summary>
    Public Class SyncContext
        Private ReadOnly _ctx As System.Threading.SynchronizationContext

        Public Sub New()
            _ctx = System.Threading.SynchronizationContext.Current
        End Sub

        Friend Sub Post(ByVal d As System.Threading.SendOrPostCallback, ByVal state As Object)
            If _ctx Is Nothing Then
                d(state)
            Else
                _ctx.Post(d, state)
            End If
        End Sub
    End Class

End Namespace

' Namespaces the program imports without using anything from them.
Namespace RRAutoLib.Automation
    Public NotInheritable Class NamespaceMarker
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace RRAutoLib.[Shared]
    Public NotInheritable Class NamespaceMarker
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace RRAutoLib.Loconet.Messages
    Public NotInheritable Class NamespaceMarker
        Private Sub New()
        End Sub
    End Class
End Namespace
