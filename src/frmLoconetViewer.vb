' Shows decoded LocoNet packets as rows in a nine-column list, one row for each call to
' LoconetViewerDispMsg made from outside the form. On load it restores column widths from the
' current user's registry, sets the column titles and links each opcode name to an icon. It then
' sets LoconetChecker.loconet_viewer so packets start to be shown; on close it clears that flag
' and stores the geometry of LoconetChecker.frmLoconetViewerMask. Resizing a column saves all
' widths at once. The menu handlers save the rows as a tab-separated log, clear them, open the
' filter dialog and toggle a hold flag that the display routine reads, together with the shared
' row counter.
Option Strict Off
Option Explicit On 
Imports Microsoft.Win32
Imports System
Imports System.IO
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.CompilerServices

Public Class frmLoconetViewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Default column widths, kept only when the registry has no saved value; the load handler and
    ''' every column resize overwrite them, and a stored value too large for Int16 fails on
    ''' conversion.
    ''' </summary>
    Dim DispCol0 As Int16 = 80 'OpCode
    Dim DispCol1 As Int16 = 80 'Description
    Dim DispCol2 As Int16 = 80 'Name
    Dim DispCol3 As Int16 = 280 'Parameters
    Dim DispCol4 As Int16 = 50 'BDL Adress
    Dim DispCol5 As Int16 = 30 'State
    Dim DispCol6 As Int16 = 80 'Raw hex data
    Dim DispCol7 As Int16 = 50 'message
    Dim DispCol8 As Int16 = 90 'time

    ''' <summary>
    ''' Counts rows added since the form opened; the Clear menu item does not reset it, so the
    ''' status bar keeps the running total after a clear.
    ''' </summary>
    Dim ViewerCounter As Integer = 0

    ''' <summary>
    ''' While True, new rows are still added, but LoconetViewerDispMsg no longer scrolls the list to
    ''' the newest one.
    ''' </summary>
    Dim message_hold As Boolean = False 'keeps track of the state of hold messages
    
    Private Sub frmListViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim item As C1.Win.C1List.ValueItem
        'restore the form config from the registry
        Dim sk1 As RegistryKey
        ' The key is opened writable; if it is missing, CreateSubKey below makes both the
        ' Loconet-Checker and Viewer levels in one call.
        sk1 = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\Viewer", True)
        'if there is no key then create one
        If sk1 Is Nothing Then
            Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            sk1 = parentKey.CreateSubKey("Loconet-Checker\Viewer")
            parentKey.Close()
        End If
        ' A missing value comes back as Nothing, which VB's loose comparison treats as equal to an
        ' empty string, so the default stays; a stored "120" would set DispCol0 to 120.
        If sk1.GetValue("DispCol0") <> "" Then DispCol0 = sk1.GetValue("DispCol0")
        If sk1.GetValue("DispCol1") <> "" Then DispCol1 = sk1.GetValue("DispCol1")
        If sk1.GetValue("DispCol2") <> "" Then DispCol2 = sk1.GetValue("DispCol2")
        If sk1.GetValue("DispCol3") <> "" Then DispCol3 = sk1.GetValue("DispCol3")
        If sk1.GetValue("DispCol4") <> "" Then DispCol4 = sk1.GetValue("DispCol4")
        If sk1.GetValue("DispCol5") <> "" Then DispCol5 = sk1.GetValue("DispCol5")
        If sk1.GetValue("DispCol6") <> "" Then DispCol6 = sk1.GetValue("DispCol6")
        If sk1.GetValue("DispCol7") <> "" Then DispCol7 = sk1.GetValue("DispCol7")
        If sk1.GetValue("DispCol8") <> "" Then DispCol8 = sk1.GetValue("DispCol8")
        sk1.Close()

        'set the title of columns
        ListViewer.AddItemTitles("Op Code;Description;Name;Parameters;BDL Adr;State;Raw Hex;Msg#;Time")
        'adjust the size of columns according to the register
        ListViewer.Splits(0).DisplayColumns(0).Width = DispCol0
        ' Display column indexes follow the semicolon order of the title string, so index 3 is
        ' Parameters and index 8 is Time.
        ListViewer.Splits(0).DisplayColumns(1).Width = DispCol1
        ListViewer.Splits(0).DisplayColumns(2).Width = DispCol2
        ListViewer.Splits(0).DisplayColumns(3).Width = DispCol3
        ListViewer.Splits(0).DisplayColumns(4).Width = DispCol4
        ListViewer.Splits(0).DisplayColumns(5).Width = DispCol5
        ListViewer.Splits(0).DisplayColumns(6).Width = DispCol6
        ListViewer.Splits(0).DisplayColumns(7).Width = DispCol7
        ListViewer.Splits(0).DisplayColumns(8).Width = DispCol8

        'set the flag for the form to be ready to receive message
        LoconetChecker.loconet_viewer = True
        ' Starts at zero to match ViewerCounter, which the display routine writes here on every
        ' call.
        StatusBarViewer.Panels(0).Text = "#Msg: 0"

        'add the icon for list of messages
        With ListViewer.Columns("Op Code").ValueItems.Values
            ' One ValueItem per enum value 0 to 29, whose Value is the enum's name;
            ' LoconetViewerDispMsg writes that same OpCode.ToString text as the first field, which
            ' is what lets the column find the matching picture.
            For opcode As RRAutoLib.Loconet.OpCodes = 0 To 29
                ' A fresh item on each pass, because every Add keeps the object it is given.
                item = New C1.Win.C1List.ValueItem
                item.Value = opcode.ToString()
                Select Case opcode
                    Case 4 'OPC_BUSY
                        item.DisplayValue = ImageList.Images(16)
                    Case 12 'OPC_LINK_SLOTS
                        item.DisplayValue = ImageList.Images(16)
                    Case 27 'OPC_IMM_PACKET
                        item.DisplayValue = ImageList.Images(17)
                    Case 3 'OPC_TRK_OFF
                        item.DisplayValue = ImageList.Images(2)
                    Case 2 'OPC_TRK_ON
                        item.DisplayValue = ImageList.Images(1)
                    Case 1 'OPC_GPOFF
                    Case 29 'OPC_LOCO_ADR
                        item.DisplayValue = ImageList.Images(0)
                    Case 15 'OPC_LOCO_SND
                        item.DisplayValue = ImageList.Images(7)
                    Case 10 'OPC_SLOT_STAT1
                        item.DisplayValue = ImageList.Images(16)
                    Case 5 'OPC_MOVE_SLOTS
                        item.DisplayValue = ImageList.Images(9)
                    Case 20 'Consist control OPC_CONSIST_FUNC 
                        item.DisplayValue = ImageList.Images(0)
                    Case 18 'OPC_RQ_SL_DATA
                        item.DisplayValue = ImageList.Images(0)
                    Case 19 'OPC_SWITCH_REQ
                        item.DisplayValue = ImageList.Images(0)
                    Case 21
                        item.DisplayValue = ImageList.Images(0)
                    Case 14 ' OPC_LOCO_DIRF
                        item.DisplayValue = ImageList.Images(16)
                    Case 9 ' OPC_WR_SL_DATA
                        item.DisplayValue = ImageList.Images(10)
                    Case 22 ' OPC_BELDEMEX_CTRL
                        item.DisplayValue = ImageList.Images(15)
                    Case 0 ' OPC_IDLE
                        item.DisplayValue = ImageList.Images(4)
                    Case 25 ' OPC_BLOCK
                        item.DisplayValue = ImageList.Images(5)
                    Case 8 ' OPC_SL_RD_DATA
                        item.DisplayValue = ImageList.Images(12)
                    Case 28 ' OPC_SENSOR
                        item.DisplayValue = ImageList.Images(6)
                    Case 24 ' OPC_PRI_STAT1
                        item.DisplayValue = ImageList.Images(11)
                    Case 13 ' OPC_SW_STATE
                        item.DisplayValue = ImageList.Images(13)
                    Case 23 ' OPC_LOCO_SPD
                        item.DisplayValue = ImageList.Images(8)
                    Case 6 ' OPC_SLOT_STAT2
                        item.DisplayValue = ImageList.Images(16)
                    Case 16 ' OPC_LOCO_SND
                        item.DisplayValue = ImageList.Images(7)
                    Case 17 ' TURNOUT OPC_SW_REQ
                        item.DisplayValue = ImageList.Images(3)
                    Case 26 ' OPC_GEN_SENSOR
                        item.DisplayValue = ImageList.Images(16)
                    Case 11 ' OPC_CONFIG_SLOT
                        item.DisplayValue = ImageList.Images(16)
                    Case 7 'OPC_UNK_ALM
                        item.DisplayValue = ImageList.Images(3)
                    Case Else
                        item.DisplayValue = ImageList.Images(14)
                End Select
                .Add(item)
            Next
            ' Translate makes the column show an item's DisplayValue image instead of the raw
            ' opcode text, and AnnotatePicture shows the text next to the picture.
            ListViewer.Columns("Op Code").ValueItems.Translate = True
            ListViewer.Columns("Op Code").ValueItems.AnnotatePicture = True
        End With

    End Sub

    ''' <summary>
    ''' Clearing both flags first tells the rest of the program to stop sending packets to this form
    ''' before the settings are written.
    ''' </summary>
    Private Sub frmListViewer_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        LoconetChecker.loconet_viewer = False
        LoconetChecker.frmLoconetViewerActive = False
        Dim sk1 As RegistryKey
        ' Window settings go to the Loconet-Checker key itself, not to the Viewer subkey used for
        ' column widths.
        sk1 = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        'if there is no key then create one
        If sk1 Is Nothing Then
            Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            sk1 = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If
        'save the current config of windows form
        If LoconetChecker.frmLoconetViewerMask.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            ' Position and size are stored only while the window is Normal, so coordinates from a
            ' minimized or maximized state never replace the last normal ones.
            sk1.SetValue("frmViewerLocationX", LoconetChecker.frmLoconetViewerMask.Location.X)
            sk1.SetValue("frmViewerLocationY", LoconetChecker.frmLoconetViewerMask.Location.Y)
            sk1.SetValue("frmViewerWidth", LoconetChecker.frmLoconetViewerMask.Width)
            sk1.SetValue("frmViewerHeight", LoconetChecker.frmLoconetViewerMask.Height)
        End If
        ' The state is stored every time, so a maximized window can be put back while the position
        ' saved for normal mode is kept.
        sk1.SetValue("frmViewerWindowState", LoconetChecker.frmLoconetViewerMask.WindowState)
    End Sub

    ''' <summary>
    ''' Builds one row as nine semicolon-separated fields in title order, which AddItem splits into
    ''' columns; the packet is late-bound under Option Strict Off and needs OpCode, Description,
    ''' ParmsDesc and BytesToString members.
    ''' </summary>
    Sub LoconetViewerDispMsg(ByRef msgCounter As Integer, ByRef strTime As String, ByRef objPacket As Object, ByRef sensor_board As Object, ByRef sensor_state As Object, ByRef source As String, ByRef strNameElement As String)

        'list the messages
        If LoconetChecker.filtering_flag = True Then
            ' With filtering on, a packet is listed and counted only when its opcode's entry in
            ' LoconetChecker.opcode_filter is True; for example, if that entry is False, no row is
            ' added, the counter stays the same, and the steps below still run.
            If LoconetChecker.opcode_filter(objPacket.OpCode) = True Then
                ViewerCounter += 1
                ListViewer.AddItem(objPacket.OpCode.ToString & ";" & objPacket.Description & ";" & strNameElement & ";" & objPacket.ParmsDesc & ";" & sensor_board & ";" & sensor_state & ";" & objPacket.BytesToString(True) & ";" & msgCounter & ";" & strTime)
            End If
        Else
            ListViewer.AddItem(objPacket.OpCode.ToString & ";" & objPacket.Description & ";" & strNameElement & ";" & objPacket.ParmsDesc & ";" & sensor_board & ";" & sensor_state & ";" & objPacket.BytesToString(True) & ";" & msgCounter & ";" & strTime)
            ViewerCounter += 1
        End If

        'show the last message on the GUI list.
        If message_hold = False Then
            ' Setting TopIndex to the row count scrolls to the newest row; hold mode skips this so
            ' the user can read older rows while new ones arrive.
            ListViewer.TopIndex = ListViewer.ListCount
        End If
        
        ' Refreshed on every call, including calls whose packet was filtered out, so the number
        ' shown is the count of listed rows only.
        StatusBarViewer.Panels(0).Text = "#Msg: " & ViewerCounter
    End Sub

    ''' <summary>
    ''' Writes every row as one tab-separated line, starting with Msg# and Time and then columns 0
    ''' to 6, so the log's field order differs from the on-screen order.
    ''' </summary>
    Private Sub MenuItemSaveLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSaveLog.Click
        Dim filename As String = ""
        'if you press cancel the filename will = ""
        SaveFileDialog.Filter = "Log (*.Log)|*.log"
        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            filename = SaveFileDialog.FileName
        End If

        If filename = "" Then
            'if user hit cancel button then return
            Exit Sub
        End If
        Dim fs1 As System.IO.StreamWriter
        ' Opens the file for writing from the start, replacing any existing content.
        fs1 = New System.IO.StreamWriter(filename)
        For i As Integer = 0 To ListViewer.ListCount - 1
            fs1.WriteLine(ListViewer.GetItemText(i, 7) & Chr(9) & ListViewer.GetItemText(i, 8) & Chr(9) & ListViewer.GetItemText(i, 0) & Chr(9) & ListViewer.GetItemText(i, 1) & Chr(9) & ListViewer.GetItemText(i, 2) & Chr(9) & ListViewer.GetItemText(i, 3) & Chr(9) & ListViewer.GetItemText(i, 4) & Chr(9) & ListViewer.GetItemText(i, 5) & Chr(9) & ListViewer.GetItemText(i, 6))
        Next
        fs1.Close()
    End Sub

    Private Sub MenuItemClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemClear.Click
        ' Removes the rows only; ViewerCounter and the status bar text are left as they were.
        ListViewer.ClearItems()
    End Sub

    Private Sub MenuItemFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFilter.Click
        ' The dialog is modal, so the status panel below shows LoconetChecker.filtering_flag as
        ' the dialog left it.
        Dim msgfrm As New frmFilter()
        msgfrm.ShowDialog(Me)
        If LoconetChecker.filtering_flag = True Then
            StatusBarViewer.Panels(1).Text = "Filter: ON "
        Else
            StatusBarViewer.Panels(1).Text = "Filter: Off "
        End If
    End Sub

    Private Sub ColResizeEventHandler(ByVal sender As Object, ByVal e As C1.Win.C1List.ColResizeEventArgs) Handles ListViewer.ColResize
        ' All nine widths are read and saved on each resize, not only the resized column, so the
        ' registry always holds a complete set for the next load.
        DispCol0 = ListViewer.Splits(0).DisplayColumns(0).Width 'OpCode
        DispCol1 = ListViewer.Splits(0).DisplayColumns(1).Width 'Description
        DispCol2 = ListViewer.Splits(0).DisplayColumns(2).Width 'Name
        DispCol3 = ListViewer.Splits(0).DisplayColumns(3).Width 'Parameters
        DispCol4 = ListViewer.Splits(0).DisplayColumns(4).Width 'BDL Adress
        DispCol5 = ListViewer.Splits(0).DisplayColumns(5).Width 'State
        DispCol6 = ListViewer.Splits(0).DisplayColumns(6).Width 'Raw hex data
        DispCol7 = ListViewer.Splits(0).DisplayColumns(7).Width 'message
        DispCol8 = ListViewer.Splits(0).DisplayColumns(8).Width 'time
        'save the changed columns size
        Dim sk1 As RegistryKey
        sk1 = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\Viewer", True)
        'if there is no key then create one
        If sk1 Is Nothing Then
            Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            sk1 = parentKey.CreateSubKey("Loconet-Checker\Viewer")
            parentKey.Close()
        End If
        sk1.SetValue("DispCol0", DispCol0)
        sk1.SetValue("DispCol1", DispCol1)
        sk1.SetValue("DispCol2", DispCol2)
        sk1.SetValue("DispCol3", DispCol3)
        sk1.SetValue("DispCol4", DispCol4)
        sk1.SetValue("DispCol5", DispCol5)
        sk1.SetValue("DispCol6", DispCol6)
        sk1.SetValue("DispCol7", DispCol7)
        sk1.SetValue("DispCol8", DispCol8)
        sk1.Close()
    End Sub

    ''' <summary>
    ''' Toggles hold mode: the menu text and status panel show the new state, and binding is
    ''' suspended or resumed to match.
    ''' </summary>
    Private Sub MenuItemHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemHold.Click
        If message_hold = True Then
            message_hold = False
            MenuItemHold.Text = "Freeze Messages"
            ListViewer.ResumeBinding()
            StatusBarViewer.Panels(2).Text = ""
        Else
            message_hold = True
            ListViewer.SuspendBinding()
            MenuItemHold.Text = "Unfreeze Messages"
            StatusBarViewer.Panels(2).Text = "Messages Frozen"
        End If
    End Sub

End Class
