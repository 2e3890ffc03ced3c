' Edits the DCC opcode filter. On load it fills a checked list from the DCCOpCode enumeration and
' the shared DCCopcode_filter table, and on close it writes the checks back. opcode_tab records
' which opcode sits at each list row, so both handlers use the same order. The radio buttons set
' DCCfiltering_flag and enable or disable the list.
Option Strict Off
Option Explicit On
Public Class frmDCCFilter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps list row to opcode. Its 18 slots bound how many named opcodes Load can add.
    ''' </summary>
    Dim opcode_tab(17) As DCCOpCode

    Private Sub frmDCCFilter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim compteur As Short
        Dim opc As DCCOpCode
        If DCCfiltering_flag Then
            RadioButtonFilterONDCC.Checked = True
        Else
            RadioButtonFilterOFFDCC.Checked = True
        End If
        compteur = 0
        ' Steps through every integer from Speed to Output_Repeat, so gaps in the enumeration are
        ' visited too.
        For opc = DCCOpCode.Speed To DCCOpCode.Output_Repeat
            ' Only values whose text is longer than one character get a row, and compteur counts
            ' rows. Row 0 is the first accepted opcode, not necessarily Speed.
            If opc.ToString.Length > 1 Then
                opcode_tab(compteur) = opc
                If DCCopcode_filter(opc) Then
                    CheckedListBoxFilter.Items.Add(opc.ToString, True)
                Else
                    CheckedListBoxFilter.Items.Add(opc.ToString, False)
                End If
                compteur = compteur + 1
            End If
        Next opc
    End Sub

    ''' <summary>
    ''' Handles Closed, so the choices take effect only when the window closes.
    ''' </summary>
    Private Sub frmFilter_Unload(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        If RadioButtonFilterONDCC.Checked Then
            DCCfiltering_flag = True
        Else
            DCCfiltering_flag = False
        End If

        ' With filtering off, DCCopcode_filter is left unchanged, so earlier selections survive.
        If DCCfiltering_flag = True Then
            Dim compteur As Short
            For compteur = 0 To CheckedListBoxFilter.Items.Count - 1
                ' GetItemCheckState returns a CheckState. Under Option Strict Off, any non-zero
                ' state (Checked or Indeterminate) counts as True.
                If CheckedListBoxFilter.GetItemCheckState(compteur) Then
                    DCCopcode_filter(opcode_tab(compteur)) = True
                Else
                    DCCopcode_filter(opcode_tab(compteur)) = False
                End If
            Next compteur
        End If
    End Sub

    ''' <summary>
    ''' These two handlers are tied to RadioButtonFilterON/OFF, while Load sets only the DCC pair
    ''' below. Both pairs enable or disable the same list.
    ''' </summary>
    Private Sub RadioButtonFilterON_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFilterON.CheckedChanged
        CheckedListBoxFilter.Enabled = True
    End Sub

    Private Sub RadioButtonFilterOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFilterOFF.CheckedChanged
        CheckedListBoxFilter.Enabled = False
    End Sub

    Private Sub RadioButtonFilterONDCC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFilterONDCC.CheckedChanged
        CheckedListBoxFilter.Enabled = True
    End Sub

    Private Sub RadioButtonFilterOFFDCC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFilterOFFDCC.CheckedChanged
        CheckedListBoxFilter.Enabled = False
    End Sub
End Class
