Option Strict Off
Option Explicit On

Imports RRAutoLib

Public Class frmFilter
    Inherits System.Windows.Forms.Form


    Private opcode_tab(200) As Loconet.OpCodes

    Private Sub frmFilter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If LoconetChecker.filtering_flag Then

            RadioButtonFilterON.Checked = True

        Else

            RadioButtonFilterOFF.Checked = True

        End If

        Dim item_index As Short
        Dim op_code As Loconet.OpCodes

        For op_code = 0 To 29

            ' Enum names are longer than one character, while undefined values 0 to 9 print as a
            ' single digit and are skipped.
            If op_code.ToString.Length > 1 Then

                ' build a table for mapping the filter entries to the opcodes, as
                ' the opcode is needed for storage in `opcode_filter`
                opcode_tab(item_index) = op_code

                If LoconetChecker.opcode_filter(op_code) Then

                    ' if the current message should be filtered, add the message
                    ' name to the sorted list in `frmFilter' and check it ...
                    CheckedListBoxFilter.Items.Add(op_code.ToString, True)

                Else

                    ' ... otherwise just add the name and don't check it
                    CheckedListBoxFilter.Items.Add(op_code.ToString, False)

                End If

                item_index = item_index + 1

            End If

        Next

    End Sub

    ''' <summary>
    ''' Any way of closing saves the choices; there is no cancel.
    ''' </summary>
    Private Sub frmFilter_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        If RadioButtonFilterON.Checked Then

            LoconetChecker.filtering_flag = True

        Else

            LoconetChecker.filtering_flag = False

        End If

        ' When filtering is off, the ticks are discarded and opcode_filter keeps its earlier
        ' values.
        If LoconetChecker.filtering_flag Then

            Dim i As Short

            ' Item i maps to opcode_tab(i) only because items were added in table order; sorting
            ' the list would break this.
            For i = 0 To CheckedListBoxFilter.Items.Count - 1

                ' With Option Strict Off the CheckState converts to Boolean, so Indeterminate
                ' counts as checked too.
                If CheckedListBoxFilter.GetItemCheckState(i) Then

                    LoconetChecker.opcode_filter(opcode_tab(i)) = True

                Else

                    LoconetChecker.opcode_filter(opcode_tab(i)) = False

                End If

            Next i

        End If

    End Sub

    Private Sub RadioButtonFilterON_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonFilterON.CheckedChanged

        CheckedListBoxFilter.Enabled = True

    End Sub

    Private Sub RadioButtonFilterOFF_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonFilterOFF.CheckedChanged

        CheckedListBoxFilter.Enabled = False

    End Sub

End Class
