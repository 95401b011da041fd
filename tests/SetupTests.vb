'the setup dialog: the card and the account tests, and Ok
Public Class SetupTests

    <Fact>
    Public Sub CardTestShowsWhetherTheCardAnswersAtThePort()
        OnUiThread(Sub()
                       FreshSettings()
                       ' One card answers at address 0 and none at address 1.
                       SetCard(0, "00000 0 0")
                       SetCard(1, Nothing)
                       Dim boxes As New Answers()
                       Dim setup As New frmSetup
                       setup.Show()

                       setup.cmbPorts.SelectedIndex = 0
                       setup.cmdTestCard.PerformClick()
                       Assert.Equal(Color.Green, setup.cmdTestCard.BackColor)
                       setup.cmbPorts.SelectedIndex = 1
                       ' Choosing another port turns the card test button red again before any
                       ' test is run.
                       Assert.Equal(Color.Red, setup.cmdTestCard.BackColor)

                       setup.cmdTestCard.PerformClick()
                       ' A failed card test keeps the button red and shows exactly one "No
                       ' interface card found" box.
                       Assert.Equal(Color.Red, setup.cmdTestCard.BackColor)
                       Assert.Equal({"No interface card found"}, boxes.Captions)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AccountTestAsksTheServiceOnlyForAValidAccountAndEndsAfterSixFailures()
        OnUiThread(Sub()
                       FreshSettings()
                       ' Service starts the server process on its first call, knowing only
                       ' alice/secret123. Mode 10 makes /interface answer normally.
                       Service("/mode?code=10")
                       Dim answers As New Answers()
                       Dim setup As New frmSetup
                       setup.Show()
                       ' Each of these three pairs is refused before any request is sent. The
                       ' background worker is never busy, and no message box appears.
                       For Each account As String() In {({"bob", "secret123"}), ({"alice2", "secret123"}), ({"alice", "short"})}
                           setup.inpAccount.Text = account(0)
                           setup.inpPassword.Text = account(1)
                           setup.cmdTestAccount.PerformClick()
                           Assert.False(setup.BackgroundWorker1.IsBusy)
                       Next
                       Assert.Empty(answers.Captions)

                       setup.inpPassword.Text = "secret123"
                       setup.cmdTestAccount.PerformClick()
                       ' A second click while the first request is still running must not disturb
                       ' the result. The single check afterwards expects green.
                       setup.cmdTestAccount.PerformClick() 'again while the service has not answered yet
                       WaitFor(Function() Not setup.BackgroundWorker1.IsBusy)
                       Assert.Equal(Color.Green, setup.cmdTestAccount.BackColor)
                       setup.inpAccount.Text = "alicia"
                       ' Editing the account name turns the button red again.
                       Assert.Equal(Color.Red, setup.cmdTestAccount.BackColor)

                       ' alicia is not a known account, so the server's testAccount.php answers
                       ' FAIL each time.
                       For attempt As Integer = 1 To 6
                           setup.cmdTestAccount.PerformClick()
                           WaitFor(Function() Not setup.BackgroundWorker1.IsBusy)
                           Assert.Equal(Color.Red, setup.cmdTestAccount.BackColor)
                       Next
                       Assert.Equal(6, answers.Captions.FindAll(Function(c) c = "Account Test Failed").Count)
                       ' The six failure boxes take Captions(0) to Captions(5). The seventh box,
                       ' "Too many attempts", comes before the dialog is disposed.
                       Assert.Equal("Too many attempts", answers.Captions(6))
                       Assert.True(setup.IsDisposed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OkRefusesUntilBothTestsPassThenSavesTheSettingsForTheWindow()
        OnUiThread(Sub()
                       FreshSettings()
                       ' The only card answering at address 2 has IN5 on. Port index 2 is the one
                       ' tested below.
                       SetCard(2, "00001 0 0")
                       Service("/mode?code=10")
                       Dim answers As New Answers(setup:=Sub(setup)
                                                             setup.inpAccount.Text = "alice"
                                                             setup.inpPassword.Text = "secret123"
                                                             setup.cmdOk.PerformClick()
                                                             ' The first Ok comes before any test and the second
                                                             ' before the card test. The assertion at 341 holds
                                                             ' exactly two "Account Test Failed" boxes, and the
                                                             ' account test itself passes.
                                                             setup.cmdTestAccount.PerformClick()
                                                             WaitFor(Function() Not setup.BackgroundWorker1.IsBusy)
                                                             setup.cmdOk.PerformClick()
                                                             setup.cmbPorts.SelectedIndex = 2
                                                             setup.cmdTestCard.PerformClick()
                                                             setup.cmdOk.PerformClick()
                                                         End Sub)
                       Dim main As frmMain = ShowMain()
                       Assert.Equal({"Account Test Failed", "Account Test Failed"}, answers.Captions)
                       ' Ok stores the account, the port index as k8055 (here 2), and initialized
                       ' True.
                       Assert.Equal({"alice", "secret123", "2", "True"}, {My.Settings.username, My.Settings.password, CStr(My.Settings.k8055), CStr(My.Settings.initialized)})
                       Assert.True(main.tmrUpdate.Enabled)
                       ' The window then drives card 2, so IN5 shows as checked.
                       WaitFor(Function() main.IN5.Checked)
                   End Sub)
    End Sub
End Class
