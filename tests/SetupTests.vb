'the setup dialog: the card and the account tests, and Ok
Public Class SetupTests

    <Fact>
    Public Sub CardTestShowsWhetherTheCardAnswersAtThePort()
        OnUiThread(Sub()
                       FreshSettings()
                       SetCard(0, "00000 0 0")
                       SetCard(1, Nothing)
                       Dim boxes As New MessageBoxes()
                       Dim setup As New frmSetup
                       setup.Show()

                       setup.cmbPorts.SelectedIndex = 0
                       setup.cmdTestCard.PerformClick()
                       Assert.Equal(Color.Green, setup.cmdTestCard.BackColor)
                       setup.cmbPorts.SelectedIndex = 1
                       Assert.Equal(Color.Red, setup.cmdTestCard.BackColor)

                       setup.cmdTestCard.PerformClick()
                       Assert.Equal(Color.Red, setup.cmdTestCard.BackColor)
                       Assert.Equal({"No interface card found"}, boxes.Captions)
                   End Sub)
    End Sub
End Class
