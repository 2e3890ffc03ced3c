' Turns edits in the DS64 settings grid into switch states, and redraws that grid when the view
' selector changes. DS64_default takes a grid cell (row y, column x) and a logic number z. It
' restyles the cell and records a switch state for device x - 1, in either DS64_OPSW_default or
' DS64_OPSW. The selector handler sets the ds64_ops_logic and ds64_ops_all flags and calls
' ds64_opsw_load. It then fills the grid from DS64_OPSW, writing device y into column y + 1. Both
' methods rely on grid column and device index differing by one, and both read per-switch data
' from row 0 of DS64_OPSW.
Option Strict Off
Option Explicit On

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' y and x are the row and column of the edited cell, and z is the logic number looked up in
    ''' DS64_OPSW_logic. The data_type of that entry picks the branch. A type that matches none of
    ''' the four branches only resets the selection at the end.
    ''' </summary>
    Private Sub DS64_default(ByVal y As Integer, ByVal x As Integer, ByVal z As Integer)
        Dim c As Short


        ' cr_default is a shared field, reassigned on every call before any style is applied to
        ' it.
        cr_default = DS64_Grid.GetCellRange(y, x)

        If DS64_OPSW_logic(z).data_type = data_type.bool Then
            cr_default.Style = cs_DS64boolDefault

            'load variable with number of OPSW
            c = 1
            ' Scans upward from index 1 for the first switch whose logic_number in row 0 equals z,
            ' so c becomes that switch's index.
            Do While (DS64_OPSW(0, c).logic_number <> z)
                c = c + 1
            Loop

            ' Column x holds device x - 1. The default entry for that device and switch is set to
            ' the inverse of its current state and flagged modified.
            If DS64_OPSW(x - 1, c).state = opsw_state.closed Then
                DS64_OPSW_default(x - 1, c).state = opsw_state.thrown
            Else
                DS64_OPSW_default(x - 1, c).state = opsw_state.closed
            End If
            DS64_OPSW_default(x - 1, c).modified = True

        End If

        If DS64_OPSW_logic(z).data_type = data_type.number Then
            cr_default.Style = cs_DS64NumberDefault

            'load variable with number of OPSW
            c = 1
            Do While (DS64_OPSW(0, c).logic_number <> z)
                c = c + 1
            Loop


        End If

        If DS64_OPSW_logic(z).data_type = data_type.route Then
            cr_default.Style = cs_DS64RouteDefault

            c = 1

        End If

        ' Combobox entries are handled by fixed z values, each tied to hard-coded switch indices
        ' rather than the lookup above. The cell text picks the state. These branches write
        ' DS64_OPSW itself, not DS64_OPSW_default.
        If DS64_OPSW_logic(z).data_type = data_type.combobox Then

            If z = 2 Then
                cr_default.Style = cs_DS64comboTypeDefault

                ' modified is set before the text is matched. Text matching no Case still marks
                ' the switch modified but leaves its state unchanged.
                DS64_OPSW(x - 1, 1).modified = True

                ' CStr turns the cell value into text so it can be matched against the combobox
                ' item strings.
                Select Case CStr(DS64_Grid(y, x))
                    Case "Static"
                        DS64_OPSW(x - 1, 1).state = opsw_state.closed
                    Case "Pulse"
                        DS64_OPSW(x - 1, 1).state = opsw_state.thrown
                End Select
            End If

            ' The remaining branches follow the same pattern: z = 14 drives switch 8, z = 13
            ' switch 6, z = 23 switch 14, z = 24 switch 10 and z = 17 switch 21. Each has one
            ' named choice for thrown and one for closed.
            If z = 14 Then
                cr_default.Style = cs_DS64comboStartupDefault

                DS64_OPSW(x - 1, 8).modified = True

                Select Case CStr(DS64_Grid(y, x))
                    Case "65ms"
                        DS64_OPSW(x - 1, 8).state = opsw_state.thrown
                    Case "130ms"
                        DS64_OPSW(x - 1, 8).state = opsw_state.closed
                End Select
            End If


            If z = 13 Then
                cr_default.Style = cs_DS64comboLastDefault

                DS64_OPSW(x - 1, 6).modified = True

                Select Case CStr(DS64_Grid(y, x))
                    Case "Last State"
                        DS64_OPSW(x - 1, 6).state = opsw_state.thrown
                    Case "Wait for Command"
                        DS64_OPSW(x - 1, 6).state = opsw_state.closed
                End Select
            End If

            If z = 23 Then
                cr_default.Style = cs_DS64comboPriorityDefault

                DS64_OPSW(x - 1, 14).modified = True

                Select Case CStr(DS64_Grid(y, x))
                    Case "Loconet"
                        DS64_OPSW(x - 1, 14).state = opsw_state.thrown
                    Case "Track"
                        DS64_OPSW(x - 1, 14).state = opsw_state.closed
                End Select
            End If

            If z = 24 Then
                cr_default.Style = cs_DS64comboCompDefault

                DS64_OPSW(x - 1, 10).modified = True

                Select Case CStr(DS64_Grid(y, x))
                    Case "Throttle(B0)/Computer(BD)"
                        DS64_OPSW(x - 1, 10).state = opsw_state.thrown
                    Case "Computer(BD)"
                        DS64_OPSW(x - 1, 10).state = opsw_state.closed
                End Select
            End If

            If z = 17 Then
                cr_default.Style = cs_DS64comboMsgDefault

                DS64_OPSW(x - 1, 21).modified = True

                Select Case CStr(DS64_Grid(y, x))
                    Case "B1"
                        DS64_OPSW(x - 1, 21).state = opsw_state.closed
                    Case "B2"
                        DS64_OPSW(x - 1, 21).state = opsw_state.thrown
                End Select
            End If

            ' Switches 2 to 5 encode the time as a four-bit count, with closed as 1 and switch 2
            ' as the lowest bit. A count n above zero gives n * 200 ms, and zero gives 65ms. For
            ' example, 1400ms closes 2, 3 and 4 (1 + 2 + 4 = 7, and 7 * 200 = 1400) and leaves 5
            ' thrown.
            If z = 3 Then
                cr_default.Style = cs_DS64comboTimeDefault

                DS64_OPSW(x - 1, 2).modified = True
                DS64_OPSW(x - 1, 3).modified = True
                DS64_OPSW(x - 1, 4).modified = True
                DS64_OPSW(x - 1, 5).modified = True

                Select Case CStr(DS64_Grid(y, x))
                    Case "65ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 5).state = opsw_state.thrown
                    Case "200ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.closed
                        DS64_OPSW(x - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 5).state = opsw_state.thrown
                    Case "400ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 3).state = opsw_state.closed
                        DS64_OPSW(x - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 5).state = opsw_state.thrown
                    Case "600ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.closed
                        DS64_OPSW(x - 1, 3).state = opsw_state.closed
                        DS64_OPSW(x - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 5).state = opsw_state.thrown
                    Case "800ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 4).state = opsw_state.closed
                        DS64_OPSW(x - 1, 5).state = opsw_state.thrown
                    Case "1000ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.closed
                        DS64_OPSW(x - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 4).state = opsw_state.closed
                        DS64_OPSW(x - 1, 5).state = opsw_state.thrown
                    Case "1200ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 3).state = opsw_state.closed
                        DS64_OPSW(x - 1, 4).state = opsw_state.closed
                        DS64_OPSW(x - 1, 5).state = opsw_state.thrown
                    Case "1400ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.closed
                        DS64_OPSW(x - 1, 3).state = opsw_state.closed
                        DS64_OPSW(x - 1, 4).state = opsw_state.closed
                        DS64_OPSW(x - 1, 5).state = opsw_state.thrown
                    Case "1600ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 5).state = opsw_state.closed
                    Case "1800ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.closed
                        DS64_OPSW(x - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 5).state = opsw_state.closed
                    Case "2000ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 3).state = opsw_state.closed
                        DS64_OPSW(x - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 5).state = opsw_state.closed
                    Case "2200ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.closed
                        DS64_OPSW(x - 1, 3).state = opsw_state.closed
                        DS64_OPSW(x - 1, 4).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 5).state = opsw_state.closed
                    Case "2400ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 4).state = opsw_state.closed
                        DS64_OPSW(x - 1, 5).state = opsw_state.closed
                    Case "2600ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.closed
                        DS64_OPSW(x - 1, 3).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 4).state = opsw_state.closed
                        DS64_OPSW(x - 1, 5).state = opsw_state.closed
                    Case "2800ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.thrown
                        DS64_OPSW(x - 1, 3).state = opsw_state.closed
                        DS64_OPSW(x - 1, 4).state = opsw_state.closed
                        DS64_OPSW(x - 1, 5).state = opsw_state.closed
                    Case "3000ms"
                        DS64_OPSW(x - 1, 2).state = opsw_state.closed
                        DS64_OPSW(x - 1, 3).state = opsw_state.closed
                        DS64_OPSW(x - 1, 4).state = opsw_state.closed
                        DS64_OPSW(x - 1, 5).state = opsw_state.closed
                End Select

            End If
        End If

        ' Moves the grid selection back to cell (0, 0) once the edit has been recorded.
        DS64_Grid.Select(0, 0, False)
        Return
    End Sub

    ''' <summary>
    ''' Does nothing while DS64first_run_settings is set. The three view names are matched by exact
    ''' text, so any other text only changes the button states.
    ''' </summary>
    Private Sub ComboBoxDS64_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDS64.SelectedIndexChanged

        Dim x As Short
        Dim y As Short


        If Not DS64first_run_settings Then

            ' Any view change turns off the default and write-modified buttons and turns on
            ' compare-with-default, whichever view is picked.
            ButtonDS64SetDefault.Enabled = False
            ButtonDS64WriteModified.Enabled = False
            ButtonDS64CompareWithDefault.Enabled = True


            If ComboBoxDS64.Text = "Major Opsw" Then
                ds64_ops_logic = False
                ds64_ops_all = False

                ' Both flags are set first, then ds64_opsw_load is called before the grid is
                ' filled.
                ds64_opsw_load()

                ' Devices run from 1 to Number_of_DS64 and switches from 1 to ConstNumberOPSWDS64.
                ' Row 0 of DS64_OPSW is read here only for active and grid_line.
                For y = 1 To Number_of_DS64
                    For x = 1 To ConstNumberOPSWDS64
                        ' Only switches marked active in row 0 get a cell. The row is that
                        ' switch's grid_line and the column is device y + 1. A thrown switch shows
                        ' False, and any other state shows True.
                        If DS64_OPSW(0, x).active Then
                            If DS64_OPSW(y, x).state = opsw_state.thrown Then
                                DS64_Grid(DS64_OPSW(0, x).grid_line, y + 1) = False
                            Else
                                DS64_Grid(DS64_OPSW(0, x).grid_line, y + 1) = True
                            End If
                        End If
                    Next x
                Next y
            End If

            If ComboBoxDS64.Text = "Easy View" Then
                ds64_ops_logic = True
                ds64_ops_all = False

                ds64_opsw_load()

                For y = 1 To Number_of_DS64
                    For x = 1 To ConstNumberOPSWDS64
                        ' Easy View leaves each cell to ds64_opsw_update, called once for every
                        ' device and switch pair.
                        ds64_opsw_update(y, x)
                    Next x
                Next y

            End If

            If ComboBoxDS64.Text = "All Opsw" Then
                ds64_ops_logic = False
                ds64_ops_all = True

                ds64_opsw_load()

                ' If all switches were loaded before, the grid is filled exactly as in the Major
                ' Opsw view.
                If DS64_all_OPSW_loaded = True Then

                    For y = 1 To Number_of_DS64
                        For x = 1 To ConstNumberOPSWDS64
                            If DS64_OPSW(0, x).active Then
                                If DS64_OPSW(y, x).state = opsw_state.thrown Then
                                    DS64_Grid(DS64_OPSW(0, x).grid_line, y + 1) = False
                                Else
                                    DS64_Grid(DS64_OPSW(0, x).grid_line, y + 1) = True
                                End If
                            End If
                        Next x
                    Next y
                Else
                    ' Otherwise the buttons are disabled and a switch read is started. The flag is
                    ' set as soon as the read starts, so this pass leaves the grid unfilled. The
                    ' next choice of All Opsw then fills it from DS64_OPSW without starting
                    ' another read.
                    disable_buttons()
                    start_read_opsw_ds64()
                    Me.DS64_all_OPSW_loaded = True
                End If
            End If

        End If


    End Sub

End Class
