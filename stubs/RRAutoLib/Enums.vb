' Stand-in for the LocoNet library the program imports (RRAutoLib): the enumerations, written from
' the program's callers and the public LocoNet protocol (LocoNet Personal Edition 1.0).
' Where the program uses several names for one thing, they are aliases of one value. Enum.ToString
' of an aliased value returns one of its names (Mono: a binary search over the values sorted by
' value, equal values in declaration order); the order inside each group is chosen so that it
' returns the name given in brackets in the group's comment.
Option Strict Off
Option Explicit On

Namespace RRAutoLib.Loconet

    ''' <summary>
    ''' Message kind of a packet. Every value a packet reports lies in 0..29 (the program indexes
    ''' Boolean(29) filter arrays with it); LONG_ACK is 14. Names from 30 on belong to no LocoNet
    ''' message and are never reported.
    ''' </summary>
    Public Enum OpCodes
        OPC_UNKNOWN = 0         ' any opcode not listed here
        OPC_IDLE = 1            ' 0x85
        OPC_GPON = 2            ' 0x83
        OPC_GPOF = 3            ' 0x82
        OPC_BUSY = 4            ' 0x81
        ' 0xB9 (OPC_LINK_SLOTS)
        OPC_LINK_SLOTS = 5
        LINK_SLOTS = 5
        OpcSlotStatus2 = 6      ' no message
        ' 0xBC (OPC_SW_STATE)
        OPC_SW_STATE = 7
        OpcGetSwitchState = 7
        OpcSwState = 7
        ' 0xBB (OPC_RQ_SL_DATA)
        OpcRqSlotData = 8
        OPC_RQ_SL_DATA = 8
        REQ_SLOT_DATA = 8
        ' 0xBA (OPC_MOVE_SLOTS)
        OPC_MOVE_SLOTS = 9
        MOVE_SLOTS = 9
        OPC_SL_CANCEL = 10      ' no message
        OPC_PANEL_QUERY = 11    ' no message
        ' 0xB8 (OPC_UNLINK_SLOTS)
        UNLINK_SLOTS = 12
        OPC_UNLINK_SLOTS = 12
        ' 0xB5 (OPC_SLOT_STAT1)
        OpcSlotStatus1 = 13
        OPC_SLOT_STAT1 = 13
        SLOT_STAT1 = 13
        ' 0xB4 (OPC_LONG_ACK)
        LONG_ACK = 14
        OPC_LACK = 14
        OpcLongAck = 14
        OPC_LONG_ACK = 14
        ' 0xB2 (OPC_INPUT_REP)
        OpcInput = 15
        OPC_INPUT_REP = 15
        OpcInputReport = 15
        ' 0xB1 (OPC_SW_REP)
        OpcSwitchInput = 16
        OPC_SW_REP = 16
        OpcSwRep = 16
        OpcOutputReport = 16
        ' 0xB0 (OPC_SW_REQ)
        OPC_SW_REQ = 17
        OpcSetSwitch = 17
        ' 0xA0 (OPC_LOCO_SPD)
        OPC_LOCO_SPD = 18
        LOCO_SPD = 18
        ' 0xA1 (OPC_LOCO_DIRF)
        OPC_LOCO_DIRF = 19
        LOCO_DIRF = 19
        ' 0xB6 (OPC_CONSIST_FUNC)
        OPC_CONSIST_FUNC = 20
        OpcConsistFunc = 20
        CONSIST_FUNC = 20
        ' 0xA2 (OPC_LOCO_SND)
        OPC_LOCO_SND = 21
        LOCO_SND = 21
        ' 0xD0 (OPC_MULTI_SENSE)
        OPC_MULTI_SENSE = 22
        OpcMultiSense = 22
        ' 0xEF (OPC_WR_SL_DATA)
        OPC_WR_SL_DATA = 23
        OpcWrSlotData = 23
        WR_SLOT_DATA = 23
        ' 0xE7 (OPC_SL_RD_DATA)
        OPC_SL_RD_DATA = 24
        OpcRdWrSlotData = 24
        SLOT_DATA = 24
        ' 0xE5 (OPC_PEER_XFER)
        OPC_PEER_XFER = 25
        OpcPeerXfer = 25
        ' 0xBD (OPC_SW_ACK)
        OPC_SW_ACK = 26
        OpcSwAck = 26
        ' 0xED (OPC_IMM_PACKET)
        OPC_IMM_PACKET = 27
        LOCO_IMM_PACKET = 27
        ' 0xE4 (OPC_SE)
        OPC_SE = 28
        OpcSecurityElem = 28
        ' 0xBF (OPC_LOCO_ADR)
        OPC_LOCO_ADR = 29
        OpcLocoAdr = 29
        ' names of no LocoNet message
        OPC_Trace = 30
        OPC_BELDEMEX = 31
        PM42 = 32
        CF_verify_Packet = 33
        coll_loco = 34
        com_err = 35
        chk_err = 36
        ack_mine_ch1 = 37
        msg_val_err = 38
        hdl_err = 39
        comm_err_from_loconet = 40
    End Enum

    ''' <summary>Off = 0 (a cleared bit). ButtonPushed sends the output-on bit, Unknown does not.</summary>
    Public Enum OnOffState
        Off = 0
        [On] = 1
        Unknown = 2
        ButtonPushed = 3
    End Enum

    ''' <summary>The direction bit of a switch: 1 = closed, 0 = thrown. Output/Input are the two interrogate forms.</summary>
    Public Enum SwitchState
        ' 0 (Thrown)
        SwThrown = 0
        SwitchStateThrown = 0
        Input = 0
        Thrown = 0
        ' 1 (Closed)
        SwClosed = 1
        Closed = 1
        SwitchStateCLOSED = 1
        Output = 1
    End Enum

    ''' <summary>Slot activity, STAT1 bits D5-D4.</summary>
    Public Enum SlotActivity
        ' 0 (Free)
        SlotPurge = 0
        Free = 0
        ' 1 (CommonConsisted)
        common = 1
        CommonConsisted = 1
        AddressNibbleOnly = 1
        ' 2 (idle)
        idle = 2
        ' 3 (InUse)
        InUse = 3
        in_use = 3
    End Enum

    ''' <summary>Consist state, STAT1 D6 (SL_CONUP, value 1) and D3 (SL_CONDN, value 2).</summary>
    Public Enum ConsistType
        ' 0 (NoConsist)
        NoConsist = 0
        None = 0
        ' 1 (Sub_Consist): linked up to a top slot
        Sub_Consist = 1
        Slave = 1
        [Sub] = 1
        ' 2 (Top_consist): linked down
        Top_consist = 2
        CS = 2
        top = 2
        ' 3 (Mid_Consist): linked both ways
        Mid_Consist = 3
        mid = 3
        Advanced = 4
    End Enum

    ''' <summary>Decoder type, STAT1 bits D2-D0.</summary>
    Public Enum SpeedSteps
        [Default] = 0
        Steps28Trinary = 1
        Steps14 = 2
        Steps128 = 3
        Steps28Advanced = 4
        Steps128Advanced = 7
    End Enum

    ''' <summary>DIRF bit D5.</summary>
    Public Enum LocoDirection
        Forward = 0
        Reverse = 1
    End Enum

    ''' <summary>
    ''' Kind of a long acknowledge. ACK1 = 0x7F gives 8, any other non-zero ACK1 gives 9, ACK1 = 0
    ''' gives NoFreeSlotsAvailable when it answers OPC_LOCO_ADR and Rejected otherwise.
    ''' </summary>
    Public Enum LongAckType
        NoFreeSlotsAvailable = 0
        Rejected = 1
        ' 8: ACK1 = 0x7F
        Accepted_Command_Implemented_Reply = 8
        ShortPacketAccepted = 8
        AckedWriteSlotData = 8
        LongAck_0x6F = 8
        LongAck_0x00 = 8
        ' 9: any other non-zero ACK1
        Accepted_Command_Implemented_Blind = 9
        ShortPacketBusy = 9
        Write_Slot_Data = 9
        ShortAck_0x6F = 9
        ShortAck_0x00 = 9
    End Enum

    ''' <summary>
    ''' OPC_MULTI_SENSE kind: byte 1 bits 6-5 (0 absent, 1 present, 3 device reply). A request to
    ''' read or write a module option switch carries the module family (value - 4 in byte 3).
    ''' </summary>
    Public Enum MultiSenseType
        ' 0 (TurnoutMachine): transponder absent
        MsTranspondingAlt = 0
        TurnoutMachine = 0
        ' 1 (TransponderMachine): transponder present
        MsTransponding = 1
        TransponderEntry = 1
        TransponderMachine = 1
        ' module option switch requests, family 0 PM, 1 BDL, 2 SE, 3 DS64
        PM42 = 4
        OPSW_Response = 5
        IRPSM = 6
        CVOPS_DS64 = 7
    End Enum

    ''' <summary>OPC_SW_REP byte 2 bit 6: 1 input report, 0 output status.</summary>
    Public Enum SwitchInputType
        Setsw = 0
        InputState = 1
    End Enum

    ''' <summary>OPC_SW_REP input report, I bit: 0 aux input, 1 switch input.</summary>
    Public Enum DS54InputType
        InputPairAux = 0
        InputPairSwitch = 1
    End Enum

    Public Enum ComPort
        COM1 = 1
        COM2 = 2
        COM3 = 3
        COM4 = 4
        COM5 = 5
        COM6 = 6
        COM7 = 7
        COM8 = 8
    End Enum

    ''' <summary>Values are the bit rates.</summary>
    Public Enum BaudRate
        MS100_16457 = 16457
        LocoBuffer_19200 = 19200
        LocoBuffer_57600 = 57600
    End Enum

End Namespace
