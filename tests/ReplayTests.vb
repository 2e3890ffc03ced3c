' Loconet ▸ Record/Replay as the main window opens it: record what the bus carries to a file, then
' replay the file onto the bus. The window takes its file names only through its file dialogs; they
' are answered as a user would, from a timer that ticks inside the dialog's modal loop.
Public Class ReplayTests

    <Fact>
    Public Sub RecordsPacketsAndReplaysThemSkippingAMalformedLine()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemRecord.PerformClick()
            Dim replay As frmReplay = LoconetBus.Child(Of frmReplay)(main)
            Dim file As String = System.IO.Path.Combine(bus.Folder, "record.log")
            AnswerFileDialog(file)
            replay.ButtonRecord.PerformClick()
            ' A sensor report and a switch request from others on the bus.
            bus.Send("B2 05 10")
            bus.Send("B0 05 30")
            LoconetBus.Pump(500)
            replay.ButtonRecord.PerformClick()
            Assert.Equal("Packets recorded: 2", replay.LabelRecord.Text)
            Dim lines As String() = System.IO.File.ReadAllLines(file)
            Assert.Equal(2, lines.Length)
            Assert.Matches("^\d\d:\d\d:\d\d\.\d\d\d\tB2 05 10 58$", lines(0))
            Assert.Matches("^\d\d:\d\d:\d\d\.\d\d\d\tB0 05 30 7A$", lines(1))

            System.IO.File.WriteAllLines(file, New String() {lines(0), "12:00:00.000" & vbTab & "no packet", lines(1)})
            AnswerFileDialog(file)
            replay.ButtonReplay.PerformClick()
            bus.Expect("B2 05 10 58 B0 05 30 7A")
            Assert.Equal("Packets replayed: 2 of 2 (1 lines skipped)", replay.LabelReplay.Text)
            replay.Close()
            main.Close()
        End Using
    End Sub

    ''' <summary>Types the name into the next file dialog and presses its Save or Open button.</summary>
    Private Shared Sub AnswerFileDialog(ByVal fileName As String)
        Dim timer As New Timer()
        timer.Interval = 200
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In System.Linq.Enumerable.ToList(System.Linq.Enumerable.OfType(Of Form)(Application.OpenForms))
                    If dialog.Modal Then
                        timer.Dispose()
                        For Each c As Control In dialog.Controls
                            If c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = fileName
                        Next
                        For Each c As Control In dialog.Controls
                            If c.Text = "Save" Or c.Text = "Open" Then CType(c, Button).PerformClick()
                        Next
                    End If
                Next
            End Sub
        timer.Start()
    End Sub

End Class
