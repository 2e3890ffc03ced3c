' Loconet ▸ Turnout Checker over the two switches of the ALM database: it throws and closes each in
' turn and shows the feedback the switches (played by the test) put on the bus.
Public Class TurnoutCheckerTests

    <Fact>
    Public Sub ThrowsAndClosesEachSwitchAndShowsItsFeedback()
        Using bus As New LoconetBus()
            System.IO.File.WriteAllLines(System.IO.Path.Combine(bus.Folder, "alm.dat"), New String() {
                vbTab & "Type" & vbTab & "ID" & vbTab & "Address" & vbTab & "Description" & vbTab & "Comment" & vbTab,
                vbTab & "Switch-Solenoid" & vbTab & "1" & vbTab & "6" & vbTab & "Yard entry" & vbTab & vbTab,
                vbTab & "Switch-SlowMotion" & vbTab & "2" & vbTab & "20" & vbTab & "Yard exit" & vbTab & vbTab})
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemTurnoutChecker.PerformClick()
            Dim checker As frmTurnoutChecker = LoconetBus.Child(Of frmTurnoutChecker)(main)
            Assert.Equal(2, checker.ListViewTurnouts.Items.Count)
            checker.NumericUpDownSeconds.Value = 1
            checker.ButtonStart.PerformClick()
            ' Switch 6 and switch 20 (address - 1 in the request), thrown then closed; the answer is
            ' the output state report.
            Dim adr As String() = {"05", "13"}
            For row As Integer = 0 To 1
                bus.Expect("B0 " & adr(row) & " 10")
                bus.Send("B1 " & adr(row) & " 10")
                LoconetBus.Pump(300)
                Assert.Equal("Thrown", checker.ListViewTurnouts.Items(row).SubItems(4).Text)
                bus.Expect("B0 " & adr(row) & " 30")
                bus.Send("B1 " & adr(row) & " 20")
                LoconetBus.Pump(300)
                Assert.Equal("Closed", checker.ListViewTurnouts.Items(row).SubItems(4).Text)
            Next
            LoconetBus.Pump(1200)
            Assert.Equal("Done", checker.LabelCurrent.Text)
            checker.Close()
            main.Close()
        End Using
    End Sub

End Class
