Imports C1.Win.C1FlexGrid
Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

    '  ds64 definitions

#Region "DS64 Handlers"

    ''' <summary>
    ''' Keeps the in-memory DS64 switch tables in step with one cell edit in the DS64 grid. The grid
    ''' shows either raw option switches or logic lines, as chosen by ds64_ops_logic. In the raw
    ''' view, the edited row is matched to a switch by grid_line and that switch's state is toggled.
    ''' In the logic view, the row is matched to a logic line, which maps to one or more switches or
    ''' to the number pairs in DS64Idx. Each changed cell gets a style for its kind of change, the
    ''' touched entries are flagged modified, and the write button is enabled at the end.
    ''' </summary>
    Private Sub DS64_grid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles DS64_Grid.AfterEdit

        ' num becomes a switch index in the logic view. loopnumber is a switch index in the raw
        ' view and a logic line index in the logic view.
        Dim num As Integer
        Dim loopnumber As Integer
        Dim routeLogic As Boolean = False

        ' The decoder selector and the compare button stay disabled after an edit. This handler
        ' only turns the write button on.
        ComboBoxDS64.Enabled = False
        ButtonDS64CompareWithDefault.Enabled = False

        ' get column and row
        Dim col As Integer = DS64_Grid.Col
        ' Row and column are read here, before the selection is moved to cell (0, 0) at the end of
        ' the handler.
        Dim row As Integer = DS64_Grid.Row

        ' False means each grid row is one raw option switch. True means each row is a logic line,
        ' which may stand for several switches or for a number.
        If ds64_ops_logic = False Then
            '  get  line of the item to be changed
            cr_changed = DS64_Grid.GetCellRange(row, col)
            ' The cs_changed style keeps the edit visible in the grid.
            cr_changed.Style = cs_changed
            ' Only first index 0 of the switch table is searched for grid_line, and that row then
            ' serves as the switch's row in every column.
            loopnumber = 1

            ' The search starts at index 1 and has no upper bound. Every editable row must be the
            ' grid_line of some switch from index 1 up.
            While (row <> DS64_OPSW(0, loopnumber).grid_line)
                loopnumber += 1
            End While
            ' Grid column col maps to the first index col - 1 of the switch table.
            DS64_OPSW(col - 1, loopnumber).modified = True
            ' Each edit flips the stored state instead of reading the cell. The switch and the
            ' checkbox stay in step only if every AfterEdit follows exactly one change of the
            ' cell.
            If DS64_OPSW(col - 1, loopnumber).state = opsw_state.closed Then
                DS64_OPSW(col - 1, loopnumber).state = opsw_state.thrown
            Else
                DS64_OPSW(col - 1, loopnumber).state = opsw_state.closed
            End If
        Else   'Logic combobox selected
            cr_changed = DS64_Grid.GetCellRange(row, col)
            ' As in the raw view, this search has no upper bound, so every row in the logic view
            ' must be the grid_line of some logic line from index 1 up.
            loopnumber = 1
            ' find current logic line number from grid
            While (row <> DS64_OPSW_logic(loopnumber).grid_line)
                loopnumber += 1
            End While
            'OPSW
            num = 1
            ' Special cases
            If loopnumber = 5 Or loopnumber = 7 Or loopnumber = 9 Or loopnumber = 11 Or loopnumber >= 27 And loopnumber <= ConstNumberDS64Logic Then
                ' Lines from 27 up only clear RouteEdit. Their switch states are not changed here.
                If Not (loopnumber = 5 Or loopnumber = 7 Or loopnumber = 9 Or loopnumber = 11) Then
                    ' This is the only place in this handler that touches RouteEdit, and it only
                    ' ever clears it.
                    RouteEdit = False
                Else
                    routeLogic = True
                    If loopnumber = 5 Or loopnumber = 7 Then
                        DS64Idx(col - 1, 0).modified = True
                        If loopnumber = 5 Then
                            DS64Idx(col - 1, 0).value1 = CInt(DS64_Grid(row, col))
                            DS64Idx(col - 1, 0).value2 = CInt(DS64_Grid(row + 2, col))
                        Else
                            DS64Idx(col - 1, 0).value1 = CInt(DS64_Grid(row - 2, col))
                            DS64Idx(col - 1, 0).value2 = CInt(DS64_Grid(row, col))
                        End If
                    Else
                        DS64Idx(col - 1, 1).modified = True
                        If loopnumber = 9 Then
                            DS64Idx(col - 1, 1).value1 = CInt(DS64_Grid(row, col))
                            DS64Idx(col - 1, 1).value2 = CInt(DS64_Grid(row + 2, col))
                        Else
                            DS64Idx(col - 1, 1).value1 = CInt(DS64_Grid(row - 2, col))
                            DS64Idx(col - 1, 1).value2 = CInt(DS64_Grid(row, col))
                        End If
                    End If
                    cr_changed.Style = cs_DS64NumberChanged
                End If
                ' Switch 1 of this column is flagged for every special line, including those from
                ' 27 up, although its state is not changed here.
                DS64_OPSW(col - 1, 1).modified = True

            Else   'End Special Case  5, 7, 9, 11, 27.. 
                ' num is used only by the bool branch below. The combobox cases write to fixed
                ' switch numbers.
                While (loopnumber <> DS64_OPSW(0, num).logic_number)
                    num += 1
                End While
                ' Bool lines toggle the stored state, as the raw view does, so they also rely on
                ' exactly one AfterEdit per checkbox change.
                If DS64_OPSW_logic(loopnumber).data_type = data_type.bool Then
                    cr_changed.Style = cs_DS64boolchanged
                    If DS64_OPSW(col - 1, num).state = opsw_state.closed Then
                        DS64_OPSW(col - 1, num).state = opsw_state.thrown
                    Else
                        DS64_OPSW(col - 1, num).state = opsw_state.closed
                    End If
                    DS64_OPSW(col - 1, num).modified = True
                End If
                If DS64_OPSW_logic(loopnumber).data_type = data_type.combobox Then
                    ' Type
                    If loopnumber = 2 Then
                        cr_changed.Style = cs_DS64comboTypeChanged
                        DS64_OPSW(col - 1, 1).modified = True
                        ' Here and in the cases below, a value that matches no Case leaves the
                        ' switch flagged as modified with its state unchanged.
                        Select Case CStr(DS64_Grid(row, col))
                            Case "Static"
                                DS64_OPSW(col - 1, 1).state = opsw_state.closed
                            Case "Pulse"
                                DS64_OPSW(col - 1, 1).state = opsw_state.thrown
                        End Select
                    End If
                    ' Startup
                    If loopnumber = 14 Then
                        cr_changed.Style = cs_DS64comboStartupChanged
                        DS64_OPSW(col - 1, 8).modified = True
                        Select Case CStr(DS64_Grid(row, col))
                            Case "65ms"
                                DS64_OPSW(col - 1, 8).state = opsw_state.thrown
                            Case "130ms"
                                DS64_OPSW(col - 1, 8).state = opsw_state.closed
                        End Select
                    End If
                    ' last State
                    If loopnumber = 13 Then
                        cr_changed.Style = cs_DS64comboLastChanged
                        DS64_OPSW(col - 1, 6).modified = True
                        Select Case CStr(DS64_Grid(row, col))
                            Case "Last State"
                                DS64_OPSW(col - 1, 6).state = opsw_state.thrown
                            Case "Wait for Command"
                                DS64_OPSW(col - 1, 6).state = opsw_state.closed
                        End Select
                    End If
                    ' Priority
                    If loopnumber = 23 Then
                        cr_changed.Style = cs_DS64comboPriorityChanged
                        DS64_OPSW(col - 1, 14).modified = True
                        Select Case CStr(DS64_Grid(row, col))
                            Case "Loconet"
                                DS64_OPSW(col - 1, 14).state = opsw_state.thrown
                            Case "Track"
                                DS64_OPSW(col - 1, 14).state = opsw_state.closed
                        End Select
                    End If
                End If ' logic state = combobox

                '   Computer Compatibility
                If loopnumber = 24 Then
                    cr_changed.Style = cs_DS64comboCompChanged
                    DS64_OPSW(col - 1, 10).modified = True
                    Select Case CStr(DS64_Grid(row, col))
                        Case "Throttle(B0)/Computer(BD)"
                            DS64_OPSW(col - 1, 10).state = opsw_state.thrown
                        Case "Computer(BD)"
                            DS64_OPSW(col - 1, 10).state = opsw_state.closed
                    End Select
                End If
            End If 'End normal logic

            ' Feedback Message
            If loopnumber = 17 Then
                cr_changed.Style = cs_DS64comboMsgChanged
                DS64_OPSW(col - 1, 21).modified = True
                Select Case CStr(DS64_Grid(row, col))
                    Case "B1"
                        DS64_OPSW(col - 1, 21).state = opsw_state.closed
                    Case "B2"
                        DS64_OPSW(col - 1, 21).state = opsw_state.thrown
                End Select
            End If
            ' Time
            If loopnumber = 3 Then
                cr_changed.Style = cs_DS64comboTimeChanged
                ' set the pulse duration switches 2 to 5
                DS64_OPSW(col - 1, 2).modified = True
                DS64_OPSW(col - 1, 3).modified = True
                DS64_OPSW(col - 1, 4).modified = True
                DS64_OPSW(col - 1, 5).modified = True
                ' Switches 2 to 5 form a four-bit count with closed as 1 and weights 1, 2, 4 and
                ' 8. A count n of 1 to 15 means n times 200ms, and 0 means 65ms. For example,
                ' 1000ms is 5, so switches 2 and 4 are closed and 3 and 5 are thrown.
                Select Case CStr(DS64_Grid(row, col))
                    Case "65ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 5).state = opsw_state.thrown
                    Case "200ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.closed
                        DS64_OPSW(col - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 5).state = opsw_state.thrown
                    Case "400ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 3).state = opsw_state.closed
                        DS64_OPSW(col - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 5).state = opsw_state.thrown
                    Case "600ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.closed
                        DS64_OPSW(col - 1, 3).state = opsw_state.closed
                        DS64_OPSW(col - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 5).state = opsw_state.thrown
                    Case "800ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 4).state = opsw_state.closed
                        DS64_OPSW(col - 1, 5).state = opsw_state.thrown
                    Case "1000ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.closed
                        DS64_OPSW(col - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 4).state = opsw_state.closed
                        DS64_OPSW(col - 1, 5).state = opsw_state.thrown
                    Case "1200ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 3).state = opsw_state.closed
                        DS64_OPSW(col - 1, 4).state = opsw_state.closed
                        DS64_OPSW(col - 1, 5).state = opsw_state.thrown
                    Case "1400ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.closed
                        DS64_OPSW(col - 1, 3).state = opsw_state.closed
                        DS64_OPSW(col - 1, 4).state = opsw_state.closed
                        DS64_OPSW(col - 1, 5).state = opsw_state.thrown
                    Case "1600ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 5).state = opsw_state.closed
                    Case "1800ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.closed
                        DS64_OPSW(col - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 5).state = opsw_state.closed
                    Case "2000ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 3).state = opsw_state.closed
                        DS64_OPSW(col - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 5).state = opsw_state.closed
                    Case "2200ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.closed
                        DS64_OPSW(col - 1, 3).state = opsw_state.closed
                        DS64_OPSW(col - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 5).state = opsw_state.closed
                    Case "2400ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 4).state = opsw_state.closed
                        DS64_OPSW(col - 1, 5).state = opsw_state.closed
                    Case "2600ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.closed
                        DS64_OPSW(col - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 4).state = opsw_state.closed
                        DS64_OPSW(col - 1, 5).state = opsw_state.closed
                    Case "2800ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(col - 1, 3).state = opsw_state.closed
                        DS64_OPSW(col - 1, 4).state = opsw_state.closed
                        DS64_OPSW(col - 1, 5).state = opsw_state.closed
                    Case "3000ms"
                        DS64_OPSW(col - 1, 2).state = opsw_state.closed
                        DS64_OPSW(col - 1, 3).state = opsw_state.closed
                        DS64_OPSW(col - 1, 4).state = opsw_state.closed
                        DS64_OPSW(col - 1, 5).state = opsw_state.closed

                End Select
            End If
        End If
        ' Moves the selection to cell (0, 0) without scrolling it into view.
        DS64_Grid.Select(0, 0, False)
        ' The write button is enabled after every edit in both views, even when the text matched
        ' no Case and no state changed.
        ButtonDS64WriteModified.Enabled = True
    End Sub
#End Region

End Class
