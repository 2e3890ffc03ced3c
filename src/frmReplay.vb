Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.IO

''' <summary>
''' Loconet > Record/Replay. Record writes every received packet as one line "time TAB raw hex"
''' (getTime's HH:mm:ss.fff and BytesToString(True), as in the Loconet log); Replay sends the
''' packets of such a file in order, with the recorded gaps between them.
''' </summary>
Public Class frmReplay
    Inherits System.Windows.Forms.Form

    Dim recordFile As StreamWriter
    Dim recordCounter As Integer = 0

    Dim replayPackets As New List(Of Byte())
    Dim replayTimes As New List(Of TimeSpan)
    Dim replayIndex As Integer
    Dim replaySkipped As Integer

    ' A packet made from recorded bytes; the library sets count and checksum when sending.
    Private Class PkReplay
        Inherits RRAutoLib.Loconet.Packet

        Public Sub New(ByVal bytaBytes() As Byte)
            bytaBytes.CopyTo(Me._bytaPacket, 0)
        End Sub
    End Class

    Private Sub ButtonRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRecord.Click
        If recordFile Is Nothing Then
            If SaveFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            recordFile = New StreamWriter(SaveFileDialog.FileName)
            recordCounter = 0
            LabelRecord.Text = "Packets recorded: 0"
            AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketRecord
            ButtonRecord.Text = "Stop Recording"
        Else
            StopRecording()
        End If
    End Sub

    Private Sub StopRecording()
        RemoveHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketRecord
        recordFile.Close()
        recordFile = Nothing
        ButtonRecord.Text = "Record"
    End Sub

    Private Sub RxPacketRecord(ByVal objPacket As RRAutoLib.Loconet.Packet)
        recordFile.WriteLine(getTime() & vbTab & objPacket.BytesToString(True))
        recordFile.Flush()
        recordCounter += 1
        LabelRecord.Text = "Packets recorded: " & recordCounter
    End Sub

    Private Sub ButtonReplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplay.Click
        If TimerReplay.Enabled Then
            TimerReplay.Stop()
            ButtonReplay.Text = "Replay"
            Exit Sub
        End If
        If OpenFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        replayPackets.Clear()
        replayTimes.Clear()
        replayIndex = 0
        replaySkipped = 0
        ' A line is taken when its first field is a time and its second the packet's hex bytes;
        ' any other line is skipped.
        For Each line As String In File.ReadAllLines(OpenFileDialog.FileName)
            Dim fields() As String = line.Split(vbTab)
            Dim time As DateTime
            Dim bytes As Byte() = Nothing
            If fields.Length >= 2 AndAlso DateTime.TryParseExact(fields(0), "HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, time) AndAlso ParseHex(fields(1), bytes) Then
                replayTimes.Add(time.TimeOfDay)
                replayPackets.Add(bytes)
            Else
                replaySkipped += 1
            End If
        Next
        ShowReplayed()
        If replayPackets.Count = 0 Then Exit Sub
        ButtonReplay.Text = "Stop Replay"
        TimerReplay.Interval = 1
        TimerReplay.Start()
    End Sub

    ' Hex bytes separated by spaces, the first one an opcode (bit 7 set), at least two bytes.
    Private Function ParseHex(ByVal text As String, ByRef bytes As Byte()) As Boolean
        Dim parts() As String = text.Trim().Split(" "c)
        If parts.Length < 2 Then Return False
        ReDim bytes(parts.Length - 1)
        For i As Integer = 0 To parts.Length - 1
            If Not Byte.TryParse(parts(i), Globalization.NumberStyles.HexNumber, Nothing, bytes(i)) Then Return False
        Next
        Return bytes(0) >= &H80
    End Function

    ' Sends the next packet, then waits the recorded gap to the one after it.
    Private Sub TimerReplay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerReplay.Tick
        TimerReplay.Stop()
        LoconetChecker.LoconetAPI.TxPacket(New PkReplay(replayPackets(replayIndex)))
        replayIndex += 1
        ShowReplayed()
        If replayIndex < replayPackets.Count Then
            TimerReplay.Interval = Math.Max(1, CInt((replayTimes(replayIndex) - replayTimes(replayIndex - 1)).TotalMilliseconds))
            TimerReplay.Start()
        Else
            ButtonReplay.Text = "Replay"
        End If
    End Sub

    Private Sub ShowReplayed()
        LabelReplay.Text = "Packets replayed: " & replayIndex & " of " & replayPackets.Count
        If replaySkipped > 0 Then LabelReplay.Text += " (" & replaySkipped & " lines skipped)"
    End Sub

    Private Sub frmReplay_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        TimerReplay.Stop()
        If recordFile IsNot Nothing Then StopRecording()
        LoconetChecker.frmReplayActive = False
        Dim sk1 As RegistryKey
        sk1 = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        'if there is no key then create one
        If sk1 Is Nothing Then
            Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            sk1 = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If
        'save the current config of windows form
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            sk1.SetValue("frmReplayLocationX", Me.Location.X)
            sk1.SetValue("frmReplayLocationY", Me.Location.Y)
            sk1.SetValue("frmReplayWidth", Me.Width)
            sk1.SetValue("frmReplayHeight", Me.Height)
        End If
        sk1.SetValue("frmReplayWindowState", Me.WindowState)
    End Sub

End Class
