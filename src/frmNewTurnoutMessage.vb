''' <summary>
''' Collects a comment and a problem text: OK sets LoconetChecker.save_entry and copies both texts
''' into shared fields before closing, while Cancel only clears save_entry.
''' </summary>
Public Class frmNewTurnoutMessage

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        LoconetChecker.save_entry = True
        LoconetChecker.comment_msg = Me.TextBoxComment.Text
        LoconetChecker.problem_msg = Me.ComboBoxProblem.Text
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        LoconetChecker.save_entry = False
        Me.Close()
    End Sub
End Class
