''' <summary>
''' Maps each of three choice controls to a dialog result (choice1 Yes, choice2 OK, choice3 No);
''' setting DialogResult closes a form shown with ShowDialog.
''' </summary>
Public Class ShowChoice

    Private Sub choice1_CheckedChanged(sender As Object, e As EventArgs) Handles choice1.CheckedChanged
        DialogResult = DialogResult.Yes
    End Sub

    Private Sub choice2_CheckedChanged(sender As Object, e As EventArgs) Handles choice2.CheckedChanged
        DialogResult = DialogResult.OK
    End Sub

    Private Sub choice3_CheckedChanged(sender As Object, e As EventArgs) Handles choice3.CheckedChanged
        DialogResult = DialogResult.No
    End Sub
End Class
