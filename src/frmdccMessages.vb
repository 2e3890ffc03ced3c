''' <summary>
''' Lists the stored message history of one switch or one loco decoder, picked in frmDCCViewer
''' through DCCDetailType and DCCDetailAdr, when the form loads. The address is mapped to a row
''' index through adrSwitch_dcc or adrLok_dcc, and that row of DccSwitch or DccLok is read. Column 0
''' of the row holds the counters and columns 1 onward hold the messages, which the load handler
''' reads as a wrap-around buffer. add_line_switch and add_line_lok turn each slot into one
''' tab-separated line of ListBoxDCC, so lines appear in the order the load handler calls them.
''' </summary>
Public Class frmdccMessages

    ''' <summary>
    ''' Set to "DCC" or "LocoNet" by each add_line call just before it is used, so it never carries
    ''' over between entries.
    ''' </summary>
    Dim strType As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmDCCMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, ii As Integer

        ' Any DCCDetailType other than "Switch" is treated as a loco.
        If frmDCCViewer.DCCDetailType = "Switch" Then
            Me.Text = "DCC Messages for SwitchNr " & frmDCCViewer.DCCDetailAdr
            ii = frmDCCViewer.adrSwitch_dcc(frmDCCViewer.DCCDetailAdr).data 'index

            ' Once msgCounter passes the 100 slots, the buffer has wrapped and the slots after
            ' historyCounter hold the older messages, so they are listed first. For example, with
            ' historyCounter 30 and msgCounter 150, slots 31 to 100 are listed and then 1 to 30.
            If frmDCCViewer.DccSwitch(ii, 0).msgCounter > 100 Then 'beldemex stores max 100
                For i = frmDCCViewer.DccSwitch(ii, 0).historyCounter + 1 To 100 'first add oldest in buffer
                    add_line_switch(ii, i)
                Next
            End If

            ' Before wrapping, only slots 1 to historyCounter are listed. If historyCounter is 0,
            ' this loop adds nothing.
            For i = 1 To frmDCCViewer.DccSwitch(ii, 0).historyCounter  'add data in buffer till historycounter
                add_line_switch(ii, i)
            Next
        Else         ''lok
            Me.Text = "DCC Messages for Decoderaddress " & frmDCCViewer.DCCDetailAdr
            ii = frmDCCViewer.adrLok_dcc(frmDCCViewer.DCCDetailAdr).data 'index
            ' Same ordering as for switches, but with 500 slots. With historyCounter 480 and
            ' msgCounter 600, slots 481 to 500 are listed first and then 1 to 480.
            If frmDCCViewer.DccLok(ii, 0).msgCounter > 500 Then 'beldemex stores max 500
                For i = frmDCCViewer.DccLok(ii, 0).historyCounter + 1 To 500 'first add oldest in buffer
                    add_line_lok(ii, i)
                Next
            End If

            For i = 1 To frmDCCViewer.DccLok(ii, 0).historyCounter 'add data in buffer till historycounter
                add_line_lok(ii, i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Formats slot i of loco row index. The OpCode decides which fields follow the shared Time,
    ''' Msg# and Command prefix.
    ''' </summary>
    Private Sub add_line_lok(ByVal index As Integer, ByVal i As Integer)

        With frmDCCViewer.DccLok(index, i)

            ' Every type other than DCC is labelled LocoNet.
            If .type = DCCPocketTester.msg_type.DCC Then
                strType = "DCC"
            Else
                strType = "LocoNet"
            End If

            Select Case .OpCode

                Case LoconetChecker.DCCOpCode.FunctionF0F4
                    Dim f0, f1, f2, f3, f4 As String
                    ' A nonzero flag is shown as On and zero as Off. The F5F8 and F9F12 cases use
                    ' the same rule for their own group of functions.
                    If .Ffunction.F0 <> 0 Then
                        f0 = "On"
                    Else
                        f0 = "Off"
                    End If
                    If .Ffunction.F1 <> 0 Then
                        f1 = "On"
                    Else
                        f1 = "Off"
                    End If
                    If .Ffunction.F2 <> 0 Then
                        f2 = "On"
                    Else
                        f2 = "Off"
                    End If
                    If .Ffunction.F3 <> 0 Then
                        f3 = "On"
                    Else
                        f3 = "Off"
                    End If
                    If .Ffunction.F4 <> 0 Then
                        f4 = "On"
                    Else
                        f4 = "Off"
                    End If
                    ' The leading i is the buffer slot, not the message number. After a wrap, the
                    ' slot does not show the order of the messages.
                    Me.ListBoxDCC.Items.Add(i & vbTab & "Time: " & .time & vbTab & "Msg#: " & vbTab & .msgNr & vbTab & "Command: " & .OpcodeTxt & vbTab & _
                              "F0: " & f0 & "  F1: " & f1 & "  F2: " & f2 & "  F3: " & f3 & "  F4: " & f4 & vbTab & vbTab & vbTab & "Type: " & strType)

                Case LoconetChecker.DCCOpCode.FunctionF5F8
                    Dim f5, f6, f7, f8 As String
                    If .Ffunction.F5 <> 0 Then
                        f5 = "On"
                    Else
                        f5 = "Off"
                    End If
                    If .Ffunction.F6 <> 0 Then
                        f6 = "On"
                    Else
                        f6 = "Off"
                    End If
                    If .Ffunction.F7 <> 0 Then
                        f7 = "On"
                    Else
                        f7 = "Off"
                    End If
                    If .Ffunction.F8 <> 0 Then
                        f8 = "On"
                    Else
                        f8 = "Off"
                    End If
                    Me.ListBoxDCC.Items.Add(i & vbTab & "Time: " & .time & vbTab & "Msg#: " & vbTab & .msgNr & vbTab & "Command: " & .OpcodeTxt & vbTab _
                         & "F5: " & f5 & "  F6: " & f6 & "  F7: " & f7 & "  F8: " & f8 & vbTab & vbTab & vbTab & "Type: " & strType)
                Case LoconetChecker.DCCOpCode.FunctionF9F12
                    Dim f9, f10, f11, f12 As String
                    If .Ffunction.F9 <> 0 Then
                        f9 = "On"
                    Else
                        f9 = "Off"
                    End If
                    If .Ffunction.F10 <> 0 Then
                        f10 = "On"
                    Else
                        f10 = "Off"
                    End If
                    If .Ffunction.F11 <> 0 Then
                        f11 = "On"
                    Else
                        f11 = "Off"
                    End If
                    If .Ffunction.F12 <> 0 Then
                        f12 = "On"
                    Else
                        f12 = "Off"
                    End If
                    Me.ListBoxDCC.Items.Add(i & vbTab & "Time: " & .time & vbTab & "Msg#: " & vbTab & .msgNr & vbTab & "Command: " & .OpcodeTxt & vbTab _
                      & "F9: " & f9 & " F10: " & f10 & " F11: " & f11 & " F12: " & f12 & vbTab & vbTab & vbTab & "Type: " & strType)

                ' A speed command shows speed, speed step and direction instead of function
                ' states.
                Case LoconetChecker.DCCOpCode.Speed
                    Me.ListBoxDCC.Items.Add(i & vbTab & "Time: " & .time & vbTab & "Msg#: " & vbTab _
                         & .msgNr & vbTab & "Command: " & .OpcodeTxt & vbTab & vbTab & "Speed: " & .speed & vbTab & "SpeedStep: " & .speedStep _
                         & vbTab & "Direction: " & .direction & vbTab & "Type: " & strType)
                Case Else
                    ' For any other OpCode, the fields are joined with no labels, tabs or slot
                    ' number, and the type is shown as its integer value instead of strType.
                    Me.ListBoxDCC.Items.Add(frmDCCViewer.DccLok(index, i).time & frmDCCViewer.DccLok(index, i).msgNr & "Command: " & frmDCCViewer.DccLok(index, i).speed & frmDCCViewer.DccLok(index, i).OpcodeTxt & _
                     frmDCCViewer.DccLok(index, i).speedStep & frmDCCViewer.DccLok(index, i).direction & CStr(CInt(frmDCCViewer.DccLok(index, i).type)))
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Formats slot i of switch row index as one line. Msg# comes before Time here, the reverse of
    ''' the loco lines.
    ''' </summary>
    Private Sub add_line_switch(ByVal index As Integer, ByVal i As Integer)
        With frmDCCViewer.DccSwitch(index, i)

            If .type = DCCPocketTester.msg_type.DCC Then
                strType = "DCC"
            Else
                strType = "LocoNet"
            End If

            Me.ListBoxDCC.Items.Add(i & vbTab & "Msg#: " & vbTab & .msgNr & vbTab & "Time: " & .time & vbTab & "Status: " & .SwitchStatus & vbTab & "Act:" & .SwitchAct & vbTab & "Type: " & strType)
        End With
    End Sub

End Class
