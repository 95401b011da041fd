Imports System.Net

Public Class frmMain

#Region "DECLARATIONS"
    ''' <summary>
    ''' here should the card be initiated
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents mycard As K8055 = New K8055(True, 100)
    Private outputs(8) As CheckBox

    Private inputs(5) As CheckBox

    Private Const UPDATE_INTERVAL As Integer = 60 'definative interval in seconds
    Private Const APPLICATION_VERSION As Integer = 1 'version of the application - server compares this. If no version match is found, the program will terminate

    Private formloaded As Boolean = False

    'flags and settings
    Private updateString As String = ""
    Private response As String = ""
    Private previousChannels As String 'to compare state changes to prevent useless updates
    Private decreaseUpdateInterval As Boolean

#End Region

    '+++ starup
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmrUpdate.Enabled = False 'disable update timer during startup

        'check for shutdown
        If My.Settings.remote_shutdown = True Then
            MsgBox("The service is terminated! Contact service@service-host.example for more information.", MsgBoxStyle.Information, "Service Terminated")
            Application.Exit()
            Exit Sub
        End If

        'check if settings are completed
        If My.Settings.initialized = False Then
            Dim setup As frmSetup = New frmSetup
            setup.ShowDialog()
            If My.Settings.initialized = True Then
                initCard()
                tmrUpdate.Enabled = True
            Else
                Application.Exit()
                Exit Sub
            End If
        Else
            initCard()
        End If

        chkAllowBidirectional.Checked = My.Settings.bidirectional 'init the bidirectional checkbox according to the settings
        formloaded = True
    End Sub
    Private Sub initCard()
        Dim cardnr As Integer

        'retrieve saved card-number
        cardnr = My.Settings.k8055

        'connect the card
        Dim connected As Boolean
        connected = mycard.connect(cardnr)

        'initialize GUI
        outputs = New CheckBox() {OUT1, OUT2, OUT3, OUT4, OUT5, OUT6, OUT7, OUT8}

        inputs = New CheckBox() {IN1, IN2, IN3, IN4, IN5}

        AD1.Minimum = 0
        AD1.Maximum = 255
        AD2.Minimum = 0
        AD2.Maximum = 255

        'add monitoring
        For Each chk As CheckBox In outputs
            AddHandler chk.CheckedChanged, AddressOf OUTPUT_CheckedChanged
        Next

        'monitor card: this is a read only function: no user forced inputs
        For Each chk As CheckBox In inputs
            chk.Enabled = False
        Next

        If connected = False Then
            tmrUpdate.Enabled = False
            MsgBox("Card not found! This program cannot continue. Check connections or run the settings-dialog!", MsgBoxStyle.Critical, "Card not found")
        Else
            tmrUpdate.Enabled = True
        End If
    End Sub


#Region "LOCAL_INTERFACE"
    '+++ the class-interface
    Private Sub mycard_AnalogInputChanged(ByVal channel As Integer, ByVal Value As Integer) Handles mycard.AnalogInputChanged
        AD1.Value = mycard.ReadAnalogInput(1)
        AD2.Value = mycard.ReadAnalogInput(2)
    End Sub

    Private Sub mycard_digitalInputChanged(ByVal channel As Integer, ByVal Value As Boolean) Handles mycard.digitalInputChanged
        For i As Integer = 1 To 5
            inputs(i - 1).Checked = mycard.getDigitalInput(i)
        Next
    End Sub

    Private Sub OUTPUT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        For i As Integer = 0 To 7
            If outputs(i).Checked = True Then
                mycard.setDigitalOutput(i + 1)
            Else
                mycard.clearDigitalOutput(i + 1)
            End If
        Next
    End Sub


    Dim sec As Integer

    '+++ timer for update
    Private Sub tmrUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdate.Tick
        lblNextUpdate.Text = "Next update in " & UPDATE_INTERVAL - sec - 1 & " seconds."

        sec += 1
        If sec = UPDATE_INTERVAL Then
            sec = 0
            doUpdate()
        ElseIf decreaseUpdateInterval = True Then
            decreaseUpdateInterval = False
            doUpdate()
        End If
    End Sub

    '+++ start update
    Private Sub doUpdate()
        Dim digout As String = ""
        For n As Integer = 1 To 8
            digout += IIf(mycard.getDigitalOutput(n) = True, "1", "0")
        Next

        Dim digin As String = ""
        For n As Integer = 1 To 5
            digin += IIf(mycard.getDigitalInput(n) = True, "1", "0")
        Next

        Dim analog1 As String
        Dim analog2 As String
        analog1 = "" & mycard.ReadAnalogInput(1)
        analog2 = "" & mycard.ReadAnalogInput(2)

        'prepare update string
        Dim theString As String = "http://remote.service-host.example/interface?dout=$dout&din=$din&ad1=$ad1&ad2=$ad2&pass=$pass&usr=$user"
        theString = theString.Replace("$dout", digout)
        theString = theString.Replace("$din", digin)
        theString = theString.Replace("$ad1", analog1)
        theString = theString.Replace("$ad2", analog2)
        theString = theString.Replace("$pass", My.Settings.password)
        theString = theString.Replace("$user", My.Settings.username)
        updateString = theString

        'run the update async
        If bgWorker.IsBusy = False Then bgWorker.RunWorkerAsync()

        formloaded = True
    End Sub
