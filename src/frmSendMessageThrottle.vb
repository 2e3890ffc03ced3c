Option Strict Off
Option Explicit On
Imports RRAutoLib.Loconet

''' <summary>
''' Loconet > Throttle message. Sends a peer transfer with source 127 (throttle message transfer):
''' E5 10 7F DSTL DSTH PXCT1 D1 D2 D3 D4 PXCT2 D5 D6 D7 D8 CHK. DSTL/DSTH carry the throttle ID
''' (0 = all throttles); bit 7 of D1..D4 goes into PXCT1 bits 0..3 and of D5..D8 into PXCT2.
''' </summary>
Public Class frmSendMessageThrottle
    Inherits System.Windows.Forms.Form

    Private Sub ButtonSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSend.Click
        Dim id As Integer
        Dim data() As Byte = Nothing

        If Not Integer.TryParse(TextBoxID.Text, id) OrElse id < 0 OrElse id > 16383 Then
            MessageBox.Show("The throttle ID must be a number from 0 to 16383.", "Throttle message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not frmSendMessage.ParseHex(TextBoxData.Text, data, "Throttle message") Then Exit Sub
        If data.Length > 8 Then
            MessageBox.Show("A throttle message carries at most 8 data bytes.", "Throttle message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Data bytes not given stay 0.
        Dim objPacket As New PkThrottleMsg()
        objPacket.Bytes(3) = id And &H7F
        objPacket.Bytes(4) = (id >> 7) And &H7F
        For i As Integer = 0 To data.Length - 1
            If i < 4 Then
                objPacket.Bytes(6 + i) = data(i) And &H7F
                objPacket.Bytes(5) = objPacket.Bytes(5) Or ((data(i) >> 7) << i)
            Else
                objPacket.Bytes(7 + i) = data(i) And &H7F
                objPacket.Bytes(10) = objPacket.Bytes(10) Or ((data(i) >> 7) << (i - 4))
            End If
        Next
        LoconetChecker.LoconetAPI.TxPacket(objPacket)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub frmSendMessageThrottle_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        LoconetChecker.frmSendThrottleMessageActive = False
    End Sub

    ''' <summary>
    ''' Throttle message: a peer transfer from source 127 (see the class above). RxLoconetPacket
    ''' copies a received one into a new instance, so the length comes from the count in byte 1.
    ''' </summary>
    Public Class PkThrottleMsg
        Inherits RRAutoLib.Loconet.Packet

        Public Sub New()
            _bytaPacket(0) = &HE5
            _bytaPacket(1) = 16
            _bytaPacket(2) = 127
        End Sub

        Public Overrides ReadOnly Property Description() As String
            Get
                Return "Throttle message"
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Dim id As Integer = _bytaPacket(3) + 128 * _bytaPacket(4)
                Dim s As String = "ID=" & id
                If id = 0 Then s = s & " (all)"
                s = s & " Data="
                For i As Integer = 0 To 7
                    If i < 4 Then
                        s = s & (_bytaPacket(6 + i) Or (((_bytaPacket(5) >> i) And 1) << 7)).ToString("X2")
                    Else
                        s = s & (_bytaPacket(7 + i) Or (((_bytaPacket(10) >> (i - 4)) And 1) << 7)).ToString("X2")
                    End If
                    If i < 7 Then s = s & " "
                Next
                Return s
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Throttle status: the 10-byte peer transfer from source 127, E5 0A 7F followed by six data
    ''' bytes. Bytes 3 and 4 are shown as the throttle ID, as in the throttle message.
    ''' </summary>
    Public Class PkThrottleStatus
        Inherits RRAutoLib.Loconet.Packet

        Public Sub New()
            _bytaPacket(0) = &HE5
            _bytaPacket(1) = 10
            _bytaPacket(2) = 127
        End Sub

        Public Overrides ReadOnly Property Description() As String
            Get
                Return "Throttle status"
            End Get
        End Property

        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Dim s As String = "ID=" & (_bytaPacket(3) + 128 * _bytaPacket(4)) & " Data="
                For i As Integer = 5 To 8
                    s = s & _bytaPacket(i).ToString("X2")
                    If i < 8 Then s = s & " "
                Next
                Return s
            End Get
        End Property
    End Class
End Class
