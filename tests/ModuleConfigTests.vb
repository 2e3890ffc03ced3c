' Command Station and Module Configuration as the main window opens them; the test plays the
' command station (slot 127) and a BDL16x answering its option-switch reads and writes.
Public Class ModuleConfigTests

    <Fact>
    Public Sub CommandStationConfigurationShowsTheStationsSwitches()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemCommandStation.PerformClick()
            bus.Expect("BB 7F 00 3B")
            ' OpSw 13 closed (byte 4 = 10h): purge after 600 s.
            bus.Send("E7 0E 7F 00 10 00 00 07 00 00 00 18 00")
            LoconetBus.Pump(500)
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = LoconetChecker.frmCommandStationMask.DCS_grid
            Assert.Equal("DCS100", grid.Cols(2).Caption)
            Assert.Equal("Command Station", grid(grid.FindRow("       Act as a command station", 1, 1, False, True, False), 2))
            Assert.Equal("600 seconds", grid(grid.FindRow("       Loco address purge", 1, 1, False, True, False), 2))
            LoconetChecker.frmCommandStationMask.Close()
            main.Close()
            ' A LocoPS (byte 11 = 0Ch) shows only its own seven rows, and its master mode row follows OpSw 5 (byte 3 = 10h).
            main = bus.StartMain("0C")
            main.MenuItemCommandStation.PerformClick()
            bus.Expect("BB 7F 00 3B")
            bus.Send("E7 0E 7F 10 00 00 00 07 00 00 00 0C 00")
            LoconetBus.Pump(500)
            grid = LoconetChecker.frmCommandStationMask.DCS_grid
            Assert.Equal(8, grid.Rows.Count)
            Assert.Equal(True, grid(grid.FindRow("       Command station master mode", 1, 1, False, True, False), 2))
            LoconetChecker.frmCommandStationMask.Close()
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ModuleConfigurationReadsABDLAndWritesAModifiedSwitch()
        Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Loconet-Checker")
        key.SetValue("AutoHWDetection", "False")
        key.SetValue("BDLNumber", "1")
        key.SetValue("BDL", "1;1;")
        Try
            Using bus As New LoconetBus()
                Dim main As LoconetChecker = bus.StartMain()
                main.MenuItemConfiguration.PerformClick()
                bus.Expect("BB 7F 00 3B")
                bus.Send("E7 0E 7F 00 00 00 00 07 00 00 00 18 00")
                Dim hw As frmSettingsHW = LoconetChecker.frmSettingsHWMask
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = hw.BDL_grid
                ' Rows 3 on name the switches read; board 1 answers OpSw 1 closed, the others thrown.
                For row As Integer = 3 To grid.Rows.Count - 1
                    Dim n As Integer = CInt(Mid(CStr(grid(row, 0)), 5)) - 1
                    bus.Expect("D0 60 00 01 " & ((n \ 8) << 4 Or (n Mod 8) << 1).ToString("X2"))
                    bus.Send(If(n = 0, "B4 00 30", "B4 00 10"))
                Next
                LoconetBus.Pump(500)
                Assert.Equal("Done ...", hw.StatusBar1.Text)
                Assert.Equal(True, grid(3, 2))
                Assert.Equal(False, grid(4, 2))
                ' The user clicks OpSw 1 of board 1, then Write Modified: OpSw 1 is written thrown.
                Dim onMouseDown = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                onMouseDown.Invoke(grid, New Object() {New MouseEventArgs(MouseButtons.Left, 1, grid.Cols(0).Width + grid.Cols(1).Width + 10, 3 * grid.Rows.DefaultSize + 5, 0)})
                hw.ButtonBDLWriteModified.PerformClick()
                bus.Expect("D0 70 00 01 00 5E")
                bus.Send("B4 00 7F")
                LoconetBus.Pump(500)
                Assert.Equal(False, grid(3, 2))
                Assert.Equal("Done ...", hw.StatusBar1.Text)
                hw.Close()
                main.Close()
            End Using
        Finally
            key.DeleteValue("AutoHWDetection")
            key.DeleteValue("BDLNumber")
            key.DeleteValue("BDL")
        End Try
    End Sub

End Class
