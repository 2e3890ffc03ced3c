' DCC ▸ DCC Viewer against the tester on the port DCCComPort names (the test plays the tester): the
' commands go out, the version line is taken, and decoded packet lines fill the list and the loco grid.
Public Class DccTests

    <Fact>
    Public Sub ViewerConnectsAndShowsDecodedPackets()
        Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Loconet-Checker")
        Dim crossThreadChecks As Boolean = Control.CheckForIllegalCrossThreadCalls
        Using tester As New LoconetBus("COM5")
            key.SetValue("DCCComPort", "COM5")
            Dim main As New LoconetChecker()
            main.Show()
            Assert.True(main.MenuItemDCC.Enabled)
            main.MenuItemDCCViewer.PerformClick()
            Dim viewer As frmDCCViewer = LoconetBus.Child(Of frmDCCViewer)(main)
            ' S stops any output, V asks for the version; once it is accepted F, and T starts the output.
            tester.Expect("53 0A 56 0A")
            tester.SendText("PRICOM Design DCC Pocket Tester - Version 1.52" & vbCrLf)
            tester.Expect("46 0A 54 0A")
            tester.SendText("ADR=0003 CMD=Speed    STP=128   DIR=FWD SPD=0042" & vbCrLf &
                            "ADR=0003 CMD=Function GRP=F0-4  VAL=10010" & vbCrLf &
                            "ADR=0012 CMD=Accessry VAL=Left          ACT=On" & vbCrLf)
            LoconetBus.Pump(1000)
            Assert.Equal("DCC Pocket Tester,   Version: 1.52    Comport: COM5   Baudrate: 115200", viewer.StatusBarViewer.Panels(0).Text)
            Assert.Equal(3, viewer.DCCList.ListCount)
            Assert.Equal("Speed", viewer.DCCList.GetItemText(0, 2))
            Assert.Equal("F0: On  F1: Off  F2: Off  F3: On  F4: Off", viewer.DCCList.GetItemText(1, 4))
            ' An accessory line whose two-letter action ends it is decoded, not marked Corrupted.
            Assert.Equal("Switch: Left   Act: On", viewer.DCCList.GetItemText(2, 4))
            Assert.Equal(New Object() {3, " 42", "128", "FWD", True, False, False, True, False},
                         Array.ConvertAll(Of Integer, Object)(New Integer() {0, 1, 2, 3, 4, 5, 6, 7, 8}, Function(col) viewer.LokGrid(1, col)))
            ' Clear All forgets an accessory address above 999 too, so when it comes again it gets a new row.
            tester.SendText("ADR=1500 CMD=Accessry VAL=Left          ACT=On" & vbCrLf)
            LoconetBus.Pump(500)
            viewer.MenuItemClearAll.PerformClick()
            tester.SendText("ADR=1500 CMD=Accessry VAL=Left          ACT=On" & vbCrLf)
            LoconetBus.Pump(500)
            Assert.Equal(1500, CInt(viewer.SwitchGrid(1, 0)))
            ' Past 130 locomotive and 300 accessory addresses, messages for further addresses are dropped.
            For adr As Integer = 1 To 301
                tester.SendText(If(adr <= 131, "ADR=" & adr.ToString("0000") & " CMD=Speed    STP=128   DIR=FWD SPD=0042" & vbCrLf, "") &
                                "ADR=" & (adr + 1500).ToString("0000") & " CMD=Accessry VAL=Left          ACT=On" & vbCrLf)
            Next
            LoconetBus.Pump(2000)
            Assert.Equal(131, viewer.LokGrid.Rows.Count)
            Assert.Equal(301, viewer.SwitchGrid.Rows.Count)
            viewer.Close()
            main.Close()
        End Using
        key.DeleteValue("DCCComPort")
        Control.CheckForIllegalCrossThreadCalls = crossThreadChecks
    End Sub

End Class
