' Stand-in for a serial LocoNet interface and the LocoNet bus behind it (a command station and
' BDL16x, PM4x, SE8C, DS64 and DS54 modules), for trying the program without hardware. Written from
' the program's callers and the public LocoNet protocol (LocoNet Personal Edition); it is not any
' product's firmware. It opens one end of a pty pair whose other end is the program's COM port.
Option Strict Off
Option Explicit On
Imports System.Globalization
Imports System.IO
Imports System.Threading

''' <summary>
''' Simulates, over one pty, a serial bus interface and the command station and modules behind it.
''' Main reads the options, then reads raw bytes and frames them by the opcode's length code,
''' handing each complete frame to Received under the lock lk. Lines typed on stdin or read from the
''' script go through Typed, which adds the checksum, puts them on the wire and passes them to
''' Received as heard, so they are not echoed. Received checks the XOR checksum, echoes, and hands
''' each opcode to the slot, switch and option-switch handlers. Those handlers change the shared
''' slots array and boards list and reply through Send, which appends the checksum, and Put, which
''' writes and logs.
''' </summary>
Module LoconetDevice

    ' One module on the bus. Fam: 0 PM4x, 1 BDL16x, 2 SE8C, 3 DS64 (the family codes of the
    ' autodetect reply), 9 DS54 (inputs only).
    Class Board
        Public Fam, Adr, Model As Integer
        Public Ops(64) As Boolean           ' OpSw 1..64, True = closed
        Public Idx(255, 32) As Boolean      ' DS64: OpSw 33..64 (j = OpSw - 32) of each index
        Public Ports(16) As Boolean         ' input states (BDL16 ports 1..16, DS54/DS64 inputs 1..8)
    End Class

    Dim outS As FileStream
    ReadOnly lk As New Object
    ' Bytes 3..12 of each slot's SL_RD_DATA: 0 STAT1, 1 ADR, 2 SPD, 3 DIRF, 4 TRK (kept in trk),
    ' 5 SS2, 6 ADR2, 7 SND, 8 ID1, 9 ID2. Slot 127 holds the command station's option switches.
    ReadOnly slots(127, 9) As Integer
    Dim trk As Integer = 7
    Dim slotOpt, dispatchSlot, badFrames As Integer
    Dim lbVer As Integer = &H15, lbHw As Integer = 3, lbOn As Boolean = True
    ReadOnly boards As New List(Of Board)
    ReadOnly fb As New HashSet(Of Integer)
    Dim fbAll As Boolean
    ReadOnly FamName() As String = {"PM4x", "BDL16x", "SE8C", "DS64", "", "", "", "", "", "DS54"}

    Sub Main(args() As String)
        Dim path As String = Nothing, script As String = Nothing, model As String = "DCS100"
        Try
            Dim i As Integer = 0
            While i < args.Length
                Dim v As String = If(i + 1 < args.Length, args(i + 1), "")
                Select Case args(i).ToLower()
                    Case "--help", "-h", "-?", "/?" : Usage() : Return
                    Case "--cs" : model = v : i += 1
                    Case "--slots" : slotOpt = CInt(v) : i += 1
                    Case "--lb"
                        Dim d As String = v.Replace(".", "")
                        lbVer = Convert.ToInt32(d.Substring(0, 2), 16) : lbHw = Convert.ToInt32(d.Substring(2), 16) : i += 1
                    Case "--nolb" : lbOn = False
                    Case "--bdl" : AddBoards(1, v) : i += 1
                    Case "--pm" : AddBoards(0, v) : i += 1
                    Case "--se" : AddBoards(2, v) : i += 1
                    Case "--ds64" : AddBoards(3, v) : i += 1
                    Case "--ds54" : AddBoards(9, v) : i += 1
                    Case "--fb"
                        If v.ToLower() = "all" Then fbAll = True Else fb.UnionWith(Numbers(v))
                        i += 1
                    Case "--script" : script = v : i += 1
                    Case Else
                        If args(i).StartsWith("-") Then Throw New ArgumentException("unknown option " & args(i))
                        path = args(i)
                End Select
                i += 1
            End While
            Dim bits() As Integer = {&H18, &H8, &H0, &H14, &HC}
            Dim mi As Integer = Array.IndexOf({"dcs100", "dcs50", "db150", "dcs200", "locops"}, model.ToLower())
            If mi < 0 Then Throw New ArgumentException("unknown command station " & model)
            slots(127, 8) = bits(mi)
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message) : Usage() : Environment.ExitCode = 2 : Return
        End Try
        If path Is Nothing Then Usage() : Environment.ExitCode = 2 : Return
        For s As Integer = 1 To 119 : slots(s, 0) = 3 : Next   ' free, 128 speed steps

        Dim inS As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        outS = New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Console.WriteLine("LocoNet device on " & path & ": station " & model & " (" & NSlots() & " slots), interface " &
                          If(lbOn, "LocoBuffer " & Hex(lbVer)(0) & "." & Hex(lbVer).Substring(1) & Hex(lbHw), "silent (MS100-like)") &
                          ", switch feedback " & If(fbAll, "all", If(fb.Count = 0, "none", String.Join(",", fb))))
        For Each b As Board In boards
            Console.WriteLine("  module " & FamName(b.Fam) & " " & b.Adr & " model " & b.Model)
        Next
        Console.WriteLine("Type hex bytes without checksum to put a message on the bus, or 'sleep ms'.")

        Dim tin As New Thread(Sub()
                                  Dim l As String = Console.ReadLine()
                                  While l IsNot Nothing
                                      Typed(l, "typed") : l = Console.ReadLine()
                                  End While
                              End Sub)
        tin.IsBackground = True : tin.Start()
        If script IsNot Nothing Then
            Dim ts As New Thread(Sub()
                                     For Each l As String In File.ReadAllLines(script) : Typed(l, "script") : Next
                                 End Sub)
            ts.IsBackground = True : ts.Start()
        End If

        ' Framing: a byte with bit 7 set starts a message; opcode bits 6-5 give the length
        ' (2, 4, 6 bytes, or the count in byte 1).
        Dim rb(255) As Byte, pk(127) As Byte, n As Integer = 0, need As Integer = 0
        Do
            Dim got As Integer = inS.Read(rb, 0, rb.Length)
            If got <= 0 Then Thread.Sleep(50) : Continue Do
            For k As Integer = 0 To got - 1
                Dim c As Integer = rb(k)
                If c >= &H80 Then
                    If n > 0 Then Dropped(pk, n, "frame cut short by a new opcode")
                    pk(0) = CByte(c) : n = 1 : need = {2, 4, 6, 0}((c >> 5) And 3)
                ElseIf n = 0 Then
                    Dropped({rb(k)}, 1, "stray byte")
                Else
                    pk(n) = CByte(c) : n += 1
                    If n = 2 And need = 0 Then
                        need = c
                        If need < 3 Then Dropped(pk, n, "bad count byte") : n = 0
                    End If
                End If
                If n > 0 And n = need Then
                    Dim p(n - 1) As Byte
                    Array.Copy(pk, p, n) : n = 0
                    SyncLock lk
                        Received(p)
                    End SyncLock
                End If
            Next
        Loop
    End Sub

    Sub Usage()
        Console.WriteLine("LoconetDevice - stand-in serial LocoNet interface with a command station and modules behind it" & vbLf &
            "usage: mono LoconetDevice.exe <pty path> [options]" & vbLf &
            "  --cs DCS100|DCS50|DB150|DCS200|LocoPS  command station named by slot 127 (default DCS100)" & vbLf &
            "  --slots N        loco slots 1..N (default by model: DCS100/DCS200 23, or 119 with OpSw 44 closed;" & vbLf &
            "                   DCS50 12, DB150 22, LocoPS 16); slots 120..127 always" & vbLf &
            "  --lb X.YZ        LocoBuffer version answered to OPC_BUSY (default 1.53); --nolb: no answer" & vbLf &
            "  --bdl LIST       BDL16x boards (n[:162|:168]), --pm LIST PM4x (n[:4|:42]), --se LIST SE8C," & vbLf &
            "  --ds64 LIST      DS64, --ds54 LIST DS54; LIST like 1,2,5-7" & vbLf &
            "  --fb LIST|all    switches that report feedback (SW_REP) on SW_REQ" & vbLf &
            "  --script FILE    lines to put on the bus at start (as typed lines)" & vbLf &
            "stdin/script lines: hex bytes without checksum (count byte of long messages is set), 'sleep ms', # comment;" & vbLf &
            "the command station acts on them as on any throttle's message.")
    End Sub

    Function Numbers(v As String) As List(Of Integer)
        Dim r As New List(Of Integer)
        For Each part As String In v.Split(","c)
            Dim ab() As String = part.Split("-"c)
            For x As Integer = CInt(ab(0)) To CInt(ab(ab.Length - 1)) : r.Add(x) : Next
        Next
        Return r
    End Function

    Sub AddBoards(fam As Integer, v As String)
        For Each part As String In v.Split(","c)
            Dim am() As String = part.Split(":"c)
            Dim m As Integer = {0, 17, 18, &H10, 0, 0, 0, 0, 0, 0}(fam)
            If am.Length > 1 Then m = If(am(1) = "162", 16, If(am(1) = "168", 17, If(am(1) = "4", 1, If(am(1) = "42", 0, CInt(am(1))))))
            For Each a As Integer In Numbers(am(0))
                Dim b As New Board With {.Fam = fam, .Adr = a, .Model = m}
                For ix As Integer = 0 To 255
                    For j As Integer = 1 To 32 : b.Idx(ix, j) = True : Next   ' all ones = unused entry
                Next
                For o As Integer = 0 To 3 : SetDs64Adr(b, o, (a - 1) * 4 + o + 1) : Next
                boards.Add(b)
            Next
        Next
    End Sub

    ' DS64 address of output o (0..3): index o\2, entry o mod 2 on OpSw 33-39 (low 7 bits of
    ' address - 1), 41-44 (high 4 bits), 45-48 clear; the second entry on OpSw 49-64 alike.
    Sub SetDs64Adr(b As Board, o As Integer, adr As Integer)
        Dim base As Integer = (o Mod 2) * 16
        For j As Integer = 1 To 16 : b.Idx(o \ 2, base + j) = False : Next
        For j As Integer = 0 To 6 : b.Idx(o \ 2, base + 1 + j) = ((adr - 1) >> j And 1) = 1 : Next
        For j As Integer = 0 To 3 : b.Idx(o \ 2, base + 9 + j) = ((adr - 1) >> (7 + j) And 1) = 1 : Next
    End Sub

    Function Ds64Adr(b As Board, o As Integer) As Integer
        Dim base As Integer = (o Mod 2) * 16, v As Integer = 0
        For j As Integer = 0 To 6 : If b.Idx(o \ 2, base + 1 + j) Then v = v Or (1 << j)
        Next
        For j As Integer = 0 To 3 : If b.Idx(o \ 2, base + 9 + j) Then v = v Or (1 << (7 + j))
        Next
        Return v + 1
    End Function

    Function NSlots() As Integer
        If slotOpt > 0 Then Return slotOpt
        Select Case slots(127, 8) And &H1C
            Case &H18, &H14 : Return If((slots(127, 6) And 8) <> 0, 119, 23)
            Case &H8, &H1C : Return 12
            Case &HC : Return 16
            Case Else : Return 22
        End Select
    End Function

    Function LocoSlot(s As Integer) As Boolean
        Return s >= 1 And s <= NSlots()
    End Function

    Function Act(s As Integer) As Integer
        Return (slots(s, 0) >> 4) And 3
    End Function

    Function SlotAdr(s As Integer) As Integer
        Return slots(s, 6) * 128 + slots(s, 1)
    End Function

    ' heard: a typed line (another throttle on the bus): the station acts on it, nothing is echoed.
    Sub Received(p() As Byte, Optional heard As Boolean = False)
        Dim x As Integer = 0
        For Each c As Byte In p : x = x Xor c : Next
        If x <> &HFF Then Dropped(p, p.Length, "bad checksum") : Return
        If Not heard Then Log("RX", p, "") : Put(p, "echo")
        Dim s As Integer = If(p.Length > 1, p(1), 0)
        Select Case p(0)
            Case &H81
                If lbOn Then
                    Dim d() As Integer = {0, lbVer, badFrames >> 16 And &HFF, badFrames >> 8 And &HFF, badFrames And &HFF, lbHw, 0, 0, 0}
                    Dim px1 As Integer = 0, px2 As Integer = 0
                    For k As Integer = 1 To 4
                        If d(k) >= &H80 Then px1 = px1 Or (1 << (k - 1))
                        If d(k + 4) >= &H80 Then px2 = px2 Or (1 << (k - 1))
                    Next
                    Send({&HE5, &H10, &H50, &H50, 1, px1, d(1) And 127, d(2) And 127, d(3) And 127, d(4) And 127,
                          px2, d(5) And 127, d(6) And 127, d(7) And 127, d(8) And 127}, "LocoBuffer status, bad frames " & badFrames)
                End If
            Case &H82 : trk = trk And Not 1
            Case &H83 : trk = trk Or 1
            Case &HBB : ReadSlot(s)
            Case &HEF
                If p.Length < 14 Then Return
                s = p(2)
                If s > NSlots() And s < 120 Then Send({&HB4, &H6F, 0}, "no such slot") : Return
                For k As Integer = 0 To 9
                    If k <> 4 Then slots(s, k) = p(3 + k)
                Next
                Send({&HB4, &H6F, &H7F}, "slot " & s & " written" & If(s = 127, " (option switches)", ""))
            Case &HBF : LocoAdr(p(1) * 128 + p(2))
            Case &HBA : MoveSlots(p(1), p(2))
            Case &HB9   ' LINK_SLOTS slave, master
                slots(p(1), 0) = slots(p(1), 0) Or &H40 : slots(p(2), 0) = slots(p(2), 0) Or &H8 : ReadSlot(p(2))
            Case &HB8   ' UNLINK_SLOTS
                slots(p(1), 0) = slots(p(1), 0) And Not &H40 : slots(p(2), 0) = slots(p(2), 0) And Not &H8 : ReadSlot(p(1))
            Case &HA0 : If LocoSlot(s) Then slots(s, 2) = p(2)
            Case &HA1 : If LocoSlot(s) Then slots(s, 3) = p(2)
            Case &HA2 : If LocoSlot(s) Then slots(s, 7) = p(2)
            Case &HB5 : If LocoSlot(s) Then slots(s, 0) = p(2)
            ' The immediate packet is only acknowledged as accepted and is never acted on, whereas
            ' a real command station puts it on the track.
            Case &HED : Send({&HB4, &H6D, &H7F}, "accepted")
            Case &HB0 : SwReq(p)
            Case &HD0 : OpSw(p)
        End Select
    End Sub

    Sub ReadSlot(s As Integer)
        If s > NSlots() And s < 120 Then Send({&HB4, &H3B, 0}, "no such slot") : Return
        Dim m(12) As Integer
        m(0) = &HE7 : m(1) = &HE : m(2) = s
        For k As Integer = 0 To 9 : m(3 + k) = slots(s, k) : Next
        m(7) = trk
        Send(m, "slot " & s & If(s = 127, "", " adr " & SlotAdr(s) & " activity " & Act(s)))
    End Sub

    ' LOCO_ADR: the slot holding the address, else a free slot taken for it (common), else
    ' LONG_ACK "no free slot".
    Sub LocoAdr(a As Integer)
        ' Slots stay in use until they are moved, written or released by a throttle. Unlike a real
        ' command station, nothing here frees idle slots after a timeout.
        Dim hit As Integer = 0
        For pass As Integer = 0 To 2
            For s As Integer = 1 To NSlots()
                If hit = 0 And ((pass = 0 And Act(s) <> 0 And SlotAdr(s) = a) Or (pass = 1 And Act(s) = 0 And SlotAdr(s) = a) Or (pass = 2 And Act(s) = 0)) Then hit = s
            Next
            If hit <> 0 And pass > 0 Then
                For k As Integer = 0 To 9 : If k <> 4 Then slots(hit, k) = 0
                Next
                slots(hit, 0) = &H13 : slots(hit, 1) = a And 127 : slots(hit, 6) = a >> 7 And 127
            End If
            If hit <> 0 Then ReadSlot(hit) : Return
        Next
        Send({&HB4, &H3F, 0}, "no free slot for " & a)
    End Sub

    Sub MoveSlots(src As Integer, dst As Integer)
        If src = dst And LocoSlot(src) Then             ' null move: in use
            slots(src, 0) = slots(src, 0) Or &H30 : ReadSlot(src)
        ElseIf dst = 0 And LocoSlot(src) Then           ' dispatch put
            slots(src, 0) = (slots(src, 0) And &HCF) Or &H10 : dispatchSlot = src : ReadSlot(src)
        ElseIf src = 0 And dispatchSlot <> 0 Then       ' dispatch get
            src = dispatchSlot : dispatchSlot = 0
            slots(src, 0) = slots(src, 0) Or &H30 : ReadSlot(src)
        ElseIf LocoSlot(src) And LocoSlot(dst) And Act(dst) <> 3 Then
            For k As Integer = 0 To 9 : slots(dst, k) = slots(src, k) : slots(src, k) = If(k = 0, slots(src, 0) And 7, 0) : Next
            ReadSlot(dst)
        Else
            Send({&HB4, &H3A, 0}, "move refused")
        End If
    End Sub

    Sub SwReq(p() As Byte)
        Dim sw As Integer = ((p(2) And &HF) << 7 Or p(1)) + 1, closed As Boolean = (p(2) And &H20) <> 0
        If sw >= 1017 And sw <= 1020 Then
            ' Interrogate: every module reports each of its inputs.
            For Each b As Board In boards
                Select Case b.Fam
                    Case 1
                        For port As Integer = 1 To 16
                            Dim n As Integer = (b.Adr - 1) * 16 + port - 1, a As Integer = n >> 1
                            Send({&HB2, a And 127, &H40 Or (n And 1) << 5 Or If(b.Ports(port), &H10, 0) Or (a >> 7 And 15)}, "BDL " & b.Adr & " port " & port)
                        Next
                    Case 9, 3
                        For k As Integer = 0 To 7
                            Dim a As Integer = If(b.Fam = 9, (b.Adr - 1) * 4 + k \ 2, Ds64Adr(b, k \ 2) - 1)
                            Send({&HB1, a And 127, &H40 Or (1 - k Mod 2) << 5 Or If(b.Ports(k + 1), &H10, 0) Or (a >> 7 And 15)}, FamName(b.Fam) & " " & b.Adr & " input " & k + 1)
                        Next
                End Select
            Next
        ElseIf fbAll Or fb.Contains(sw) Then
            Send({&HB1, p(1), (p(2) And 15) Or If(closed, &H20, &H10)}, "switch " & sw & If(closed, " closed", " thrown"))
        End If
    End Sub

    ' Module option switches: D0, byte 1 bits 6-5 = 11 (bit 4 write, bit 0 = bit 7 of board - 1),
    ' byte 2 = board - 1 (low 7 bits), byte 3 = family, byte 4 = (OpSw - 1) \ 8 in bits 6-4,
    ' (OpSw - 1) mod 8 in bits 3-1, bit 0 = value to write (1 closed). Byte 3 = 7F asks every
    ' module for its family and model (autodetect); the reply sets bit 3 of byte 1.
    Sub OpSw(p() As Byte)
        If p(3) = &H7F Then
            For Each b As Board In boards
                If b.Fam <> 9 Then Send({&HD0, &H68 Or ((b.Adr - 1) >> 7 And 1), (b.Adr - 1) And 127, b.Fam, b.Model}, FamName(b.Fam) & " " & b.Adr & " model " & b.Model)
            Next
            Return
        End If
        If (p(1) And &H60) <> &H60 Then Return
        Dim wr As Boolean = (p(1) And &H10) <> 0, adr As Integer = ((p(1) And 1) << 7 Or p(2)) + 1
        Dim op As Integer = (p(4) >> 4 And 7) * 8 + (p(4) >> 1 And 7) + 1, cl As Boolean = (p(4) And 1) = 1
        Dim bd As Board = boards.Find(Function(x) x.Fam = p(3) And x.Adr = adr)
        If bd Is Nothing Or p(3) > 3 Then Console.WriteLine("   (no module family " & p(3) & " address " & adr & ")") : Return
        If bd.Fam = 3 And op >= 33 Then                 ' DS64 data of the index on OpSw 25-32
            Dim ix As Integer = 0
            For k As Integer = 0 To 7 : If bd.Ops(25 + k) Then ix = ix Or (1 << k)
            Next
            If wr Then bd.Idx(ix, op - 32) = cl Else cl = bd.Idx(ix, op - 32)
        ElseIf wr Then
            bd.Ops(op) = cl
        Else
            cl = bd.Ops(op)
        End If
        Send({&HB4, If(bd.Fam = 0 Or bd.Fam = 3, &H50, 0), If(wr, &H7F, If(cl, &H30, &H10))},
             FamName(bd.Fam) & " " & adr & " OpSw " & op & If(wr, " written ", " read ") & If(cl, "closed", "thrown"))
    End Sub

    Sub Typed(line As String, src As String)
        Dim w() As String = line.Split({" "c, ","c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        If w.Length = 0 OrElse w(0).StartsWith("#") Then Return
        Dim ms As Integer
        If w(0).ToLower() = "sleep" Then
            If w.Length = 2 AndAlso Integer.TryParse(w(1), ms) Then Thread.Sleep(ms) Else Console.WriteLine("skipped (" & src & "): " & line)
            Return
        End If
        Dim m(w.Length - 1) As Integer
        For k As Integer = 0 To w.Length - 1
            If Not Integer.TryParse(w(k).Replace("0x", ""), NumberStyles.HexNumber, CultureInfo.InvariantCulture, m(k)) OrElse m(k) > 255 OrElse (k = 0) <> (m(k) >= &H80) Then
                Console.WriteLine("skipped (" & src & "), not LocoNet hex bytes: " & line) : Return
            End If
        Next
        Dim need As Integer = {2, 4, 6, 0}((m(0) >> 5) And 3)
        If need = 0 Then
            need = m.Length + 1
            If m.Length > 1 Then m(1) = need
        End If
        If m.Length + 1 <> need Or need < 3 Then
            Console.WriteLine("skipped (" & src & "), " & Hex(m(0)) & " needs " & (need - 1) & " bytes without checksum: " & line) : Return
        End If
        SyncLock lk
            If m(0) = &HB2 Then    ' keep the BDL port state for interrogation
                Dim n As Integer = ((m(2) And 15) << 7 Or m(1)) * 2 + (m(2) >> 5 And 1)
                Dim bd As Board = boards.Find(Function(x) x.Fam = 1 And x.Adr = n \ 16 + 1)
                If bd IsNot Nothing Then bd.Ports(n Mod 16 + 1) = (m(2) And &H10) <> 0
            End If
            Received(Send(m, src), True)
        End SyncLock
    End Sub

    Function Send(m() As Integer, note As String) As Byte()
        Dim b(m.Length) As Byte, x As Integer = 0
        For k As Integer = 0 To m.Length - 1
            b(k) = CByte(m(k) And 255) : x = x Xor b(k)
        Next
        b(m.Length) = CByte(Not x And 255)
        Put(b, note)
        Return b
    End Function

    Sub Put(b() As Byte, note As String)
        SyncLock lk
            outS.Write(b, 0, b.Length) : outS.Flush()
            Log("TX", b, note)
        End SyncLock
    End Sub

    Sub Dropped(b() As Byte, n As Integer, why As String)
        badFrames += 1
        Dim p(Math.Max(n, 1) - 1) As Byte
        Array.Copy(b, p, n)
        Log("RX", p, "dropped: " & why)
    End Sub

    Sub Log(dir As String, b() As Byte, note As String)
        Dim h As String = BitConverter.ToString(b).Replace("-", " ")
        Console.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff") & " " & dir & " " & h.PadRight(47) & " " & OpName(b(0)) & " " & note)
    End Sub

    Function OpName(op As Integer) As String
        Select Case op
            Case &H81 : Return "BUSY"
            Case &H82 : Return "GPOFF"
            Case &H83 : Return "GPON"
            Case &H85 : Return "IDLE"
            Case &HA0 : Return "LOCO_SPD"
            Case &HA1 : Return "LOCO_DIRF"
            Case &HA2 : Return "LOCO_SND"
            Case &HB0 : Return "SW_REQ"
            Case &HB1 : Return "SW_REP"
            Case &HB2 : Return "INPUT_REP"
            Case &HB4 : Return "LONG_ACK"
            Case &HB5 : Return "SLOT_STAT1"
            Case &HB6 : Return "CONSIST_FUNC"
            Case &HB8 : Return "UNLINK_SLOTS"
            Case &HB9 : Return "LINK_SLOTS"
            Case &HBA : Return "MOVE_SLOTS"
            Case &HBB : Return "RQ_SL_DATA"
            Case &HBC : Return "SW_STATE"
            Case &HBD : Return "SW_ACK"
            Case &HBF : Return "LOCO_ADR"
            Case &HD0 : Return "MULTI_SENSE"
            Case &HE4 : Return "SE"
            Case &HE5 : Return "PEER_XFER"
            Case &HE7 : Return "SL_RD_DATA"
            Case &HED : Return "IMM_PACKET"
            Case &HEF : Return "WR_SL_DATA"
            Case Else : Return If(op >= &H80, "OPC_" & Hex(op), "-")
        End Select
    End Function

End Module
