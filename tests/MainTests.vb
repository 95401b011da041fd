'the start and the main window with the stand-in card
Public Class MainTests

    <Fact>
    Public Sub StartOpensSetupUntilInitializedAndRefusesAfterRemoteShutdown()
        ' Each OnUiThread block runs on a new STA thread and disposes its forms at the end, so the
        ' two program runs share no windows.
        OnUiThread(Sub()
                       FreshSettings()
                       Dim opened As Boolean = False
                       Dim answers As New Answers(setup:=Sub(setup)
                                                             opened = True
                                                             ' Answers hands the dialog to this action through
                                                             ' BeginInvoke, so the Cancel click happens outside
                                                             ' its timer tick and the tick keeps answering.
                                                             setup.cmdCancel.PerformClick()
                                                         End Sub)
                       My.MyProject.Application.Run(New String() {})
                       Assert.True(opened)
                       ' Settings fresh from Reset lead to the setup dialog with no message box
                       ' shown before it.
                       Assert.Empty(answers.Captions)
                   End Sub)
        OnUiThread(Sub()
                       FreshSettings(account:=True)
                       SetCard(0, "10010 200 35")
                       ' With an account configured and remote_shutdown set, the start shows
                       ' exactly one box, captioned "Service Terminated".
                       My.Settings.remote_shutdown = True
                       Dim answers As New Answers()
                       My.MyProject.Application.Run(New String() {})
                       Assert.Equal({"Service Terminated"}, answers.Captions)
                   End Sub)
    End Sub

    <Fact>
    Public Sub WindowFollowsTheCardsInputsAndSetsItsOutputs()
        OnUiThread(Sub()
                       FreshSettings(account:=True)
                       ' The inputs line "10010 200 35" gives IN1 to IN5 as 1,0,0,1,0, AD1 200 and
                       ' AD2 35, which is what the assertions below check.
                       SetCard(0, "10010 200 35")
                       Dim main As frmMain = ShowMain()
                       ' WaitFor pumps window events until the condition holds, failing after 10
                       ' seconds, because the window picks the inputs up through its event loop.
                       WaitFor(Function() main.AD1.Value = 200)
                       Assert.Equal({True, False, False, True, False}, {main.IN1.Checked, main.IN2.Checked, main.IN3.Checked, main.IN4.Checked, main.IN5.Checked})
                       Assert.Equal(35, main.AD2.Value)

                       ' "01000 7 255" turns IN1 off, IN2 on, AD1 to 7 and AD2 to 255.
                       SetCard(0, "01000 7 255")
                       WaitFor(Function() main.IN2.Checked And main.AD2.Value = 255)
                       Assert.False(main.IN1.Checked)
                       Assert.Equal(7, main.AD1.Value)

                       main.OUT1.Checked = True
                       main.OUT8.Checked = True
                       main.OUT1.Checked = False
                       Dim card As K8055 = CardOf(main)
                       ' CardOf reads the private mycard property by reflection. OUT1 was set and
                       ' then cleared, while OUT8 stayed set, so the remembered outputs are False
                       ' and True.
                       Assert.Equal({False, True}, {card.getDigitalOutput(1), card.getDigitalOutput(8)})
                   End Sub)
    End Sub

    <Fact>
    Public Sub ConfigurationDisconnectsTheCardForSetupOnlyWhenConfirmed()
        OnUiThread(Sub()
                       FreshSettings(account:=True)
                       SetCard(0, "10010 200 35")
                       Dim main As frmMain = ShowMain()
                       Dim answers As New Answers("No")
                       main.cmdUser.PerformClick()
                       Assert.Equal({"Security warning"}, answers.Captions)
                       ' Answering No to the warning leaves the card connected and tmrUpdate
                       ' running.
                       Assert.True(main.tmrUpdate.Enabled)

                       Dim status As String = Nothing
                       answers.Answer = "Yes"
                       answers.Setup = Sub(setup)
                                           status = main.lblNextUpdate.Text
                                           ' While setup is open, card 0's inputs change to IN5
                                           ' only. Seeing IN5 checked afterwards shows that the
                                           ' window read the card again after Ok.
                                           SetCard(0, "00001 0 0")
                                           setup.cmdOk.PerformClick()
                                       End Sub
                       main.cmdUser.PerformClick()
                       Assert.Equal("Card disconnected... (Setup mode)", status)
                       Assert.True(main.tmrUpdate.Enabled)
                       WaitFor(Function() main.IN5.Checked)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AbsentCardStopsTheUpdates()
        OnUiThread(Sub()
                       FreshSettings(account:=True)
                       ' SetCard with Nothing deletes the card file, so no card answers at address
                       ' 0.
                       SetCard(0, Nothing)
                       Dim answers As New Answers()
                       Dim main As frmMain = ShowMain()
                       Assert.Equal({"Card not found"}, answers.Captions)
                       Assert.False(main.tmrUpdate.Enabled)
                   End Sub)
    End Sub
End Class
