' The Sensor & Transponding Viewer (frmBDL) as the main window opens it, with two BDL16 boards
' (addresses 1 and 2, rows 1 and 2) listed in the registry.
Public Class SensorViewerTests

    Private Shared Function Open(ByVal bus As LoconetBus) As LoconetChecker
        Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Loconet-Checker")
        key.SetValue("BDLNumber", "2")
        key.SetValue("BDL", "1;0;2;0;")
        Dim main As LoconetChecker = bus.StartMain()
        main.MenuItemBDL.PerformClick()
        Return main
    End Function

    Private Shared Sub Close(ByVal main As LoconetChecker)
        LoconetBus.Child(Of frmBDL)(main).Close()
        main.Close()
        Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        key.DeleteValue("BDLNumber")
        key.DeleteValue("BDL")
    End Sub

    <Fact>
    Public Sub InputReportColoursAndCountsItsPortOfItsBoard()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = Open(bus)
            Dim bdl As frmBDL = LoconetBus.Child(Of frmBDL)(main)
            Dim unknown As Integer = CInt(bdl.TextBoxUnknown_Status.Text)
            ' Board 2, input 3 occupied; the grid refreshes itself every 3 s.
            bus.Send("B2 09 50")
            LoconetBus.Pump(3500)
            Assert.Equal("BDL2", bdl.Grid(2, 0))
            Assert.Equal("1", bdl.Grid(2, 3))
            Assert.Equal("Red", bdl.Grid.GetCellRange(2, 3).Style.Name)
            Assert.Equal("0", bdl.Grid(1, 3))
            Assert.Equal(CStr(unknown - 1), bdl.TextBoxUnknown_Status.Text)
            Assert.Equal("1", bdl.TextBoxBDL_Messages.Text)
            Assert.Equal("__2,_3", bdl.List.GetItemText(bdl.List.ListCount - 1, 4))
            Close(main)
        End Using
    End Sub

    <Fact>
    Public Sub DS54SwitchAndAuxInputsTakeTheirOwnPorts()
        Dim ds54 = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Loconet-Checker\DS54")
        ds54.SetValue("DS54_1", "17")
        ' A SIGM10 whose CML serial is above 32767 gets its own row after the DS54's.
        Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        key.SetValue("CMLNumber", "1")
        key.SetValue("CML", "40000;1;100;False;")
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = Open(bus)
            Dim bdl As frmBDL = LoconetBus.Child(Of frmBDL)(main)
            ' Switches 17-24 (row 3): pair 2's switch input and pair 1's aux input.
            bus.Send("B1 11 70")
            bus.Send("B1 10 50")
            LoconetBus.Pump(3500)
            Assert.Equal("DS54_3", bdl.Grid(3, 0))
            Assert.Equal("1", bdl.Grid(3, 3))
            Assert.Equal("1", bdl.Grid(3, 2))
            Assert.Equal("SIGM40000", bdl.Grid(4, 0))
            Close(main)
        End Using
        ds54.DeleteValue("DS54_1")
        key.DeleteValue("CMLNumber")
        key.DeleteValue("CML")
    End Sub

    ' The load generator sends speed messages for slot 44 at the rate typed; a cleared rate box is
    ' left alone while the user types the new rate.
    <Fact>
    Public Sub LoadMessagesGoOutAtTheRateTyped()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = Open(bus)
            Dim bdl As frmBDL = LoconetBus.Child(Of frmBDL)(main)
            bdl.TextBoxMsg_sec.Text = ""
            bdl.TextBoxMsg_sec.Text = "20"
            bdl.RadioButtonStartMsg.Checked = True
            bus.Expect("A0 2C")
            bdl.RadioButtonStopMsg.Checked = True
            Close(main)
        End Using
    End Sub

    <Fact>
    Public Sub TransponderInBlock6LandsInZone3()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = Open(bus)
            Dim bdl As frmBDL = LoconetBus.Child(Of frmBDL)(main)
            ' Loco 42 present on device 2, block 6: blocks 5 and 6 are zone 3, grid column 16 + 3.
            bus.Send("D0 20 15 00 2A")
            LoconetBus.Pump(3500)
            Assert.Equal("[1];42", bdl.Grid(2, 19))
            Assert.Equal("", bdl.Grid(2, 20))
            Close(main)
        End Using
    End Sub

    <Fact>
    Public Sub UpdLocobufferCountersShowsTheInterfacesReply()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = Open(bus)
            Dim bdl As frmBDL = LoconetBus.Child(Of frmBDL)(main)
            bdl.Button_Update_Counter.PerformClick()
            bus.Expect("81 7E")
            bus.Send("81")
            ' Bad frames 01 02 03 (66051) in D2-D4, collisions 00 00 05 in D6-D8.
            bus.Send("E5 10 50 50 01 00 15 01 02 03 00 03 00 00 05")
            LoconetBus.Pump(500)
            Assert.Equal("66051", bdl.TextBoxBad_Frames.Text)
            Assert.Equal("5", bdl.TextBoxCollisons.Text)
            Close(main)
        End Using
    End Sub

    <Fact>
    Public Sub ClosesAndOpensAgain()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = Open(bus)
            LoconetBus.Child(Of frmBDL)(main).Close()
            Assert.False(LoconetChecker.bdl_viewer)
            ' A report while the window is closed goes nowhere.
            bus.Send("B2 09 50")
            LoconetBus.Pump(300)
            main.MenuItemBDL.PerformClick()
            Assert.True(LoconetChecker.bdl_viewer)
            Assert.Equal("BDL2", LoconetBus.Child(Of frmBDL)(main).Grid(2, 0))
            Close(main)
        End Using
    End Sub

End Class
