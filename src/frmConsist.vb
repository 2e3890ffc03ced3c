Imports System
Public Class frmConsist

    Private Sub frmConsist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoksAvailable.Items.Add("Test")
        LoksAvailable.Items.Add("Test2")
    End Sub

    ''' <summary>
    ''' Each selection change appends both entries again, so the list grows by two every time.
    ''' </summary>
    Private Sub LoksAvailable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoksAvailable.SelectedIndexChanged
        LoksAvailable.Items.Add("Test")
        LoksAvailable.Items.Add("Test2")
    End Sub

    Private Sub frmConsist_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        LoconetChecker.frmConsistActive = False
    End Sub
End Class
