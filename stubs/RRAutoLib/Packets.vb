' Stand-in for the LocoNet library the program imports (RRAutoLib): the packet classes, written from
' the program's callers and the public LocoNet protocol (LocoNet Personal Edition 1.0: opcodes,
' message lengths, checksum, field layouts). OPC_MULTI_SENSE (0xD0) and the security element
' message (0xE4) are outside that document; their layouts here follow the callers (see the classes).
Option Strict Off
Option Explicit On

Namespace RRAutoLib.Loconet

    ''' <summary>
    ''' One LocoNet message. The bytes live in a buffer of fixed size (128) that callers read and
    ''' write through Bytes; byte 0 is the opcode, the checksum is the last byte of the message.
    ''' The message length follows from the opcode (bits 6-5: 2, 4, 6 bytes, or the count in byte 1).
    ''' </summary>
    Public Class Packet
        Protected _bytaPacket() As Byte = New Byte(127) {}
        Private _intCount As Integer
        Friend _sctID As Guid = Guid.NewGuid()
        Friend _sctReqID As Guid = Guid.Empty
        Friend _blnEchoe As Boolean

        Public Sub New()
        End Sub

        ''' <summary>Sets the opcode and, for a variable-length message, its count.</summary>
        Protected Sub New(ByVal bytOpCode As Byte, Optional ByVal intCount As Integer = 0)
            _bytaPacket(0) = bytOpCode
            If intCount > 0 Then
                _intCount = intCount
                _bytaPacket(1) = CByte(intCount)
            End If
        End Sub

        ''' <summary>The live buffer (a Byte() of 128): writes go into the packet.</summary>
        Public ReadOnly Property Bytes() As IList(Of Byte)
            Get
                Return _bytaPacket
            End Get
        End Property

        Public ReadOnly Property OpCode() As OpCodes
            Get
                Return OpCodeOf(_bytaPacket(0))
            End Get
        End Property

        ''' <summary>Unique per instance; an echo carries the ID of the packet sent.</summary>
        Public ReadOnly Property ID() As Guid
            Get
                Return _sctID
            End Get
        End Property

        ''' <summary>On a reply, the ID of the request it answers; otherwise Guid.Empty.</summary>
        Public ReadOnly Property ReqID() As Guid
            Get
                Return _sctReqID
            End Get
        End Property

        ''' <summary>True when the received bytes are the interface's echo of a packet sent here.</summary>
        Public ReadOnly Property IsEchoe() As Boolean
            Get
                Return _blnEchoe
            End Get
        End Property

        Public Overridable ReadOnly Property Description() As String
            Get
                Select Case OpCode
                    Case OpCodes.OPC_IDLE : Return "Emergency stop all locos"
                    Case OpCodes.OPC_GPON : Return "Track power on"
                    Case OpCodes.OPC_GPOF : Return "Track power off"
                    Case OpCodes.OPC_BUSY : Return "Busy / interface status request"
                    Case OpCodes.OPC_LINK_SLOTS : Return "Link slots"
                    Case OpCodes.OPC_SW_STATE : Return "Switch state request"
                    Case OpCodes.OPC_RQ_SL_DATA : Return "Slot data request"
                    Case OpCodes.OPC_MOVE_SLOTS : Return "Move slot"
                    Case OpCodes.OPC_UNLINK_SLOTS : Return "Unlink slots"
                    Case OpCodes.OPC_SLOT_STAT1 : Return "Slot status"
                    Case OpCodes.OPC_LONG_ACK : Return "Long acknowledge"
                    Case OpCodes.OPC_INPUT_REP : Return "Sensor report"
                    Case OpCodes.OPC_SW_REP : Return "Switch input report"
                    Case OpCodes.OPC_SW_REQ : Return "Switch request"
                    Case OpCodes.OPC_LOCO_SPD : Return "Loco speed"
                    Case OpCodes.OPC_LOCO_DIRF : Return "Loco direction and F0-F4"
                    Case OpCodes.OPC_CONSIST_FUNC : Return "Consist member functions"
                    Case OpCodes.OPC_LOCO_SND : Return "Loco F5-F8"
                    Case OpCodes.OPC_MULTI_SENSE : Return "Multi sense"
                    Case OpCodes.OPC_WR_SL_DATA : Return "Write slot data"
                    Case OpCodes.OPC_SL_RD_DATA : Return "Slot data"
                    Case OpCodes.OPC_PEER_XFER : Return "Peer transfer"
                    Case OpCodes.OPC_SW_ACK : Return "Switch request with acknowledge"
                    Case OpCodes.OPC_IMM_PACKET : Return "Immediate DCC packet"
                    Case OpCodes.OPC_SE : Return "Security element"
                    Case OpCodes.OPC_LOCO_ADR : Return "Loco address request"
                    Case Else : Return "Unknown message"
                End Select
            End Get
        End Property

        Public Overridable ReadOnly Property ParmsDesc() As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>The message bytes, checksum included, as upper-case hex ("B4 50 7F 64").</summary>
        Public Function BytesToString(ByVal blnSpaces As Boolean) As String
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To Length - 1
                If i > 0 And blnSpaces Then sb.Append(" "c)
                sb.Append(_bytaPacket(i).ToString("X2"))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>A copy with its own buffer and ID.</summary>
        Public Function Clone() As Packet
            Dim p As Packet = DirectCast(MemberwiseClone(), Packet)
            p._bytaPacket = DirectCast(_bytaPacket.Clone(), Byte())
            p._sctID = Guid.NewGuid()
            Return p
        End Function

        Friend ReadOnly Property Length() As Integer
            Get
                Select Case (_bytaPacket(0) >> 5) And 3
                    Case 0 : Return 2
                    Case 1 : Return 4
                    Case 2 : Return 6
                End Select
                Dim n As Integer = _intCount
                If n = 0 Then n = _bytaPacket(1)
                If n < 2 Or n > 127 Then n = 2
                Return n
            End Get
        End Property

        ''' <summary>
        ''' Fills the count (variable-length messages) and the checksum, clears bit 7 of the data
        ''' bytes (LocoNet data bytes are 7-bit) and returns the message as sent.
        ''' </summary>
        Friend Function ToWire() As Byte()
            Dim n As Integer = Length
            If ((_bytaPacket(0) >> 5) And 3) = 3 Then _bytaPacket(1) = CByte(n)
            Dim chk As Byte = &HFF
            For i As Integer = 0 To n - 2
                If i > 0 Then _bytaPacket(i) = _bytaPacket(i) And &H7F
                chk = chk Xor _bytaPacket(i)
            Next
            _bytaPacket(n - 1) = chk
            Dim w(n - 1) As Byte
            Array.Copy(_bytaPacket, w, n)
            Return w
        End Function

        Friend Shared Function OpCodeOf(ByVal b As Byte) As OpCodes
            Select Case b
                Case &H85 : Return OpCodes.OPC_IDLE
                Case &H83 : Return OpCodes.OPC_GPON
                Case &H82 : Return OpCodes.OPC_GPOF
                Case &H81 : Return OpCodes.OPC_BUSY
                Case &HB9 : Return OpCodes.OPC_LINK_SLOTS
                Case &HBC : Return OpCodes.OPC_SW_STATE
                Case &HBB : Return OpCodes.OPC_RQ_SL_DATA
                Case &HBA : Return OpCodes.OPC_MOVE_SLOTS
                Case &HB8 : Return OpCodes.OPC_UNLINK_SLOTS
                Case &HB5 : Return OpCodes.OPC_SLOT_STAT1
                Case &HB4 : Return OpCodes.OPC_LONG_ACK
                Case &HB2 : Return OpCodes.OPC_INPUT_REP
                Case &HB1 : Return OpCodes.OPC_SW_REP
                Case &HB0 : Return OpCodes.OPC_SW_REQ
                Case &HA0 : Return OpCodes.OPC_LOCO_SPD
                Case &HA1 : Return OpCodes.OPC_LOCO_DIRF
                Case &HB6 : Return OpCodes.OPC_CONSIST_FUNC
                Case &HA2 : Return OpCodes.OPC_LOCO_SND
                Case &HD0 : Return OpCodes.OPC_MULTI_SENSE
                Case &HEF : Return OpCodes.OPC_WR_SL_DATA
                Case &HE7 : Return OpCodes.OPC_SL_RD_DATA
                Case &HE5 : Return OpCodes.OPC_PEER_XFER
                Case &HBD : Return OpCodes.OPC_SW_ACK
                Case &HED : Return OpCodes.OPC_IMM_PACKET
                Case &HE4 : Return OpCodes.OPC_SE
                Case &HBF : Return OpCodes.OPC_LOCO_ADR
                Case Else : Return OpCodes.OPC_UNKNOWN
            End Select
        End Function

        ''' <summary>Builds the packet class that fits a received message.</summary>
        Friend Shared Function FromWire(ByVal b() As Byte) As Packet
            Dim p As Packet
            Select Case b(0)
                Case &H81 : p = New PkBusy()
                Case &H82 : p = New PkSetPowerOff()
                Case &H83 : p = New PkSetPowerOn()
                Case &HA0 : p = New PkSetSlotSpeed()
                Case &HA1 : p = New PkSetSlotDirFunc()
                Case &HA2 : p = New PkSetSlotFunc5to8()
                Case &HB0, &HBD : p = New PkSetSwitch()
                Case &HB1 : p = New PkSwitchInput()
                Case &HB2 : p = New PkInput()
                Case &HB4 : p = New PkLongAck()
                Case &HB5 : p = New PkStatus()
                Case &HB8 : p = New PkSlotUnlink()
                Case &HB9 : p = New PkSlotLink()
                Case &HBA : p = New PkSlotMove()
                Case &HBB : p = New PkReqSlotData()
                Case &HBC : p = New PkGetSwitchState()
                Case &HBF : p = New PkSetLocoAdr()
                Case &HD0 : p = New PkMultiSense()
                Case &HE4 : p = New PkSecurityElem()
                Case &HE5 : p = New PkPeerXfer()
                Case &HED : p = New PkImmediate()
                Case &HE7, &HEF
                    If b(2) = 127 Then
                        p = New PkComStatOps()
                    ElseIf b(2) < 120 Then
                        p = New PkLocoSlot()
                    Else
                        p = New PkRdWrSlotData()
                    End If
                Case Else : p = New Packet()
            End Select
            Array.Copy(b, p._bytaPacket, b.Length)
            p._intCount = 0
            Return p
        End Function

        ' Helpers for the subclasses.

        ''' <summary>11-bit address: A6..A0 in byte 1, A10..A7 in the low nibble of byte 2.</summary>
        Protected Property Adr11() As Integer
            Get
                Return (_bytaPacket(1) And &H7F) Or ((_bytaPacket(2) And &HF) << 7)
            End Get
            Set(ByVal value As Integer)
                _bytaPacket(1) = CByte(value And &H7F)
                _bytaPacket(2) = CByte((_bytaPacket(2) And &HF0) Or ((value >> 7) And &HF))
            End Set
        End Property

        Protected Function Bit(ByVal i As Integer, ByVal mask As Integer) As Boolean
            Return (_bytaPacket(i) And mask) <> 0
        End Function

        Protected Sub SetBit(ByVal i As Integer, ByVal mask As Integer, ByVal blnOn As Boolean)
            If blnOn Then
                _bytaPacket(i) = CByte(_bytaPacket(i) Or mask)
            Else
                _bytaPacket(i) = CByte(_bytaPacket(i) And (Not mask And &HFF))
            End If
        End Sub

        Protected Shared Function OnOff(ByVal blnOn As Boolean) As OnOffState
            If blnOn Then Return OnOffState.On
            Return OnOffState.Off
        End Function

        ' STAT1 fields: activity D5-D4, consist D6 (up, 1) and D3 (down, 2), speed steps D2-D0.
        Protected Shared Function Stat1Activity(ByVal s As Byte) As SlotActivity
            Return CType((s >> 4) And 3, SlotActivity)
        End Function

        Protected Shared Function Stat1Consist(ByVal s As Byte) As ConsistType
            Return CType(((s >> 6) And 1) Or ((s >> 2) And 2), ConsistType)
        End Function

        Protected Shared Function Stat1Steps(ByVal s As Byte) As SpeedSteps
            Return CType(s And 7, SpeedSteps)
        End Function

        Protected Shared Function Stat1Text(ByVal s As Byte) As String
            Return "Status=" & Stat1Activity(s).ToString() & " Consist=" & Stat1Consist(s).ToString() & " Steps=" & Stat1Steps(s).ToString()
        End Function
    End Class

    ''' <summary>OPC_BUSY 0x81; sent to ask the interface for its status (it answers with OPC_PEER_XFER).</summary>
    Public Class PkBusy
        Inherits Packet
        Public Sub New()
            MyBase.New(&H81)
        End Sub
    End Class

    ''' <summary>OPC_GPOFF 0x82.</summary>
    Public Class PkSetPowerOff
        Inherits Packet
        Public Sub New()
            MyBase.New(&H82)
        End Sub
    End Class

    ''' <summary>OPC_GPON 0x83.</summary>
    Public Class PkSetPowerOn
        Inherits Packet
        Public Sub New()
            MyBase.New(&H83)
        End Sub
    End Class

    ''' <summary>OPC_SW_REQ 0xB0 (also OPC_SW_ACK 0xBD): B0 SW1 SW2, SW2 = 0,0,DIR,ON,A10..A7.</summary>
    Public Class PkSetSwitch
        Inherits Packet
        Public Sub New()
            MyBase.New(&HB0)
        End Sub

        Public Sub New(ByVal intSwitch As Integer, ByVal State As SwitchState, ByVal Key As OnOffState)
            MyBase.New(&HB0)
            Me.Switch = intSwitch
            Me.State = State
            Me.Key = Key
        End Sub

        ''' <summary>Switch number 1..2048.</summary>
        Public Property Switch() As Integer
            Get
                Return Adr11 + 1
            End Get
            Set(ByVal value As Integer)
                Adr11 = value - 1
            End Set
        End Property

        ''' <summary>DIR bit: 1 = Closed (also Output), 0 = Thrown (also Input).</summary>
        Public Property State() As SwitchState
            Get
                If Bit(2, &H20) Then Return SwitchState.Closed
                Return SwitchState.Thrown
            End Get
            Set(ByVal value As SwitchState)
                SetBit(2, &H20, value = SwitchState.Closed)
            End Set
        End Property

        ''' <summary>ON bit: set for On and ButtonPushed, clear for Off and Unknown.</summary>
        Public Property Key() As OnOffState
            Get
                Return OnOff(Bit(2, &H10))
            End Get
            Set(ByVal value As OnOffState)
                SetBit(2, &H10, value = OnOffState.On Or value = OnOffState.ButtonPushed)
            End Set
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Switch=" & Switch & " " & If(Bit(2, &H20), "Closed", "Thrown") & " Output=" & Key.ToString()
            End Get
        End Property
    End Class

    ''' <summary>OPC_SW_STATE 0xBC: BC SW1 SW2, asks for the state of a switch.</summary>
    Public Class PkGetSwitchState
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HBC)
        End Sub

        Public ReadOnly Property Switch() As Integer
            Get
                Return Adr11 + 1
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Switch=" & Switch
            End Get
        End Property
    End Class

    ''' <summary>
    ''' OPC_SW_REP 0xB1: B1 SN1 SN2. Input report: SN2 = 0,1,I,L,A10..A7; output status:
    ''' SN2 = 0,0,C,T,A10..A7.
    ''' </summary>
    Public Class PkSwitchInput
        Inherits Packet
        Public Sub New()
            MyBase.New(&HB1)
        End Sub

        Public ReadOnly Property Type() As SwitchInputType
            Get
                If Bit(2, &H40) Then Return SwitchInputType.InputState
                Return SwitchInputType.Setsw
            End Get
        End Property

        ''' <summary>Address 1..2048.</summary>
        Public ReadOnly Property Address() As Integer
            Get
                Return Adr11 + 1
            End Get
        End Property

        ''' <summary>Bit 4: L (input level) or T (thrown output).</summary>
        Public ReadOnly Property State() As OnOffState
            Get
                Return OnOff(Bit(2, &H10))
            End Get
        End Property

        ''' <summary>Board address (A10..A2) + 1.</summary>
        Public ReadOnly Property DS54Address() As Integer
            Get
                Return (Adr11 >> 2) + 1
            End Get
        End Property

        ''' <summary>Input pair (A1..A0) + 1, 1..4.</summary>
        Public ReadOnly Property DS54InputPair() As Integer
            Get
                Return (_bytaPacket(1) And 3) + 1
            End Get
        End Property

        Public ReadOnly Property DS54InputType() As DS54InputType
            Get
                If Bit(2, &H20) Then Return DS54InputType.InputPairSwitch
                Return DS54InputType.InputPairAux
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                If Type = SwitchInputType.InputState Then
                    Return "Board=" & DS54Address & " Pair=" & DS54InputPair & " " & If(Bit(2, &H20), "Switch", "Aux") & " input=" & State.ToString()
                End If
                Return "Switch=" & Address & " Closed output=" & OnOff(Bit(2, &H20)).ToString() & " Thrown output=" & State.ToString()
            End Get
        End Property
    End Class

    ''' <summary>OPC_INPUT_REP 0xB2: B2 IN1 IN2, IN2 = 0,X,I,L,A10..A7; sensor = A*2 + I + 1.</summary>
    Public Class PkInput
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HB2)
        End Sub

        Private ReadOnly Property Sensor() As Integer
            Get
                Return (Adr11 << 1) Or If(Bit(2, &H20), 1, 0)
            End Get
        End Property

        ''' <summary>Board of 16 inputs, 1-based.</summary>
        Public ReadOnly Property BDL16Address() As Integer
            Get
                Return Sensor \ 16 + 1
            End Get
        End Property

        ''' <summary>Input on the board, 1..16.</summary>
        Public ReadOnly Property BDL16Port() As Integer
            Get
                Return Sensor Mod 16 + 1
            End Get
        End Property

        Public ReadOnly Property State() As OnOffState
            Get
                Return OnOff(Bit(2, &H10))
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Sensor=" & (Sensor + 1) & " Board=" & BDL16Address & " Input=" & BDL16Port & " State=" & State.ToString()
            End Get
        End Property
    End Class

    ''' <summary>OPC_LONG_ACK 0xB4: B4 LOPC ACK1 (LOPC = request opcode without bit 7).</summary>
    Public Class PkLongAck
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HB4)
        End Sub

        Public ReadOnly Property Type() As LongAckType
            Get
                If _bytaPacket(2) = &H7F Then Return CType(8, LongAckType)
                If _bytaPacket(2) <> 0 Then Return CType(9, LongAckType)
                If _bytaPacket(1) = &H3F Then Return LongAckType.NoFreeSlotsAvailable
                Return LongAckType.Rejected
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Answer to=" & (_bytaPacket(1) Or &H80).ToString("X2") & " Ack=" & _bytaPacket(2).ToString("X2")
            End Get
        End Property
    End Class

    ''' <summary>OPC_SLOT_STAT1 0xB5: B5 SLOT STAT1.</summary>
    Public Class PkStatus
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HB5)
        End Sub

        Public ReadOnly Property Slot() As Integer
            Get
                Return _bytaPacket(1)
            End Get
        End Property

        Public ReadOnly Property Activity() As SlotActivity
            Get
                Return Stat1Activity(_bytaPacket(2))
            End Get
        End Property

        Public ReadOnly Property SpeedSteps() As SpeedSteps
            Get
                Return Stat1Steps(_bytaPacket(2))
            End Get
        End Property

        Public ReadOnly Property ConsistType() As ConsistType
            Get
                Return Stat1Consist(_bytaPacket(2))
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Slot=" & Slot & " " & Stat1Text(_bytaPacket(2))
            End Get
        End Property
    End Class

    ''' <summary>OPC_UNLINK_SLOTS 0xB8: B8 SL1 SL2, unlinks SL1 from SL2.</summary>
    Public Class PkSlotUnlink
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HB8)
        End Sub

        Public ReadOnly Property UnlinkSlot() As Integer
            Get
                Return _bytaPacket(1)
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Slot=" & UnlinkSlot & " from slot=" & _bytaPacket(2)
            End Get
        End Property
    End Class

    ''' <summary>OPC_LINK_SLOTS 0xB9: B9 SL1 SL2, links slave SL1 to master SL2.</summary>
    Public Class PkSlotLink
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HB9)
        End Sub

        Public ReadOnly Property SlaveSlot() As Integer
            Get
                Return _bytaPacket(1)
            End Get
        End Property

        Public ReadOnly Property MasterSlot() As Integer
            Get
                Return _bytaPacket(2)
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Slave=" & SlaveSlot & " Master=" & MasterSlot
            End Get
        End Property
    End Class

    ''' <summary>OPC_MOVE_SLOTS 0xBA: BA SRC DEST (SRC = DEST marks the slot in use).</summary>
    Public Class PkSlotMove
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HBA)
        End Sub

        Public Sub New(ByVal intSourceSlot As Integer, ByVal intDestSlot As Integer)
            MyBase.New(&HBA)
            _bytaPacket(1) = CByte(intSourceSlot And &H7F)
            _bytaPacket(2) = CByte(intDestSlot And &H7F)
        End Sub

        Public ReadOnly Property SourceSlot() As Integer
            Get
                Return _bytaPacket(1)
            End Get
        End Property

        Public ReadOnly Property DestSlot() As Integer
            Get
                Return _bytaPacket(2)
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "From slot=" & SourceSlot & " To slot=" & DestSlot
            End Get
        End Property
    End Class

    ''' <summary>OPC_RQ_SL_DATA 0xBB: BB SLOT 00.</summary>
    Public Class PkReqSlotData
        Inherits Packet
        Public Sub New()
            MyBase.New(&HBB)
        End Sub

        Public Sub New(ByVal intSlot As Integer)
            MyBase.New(&HBB)
            Slot = intSlot
        End Sub

        Public Property Slot() As Integer
            Get
                Return _bytaPacket(1)
            End Get
            Set(ByVal value As Integer)
                _bytaPacket(1) = CByte(value And &H7F)
            End Set
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Slot=" & Slot
            End Get
        End Property
    End Class

    ''' <summary>OPC_LOCO_ADR 0xBF: BF ADR-high ADR-low (7 bits each).</summary>
    Public Class PkSetLocoAdr
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HBF)
        End Sub

        Public Sub New(ByVal intAddress As Integer)
            MyBase.New(&HBF)
            _bytaPacket(1) = CByte((intAddress >> 7) And &H7F)
            _bytaPacket(2) = CByte(intAddress And &H7F)
        End Sub

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Address=" & (_bytaPacket(1) * 128 + _bytaPacket(2))
            End Get
        End Property
    End Class

    ''' <summary>OPC_LOCO_SPD 0xA0: A0 SLOT SPD.</summary>
    Public Class PkSetSlotSpeed
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HA0)
        End Sub

        ''' <summary>The third argument is not used (the program passes Nothing).</summary>
        Public Sub New(ByVal intSlot As Integer, ByVal intSpeed As Integer, ByVal objUnused As Object)
            MyBase.New(&HA0)
            _bytaPacket(1) = CByte(intSlot And &H7F)
            _bytaPacket(2) = CByte(intSpeed And &H7F)
        End Sub

        Public ReadOnly Property Slot() As Integer
            Get
                Return _bytaPacket(1)
            End Get
        End Property

        Public ReadOnly Property Speed() As Integer
            Get
                Return _bytaPacket(2)
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Slot=" & Slot & " Speed=" & Speed
            End Get
        End Property
    End Class

    ''' <summary>OPC_LOCO_DIRF 0xA1: A1 SLOT DIRF, DIRF = 0,0,DIR,F0,F4,F3,F2,F1.</summary>
    Public Class PkSetSlotDirFunc
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HA1)
        End Sub

        Public ReadOnly Property Slot() As Integer
            Get
                Return _bytaPacket(1)
            End Get
        End Property

        Public ReadOnly Property Direction() As LocoDirection
            Get
                Return CType((_bytaPacket(2) >> 5) And 1, LocoDirection)
            End Get
        End Property

        ''' <summary>(0) = F0, (1)..(4) = F1..F4.</summary>
        Public ReadOnly Property Functions() As OnOffState()
            Get
                Return DirfFunctions(_bytaPacket(2))
            End Get
        End Property

        Friend Shared Function DirfFunctions(ByVal d As Byte) As OnOffState()
            Return New OnOffState() {OnOff((d And &H10) <> 0), OnOff((d And 1) <> 0), OnOff((d And 2) <> 0), OnOff((d And 4) <> 0), OnOff((d And 8) <> 0)}
        End Function

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Slot=" & Slot & " Dir=" & Direction.ToString() & " F0-F4=" & FunctionText(Functions)
            End Get
        End Property

        Friend Shared Function FunctionText(ByVal f() As OnOffState) As String
            Dim s As String = ""
            For Each x As OnOffState In f
                s &= If(x = OnOffState.On, "1", "0")
            Next
            Return s
        End Function
    End Class

    ''' <summary>OPC_LOCO_SND 0xA2: A2 SLOT SND, SND = 0,0,0,0,F8,F7,F6,F5.</summary>
    Public Class PkSetSlotFunc5to8
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HA2)
        End Sub

        Public ReadOnly Property Slot() As Integer
            Get
                Return _bytaPacket(1)
            End Get
        End Property

        ''' <summary>(0)..(3) = F5..F8.</summary>
        Public ReadOnly Property Functions() As OnOffState()
            Get
                Return SndFunctions(_bytaPacket(2))
            End Get
        End Property

        Friend Shared Function SndFunctions(ByVal d As Byte) As OnOffState()
            Return New OnOffState() {OnOff((d And 1) <> 0), OnOff((d And 2) <> 0), OnOff((d And 4) <> 0), OnOff((d And 8) <> 0)}
        End Function

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Slot=" & Slot & " F5-F8=" & PkSetSlotDirFunc.FunctionText(Functions)
            End Get
        End Property
    End Class

    ''' <summary>OPC_IMM_PACKET 0xED: ED 0B 7F REPS DHI IM1..IM5.</summary>
    Public Class PkImmediate
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HED, 11)
        End Sub

        ''' <summary>(0) = REPS, (1)..(5) = IM1..IM5 with bit 7 put back from DHI.</summary>
        Public ReadOnly Property ImBytes() As Integer()
            Get
                Dim a(5) As Integer
                a(0) = _bytaPacket(3)
                For i As Integer = 1 To 5
                    a(i) = _bytaPacket(4 + i) Or (((_bytaPacket(4) >> (i - 1)) And 1) << 7)
                Next
                Return a
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Dim a() As Integer = ImBytes
                Return "DCC bytes=" & a(1).ToString("X2") & " " & a(2).ToString("X2") & " " & a(3).ToString("X2") & " " & a(4).ToString("X2") & " " & a(5).ToString("X2")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' OPC_PEER_XFER 0xE5: E5 10 SRC DSTL DSTH PXCT1 D1 D2 D3 D4 PXCT2 D5 D6 D7 D8.
    ''' </summary>
    Public Class PkPeerXfer
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HE5, 16)
        End Sub

        ''' <summary>(1)..(8) = D1..D8 with bit 7 put back from PXCT1/PXCT2; (0) is 0.</summary>
        Public ReadOnly Property Data() As Integer()
            Get
                Dim a(8) As Integer
                For i As Integer = 1 To 4
                    a(i) = _bytaPacket(5 + i) Or (((_bytaPacket(5) >> (i - 1)) And 1) << 7)
                    a(i + 4) = _bytaPacket(10 + i) Or (((_bytaPacket(10) >> (i - 1)) And 1) << 7)
                Next
                Return a
            End Get
        End Property

        Public ReadOnly Property TargetLowAdr() As Integer
            Get
                Return _bytaPacket(3)
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Dim a() As Integer = Data
                Dim s As String = "Src=" & _bytaPacket(2) & " Dst=" & _bytaPacket(3) & "/" & _bytaPacket(4) & " Data="
                For i As Integer = 1 To 8
                    s &= a(i).ToString("X2") & If(i < 8, " ", "")
                Next
                Return s
            End Get
        End Property
    End Class

    ''' <summary>
    ''' OPC_SL_RD_DATA 0xE7 / OPC_WR_SL_DATA 0xEF: op 0E SLOT STAT1 ADR SPD DIRF TRK SS2 ADR2 SND
    ''' ID1 ID2. A new instance is a write (EF 0E).
    ''' </summary>
    Public Class PkRdWrSlotData
        Inherits Packet
        Public Sub New()
            MyBase.New(&HEF, 14)
        End Sub

        Public Property Slot() As Integer
            Get
                Return _bytaPacket(2)
            End Get
            Set(ByVal value As Integer)
                _bytaPacket(2) = CByte(value And &H7F)
            End Set
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Dim s As String = "Slot=" & Slot & " Data="
                For i As Integer = 3 To 12
                    s &= _bytaPacket(i).ToString("X2") & If(i < 12, " ", "")
                Next
                Return s
            End Get
        End Property
    End Class

    ''' <summary>Slot data of a loco slot (slots 0..119).</summary>
    Public Class PkLocoSlot
        Inherits PkRdWrSlotData

        ''' <summary>Loco address: ADR2 * 128 + ADR.</summary>
        Public Property Address() As Integer
            Get
                Return _bytaPacket(9) * 128 + _bytaPacket(4)
            End Get
            Set(ByVal value As Integer)
                _bytaPacket(4) = CByte(value And &H7F)
                _bytaPacket(9) = CByte((value >> 7) And &H7F)
            End Set
        End Property

        Public Property Speed() As Integer
            Get
                Return _bytaPacket(5)
            End Get
            Set(ByVal value As Integer)
                _bytaPacket(5) = CByte(value And &H7F)
            End Set
        End Property

        Public Property Activity() As SlotActivity
            Get
                Return Stat1Activity(_bytaPacket(3))
            End Get
            Set(ByVal value As SlotActivity)
                _bytaPacket(3) = CByte((_bytaPacket(3) And &HCF) Or ((value And 3) << 4))
            End Set
        End Property

        Public Property SpeedSteps() As SpeedSteps
            Get
                Return Stat1Steps(_bytaPacket(3))
            End Get
            Set(ByVal value As SpeedSteps)
                _bytaPacket(3) = CByte((_bytaPacket(3) And &HF8) Or (value And 7))
            End Set
        End Property

        Public Property ConsistType() As ConsistType
            Get
                Return Stat1Consist(_bytaPacket(3))
            End Get
            Set(ByVal value As ConsistType)
                SetBit(3, &H40, (value And 1) <> 0)
                SetBit(3, &H8, (value And 2) <> 0)
            End Set
        End Property

        ''' <summary>DIRF bit 5.</summary>
        Public Property Direction() As LocoDirection
            Get
                Return CType((_bytaPacket(6) >> 5) And 1, LocoDirection)
            End Get
            Set(ByVal value As LocoDirection)
                SetBit(6, &H20, value = LocoDirection.Reverse)
            End Set
        End Property

        ''' <summary>Throttle ID: ID2 * 128 + ID1.</summary>
        Public Property ThrottleID() As Integer
            Get
                Return _bytaPacket(12) * 128 + _bytaPacket(11)
            End Get
            Set(ByVal value As Integer)
                _bytaPacket(11) = CByte(value And &H7F)
                _bytaPacket(12) = CByte((value >> 7) And &H7F)
            End Set
        End Property

        ''' <summary>(0) = F0, (1)..(4) = F1..F4.</summary>
        Public ReadOnly Property Functions0to4() As OnOffState()
            Get
                Return PkSetSlotDirFunc.DirfFunctions(_bytaPacket(6))
            End Get
        End Property

        ''' <summary>(0)..(3) = F5..F8.</summary>
        Public ReadOnly Property Functions5to8() As OnOffState()
            Get
                Return PkSetSlotFunc5to8.SndFunctions(_bytaPacket(10))
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Slot=" & Slot & " Address=" & Address & " Speed=" & Speed & " Dir=" & Direction.ToString() & " " & Stat1Text(_bytaPacket(3)) & _
                    " F0-F8=" & PkSetSlotDirFunc.FunctionText(Functions0to4) & PkSetSlotDirFunc.FunctionText(Functions5to8) & " Throttle=" & ThrottleID
            End Get
        End Property
    End Class

    ''' <summary>Slot 127: the command station's option switches (8 per data byte, lowest first).</summary>
    Public Class PkComStatOps
        Inherits PkRdWrSlotData
        Friend Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' OPC_MULTI_SENSE 0xD0, 6 bytes (outside LocoNet PE 1.0): D0 B1 B2 B3 B4.
    ''' Transponding (B1 bits 6-5 = 0 absent, 1 present): zone = (B1 and 1F) * 128 + B2, 16 zones
    ''' per device; loco = B4 when B3 = 7D, else B3 * 128 + B4.
    ''' Module option switch message (B1 bits 6-5 = 3): B1 bit 0 and B2 = board - 1 (8 bits),
    ''' B3 = family (0 PM, 1 BDL, 2 SE, 3 DS64). Request from the PC (B1 bit 3 clear): B1 bit 4 =
    ''' write, B4 = (OpSw - 1) \ 8 in bits 6-4, (OpSw - 1) mod 8 in bits 3-1, bit 0 = state to
    ''' write (1 closed). Module reply (B1 bit 3 set, Type 3): B4 = model.
    ''' </summary>
    Public Class PkMultiSense
        Inherits Packet
        Public Sub New()
            MyBase.New(&HD0)
        End Sub

        Public Property Type() As MultiSenseType
            Get
                Dim t As Integer = (_bytaPacket(1) >> 5) And 3
                If t = 3 Then
                    If Bit(1, &H8) Then Return CType(3, MultiSenseType)
                    Return CType(4 + (_bytaPacket(3) And 3), MultiSenseType)
                End If
                Return CType(t, MultiSenseType)
            End Get
            Set(ByVal value As MultiSenseType)
                Dim v As Integer = value
                If v >= 4 Then
                    _bytaPacket(1) = CByte((_bytaPacket(1) And &H11) Or &H60)
                    _bytaPacket(3) = CByte((v - 4) And 3)
                ElseIf v = 3 Then
                    _bytaPacket(1) = CByte((_bytaPacket(1) And &H11) Or &H68)
                Else
                    _bytaPacket(1) = CByte((_bytaPacket(1) And &H1F) Or (v << 5))
                End If
            End Set
        End Property

        Private ReadOnly Property Zone() As Integer
            Get
                Return ((_bytaPacket(1) And &H1F) << 7) Or _bytaPacket(2)
            End Get
        End Property

        ''' <summary>Transponding device (board), 1-based.</summary>
        Public ReadOnly Property TrDevAddress() As Integer
            Get
                Return Zone \ 16 + 1
            End Get
        End Property

        ''' <summary>Zone on the device, 1..16.</summary>
        Public ReadOnly Property TrBlock() As Integer
            Get
                Return Zone Mod 16 + 1
            End Get
        End Property

        Public ReadOnly Property TrDCCAddress() As Integer
            Get
                If _bytaPacket(3) = &H7D Then Return _bytaPacket(4)
                Return _bytaPacket(3) * 128 + _bytaPacket(4)
            End Get
        End Property

        ''' <summary>Board number, 1..256.</summary>
        Public Property ProgAddress() As Integer
            Get
                Return ((_bytaPacket(1) And 1) << 7 Or _bytaPacket(2)) + 1
            End Get
            Set(ByVal value As Integer)
                _bytaPacket(1) = CByte((_bytaPacket(1) And &HFE) Or (((value - 1) >> 7) And 1))
                _bytaPacket(2) = CByte((value - 1) And &H7F)
            End Set
        End Property

        ''' <summary>Option switch number, 1..64.</summary>
        Public Property ProgOpSwitch() As Integer
            Get
                Return ((_bytaPacket(4) >> 4) And 7) * 8 + ((_bytaPacket(4) >> 1) And 7) + 1
            End Get
            Set(ByVal value As Integer)
                _bytaPacket(4) = CByte((_bytaPacket(4) And 1) Or ((((value - 1) \ 8) And 7) << 4) Or (((value - 1) Mod 8) << 1))
            End Set
        End Property

        Public Property ProgWrite() As Boolean
            Get
                Return Bit(1, &H10)
            End Get
            Set(ByVal value As Boolean)
                SetBit(1, &H10, value)
            End Set
        End Property

        ''' <summary>State to write: Closed (1) or Thrown (0).</summary>
        Public Property ProgOpsState() As SwitchState
            Get
                If Bit(4, 1) Then Return SwitchState.Closed
                Return SwitchState.Thrown
            End Get
            Set(ByVal value As SwitchState)
                SetBit(4, 1, value = SwitchState.Closed)
            End Set
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Dim t As Integer = Type
                Dim fam() As String = {"PM", "BDL", "SE", "DS64"}
                Select Case t
                    Case 0, 1
                        Return "Transponder " & If(t = 1, "present", "absent") & " Device=" & TrDevAddress & " Zone=" & TrBlock & " Loco=" & TrDCCAddress
                    Case 3
                        Return "Module reply " & fam(_bytaPacket(3) And 3) & " Board=" & ProgAddress & " Model=" & _bytaPacket(4)
                    Case Is >= 4
                        Return fam(t - 4) & " Board=" & ProgAddress & " OpSw=" & ProgOpSwitch & If(ProgWrite, " Write " & If(ProgOpsState = SwitchState.Closed, "Closed", "Thrown"), " Read")
                End Select
                Return "Kind=" & t
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Security element (signal) message 0xE4 (outside LocoNet PE 1.0): E4 09 00 AH AL 00 ASPECT
    ''' REVERSE; address = AH * 128 + AL + 1; aspect 0 red, 8 amber, 16 double amber, 24 green.
    ''' </summary>
    Public Class PkSecurityElem
        Inherits Packet
        Friend Sub New()
            MyBase.New(&HE4, 9)
        End Sub

        Public ReadOnly Property Address() As Short
            Get
                Return CShort(_bytaPacket(3) * 128 + _bytaPacket(4) + 1)
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Return "Address=" & Address & " Aspect=" & _bytaPacket(6) & " Reverse=" & _bytaPacket(7)
            End Get
        End Property
    End Class

End Namespace
