' Keeps the message-list window's layout across sessions by writing column widths and the splitter
' position to the current user's registry as they change. It also lets the user show or hide the
' detail message list.
Option Strict Off
Option Explicit On
Imports C1.Win.C1List
Imports System
Imports Microsoft.Win32

Partial Public Class frmBDL
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-transponder record: a number, its last state and a Short counter.
    ''' </summary>
    Public Structure transp_msg
        Dim transp_nr As Integer
        Dim last_state As state_transp
        Dim counter As Short
    End Structure

    ''' <summary>
    ''' Pairs a se_number with a se_port.
    ''' </summary>
    Public Structure cml_trans
        Dim se_number As Integer
        Dim se_port As Integer
    End Structure
    ''' <summary>
    ''' Runs after any column resize, not only one column's. It copies all eight column widths of
    ''' split 0 into the DispCol fields and writes them as values DispCol0 to DispCol7. The grid
    ''' must have at least eight display columns.
    ''' </summary>
    Private Sub ColResizeEventHandler(ByVal sender As Object, ByVal e As C1.Win.C1List.ColResizeEventArgs) Handles List.ColResize
        DispCol0 = List.Splits(0).DisplayColumns(0).Width
        DispCol1 = List.Splits(0).DisplayColumns(1).Width
        DispCol2 = List.Splits(0).DisplayColumns(2).Width
        DispCol3 = List.Splits(0).DisplayColumns(3).Width
        DispCol4 = List.Splits(0).DisplayColumns(4).Width
        DispCol5 = List.Splits(0).DisplayColumns(5).Width
        DispCol6 = List.Splits(0).DisplayColumns(6).Width
        DispCol7 = List.Splits(0).DisplayColumns(7).Width
        'Save column width
        Dim Key As RegistryKey
        ' Opened writable so the values can be set. If the subkey is missing, it is created under
        ' Software, which must already exist.
        Key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\BDL", True)
        If Key Is Nothing Then
            Dim Parent As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            Key = Parent.CreateSubKey("Loconet-Checker\BDL")
            Parent.Close()
        End If
        Key.SetValue("DispCol0", DispCol0)
        Key.SetValue("DispCol1", DispCol1)
        Key.SetValue("DispCol2", DispCol2)
        Key.SetValue("DispCol3", DispCol3)
        Key.SetValue("DispCol4", DispCol4)
        Key.SetValue("DispCol5", DispCol5)
        Key.SetValue("DispCol6", DispCol6)
        Key.SetValue("DispCol7", DispCol7)
        Key.Close()
    End Sub
    ''' <summary>
    ''' Stores the new position in BDLSplitPos and in the registry, one level above the BDL column
    ''' widths.
    ''' </summary>
    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        BDLSplitPos = Splitter1.SplitPosition
        'Save SplitterPosition
        Dim Key As RegistryKey
        Key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If Key Is Nothing Then
            Dim Parent As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            Key = Parent.CreateSubKey("Loconet-Checker")
            Parent.Close()
        End If
        Key.SetValue("BDLSplitPos", BDLSplitPos)
    End Sub
    ''' <summary>
    ''' Toggles listVisible. The button text names what the next click will do, so it always reads
    ''' opposite to the current state.
    ''' </summary>
    Private Sub ButtonList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonList.Click
        If listVisible Then
            ButtonList.Text = "With detail Msg"
            listVisible = False
            Splitter1.Visible = False
            Panel1.Visible = False
            List.Visible = False
            ButtonFreeze.Visible = False

        Else
            ButtonList.Text = "No detail Msg"
            listVisible = True
            Splitter1.Visible = True
            Panel1.Visible = True
            List.Visible = True
            ButtonFreeze.Visible = True
        End If
    End Sub
End Class
