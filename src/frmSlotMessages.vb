''' <summary>
''' Shows, in a semicolon-delimited grid, the message log that frmSlots keeps in slots_msg for the
''' slot chosen by frmSlots.grid_x. On Load the grid is cleared, given 23 column titles, filled by
''' calling add_line once per logged entry, and then given fixed widths for its first 22 columns.
''' add_line fills only the fields that belong to an entry's opcode and leaves the other columns
''' empty. frmSlots.grid_x and slots_msg must be set before this form loads, and they are read again
''' for every row.
''' </summary>
Public Class frmSlotMessages
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Widths for display columns 0 to 21, applied in order at the end of Load; the 23rd column
    ''' (Spd Stp.) has no entry here and keeps the grid's own width.
    ''' </summary>
    Private SlotDispCol0 As Short = 30
    Private SlotDispCol1 As Short = 70
    Private SlotDispCol2 As Short = 115
    Private SlotDispCol3 As Short = 60
    Private SlotDispCol4 As Short = 30
    Private SlotDispCol5 As Short = 40
    Private SlotDispCol6 As Short = 50
    Private SlotDispCol7 As Short = 60
    Private SlotDispCol8 As Short = 30
    Private SlotDispCol9 As Short = 30
    Private SlotDispCol10 As Short = 30
    Private SlotDispCol11 As Short = 30
    Private SlotDispCol12 As Short = 30
    Private SlotDispCol13 As Short = 30
    Private SlotDispCol14 As Short = 30
    Private SlotDispCol15 As Short = 30
    Private SlotDispCol16 As Short = 30
    Private SlotDispCol17 As Short = 30
    Private SlotDispCol18 As Short = 30
    Private SlotDispCol19 As Short = 30
    Private SlotDispCol20 As Short = 30
    Private SlotDispCol21 As Short = 60

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Builds one grid row from entry i of the current slot's log. The row starts with counter,
    ''' time stamp and opcode, the first three titled columns. Each opcode branch then adds a string
    ''' of separators so that its values land under the matching titles in Load.
    ''' </summary>
    Private Sub add_line(ByVal i As Short)
        Dim temp_str As String

        temp_str = frmSlots.slots_msg(frmSlots.grid_x, i).msg_counter & ";" & _
        frmSlots.slots_msg(frmSlots.grid_x, i).time_stamp & ";" & _
        frmSlots.slots_msg(frmSlots.grid_x, i).msg_type

        ' VB Select Case never falls through, so an empty Case, like any opcode not listed, leaves
        ' the row with only its first three fields.
        Select Case frmSlots.slots_msg(frmSlots.grid_x, i).msg_type
            ' The four " ;" pieces leave Status, Adr and Speed blank, so direction lands in the
            ' Direction column; "; ;" then skips Consist before F0 to F4.
            Case "OPC_LOCO_DIRF"
                '0-Direktion;F0;F1;F2;F3;F4'
                temp_str = temp_str & " ; ; ; ;" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).direction.ToString() & _
                "; ;" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f0.ToString() & _
                ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f1.ToString() & _
                ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f2.ToString() & _
                ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f3.ToString() & _
                ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f4.ToString() & _
                ";;;;;;;;;"
            Case "OPC_LOCO_SND"
                ' Eleven separators skip Status through F4, so f5 is the 11th field after the
                ' opcode and sits under F5.
                temp_str = temp_str & " ;;;;;;;;;;;" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f5.ToString() & _
                ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f6.ToString() & _
                ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f7.ToString() & _
                ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f8.ToString() & _
                ";"
            Case "OPC_SLOT_STAT1"
                ' A single separator puts status directly under Status.
                temp_str = temp_str & ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).status.ToString()
            Case "OPC_LOCO_SPD"
                ' Three separators skip Status and Adr, so speed falls under Speed.
                temp_str = temp_str & ";;;" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).speed
            ' These two opcodes fill the full row. The ";;;;;" after f8 leaves F9 to F12 empty, so
            ' throttle_id and SpeedSteps land under Throttle-Id and Spd Stp.
            Case "OPC_SL_RD_DATA", "OPC_WR_RD_DATA"
                temp_str = temp_str & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).status.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).adr & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).speed & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).direction.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).consist.ToString & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f0.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f1.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f2.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f3.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f4.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f5.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f6.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f7.ToString() & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).f8.ToString() & _
                             ";;;;;" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).throttle_id & ";" & _
                             frmSlots.slots_msg(frmSlots.grid_x, i).SpeedSteps.ToString()

            Case "OPC_RQ_SL_DATA"
            Case "OPC_MOVE_SLOTS"
                temp_str = temp_str & ";" & frmSlots.slots_msg(frmSlots.grid_x, i).status.ToString()
            Case "OPC_UNLINK_SLOTS"
            Case "OPC_LINK_SLOTS"
            ' The padding is 15 separators (Status through F8 left empty), so f9 to f12 fall under
            ' F9 to F12.
            Case "OPC_IMM_PACKET"
                temp_str = temp_str & " ; ; ; ;; ;;;;;;;;;;" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f9.ToString() & ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f10.ToString() & ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f11.ToString() & ";" & _
                frmSlots.slots_msg(frmSlots.grid_x, i).f12.ToString() & ";"


        End Select
        ' The grid splits the string on ";" into cells, so a missing or extra separator above
        ' shifts every later value into the wrong column.
        SlotList.AddItem(temp_str)

    End Sub
    Private Sub frmSlotMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Slot-Messages for Slot " & frmSlots.grid_x
        SlotList.ClearItems()

        Dim i As Integer


        ' These titles set the column order that every branch of add_line counts its separators
        ' against.
        SlotList.AddItemTitles("Msg#;Time;Opcode;Status;Adr;Speed;Direction;Consist;F0;F1;F2;F3;F4;F5;F6;F7;F8;F9;F10;F11;F12;Throttle-Id;Spd Stp.")


        ' Index 0 of the slot's log holds msg_counter and counter, and rows are read from 1 to
        ' 1000. Once more than 1000 messages have arrived, entries counter+1 to 1000 are listed
        ' first, ahead of 1 to counter. With counter = 5 and msg_counter = 1003, rows 6..1000 are
        ' added, then 1..5.
        If frmSlots.slots_msg(frmSlots.grid_x, 0).msg_counter > 1000 Then
            'we have to add the last messages
            For i = (frmSlots.slots_msg(frmSlots.grid_x, 0).counter + 1) To 1000
                add_line(i)
            Next
        End If

        ' With 1000 or fewer messages only 1 to counter are shown; if counter is 0 the loop runs
        ' no times and the grid shows only its titles.
        For i = 1 To frmSlots.slots_msg(frmSlots.grid_x, 0).counter
            add_line(i)
        Next

        ' All rows are added before binding resumes, and the column widths are set after it.
        SlotList.ResumeBinding()

        SlotList.Splits(0).DisplayColumns(0).Width = _
            SlotDispCol0

        SlotList.Splits(0).DisplayColumns(1).Width = _
            SlotDispCol1

        SlotList.Splits(0).DisplayColumns(2).Width = _
            SlotDispCol2

        SlotList.Splits(0).DisplayColumns(3).Width = _
            SlotDispCol3

        SlotList.Splits(0).DisplayColumns(4).Width = _
            SlotDispCol4

        SlotList.Splits(0).DisplayColumns(5).Width = _
            SlotDispCol5

        SlotList.Splits(0).DisplayColumns(6).Width = _
            SlotDispCol6

        SlotList.Splits(0).DisplayColumns(7).Width = _
            SlotDispCol7

        SlotList.Splits(0).DisplayColumns(8).Width = _
            SlotDispCol8

        SlotList.Splits(0).DisplayColumns(9).Width = _
            SlotDispCol9

        SlotList.Splits(0).DisplayColumns(10).Width = _
            SlotDispCol10

        SlotList.Splits(0).DisplayColumns(11).Width = _
            SlotDispCol11

        SlotList.Splits(0).DisplayColumns(12).Width = _
            SlotDispCol12

        SlotList.Splits(0).DisplayColumns(13).Width = _
            SlotDispCol13

        SlotList.Splits(0).DisplayColumns(14).Width = _
            SlotDispCol14

        SlotList.Splits(0).DisplayColumns(15).Width = _
            SlotDispCol15

        SlotList.Splits(0).DisplayColumns(16).Width = _
            SlotDispCol16

        SlotList.Splits(0).DisplayColumns(17).Width = _
            SlotDispCol17

        SlotList.Splits(0).DisplayColumns(18).Width = _
            SlotDispCol18

        SlotList.Splits(0).DisplayColumns(19).Width = _
            SlotDispCol19

        SlotList.Splits(0).DisplayColumns(20).Width = _
            SlotDispCol20

        SlotList.Splits(0).DisplayColumns(21).Width = _
            SlotDispCol21


    End Sub

    Private Sub SlotList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SlotList.Click

    End Sub
End Class
