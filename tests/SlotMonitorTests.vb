' The slot monitor and the Operation menu's windows as the main window opens them; the test
' plays the command station that answers the slot reads.
Public Class SlotMonitorTests

    ''' <summary>
    ''' Writes the ALM (a locomotive 3, then a switch at address 5), starts the main window, opens
    ''' the Slot Monitor and answers its slot 127 request as a DCS100 with 23 slots and a 600 s
    ''' purge, then every slot read: slot 5 holds loco 3 at speed 10, slot 6 loco 5, the rest are free.
    ''' </summary>
    Private Function OpenMonitor(ByVal bus As LoconetBus) As LoconetChecker
        System.IO.File.WriteAllLines(System.IO.Path.Combine(bus.Folder, "alm.dat"), New String() {
            vbTab & "Type" & vbTab & "ID" & vbTab & "Adr" & vbTab & "Description" & vbTab & "Comment",
            "1" & vbTab & "Locomotive" & vbTab & "7" & vbTab & "3" & vbTab & "Big Boy" & vbTab,
            "2" & vbTab & "Switch-Solenoid" & vbTab & "1" & vbTab & "5" & vbTab & "Yard entry" & vbTab})
        Dim main As LoconetChecker = bus.StartMain()
        main.MenuItemSlots.PerformClick()
        bus.Expect("BB 7F 00 3B")
        bus.Send("E7 0E 7F 00 10 00 00 07 00 00 00 18 00")
        AnswerSlotReads(bus, "33")
        Return main
    End Function

    ''' <summary>Answers the reads of slots 0-23 and 120-127, slot 5 with the STAT1 given.</summary>
    Private Sub AnswerSlotReads(ByVal bus As LoconetBus, ByVal stat5 As String)
        For Each slot As Integer In System.Linq.Enumerable.Concat(System.Linq.Enumerable.Range(0, 24), System.Linq.Enumerable.Range(120, 8))
            bus.Expect("BB " & slot.ToString("X2") & " 00 " & (&H44 Xor slot).ToString("X2"))
            Select Case slot
                Case 5 : bus.Send("E7 0E 05 " & stat5 & " 03 0A 00 07 00 00 00 00 00")
                Case 6 : bus.Send("E7 0E 06 33 05 00 00 07 00 00 00 00 00")
                Case Else : bus.Send("E7 0E " & slot.ToString("X2") & " 03 00 00 00 07 00 00 00 00 00")
            End Select
        Next
        LoconetBus.Pump(500)
    End Sub

    Private Function RowOfSlot(ByVal slot As Integer) As Integer
        Return LoconetChecker.frmSlotsMask.SlotGrid.FindRow(slot, 1, 0, False, True, False)
    End Function

    <Fact>
    Public Sub OpeningIdentifiesStationReadsAllSlotsAndFollowsSpeedAndDirection()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = OpenMonitor(bus)
            Dim slots As frmSlots = LoconetChecker.frmSlotsMask
            Assert.Equal("Slot Configuration DCS100", slots.GroupBoxSlot.Text)
            Assert.Equal("23", slots.TextBoxConfiguredSlots.Text)
            Assert.Equal("600s", slots.TextBoxSlotPurge.Text)
            Dim row As Integer = RowOfSlot(5)
            Assert.Equal(3, CInt(slots.SlotGrid(row, 2)))
            Assert.Equal("7/Big Boy", slots.SlotGrid(row, 3))
            Assert.Equal(10, CInt(slots.SlotGrid(row, 4)))
            ' An immediate packet for address 9, which no slot holds, is counted and passed over.
            Dim count As Integer = CInt(slots.TextBoxSlot_Messages.Text)
            bus.Send("ED 0B 7F 24 00 09 21 00 00 00")
            bus.Send("A0 05 20")
            bus.Send("A1 05 10")
            LoconetBus.Pump(500)
            Assert.Equal(count + 3, CInt(slots.TextBoxSlot_Messages.Text))
            Assert.Equal(32, CInt(slots.SlotGrid(row, 4)))
            Assert.Equal(True, slots.SlotGrid(row, 7))
            ' Slot 6 turns to reverse, then slot 5 gets F5 on: slot 5 keeps its own direction.
            Dim forward As Object = slots.SlotGrid(row, 5)
            bus.Send("A1 06 20")
            bus.Send("A2 05 01")
            LoconetBus.Pump(500)
            Assert.NotEqual(forward, slots.SlotGrid(RowOfSlot(6), 5))
            Assert.Equal(forward, slots.SlotGrid(row, 5))
            slots.Close()
            main.Close()
        End Using
    End Sub

    ' Refresh all Slots rewrites the rows from the new reads (slot 5 now linked up as a sub
    ' member), and the list's Inactive entry shows the free slots without the in-use ones.
    <Fact>
    Public Sub RefreshRewritesRowsAndInactiveHidesSlotsInUse()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = OpenMonitor(bus)
            Dim slots As frmSlots = LoconetChecker.frmSlotsMask
            slots.ButtonRefreshSlots.PerformClick()
            AnswerSlotReads(bus, "73")
            Assert.Equal("Sub_Consist", slots.SlotGrid(RowOfSlot(5), 6).ToString())
            slots.ComboBoxSlotType.SelectedIndex = 7
            Assert.False(slots.SlotGrid.Rows(RowOfSlot(5)).Visible)
            Assert.True(slots.SlotGrid.Rows(RowOfSlot(7)).Visible)
            slots.Close()
            main.Close()
        End Using
    End Sub

    ' A slot's name comes from the ALM's locomotives only, not from other entries with that address.
    <Fact>
    Public Sub SlotOfUnknownLocoShowsNoName()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = OpenMonitor(bus)
            Dim name As Object = LoconetChecker.frmSlotsMask.SlotGrid(RowOfSlot(6), 3)
            LoconetChecker.frmSlotsMask.Close()
            main.Close()
            Assert.Equal("", CStr(name))
        End Using
    End Sub

    <Fact>
    Public Sub ThrottleListsTheALMsLocomotives()
        Using bus As New LoconetBus()
            System.IO.File.WriteAllLines(System.IO.Path.Combine(bus.Folder, "alm.dat"), New String() {
                vbTab & "Type" & vbTab & "ID" & vbTab & "Adr" & vbTab & "Description" & vbTab & "Comment",
                "1" & vbTab & "Locomotive" & vbTab & "7" & vbTab & "3" & vbTab & "Big Boy" & vbTab,
                "2" & vbTab & "Throttle" & vbTab & "2" & vbTab & "9" & vbTab & "Hand throttle" & vbTab})
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemThrottle.PerformClick()
            Dim throttle As frmThrottle = LoconetBus.Child(Of frmThrottle)(main)
            Assert.Equal(New Object() {"7/Big Boy"}, System.Linq.Enumerable.ToArray(System.Linq.Enumerable.Cast(Of Object)(throttle.ComboBoxAddress.Items)))
            throttle.Close()
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ConsistOpensAgainAfterClosing()
        Dim main As New LoconetChecker()
        main.Show()
        main.MenuItemConsist.PerformClick()
        Dim consist As frmConsist = LoconetBus.Child(Of frmConsist)(main)
        Assert.Equal("Test", consist.LoksAvailable.Items(0))
        consist.Close()
        Application.DoEvents()
        main.MenuItemConsist.PerformClick()
        Assert.NotSame(consist, LoconetBus.Child(Of frmConsist)(main))
        main.Close()
    End Sub

End Class
