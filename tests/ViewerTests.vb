' The Loconet Viewer as the main window opens it: the packet list, its filter, Clear and the
' column widths kept in the Viewer subkey.
Public Class ViewerTests

    <Fact>
    Public Sub ListsPacketsWithTheirFieldsCountsThemAndClears()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemLoconetViewer.PerformClick()
            Dim viewer As frmLoconetViewer = LoconetBus.Child(Of frmLoconetViewer)(main)
            ' Board 2, input 3 occupied.
            bus.Send("B2 09 50")
            LoconetBus.Pump(500)
            Assert.Equal(1, viewer.ListViewer.ListCount)
            Dim row As String() = Array.ConvertAll(Of Integer, String)({0, 1, 3, 4, 5, 6, 7}, Function(c) viewer.ListViewer.GetItemText(0, c))
            ' The seventh column is the packet's bytes with its checksum appended: B2 xor 09 xor
            ' 50 is EB, and 14 is chosen so that all four bytes xor to FF. Column 2 is left out of
            ' the comparison, and the last column must match the main window's current message
            ' number.
            Assert.Equal({"OPC_INPUT_REP", "Sensor report", "Sensor=19 Board=2 Input=3 State=On", "__2,_3", "On", "B2 09 50 14", CStr(LoconetChecker.LoconetMsgNr)}, row)
            Assert.Equal("#Msg: 1", viewer.StatusBarViewer.Panels(0).Text)
            viewer.MenuItemClear.PerformClick()
            Assert.Equal(0, viewer.ListViewer.ListCount)
            viewer.Close()
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub FilterOnListsOnlyTickedOpcodes()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemLoconetViewer.PerformClick()
            Dim viewer As frmLoconetViewer = LoconetBus.Child(Of frmLoconetViewer)(main)
            ' What frmFilter's Closed handler leaves with the filter on and only OPC_INPUT_REP ticked.
            Dim saved As Boolean() = CType(LoconetChecker.opcode_filter.Clone(), Boolean())
            Array.Clear(LoconetChecker.opcode_filter, 0, LoconetChecker.opcode_filter.Length)
            LoconetChecker.opcode_filter(OpCodes.OPC_INPUT_REP) = True
            LoconetChecker.filtering_flag = True
            Try
                ' B0 is not ticked, so this packet must be dropped, and the status bar shows that
                ' only listed packets are counted.
                bus.Send("B0 05 30")
                bus.Send("B2 09 50")
                LoconetBus.Pump(500)
            Finally
                LoconetChecker.filtering_flag = False
                saved.CopyTo(LoconetChecker.opcode_filter, 0)
            End Try
            Assert.Equal(1, viewer.ListViewer.ListCount)
            Assert.Equal("OPC_INPUT_REP", viewer.ListViewer.GetItemText(0, 0))
            Assert.Equal("#Msg: 1", viewer.StatusBarViewer.Panels(0).Text)
            viewer.Close()
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ColumnWidthsAreSavedInTheViewerSubkeyAndRestored()
        Using bus As New LoconetBus()
            Dim main As LoconetChecker = bus.StartMain()
            main.MenuItemLoconetViewer.PerformClick()
            Dim viewer As frmLoconetViewer = LoconetBus.Child(Of frmLoconetViewer)(main)
            ' The viewer gets time to settle before the column width is read.
            LoconetBus.Pump(200)
            ' The user drags the right edge of the Op Code column header 40 pixels to the right.
            Dim width As Integer = viewer.ListViewer.Splits(0).DisplayColumns(0).Width
            ' Column 0 starts at the left edge, so x equal to its width is the header's right
            ' border. With a width of 100, the drag ends at 140, and 140 is what DispCol0 must
            ' hold.
            Mouse(viewer.ListViewer, "OnMouseDown", width)
            Mouse(viewer.ListViewer, "OnMouseMove", width + 40)
            Mouse(viewer.ListViewer, "OnMouseUp", width + 40)
            ' The registry is read only after Close, since closing is when the widths are written.
            viewer.Close()
            Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\Viewer")
            Assert.Equal(width + 40, CInt(key.GetValue("DispCol0")))
            ' Reopening the viewer creates a new form, which must take its width from the subkey.
            main.MenuItemLoconetViewer.PerformClick()
            viewer = LoconetBus.Child(Of frmLoconetViewer)(main)
            Assert.Equal(width + 40, viewer.ListViewer.Splits(0).DisplayColumns(0).Width)
            viewer.Close()
            main.Close()
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Loconet-Checker\Viewer")
        End Using
    End Sub

    ''' <summary>
    ''' Control's protected On* handlers are found through NonPublic and Instance binding, and the
    ''' invoke goes to the list's override. The y value of 5 keeps the pointer within the header
    ''' row.
    ''' </summary>
    Private Shared Sub Mouse(ByVal list As Control, ByVal handler As String, ByVal x As Integer)
        Dim m = GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        m.Invoke(list, {New MouseEventArgs(MouseButtons.Left, 1, x, 5, 0)})
    End Sub

End Class
