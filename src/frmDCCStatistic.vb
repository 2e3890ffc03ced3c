''' <summary>
''' Displays DCC track statistics in two grids and keeps them in step with incoming data. On load it
''' fills the shared DCCStat table with eight groups of labelled rows and shows only the groups
''' switched on in the registry: groups 1 to 4 go in Stat_Grid1 and groups 5 to 8 in Stat_Grid2. It
''' then zeroes them, opens the DCC interface and starts a refresh timer. DCCUpdStatistic redraws
''' one group per message, writing current, previous and difference columns from DCCStat, while the
''' status-panel methods set status bar text; all three re-post themselves onto the UI thread when
''' called from another thread. Closing stops the timer, closes the interface and saves the window
''' layout.
''' </summary>
Public Class frmDCCStatistic

    ''' <summary>
    ''' Style created in Stat_Grid1's style collection but assigned to header rows in both grids,
    ''' giving them blue text on light gray across columns 0 to 3.
    ''' </summary>
    Dim cs_header As C1.Win.C1FlexGrid.CellStyle
    ''' <summary>
    ''' Scratch range reused for each header row while the layout is built.
    ''' </summary>
    Dim rg As C1.Win.C1FlexGrid.CellRange
    ''' <summary>
    ''' Delegate signatures match the three UI-updating methods so each can pass itself to
    ''' BeginInvoke.
    ''' </summary>
    Delegate Sub DCCUpdStatisticCallback(ByRef DCCMsg As dcc_msg_def)
    Delegate Sub StatusDCCStatisticPanel0Callback(ByVal [text] As String)
    Delegate Sub StatusDCCStatisticPanel3Callback(ByVal [text] As String)

    Private Sub DCCStatistik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer


        'Definiton von Header style 
        cs_header = Stat_Grid1.Styles.Add("header")
        ' Header cells hold the group title as text, so the style is typed as String.
        cs_header.DataType = Type.GetType("System.String")
        cs_header.ForeColor = Color.Blue
        cs_header.BackColor = Color.LightGray

        ' Create Array to contain statistic information
        DCCStat(1, 1).description = "Bit Statistics"
        DCCStat(1, 1).data_type = data_type.header
        DCCStat(1, 2).description = "Total Good Bits (good)"
        DCCStat(1, 2).data_type = data_type.number
        DCCStat(1, 3).description = "One Bit Count(good)"
        DCCStat(1, 3).data_type = data_type.number
        DCCStat(1, 4).description = "Zero Bit Count (good)"
        DCCStat(1, 4).data_type = data_type.number
        DCCStat(1, 5).description = "Bits too Short (bad)"
        DCCStat(1, 5).data_type = data_type.number
        DCCStat(1, 6).description = "Bits too Long (bad)"
        DCCStat(1, 6).data_type = data_type.number
        DCCStat(1, 7).description = "Bits between One and Zero (bad)"
        DCCStat(1, 7).data_type = data_type.number
        ' The count includes the header entry, so group 1 has one header and six numbers; later
        ' loops run j from 1 or i from 2 up to this count.
        DCCStat(1, 0).value = "7"

        DCCStat(2, 1).description = "Preamble and Packet Summary"
        DCCStat(2, 1).data_type = data_type.header
        DCCStat(2, 2).description = "Current Preamble length in bits"
        DCCStat(2, 2).data_type = data_type.number
        DCCStat(2, 3).description = "Shortest Preamble length since reset"
        DCCStat(2, 3).data_type = data_type.number
        DCCStat(2, 4).description = "Longest Preamble length since reset"
        DCCStat(2, 4).data_type = data_type.number
        DCCStat(2, 5).description = "Number of packets with preamlbe too short"
        DCCStat(2, 5).data_type = data_type.number
        DCCStat(2, 6).description = "Total Packet Count"
        DCCStat(2, 6).data_type = data_type.number
        DCCStat(2, 7).description = "Packet Count with GOOD Check Byte"
        DCCStat(2, 7).data_type = data_type.number
        DCCStat(2, 0).value = "7"

        DCCStat(3, 1).description = "Timing Statistics"
        DCCStat(3, 1).data_type = data_type.header
        DCCStat(3, 2).description = "Current Packet Duration Time"
        DCCStat(3, 2).data_type = data_type.number
        DCCStat(3, 3).description = "Shortest Packet Duration Time"
        DCCStat(3, 3).data_type = data_type.number
        DCCStat(3, 4).description = "Longest Packet Duration Time"
        DCCStat(3, 4).data_type = data_type.number
        DCCStat(3, 5).description = "Current Inter-Packet Gap Time"
        DCCStat(3, 5).data_type = data_type.number
        DCCStat(3, 6).description = "Shortest Inter-Packet Gap Time"
        DCCStat(3, 6).data_type = data_type.number
        DCCStat(3, 7).description = "Longest Inter-Packet Gap Time"
        DCCStat(3, 7).data_type = data_type.number
        DCCStat(3, 0).value = "7"

        DCCStat(4, 1).description = "Packet Length Statistics"
        DCCStat(4, 1).data_type = data_type.header
        DCCStat(4, 2).description = "Total 2-Byte Packets"
        DCCStat(4, 2).data_type = data_type.number
        DCCStat(4, 3).description = "Total 3-Byte Packets"
        DCCStat(4, 3).data_type = data_type.number
        DCCStat(4, 4).description = "Total 4-Byte Packets"
        DCCStat(4, 4).data_type = data_type.number
        DCCStat(4, 5).description = "Total 5-Byte Packets"
        DCCStat(4, 5).data_type = data_type.number
        DCCStat(4, 6).description = "Total 6-Byte Packets"
        DCCStat(4, 6).data_type = data_type.number
        DCCStat(4, 7).description = "Total 7-Byte Packets"
        DCCStat(4, 7).data_type = data_type.number
        DCCStat(4, 0).value = "7"

        DCCStat(5, 1).description = "Packet Error Statistics"
        DCCStat(5, 1).data_type = data_type.header
        DCCStat(5, 2).description = "Total Packet Count (good)"
        DCCStat(5, 2).data_type = data_type.number
        DCCStat(5, 3).description = "Number of Packtes with Bad Check Byte"
        DCCStat(5, 3).data_type = data_type.number
        DCCStat(5, 4).description = "Number of Packtes with preamble to short"
        DCCStat(5, 4).data_type = data_type.number
        DCCStat(5, 5).description = "Number of Packtes that where to short"
        DCCStat(5, 5).data_type = data_type.number
        DCCStat(5, 6).description = "DCC Tester Ring Overflow Counter"
        DCCStat(5, 6).data_type = data_type.number
        ' Group 5 has only six entries, so its count differs from its neighbours; the count must
        ' be changed whenever a row is added or removed here.
        DCCStat(5, 0).value = "6"

        DCCStat(6, 1).description = "Address Summary Statistics"
        DCCStat(6, 1).data_type = data_type.header
        DCCStat(6, 2).description = "Total Address Count"
        DCCStat(6, 2).data_type = data_type.number
        DCCStat(6, 3).description = "Number of Valid Addresses"
        DCCStat(6, 3).data_type = data_type.number
        DCCStat(6, 4).description = "Number of Idle Packets"
        DCCStat(6, 4).data_type = data_type.number
        DCCStat(6, 5).description = "Number of Accessory Packets"
        DCCStat(6, 5).data_type = data_type.number
        DCCStat(6, 6).description = "Number of Broadcast Packets"
        DCCStat(6, 6).data_type = data_type.number
        DCCStat(6, 7).description = "Number of Unknown Packets"
        DCCStat(6, 7).data_type = data_type.number
        DCCStat(6, 8).description = "Lowest Mobile Address Received"
        DCCStat(6, 8).data_type = data_type.number
        DCCStat(6, 9).description = "Highest Mobile Address Received"
        DCCStat(6, 9).data_type = data_type.number
        ' Group 6 is the largest at nine entries; entries 8 and 9 get special handling in
        ' DCCUpdStatistic.
        DCCStat(6, 0).value = "9"

        DCCStat(7, 1).description = "Packet Type Statistics"
        DCCStat(7, 1).data_type = data_type.header
        DCCStat(7, 2).description = "Total Packet Count"
        DCCStat(7, 2).data_type = data_type.number
        DCCStat(7, 3).description = "Number of Speed Packets"
        DCCStat(7, 3).data_type = data_type.number
        DCCStat(7, 4).description = "Number of Function Packets"
        DCCStat(7, 4).data_type = data_type.number
        DCCStat(7, 5).description = "Number of Analog Packets (playable whistle)"
        DCCStat(7, 5).data_type = data_type.number
        DCCStat(7, 6).description = "Number of Decoder Reset Packets"
        DCCStat(7, 6).data_type = data_type.number
        DCCStat(7, 7).description = "Number of Idle Packets"
        DCCStat(7, 7).data_type = data_type.number
        DCCStat(7, 8).description = "Number of Decoder Idle Packets"
        DCCStat(7, 8).data_type = data_type.number
        DCCStat(7, 0).value = "8"

        DCCStat(8, 1).description = "Bit Timing Statistics"
        DCCStat(8, 1).data_type = data_type.header
        DCCStat(8, 2).description = "Current  One Bit Time"
        DCCStat(8, 2).data_type = data_type.number
        DCCStat(8, 3).description = "Shortest One Bit Time"
        DCCStat(8, 3).data_type = data_type.number
        DCCStat(8, 4).description = "Longest One Bit Time"
        DCCStat(8, 4).data_type = data_type.number
        DCCStat(8, 5).description = "Current  Zero Bit Time"
        DCCStat(8, 5).data_type = data_type.number
        DCCStat(8, 6).description = "Shortest Zero Bit Time"
        DCCStat(8, 6).data_type = data_type.number
        DCCStat(8, 7).description = "Longest  Zero Bit Time"
        DCCStat(8, 7).data_type = data_type.number
        DCCStat(8, 0).value = "7"

        ' Read Registry data and set old values
        ' Open the key in which we want to save values.
        Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        'if key does not exist create it
        If regKey Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            regKey = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If

        ' A missing value comes back as Nothing, which converts to False, so a group with no saved
        ' setting stays hidden.
        If regKey.GetValue("DCCStat1") Then
            DCCStat(1, 0).description = "On"
        End If
        If regKey.GetValue("DCCStat2") Then
            DCCStat(2, 0).description = "On"
        End If
        If regKey.GetValue("DCCStat3") Then
            DCCStat(3, 0).description = "On"
        End If
        If regKey.GetValue("DCCStat4") Then
            DCCStat(4, 0).description = "On"
        End If
        If regKey.GetValue("DCCStat5") Then
            DCCStat(5, 0).description = "On"
        End If
        If regKey.GetValue("DCCStat6") Then
            DCCStat(6, 0).description = "On"
        End If
        If regKey.GetValue("DCCStat7") Then
            DCCStat(7, 0).description = "On"
        End If
        If regKey.GetValue("DCCStat8") Then
            DCCStat(8, 0).description = "On"
        End If
        ' Drawing is suspended while rows are written so the grids repaint once at the end.
        Stat_Grid1.Redraw = False
        Stat_Grid2.Redraw = False
        ' 100 rows leaves room for every group before trimming; all eight groups on would need 28
        ' rows in grid 1 and 30 in grid 2, plus row 0.
        Stat_Grid1.Rows.Count = 100
        Stat_Grid2.Rows.Count = 100
        ' Row numbering starts at 1 in each grid. Example: with only groups 1 and 2 on, group 1
        ' fills rows 1 to 7, group 2 starts at 8 and fills rows 8 to 14, and row ends at 15.
        Dim row = 1
        For i = 1 To 8
            If DCCStat(i, 0).description = "On" Then
                ' The recorded start row is what DCCUpdStatistic and Clear_Statistic_Click use to
                ' find this group's cells, so it must be set before either runs.
                DCCStat(i, 0).grid_start_position = row
                For j = 1 To DCCStat(i, 0).value
                    ' The group number alone chooses the grid, so groups 1 to 4 always share
                    ' Stat_Grid1 and groups 5 to 8 always share Stat_Grid2.
                    If i <= 4 Then
                        Stat_Grid1(row, 0) = DCCStat(i, j).description
                        If DCCStat(i, j).data_type = data_type.header Then
                            rg = Stat_Grid1.GetCellRange(row, 0, row, 3)
                            rg.Style = cs_header
                        End If
                    Else
                        Stat_Grid2(row, 0) = DCCStat(i, j).description
                        If DCCStat(i, j).data_type = data_type.header Then
                            rg = Stat_Grid2.GetCellRange(row, 0, row, 3)
                            rg.Style = cs_header
                        End If
                    End If
                    row = row + 1
                Next j
            End If
            ' After group 4, grid 1 is trimmed to the rows used, and the counter restarts for grid
            ' 2; this runs even when group 4 itself is off. In the example above, Rows.Count
            ' becomes 15.
            If i = 4 Then
                Stat_Grid1.Rows.Count = row
                row = 1
            End If
        Next i

        Stat_Grid1.Select(0, 0, False)
        Stat_Grid2.Select(0, 0, False)
        ' When no group in 5 to 8 is on, row is still 1 and grid 2 keeps only row 0.
        Stat_Grid2.Rows.Count = row 'Reset number of rows in Grid2
        Stat_Grid1.Redraw = True
        Stat_Grid2.Redraw = True

        ' Zeroes the values and fills the value columns of every shown group; it relies on the
        ' start rows recorded above.
        Call Clear_Statistic_Click(New Object, New EventArgs)

        DCC_Statistic = True

        ' The timer is only wired up when the interface reports a connection, so an unconnected
        ' form shows zeros only.
        Call DCCOpen("Statistic") 'Open DCC Interface
        If DCC_Connected Then
            ' Define Timer for reading
            AddHandler myTimer_Stat.Tick, AddressOf TimerEventStatistic
            ' The refresh setting is in seconds and the timer needs milliseconds; a setting of 2
            ' gives 2000.
            myTimer_Stat.Interval = (DCCStatisticRefresh * 1000)
            myTimer_Stat.Enabled = True
            myTimer_Stat.Start()
            StatusBarViewer.Panels(1).Text = "RefreshRate: " & CStr(DCCStatisticRefresh) & "[s]"
            ' Both handlers are called once directly so values appear without waiting a full
            ' interval for the first tick.
            Call TimerEventStatistic(New Object, New EventArgs) ' Update Screen with first values
            Call TimerEventVoltage(New Object, New EventArgs)
        End If
    End Sub

    Private Sub frmDCCStatistic_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        Dim regKey As Microsoft.Win32.RegistryKey

        ' The flag and the interface are released before the timer stops.
        frmDCCStatActive = False
        Call DCCClose("Statistic")
        'Stop Timer and disconnect timer from sub
        myTimer_Stat.Enabled = False
        myTimer_Stat.Stop()
        ' Without removing the handler, a later reload would add a second one and each tick would
        ' run TimerEventStatistic twice.
        RemoveHandler myTimer_Stat.Tick, AddressOf TimerEventStatistic

        'Save window location and format in Register
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        'if key does not exist create it
        If regKey Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            regKey = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If
        ' Position and size are saved only in the normal state, so minimized or maximized bounds
        ' never overwrite the last normal layout; the window state itself is saved every time.
        If frmDCCStatMask.WindowState = FormWindowState.Normal Then 'Save location and format of window
            regKey.SetValue("frmDCCStatLocationX", frmDCCStatMask.Location.X)
            regKey.SetValue("frmDCCStatLocationY", frmDCCStatMask.Location.Y)
            regKey.SetValue("frmDCCStatWidth", frmDCCStatMask.Width)
            regKey.SetValue("frmDCCStatHeight", frmDCCStatMask.Height)
        End If
        regKey.SetValue("frmDCCStatWindowState", frmDCCStatMask.WindowState)
    End Sub

    ''' <summary>
    ''' Sets the text of status panel 0, re-posting itself through BeginInvoke when called off the
    ''' UI thread; the re-posted call finds InvokeRequired false and writes the text.
    ''' </summary>
    Sub StatusDCCStatisticPanel0(ByVal [text] As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        If Me.StatusBarViewer.InvokeRequired Then
            Dim d As New StatusDCCStatisticPanel0Callback(AddressOf StatusDCCStatisticPanel0)
            ' Errors from BeginInvoke are suppressed here, for instance when the form's handle is
            ' already gone.
            On Error Resume Next
            Me.BeginInvoke(d, New Object() {[text]})
        Else
            Me.StatusBarViewer.Panels(0).Text = [text]
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as StatusDCCStatisticPanel0, for status panel 3.
    ''' </summary>
    Sub StatusDCCStatisticPanel3(ByVal [text] As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        If Me.StatusBarViewer.InvokeRequired Then
            Dim d As New StatusDCCStatisticPanel3Callback(AddressOf StatusDCCStatisticPanel3)
            Me.BeginInvoke(d, New Object() {[text]})
        Else
            Me.StatusBarViewer.Panels(3).Text = [text]
        End If
    End Sub

    ''' <summary>
    ''' Redraws the group selected by DCCMsg.adr from the values already stored in DCCStat; the
    ''' message only picks the group. BeginInvoke returns at once, so an off-thread caller does not
    ''' wait for the redraw.
    ''' </summary>
    Sub DCCUpdStatistic(ByRef DCCMsg As dcc_msg_def)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        Dim i As Integer
        If Me.Stat_Grid1.InvokeRequired Then
            Dim d As New DCCUpdStatisticCallback(AddressOf DCCUpdStatistic)
            Me.BeginInvoke(d, New Object() {DCCMsg})
        Else
            Stat_Grid1.Redraw = False
            Stat_Grid2.Redraw = False
            ' Starting at 2 skips the header entry. The cell row is start + i - 1; for a group
            ' starting at row 8, entry 2 lands on row 9, just under its header. Column 1 shows the
            ' current value, column 2 the previous value and column 3 their difference.
            For i = 2 To DCCStat(DCCMsg.adr, 0).value
                Select Case DCCMsg.adr
                    Case 1, 2, 4 'Simple Number other than appl0
                        Stat_Grid1(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 1) = formatNumber(DCCStat(DCCMsg.adr, i).value)
                        Stat_Grid1(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 2) = formatNumber(DCCStat(DCCMsg.adr, i).previous_value)
                        Stat_Grid1(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 3) = formatNumber(DCCStat(DCCMsg.adr, i).value - DCCStat(DCCMsg.adr, i).previous_value)
                    Case 3 'appl0, show in ms
                        ' Timing values are divided by 100000 and shown with " ms"; a raw 250000
                        ' shows as "2.5 ms". The difference column gets the bare quotient with no
                        ' unit.
                        Stat_Grid1(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 1) = (DCCStat(DCCMsg.adr, i).value / 100000).ToString & " ms"
                        Stat_Grid1(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 2) = (DCCStat(DCCMsg.adr, i).previous_value / 100000).ToString & " ms"
                        Stat_Grid1(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 3) = (DCCStat(DCCMsg.adr, i).value - DCCStat(DCCMsg.adr, i).previous_value) / 100000
                    Case 5, 7 'Simple Number 2
                        Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 1) = formatNumber(DCCStat(DCCMsg.adr, i).value)
                        Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 2) = formatNumber(DCCStat(DCCMsg.adr, i).previous_value)
                        Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 3) = formatNumber(DCCStat(DCCMsg.adr, i).value - DCCStat(DCCMsg.adr, i).previous_value)
                    Case 6
                        ' Entries 8 and 9 hold the lowest and highest address, so no difference is
                        ' shown for them.
                        If i = 8 Or i = 9 Then 'correct value possible with -32768, number stored as negative number
                            ' The stored value itself is reduced, not just its display: 32775
                            ' becomes 7. A value of exactly 32768 is left unchanged.
                            If DCCStat(DCCMsg.adr, i).value > 32768 Then
                                DCCStat(DCCMsg.adr, i).value = DCCStat(DCCMsg.adr, i).value - 32768
                            End If
                            Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 1) = formatNumber(DCCStat(DCCMsg.adr, i).value)
                            Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 2) = formatNumber(DCCStat(DCCMsg.adr, i).previous_value)
                            Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 3) = ""
                        Else 'simple Number for Appl6
                            Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 1) = formatNumber(DCCStat(DCCMsg.adr, i).value)
                            Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 2) = formatNumber(DCCStat(DCCMsg.adr, i).previous_value)
                            Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 3) = formatNumber(DCCStat(DCCMsg.adr, i).value - DCCStat(DCCMsg.adr, i).previous_value)
                        End If
                    Case 8 'convert to us
                        ' Bit times are divided by 100 and shown with " us"; a raw 5800 shows as
                        ' "58 us".
                        Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 1) = (DCCStat(DCCMsg.adr, i).value / 100).ToString & " us"
                        Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 2) = (DCCStat(DCCMsg.adr, i).previous_value / 100).ToString & " us"
                        Stat_Grid2(DCCStat(DCCMsg.adr, 0).grid_start_position + i - 1, 3) = (DCCStat(DCCMsg.adr, i).value - DCCStat(DCCMsg.adr, i).previous_value) / 100
                End Select
            Next

            ' Selecting cell 0,0 without showing it moves the selection off the updated cells
            ' before redrawing resumes.
            Stat_Grid1.Select(0, 0, False)
            Stat_Grid2.Select(0, 0, False)
            Stat_Grid1.Redraw = True
            Stat_Grid2.Redraw = True
        End If
    End Sub

    ''' <summary>
    ''' Adds an apostrophe before each group of three digits, counted from the right. Example:
    ''' 1234567 has length 7, so segment is 2; inserting at 4 gives 1234'567 and inserting at 1
    ''' gives 1'234'567. Inserts go right to left, so each earlier insert leaves the later positions
    ''' unchanged.
    ''' </summary>
    Private Function formatNumber(ByVal number As Integer) As String
        Try
            Dim numberS As String
            numberS = number
            Dim len As Integer
            len = numberS.Length
            Dim segment = (len - 1) \ 3
            ' A minus sign takes up one character, so it is not counted as a digit: -1234 has
            ' length 5, giving one segment and the result -1'234, while -123 gets no separator.
            If number < 0 Then segment = (len - 2) \ 3

            Dim move = 3
            For i = 1 To segment
                numberS = numberS.Insert(len - move, "'")
                move = move + 3
            Next

            formatNumber = numberS
        Catch
            ' Any failure returns the number 0, which becomes the string "0".
            formatNumber = 0
        End Try

    End Function

    ''' <summary>
    ''' Resets every numeric entry of the shown groups to zero for both current and previous values,
    ''' and writes matching zero cells. Hidden groups keep their stored values.
    ''' </summary>
    Private Sub Clear_Statistic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear_Statistic.Click
        Dim i, j As Integer

        Stat_Grid1.Redraw = True
        Stat_Grid2.Redraw = True

        ' Clear Statistic
        i = 0
        j = 0
        ' Only the bookkeeping element of table row 0 is touched here; the loop below covers
        ' groups 1 to 8.
        DCCStat(j, i).previous_value = 0
        For j = 1 To 8
            If DCCStat(j, 0).description = "On" Then
                For i = 2 To DCCStat(j, 0).value
                    DCCStat(j, i).previous_value = 0
                    DCCStat(j, i).value = 0
                    Select Case j
                        Case 1, 2, 4 'Simple Number other than appl0
                            Stat_Grid1(DCCStat(j, 0).grid_start_position + i - 1, 1) = 0
                            Stat_Grid1(DCCStat(j, 0).grid_start_position + i - 1, 2) = 0
                            Stat_Grid1(DCCStat(j, 0).grid_start_position + i - 1, 3) = 0
                        ' Cleared cells use the same unit suffixes that DCCUpdStatistic writes, so
                        ' the display looks the same before the first update.
                        Case 3 'appl0, show in ms
                            Stat_Grid1(DCCStat(j, 0).grid_start_position + i - 1, 1) = "0 ms"
                            Stat_Grid1(DCCStat(j, 0).grid_start_position + i - 1, 2) = "0 ms"
                            Stat_Grid1(DCCStat(j, 0).grid_start_position + i - 1, 3) = 0
                        ' Group 6 is cleared like a plain number group, including entries 8 and 9,
                        ' whose difference column DCCUpdStatistic later leaves blank.
                        Case 5, 6, 7 'Simple Number 2
                            Stat_Grid2(DCCStat(j, 0).grid_start_position + i - 1, 1) = 0
                            Stat_Grid2(DCCStat(j, 0).grid_start_position + i - 1, 2) = 0
                            Stat_Grid2(DCCStat(j, 0).grid_start_position + i - 1, 3) = 0
                        Case 8 'show in us
                            Stat_Grid2(DCCStat(j, 0).grid_start_position + i - 1, 1) = "0 us"
                            Stat_Grid2(DCCStat(j, 0).grid_start_position + i - 1, 2) = "0 us"
                            Stat_Grid2(DCCStat(j, 0).grid_start_position + i - 1, 3) = 0
                    End Select
                Next
            End If
        Next

        Stat_Grid1.Redraw = True
        Stat_Grid2.Redraw = True
    End Sub

End Class
