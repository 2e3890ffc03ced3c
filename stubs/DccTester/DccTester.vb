' Stand-in for the DCC track tester at the far end of the program's DCC serial port, written from
' the program's callers (DCCPocketTester.vb: DccOpen, the timers, SerialInput, DecodeMsg; frmDCCStatistic.vb).
' The device is not rebuilt. It answers the commands the program sends (each ending in LF): S stop output,
' V version line, F (taken, no reply), T start output, Q track-voltage line, 1..8 statistic group line.
' While output is on it sends the text lines DecodeMsg reads (CRLF ended), looped from a file and/or typed
' on stdin as they are typed. The statistic counters are counted from the lines it has sent.
' Usage: mono DccTester.exe <pty path> [<lines file> | -] [<ms between file lines>] [<track volts>]
Imports System
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Text
Imports System.Threading

Module DccTester

    ' The banner SerialInput compares (41 characters), a space, and the one version it decodes with.
    Const VersionLine As String = "PRICOM Design DCC Pocket Tester - Version 1.52"

    ' Wire model for the counters: preamble bits per packet, half-bit times in 10 ns units
    ' (group 8 is shown /100 as us, group 3 /100000 as ms).
    Const Preamble As Integer = 14
    Const OneHalf As Long = 5800
    Const ZeroHalf As Long = 10000

    Dim rx, tx As FileStream
    Dim gate As New Object
    Dim outputOn As Boolean
    Dim volts As Integer = 1456
    Dim clock As Stopwatch = Stopwatch.StartNew()
    Dim sent, lastStart, lastDur As Long

    ' st(g, k): the k-th value (0-based) of statistic group g, in the order frmDCCStatistic lists its rows.
    Dim st(8, 8) As Long
    ' Values per group line: frmDCCStatistic's row count less the header row.
    ReadOnly groupCount() As Integer = {0, 6, 6, 6, 6, 5, 8, 7, 6}

    Sub Main(ByVal args() As String)
        If args.Length < 1 Then
            Console.WriteLine("usage: mono DccTester.exe <pty path> [<lines file> | -] [<ms between file lines>] [<track volts>]")
            Exit Sub
        End If
        rx = New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        tx = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        If args.Length > 3 Then volts = CInt(CDbl(args(3)) * 100)
        Dim t As New Thread(AddressOf ReadCommands)
        t.IsBackground = True
        t.Start()
        If args.Length > 1 AndAlso args(1) <> "-" Then
            Dim lines As New List(Of String)
            For Each l As String In File.ReadAllLines(args(1))
                If l <> "" And Not l.StartsWith("#") Then lines.Add(l)
            Next
            Dim pause As Integer = If(args.Length > 2, CInt(args(2)), 500)
            Dim f As New Thread(Sub() SendFile(lines, pause))
            f.IsBackground = True
            f.Start()
        End If
        Console.WriteLine("DCC tester stand-in on " & args(0) & "; lines typed here are sent while output is on (T).")
        Do
            Dim typed As String = Console.ReadLine()
            If typed Is Nothing Then Thread.Sleep(Timeout.Infinite)
            If typed <> "" AndAlso Not Send(typed) Then Console.WriteLine("(output is off, not sent)")
        Loop
    End Sub

    ' Loops over the file's lines, one every pause ms while output is on.
    Sub SendFile(ByVal lines As List(Of String), ByVal pause As Integer)
        Dim i As Integer = 0
        Do
            If lines.Count > 0 AndAlso Send(lines(i)) Then i = (i + 1) Mod lines.Count
            Thread.Sleep(pause)
        Loop
    End Sub

    ' Sends one packet line if output is on, and counts it.
    Function Send(ByVal line As String) As Boolean
        SyncLock gate
            If Not outputOn Then Return False
            Reply(line)
            Count(line)
            Return True
        End SyncLock
    End Function

    Sub Reply(ByVal line As String)
        SyncLock gate
            Dim b() As Byte = Encoding.ASCII.GetBytes(line & vbCrLf)
            tx.Write(b, 0, b.Length)
            tx.Flush()
        End SyncLock
    End Sub

    ' Commands arrive as text lines; WriteLine on the program's side ends them with LF.
    Sub ReadCommands()
        Dim buf(255) As Byte
        Dim cmd As New StringBuilder
        Do
            Dim n As Integer = rx.Read(buf, 0, buf.Length)
            If n <= 0 Then Thread.Sleep(50) : Continue Do
            For i As Integer = 0 To n - 1
                Dim c As Char = Chr(buf(i))
                If c = vbLf Or c = vbCr Then
                    If cmd.Length > 0 Then Command(cmd.ToString().Trim()) : cmd.Length = 0
                Else
                    cmd.Append(c)
                End If
            Next
        Loop
    End Sub

    Sub Command(ByVal c As String)
        Console.WriteLine("< " & c)
        SyncLock gate
            Select Case c
                Case "S"
                    outputOn = False
                Case "T"
                    outputOn = True
                Case "F"
                Case "V"
                    Reply(VersionLine)
                    Console.WriteLine("> " & VersionLine)
                Case "Q"
                    ' DecodeMsg takes a 14-character line starting " TV=" and reads the volts from
                    ' columns 9-12 as "dd.dd".
                    Dim v As String = Math.Min(volts, 9999).ToString("0000")
                    Reply(" TV=" & v & " " & v & " ")
                    Console.WriteLine(">  TV=" & v & " " & v & " ")
                Case "1", "2", "3", "4", "5", "6", "7", "8"
                    Dim line As String = StatLine(CInt(c))
                    Reply(line)
                    Console.WriteLine("> " & line)
                Case Else
                    Console.WriteLine("(unknown command)")
            End Select
        End SyncLock
    End Sub

    ' " gA=0000000000 gB=..." : the group digit at column 1, "A=" at columns 2-3, then one 14-character
    ' field (4-character name, 10 digits) per value, as DecodeMsg reads it.
    Function StatLine(ByVal g As Integer) As String
        Dim s As New StringBuilder
        For k As Integer = 0 To groupCount(g) - 1
            s.Append(" " & g & Chr(65 + k) & "=" & Math.Min(Math.Max(st(g, k), 0), Integer.MaxValue).ToString("0000000000"))
        Next
        Return s.ToString()
    End Function

    ' What DecodeMsg makes of a line (kind) and the DCC packet bytes it stands for, check byte left out.
    ' Kind "" = not a packet (voltage or statistic line), "Short"/"Bad" = corrupted, "Other" = unknown command.
    Function Encode(ByVal line As String, ByRef kind As String, ByRef adr As Integer) As List(Of Byte)
        Dim p As New List(Of Byte)
        kind = "Bad"
        adr = 0
        Try
            If line.Length < 22 Then
                If line.Length = 14 AndAlso line.StartsWith(" TV=") Then
                    kind = ""
                ElseIf line.Length = 16 Or line.Length = 21 Then
                    kind = "Broadcast" : p.Add(0) : p.Add(&H40)
                ElseIf line.Length = 19 Then
                    kind = "Idle" : p.Add(&HFF) : p.Add(0)
                Else
                    kind = "Short"
                End If
                Return p
            End If
            If line = "Broadcast Decoder Reset" Then kind = "Reset" : p.Add(0) : p.Add(0) : Return p
            If line.Substring(0, 4) <> "ADR=" Then
                If line.Substring(2, 2) = "A=" Then kind = ""
                Return p
            End If
            adr = CInt(line.Substring(4, 4))
            If line.Substring(9, 4) <> "CMD=" Then Return p
            If adr > 127 Then
                p.Add(&HC0 Or ((adr >> 8) And &H3F)) : p.Add(adr And &HFF)
            Else
                p.Add(adr)
            End If
            Select Case Trim(line.Substring(13, 8))
                Case "Speed"
                    If line.Length < 48 OrElse line.Substring(22, 4) <> "STP=" OrElse line.Substring(32, 4) <> "DIR=" OrElse line.Substring(40, 4) <> "SPD=" Then Return p
                    Dim fwd As Integer = If(line.Substring(36, 3) = "REV", 0, 1)
                    Dim spd As String = line.Substring(44, 4)
                    ' Speed code: 0 stop, 1 emergency stop, else the step number.
                    Dim v As Integer = If(spd = "Stop", 0, If(spd = "E-St", -1, CInt(Trim(line.Substring(45, 3)))))
                    Select Case Trim(line.Substring(26, 5))
                        Case "128", "126"
                            p.Add(&H3F) : p.Add((fwd << 7) Or If(v = -1, 1, If(v = 0, 0, v + 1)))
                        Case "28"
                            Dim m As Integer = If(v = -1, 2, If(v = 0, 0, v + 3))
                            p.Add(&H40 Or (fwd << 5) Or ((m And 1) << 4) Or (m >> 1))
                        Case Else
                            p.Add(&H40 Or (fwd << 5) Or If(v = -1, 1, If(v = 0, 0, v + 1)))
                    End Select
                    kind = "Speed"
                Case "Function"
                    If line.Length < 41 OrElse line.Substring(22, 4) <> "GRP=" OrElse line.Substring(32, 4) <> "VAL=" Then Return p
                    Dim b(4) As Integer
                    For i As Integer = 0 To 4
                        If i < line.Length - 36 AndAlso line(36 + i) = "1"c Then b(i) = 1
                    Next
                    Select Case Trim(line.Substring(26, 5))
                        Case "F0-4" : p.Add(&H80 Or (b(0) << 4) Or (b(4) << 3) Or (b(3) << 2) Or (b(2) << 1) Or b(1))
                        Case "F5-8" : p.Add(&HB0 Or (b(3) << 3) Or (b(2) << 2) Or (b(1) << 1) Or b(0))
                        Case "F9-12" : p.Add(&HA0 Or (b(3) << 3) Or (b(2) << 2) Or (b(1) << 1) Or b(0))
                        Case Else : Return p
                    End Select
                    kind = "Function"
                Case "Accessry"
                    If line.Substring(22, 4) <> "VAL=" OrElse line.Substring(40, 4) <> "ACT=" Then Return p
                    ' Output number adr (from 1): decoder (adr-1)\4+1, pair (adr-1) mod 4; "Right..." sets the
                    ' direction bit, ACT=On the activate bit.
                    Dim n As Integer = Math.Max(adr - 1, 0)
                    Dim dec As Integer = n \ 4 + 1
                    p.Clear()
                    p.Add(&H80 Or (dec And &H3F))
                    p.Add(&H80 Or (((Not (dec >> 6)) And 7) << 4) Or If(Trim(line.Substring(44, 3)) = "On", 8, 0) Or ((n Mod 4) << 1) Or If(Trim(line.Substring(26, 13)).StartsWith("Right"), 1, 0))
                    kind = "Accessory"
                Case "WriteCV", "ReadCV", "VerifyCV"
                    If line.Substring(22, 4) <> "NUM=" OrElse line.Substring(32, 4) <> "VAL=" Then Return p
                    ' Direct CV access: address 0 = programming track (0111CCAA), else operations mode (1110CCAA);
                    ' a read is a verify-byte.
                    Dim cv As Integer = Math.Max(CInt(line.Substring(26, 4)) - 1, 0)
                    Dim cc As Integer = If(Trim(line.Substring(13, 8)) = "WriteCV", 3, 1)
                    If adr = 0 Then p.Clear()
                    p.Add(If(adr = 0, &H70, &HE0) Or (cc << 2) Or ((cv >> 8) And 3))
                    p.Add(cv And &HFF)
                    p.Add(CInt(line.Substring(36, 3)) And &HFF)
                    kind = "CV"
                Case "Analog"
                    p.Add(&H3D) : p.Add(1) : p.Add(0)
                    kind = "Analog"
                Case Else
                    kind = "Other"
            End Select
        Catch
            kind = "Bad"
        End Try
        Return p
    End Function

    ' Counts one sent line into the groups frmDCCStatistic shows.
    Sub Count(ByVal line As String)
        Dim kind As String = "", adr As Integer
        Dim p As List(Of Byte) = Encode(line, kind, adr)
        If kind = "" Then Exit Sub
        st(2, 4) += 1 : st(7, 0) += 1                                   ' total packets
        If kind = "Short" Then st(5, 3) += 1 : Exit Sub                  ' too short
        If kind = "Bad" Then st(5, 1) += 1 : Exit Sub                    ' bad check byte
        st(2, 5) += 1 : st(5, 0) += 1 : st(6, 0) += 1                    ' good packets, addresses
        If kind = "Other" Then st(6, 5) += 1 : Exit Sub                  ' unknown
        st(6, 1) += 1                                                    ' valid address
        Select Case kind
            Case "Idle" : st(6, 2) += 1 : st(7, 5) += 1
            Case "Accessory" : st(6, 3) += 1
            Case "Broadcast" : st(6, 4) += 1
            Case "Reset" : st(6, 4) += 1 : st(7, 4) += 1
            Case "Speed" : st(7, 1) += 1
            Case "Function" : st(7, 2) += 1
            Case "Analog" : st(7, 3) += 1
        End Select
        If adr > 0 And (kind = "Speed" Or kind = "Function" Or kind = "Analog" Or kind = "CV") Then
            If st(6, 6) = 0 Or adr < st(6, 6) Then st(6, 6) = adr
            If adr > st(6, 7) Then st(6, 7) = adr
        End If
        ' Bits on the wire: preamble of ones, then per byte (check byte too) a 0 start bit and 8 bits,
        ' then the 1 end bit.
        Dim chk As Integer = 0
        For Each b As Byte In p : chk = chk Xor b : Next
        p.Add(chk)
        Dim ones As Long = Preamble + 1, zeros As Long = 0
        For Each b As Byte In p
            zeros += 1
            For i As Integer = 0 To 7
                If (b >> i And 1) = 1 Then ones += 1 Else zeros += 1
            Next
        Next
        st(1, 0) += ones + zeros : st(1, 1) += ones : st(1, 2) += zeros
        sent += 1
        Dim first As Boolean = (sent = 1)
        Track(2, 0, Preamble, first)
        Track(8, 0, OneHalf, first)
        Track(8, 3, ZeroHalf, first)
        If p.Count - 1 >= 2 And p.Count - 1 <= 7 Then st(4, p.Count - 3) += 1   ' length without the check byte
        Dim dur As Long = ones * 2 * OneHalf + zeros * 2 * ZeroHalf
        Dim now As Long = clock.Elapsed.Ticks * 10
        Track(3, 0, dur, first)
        If Not first Then Track(3, 3, Math.Max(now - lastStart - lastDur, 0), sent = 2)
        lastStart = now : lastDur = dur
    End Sub

    ' Current value at k, shortest at k+1, longest at k+2.
    Sub Track(ByVal g As Integer, ByVal k As Integer, ByVal v As Long, ByVal first As Boolean)
        st(g, k) = v
        If first Or v < st(g, k + 1) Then st(g, k + 1) = v
        If first Or v > st(g, k + 2) Then st(g, k + 2) = v
    End Sub

End Module
