' The LocoNet connection as the main window joins it: connect at start, identify the command
' station from slot 127 and the interface from its peer transfer, count and log the messages.
Public Class LoconetTests

    <Fact>
    Public Sub ConnectsIdentifiesStationAndInterfaceAndLogs()
        Using bus As New LoconetBus()
            Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Loconet-Checker")
            Dim logFile As String = System.IO.Path.Combine(bus.Folder, "loconet.log")
            ' The program reads the port settings named after its first command-line argument.
            Dim arg As String = Environment.GetCommandLineArgs()(1)
            key.SetValue("LocoNetComPort_" & arg, "COM1")
            key.SetValue("LocoNetBaudRate_" & arg, "57600")
            key.SetValue("LogLoconet", "True")
            key.SetValue("LogLoconet_Filename", logFile)
            Dim main As New LoconetChecker()
            Try
                main.Show()
                ' The slot 127 request goes out with its checksum; the interface echoes it.
                bus.Expect("BB 7F 00 3B")
                bus.Send("BB 7F 00 3B")
                ' Slot 127: option switches 3 thrown, 4 and 5 closed (byte 11 = 18h) name a DCS100.
                bus.Send("E7 0E 7F 00 00 00 00 07 00 00 00 18 00 76")
                bus.Expect("81 7E")
                bus.Send("81 7E")
                bus.Send("E5 10 50 50 01 00 15 00 00 00 00 03 00 00 00 1D")
                LoconetBus.Pump(1500)
                Assert.Equal("Station: DCS100", main.StatusBar.Panels(4).Text)
                Assert.Equal("Interface: LocoBuffer (1.53)", main.StatusBar.Panels(5).Text)
                Assert.Equal("#Msg: 4", main.StatusBar.Panels(0).Text)
            Finally
                main.Close()
                key.DeleteValue("LocoNetComPort_" & arg)
                key.DeleteValue("LogLoconet")
            End Try
            Dim lines As String() = System.IO.File.ReadAllLines(logFile)
            Assert.Contains(lines, Function(l) l.Contains(vbTab & "Local" & vbTab) And l.EndsWith("BB 7F 00 3B" & vbTab))
            Assert.Contains(lines, Function(l) l.Contains(vbTab & "Remote" & vbTab) And l.Contains("E7 0E 7F"))
        End Using
    End Sub

End Class
