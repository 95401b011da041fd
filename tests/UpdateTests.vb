'the updates to the service stand-in and what the main window does with its replies
Public Class UpdateTests

    'the main window of alice's card 0, with the service answering as normal
    Private Function StartUpdating(ByVal allowed As Boolean) As frmMain
        ' Every test starts from known server state: normal mode, version 1, and all X channels.
        ' The account's channels are set to all X, the same value the server gives a new account.
        FreshSettings(account:=True)
        ' allowed becomes the bidirectional setting, which decides whether channel replies may
        ' drive the outputs.
        My.Settings.bidirectional = allowed
        SetCard(0, "10010 200 35")
        Service("/mode?code=10")
        Service("/version?v=1")
        Service("/set?usr=alice&channels=XXXXXXXX")
        Return ShowMain()
    End Function

    Private Function LastLine(ByVal main As frmMain) As String
        ' This returns the newest lstErrors entry without its first ten characters.
        Return main.lstErrors.Items(main.lstErrors.Items.Count - 1).ToString().Substring(10)
    End Function

    <Fact>
    Public Sub UpdateCountsDownAndReportsTheCard()
        OnUiThread(Sub()
                       Dim main As frmMain = StartUpdating(False)
                       ' The window waits at most five seconds for the countdown label text.
                       WaitFor(Function() main.lblNextUpdate.Text = "Next update in 58 seconds.", 5)
                       main.OUT3.Checked = True
                       ' UpdateNow calls the private doUpdate by reflection and pumps events until
                       ' bgWorker is idle.
                       UpdateNow(main)
                       ' The server prints one report line per /interface call. With OUT3 set,
                       ' dout is 00100000 (one character per output 1 to 8), and din and ad1/ad2
                       ' come from the card's line.
                       Assert.Contains("report usr=alice dout=00100000 din=10010 ad1=200 ad2=35", Reports)
                       ' An all-X channels reply is shown as STABLE_STATE_MODE.
                       Assert.Equal("Channel Info Received: STABLE_STATE_MODE", LastLine(main))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ChannelsSetTheOutputsOnlyWhenAllowed()
        OnUiThread(Sub()
                       Dim main As frmMain = StartUpdating(False)
                       Service("/set?usr=alice&channels=10100000")
                       UpdateNow(main)
                       ' Without bidirectional control, a channels reply is logged as ignored and
                       ' OUT1 is not set.
                       Assert.Equal("Channel Info Received: 10100000 but IGNORED!", LastLine(main))
                       Assert.False(main.OUT1.Checked)

                       ' Answering Yes to the security warning lets the checkbox stay checked.
                       Dim answers As New Answers("Yes")
                       main.chkAllowBidirectional.Checked = True
                       Dim before As Integer = Reports.Count
                       UpdateNow(main)
                       Assert.Equal("Channel Info Received: 10100000", LastLine(main))
                       Assert.Equal({True, False, True}, {main.OUT1.Checked, main.OUT2.Checked, main.OUT3.Checked})
                       Assert.True(CardOf(main).getDigitalOutput(3))
                       ' One report line comes from this update and one from the follow-up a
                       ' second later, so the test waits up to three seconds for two new lines.
                       WaitFor(Function() Reports.Count = before + 2, 3) 'a change brings the next update a second later
                   End Sub)
    End Sub

    <Fact>
    Public Sub OtherRepliesClearTheOutputs()
        OnUiThread(Sub()
                       Dim main As frmMain = StartUpdating(False)
                       Dim answers As New Answers()
                       ' Each row lists the server call, the box caption it should cause, and the
                       ' expected state of tmrUpdate.
                       For Each reply As String() In {
                               ({"/version?v=2", "Wrong program version", "False"}),
                               ({"/mode?code=30", "Service Temporary Down", "False"}),
                               ({"/mode?code=20", "Service Terminated", "False"})}
                           ' Version is reset to 1 first, so a mismatch from the previous row does
                           ' not carry over.
                           Service("/version?v=1")
                           Service(reply(0))
                           ' Each of these replies stops tmrUpdate, so it is re-enabled for every
                           ' row.
                           main.tmrUpdate.Enabled = True
                           main.OUT2.Checked = True
                           UpdateNow(main)
                           Assert.Equal(reply(1), answers.Captions(answers.Captions.Count - 1))
                           ' Every one of these replies must clear OUT2 on the card.
                           Assert.False(CardOf(main).getDigitalOutput(2))
                           Assert.Equal(CBool(reply(2)), main.tmrUpdate.Enabled)
                       Next
                       ' The terminate reply also sets remote_shutdown, the flag that makes the
                       ' next program start show "Service Terminated".
                       Assert.True(My.Settings.remote_shutdown)

                       My.Settings.password = "wrongpass"
                       ' With the wrong password, /interface answers FAIL, which the window logs
                       ' as an unknown response.
                       UpdateNow(main)
                       Assert.Equal("unknown Response: CLEARING OUTPUTS!", LastLine(main))
                       ' Nothing listens on Port + 1, so the request fails and is logged as an
                       ' invalid server response.
                       Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & Port + 1)
                       UpdateNow(main)
                       Assert.Equal("Invalid server response. CLEARING OUTPUTS!", LastLine(main))
                   End Sub)
    End Sub

    <Fact>
    Public Sub AllowingControlAsksFirstAndIsKept()
        OnUiThread(Sub()
                       Dim main As frmMain = StartUpdating(False)
                       Dim answers As New Answers("No")
                       main.chkAllowBidirectional.Checked = True
                       Assert.False(main.chkAllowBidirectional.Checked)
                       answers.Answer = "Yes"
                       main.chkAllowBidirectional.Checked = True
                       Assert.True(main.chkAllowBidirectional.Checked)
                       Assert.Equal({"Security warning", "Security warning"}, answers.Captions)
                       ' A new main window shows the box checked, so the choice survives in the
                       ' settings.
                       Assert.True(ShowMain().chkAllowBidirectional.Checked)
                   End Sub)
    End Sub
End Class