#End Region

    '+++ card configuration
    Private Sub cmdUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUser.Click
        Dim opts As MsgBoxResult
        Dim setup As frmSetup = New frmSetup

        opts = MsgBox("Your card will be deactivated when you proceed. Continue?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton3, "Security warning")

        If opts = MsgBoxResult.Yes Then
            tmrUpdate.Enabled = False
            lblNextUpdate.Text = "Card disconnected... (Setup mode)"
            mycard.disconnect()
            setup.ShowDialog()

            If My.Settings.initialized = True Then
                initCard()
            End If
        End If

    End Sub

    Private Sub chkAllowBidirectional_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowBidirectional.CheckedChanged
        'only activate this function for user-pressed checked
        'this prevents activation during the startup process
        If formloaded = True Then
            If chkAllowBidirectional.Checked = True Then
                Dim opts As MsgBoxResult
                opts = MsgBox("By setting this option you allow your card outputs to be changed via the Internet. This might create dangerous situations: a hacker could gain access over your card, and all devices that might be connected to your card. Are you sure you want to enable this option?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton3, "Security warning")
                If opts <> MsgBoxResult.Yes Then chkAllowBidirectional.Checked = False
            End If
            My.Settings.bidirectional = chkAllowBidirectional.Checked
        End If
    End Sub

    '+++ update in background
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        Try
            Using client As New WebClient()
                response = client.DownloadString(updateString)
            End Using
        Catch ex As Exception
            response = "-1"
        End Try

    End Sub

    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        Dim ResArray() As String = response.Split(New Char() {" "c})
        Dim version As String
        Dim channels As String

        'check response: first number is the code
        'let's assume we received a good one: response errors assume we didn't receive the info, so all channels must go of
        'or a service is down: all channels must also go off for security
        Select Case ResArray(0)
            Case "-1" 'CLIENT ERROR
                addToListbox("Invalid server response. CLEARING OUTPUTS!")
                mycard.clearAllDigtalOutputs()

            Case "10" 'OK
                'we can assume the format is good, else we wouldn't have got this far

                'test whether we have the right version
                version = ResArray(1)
                If CDbl(version) <> APPLICATION_VERSION Then
                    'terminate everything
                    MsgBox("You have the wrong version of this program. Please download the latest version! Downloading will be stopped...", MsgBoxStyle.Critical, "Wrong program version")
                    tmrUpdate.Enabled = False
                    mycard.clearAllDigtalOutputs()
                    Exit Sub
                End If

                'retrieve the wanted status of the digital outputs: 8 digit string
                channels = ResArray(2)

                'test if the bidirectional option is set by the user
                'check for stable state
                If channels = "XXXXXXXX" Then
                    addToListbox("Channel Info Received: " & "STABLE_STATE_MODE")
                Else
                    If chkAllowBidirectional.Checked = True Then
                        'update the card
                        addToListbox("Channel Info Received: " & channels)
                        For i As Integer = 1 To 8
                            Dim state As String = Mid(channels, i, 1)

                            If state = "1" Then
                                mycard.setDigitalOutput(i)
                                outputs(i - 1).Checked = True
                            Else
                                mycard.clearDigitalOutput(i)
                                outputs(i - 1).Checked = False
                            End If
                        Next

                        'if the received channel data is different from previous data, update frequent to lower delays between server-connections
                        If channels <> previousChannels Then
                            decreaseUpdateInterval = True
                        Else
                            decreaseUpdateInterval = False
                        End If
                        previousChannels = channels

                    Else
                        'bidirectional controus disabled: don't update
                        addToListbox("Channel Info Received: " & channels & " but IGNORED!")
                    End If
                End If

            Case "20" 'REMOTE_SHUTDOWN
                My.Settings.remote_shutdown = True
                addToListbox("Terminat command received: CLEARING OUTPUTS!")
                mycard.clearAllDigtalOutputs()
                MsgBox("This service is terminated! Contact admin@service-host.example for more information.", MsgBoxStyle.Information, "Service Terminated")
                tmrUpdate.Enabled = False

            Case "30" 'SERVICE_DOWN
                addToListbox("Service down: CLEARING OUTPUTS!")
                mycard.clearAllDigtalOutputs()
                MsgBox("The service is currently down. Checking of the server is now disabled: restart this program to continue", MsgBoxStyle.Information, "Service Temporary Down")
                tmrUpdate.Enabled = False
            Case Else
                addToListbox("unknown Response: CLEARING OUTPUTS!")
                mycard.clearAllDigtalOutputs()
        End Select
    End Sub

    Private Sub addToListbox(ByVal msg As String)
        lstErrors.Items.Add(Format(Now, "hh:mm:ss") & "  " & msg)
    End Sub

End Class
