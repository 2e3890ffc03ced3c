Option Strict Off
Option Explicit On
Imports RRAutoLib.Loconet

''' <summary>
''' Loconet > Send Loconet Message. The typed hex bytes become the packet's bytes from the opcode
''' on; TxPacket fills in the count of a variable-length message and the checksum, so a typed
''' checksum is overwritten. The echo is logged and shown like any packet sent by the program.
''' </summary>
Public Class frmSendMessage
    Inherits System.Windows.Forms.Form

    Private Sub ButtonSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSend.Click
        Dim msgBytes() As Byte = Nothing
        If Not ParseHex(TextBoxMessage.Text, msgBytes, "Send Loconet Message") Then Exit Sub

        Dim objPacket As New Packet()
        For i As Integer = 0 To msgBytes.Length - 1
            objPacket.Bytes(i) = msgBytes(i)
        Next
        LoconetChecker.LoconetAPI.TxPacket(objPacket)
    End Sub

    ''' <summary>
    ''' Splits the text at blanks into hex bytes. An empty text or a part that is not a hex byte
    ''' shows a message and returns False.
    ''' </summary>
    Friend Shared Function ParseHex(ByVal text As String, ByRef result() As Byte, ByVal title As String) As Boolean
        Dim parts() As String = text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If parts.Length = 0 Then
            MessageBox.Show("Enter the message as hex bytes, e.g. B0 05 30.", title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ReDim result(parts.Length - 1)
        For i As Integer = 0 To parts.Length - 1
            If Not Byte.TryParse(parts(i), Globalization.NumberStyles.AllowHexSpecifier, Nothing, result(i)) Then
                MessageBox.Show("""" + parts(i) + """ is not a hex byte (00 to FF).", title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub frmSendMessage_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        LoconetChecker.frmSendMessageActive = False
    End Sub
End Class
