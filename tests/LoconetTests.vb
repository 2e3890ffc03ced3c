' The LocoNet connection as the main window joins it: connect at start, identify the command
' station from slot 127 and the interface from its peer transfer, count, log, send.
Public Class LoconetTests

    <Fact>
    Public Sub ConnectsIdentifiesStationAndInterfaceAndLogs()
        Using bus As New LoconetBus()
            ' LoconetMsgNr is shared by the whole class, so the count is taken before the start
            ' and the status bar is checked against it plus the messages this test causes.
            Dim before As Integer = CInt(LoconetChecker.LoconetMsgNr)
            Dim main As LoconetChecker = bus.StartMain()
            Assert.Equal("Station: DCS100", main.StatusBar.Panels(4).Text)
            Assert.Equal("Interface: LocoBuffer (1.53)", main.StatusBar.Panels(5).Text)
            ' The four are the four packets that Identify puts on the bus: the echoed slot
            ' request, the slot 127 reply, the echoed 81 and the peer transfer.
            Assert.Equal("#Msg: " & (before + 4), main.StatusBar.Panels(0).Text)
            main.Close()
            Dim lines As String() = bus.LogLines()
            ' Local lines hold what the program sent, with its checksum included, and Remote lines
            ' hold what arrived from the bus.
            Assert.Contains(lines, Function(l) l.Contains(vbTab & "Local" & vbTab) And l.Contains("BB 7F 00 3B"))
            Assert.Contains(lines, Function(l) l.Contains(vbTab & "Remote" & vbTab) And l.Contains("E7 0E 7F"))
        End Using
    End Sub

    <Fact>
    Public Sub SendMessageGoesOutAndThrottleMessagesAreNamed()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemSendLoconet.PerformClick()
            Dim send As frmSendMessage = LoconetBus.Child(Of frmSendMessage)(main)
            send.TextBoxMessage.Text = "B0 05 30"
            send.ButtonSend.PerformClick()
            ' The program adds the checksum itself, and the bus then echoes the packet back as the
            ' interface would.
            bus.Expect("B0 05 30 7A")
            bus.Send("B0 05 30")
            ' A 10-byte and a 16-byte peer transfer from source 127.
            bus.Send("E5 0A 7F 05 00 11 22 33 44")
            bus.Send("E5 10 7F 03 00 00 0A 0B 0C 0D 00 01 02 03 04")
            LoconetBus.Pump(500)
            main.Close()
            Dim lines As String() = bus.LogLines()
            ' Both transfers come from source 127 with opcode E5, yet the log names the 10-byte
            ' one and the 16-byte one differently.
            Assert.Contains(lines, Function(l) l.Contains("Throttle status") And l.Contains("E5 0A 7F"))
            Assert.Contains(lines, Function(l) l.Contains("Throttle message") And l.Contains("E5 10 7F"))
        End Using
    End Sub

    <Fact>
    Public Sub ALMdbEntriesNamePacketsAfterSaving()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemALMdb.PerformClick()
            Dim alm As frmALMdb = LoconetBus.Child(Of frmALMdb)(main)
            alm.ButtonAdd.PerformClick()
            ' Add appends the new entry at the bottom, so its index is the last row.
            Dim row As Integer = alm.ALMGrid.Rows.Count - 1
            alm.ALMGrid(row, 1) = "Switch-Solenoid"
            alm.ALMGrid(row, 2) = "1"
            alm.ALMGrid(row, 3) = 6
            alm.ALMGrid(row, 4) = "Yard entry"
            alm.ButtonSave.PerformClick()
            ' The packet is sent only after Save, so finding the name in the log shows that the
            ' saved entry is what names the packet.
            bus.Send("B0 05 30")
            LoconetBus.Pump(500)
            main.Close()
            Assert.Contains(bus.LogLines(), Function(l) l.Contains("B0 05 30 7A") And l.Contains("Yard entry"))
        End Using
    End Sub

End Class
