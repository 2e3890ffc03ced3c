Imports System
Public Class frmConsist

    Private Sub frmConsist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loading the form seeds the list with two fixed strings, the same ones the selection
        ' handler checks for and puts back.
        LoksAvailable.Items.Add("Test")
        LoksAvailable.Items.Add("Test2")
    End Sub

    ''' <summary>
    ''' Each selection change makes sure both entries are present in the list.
    ''' </summary>
    Private Sub LoksAvailable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoksAvailable.SelectedIndexChanged
        ' An entry is added only when Contains finds no matching item, so repeated selection
        ' changes never create duplicates.
        If Not LoksAvailable.Items.Contains("Test") Then LoksAvailable.Items.Add("Test")
        If Not LoksAvailable.Items.Contains("Test2") Then LoksAvailable.Items.Add("Test2")
    End Sub

    Private Sub frmConsist_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The Closed event fires after the form has closed, so the flag is reset only once the
        ' close can no longer be cancelled.
        LoconetChecker.frmConsistActive = False
    End Sub
End Class
