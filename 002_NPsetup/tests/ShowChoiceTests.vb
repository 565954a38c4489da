Public Class ShowChoiceTests

    ' Each pick on a fresh dialog, as the setup shows it: the answer becomes Main's exit code.
    <Fact>
    Public Sub EachChoiceSetsItsAnswer()
        Using dialog As New ShowChoice()
            dialog.choice1.Checked = True
            Assert.Equal(DialogResult.Yes, dialog.DialogResult)
        End Using
        Using dialog As New ShowChoice()
            dialog.choice2.Checked = True
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        Using dialog As New ShowChoice()
            dialog.choice3.Checked = True
            Assert.Equal(DialogResult.No, dialog.DialogResult)
        End Using
    End Sub

End Class
