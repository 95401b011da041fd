Imports System.Text.RegularExpressions
Imports System.Net

Public Class frmSetup
    'if the card and the account have been tested
    Private testCard As Boolean = False
    Private testAccount As Boolean = False

    'account to test in the second thread
    Private accountToTest As String
    Private passwordToTest As String

    Private formloaded As Boolean = False

    Private failedAttempts As Integer = 0

    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'load settings
        inpAccount.Text = My.Settings.username
        ' Assigning both boxes fires accountDataChanged, which clears testAccount and turns the
        ' button red. The initialized block below must run after this so that its green state
        ' survives.
        inpPassword.Text = My.Settings.password

        'fill combobox
        cmbPorts.Items.Add("Port 0  SK5=1, SK6=1")
        cmbPorts.Items.Add("Port 1  SK5=0, SK6=1")
        cmbPorts.Items.Add("Port 2  SK5=1, SK6=0")
        cmbPorts.Items.Add("Port 3  SK5=0, SK6=0")

        'test results
        If My.Settings.initialized Then
            'show correct test results
            testCard = True
            ' A saved configuration was only written after both tests passed, so it is shown as
            ' already tested.
            testAccount = True
            cmdTestCard.BackColor = Color.Green
            cmdTestAccount.BackColor = Color.Green
        Else
            cmdTestCard.BackColor = Color.Red
            cmdTestAccount.BackColor = Color.Red
        End If

        Dim selected As Integer = My.Settings.k8055

        ' A stored value outside 0 to 3 leaves the combobox without a selection. The card test
        ' then does nothing until a port is chosen.
        If selected > -1 And selected < 4 Then
            cmbPorts.SelectedIndex = My.Settings.k8055
        End If

        ' Set last, so that the SelectedIndex assignment above does not clear testCard through
        ' cmbPorts_SelectedIndexChanged.
        formloaded = True
    End Sub

    Private Sub cmdTestCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestCard.Click
        'check if the selected combobox value is index 0-3
        If cmbPorts.SelectedIndex > -1 Then
            Dim k8055 As New K8055

            ' The card is only probed here. It is disconnected whether or not the connection
            ' succeeded.
            Dim result As Boolean = k8055.connect(cmbPorts.SelectedIndex)

            'Try to disconnect
            k8055.disconnect()

            'Show message
            If result Then
                testCard = True
                cmdTestCard.BackColor = Color.Green
            Else
                testCard = False
                cmdTestCard.BackColor = Color.Red
                MsgBox("No interface card was found at the specified address!", MsgBoxStyle.Information, "No interface card found")
            End If
        End If
    End Sub

    Private Sub cmdTestAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestAccount.Click
        'a test is still running: it keeps its account
        If BackgroundWorker1.IsBusy Then Exit Sub

        Dim fault As Boolean = False

        ' Rules: the account must be 4 to 15 letters and the password 8 to 15 letters or digits.
        ' For example, "abc" fails on length and "abcd1" fails the letters-only pattern.
        If Len(inpAccount.Text) < 4 Or Len(inpAccount.Text) > 15 Then
            fault = True
        End If

        If Len(inpPassword.Text) < 8 Or Len(inpPassword.Text) > 15 Then
            fault = True
        End If

        If Not Regex.IsMatch(inpAccount.Text, "^[A-Za-z]*$") Then
            fault = True
        End If

        If Not Regex.IsMatch(inpPassword.Text, "^[A-Za-z0-9]*$") Then
            fault = True
        End If

        ' testAccount is cleared even when validation fails. On a fault no test starts and no
        ' message is shown.
        testAccount = False
        ' The values are copied so the worker reads fixed values instead of the text boxes. They
        ' are also compared again when the test completes.
        accountToTest = inpAccount.Text
        passwordToTest = inpPassword.Text

        If Not fault Then BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim url As String = "http://remote.milabex.be/login/testAccount.php?user=$user&pass=$pass"

        ' The placeholders are replaced with the raw values. Validation allows only letters and
        ' digits, so nothing else enters the query.
        url = url.Replace("$user", accountToTest)
        url = url.Replace("$pass", passwordToTest)

        Try
            'Create a new WebClient instance.
            Using myWebClient As New WebClient()

                Dim myStringWebResource As String = Nothing

                ' Download the Web resource and save it into a data buffer.
                myStringWebResource = myWebClient.DownloadString(url)

                ' InStr returns 0 when "OK" is absent, so "OK" anywhere in the response counts as
                ' success. Any network or download exception counts as failure.
                If (InStr(myStringWebResource, "OK") > 0) Then
                    testAccount = True
                Else
                    testAccount = False
                End If
            End Using
        Catch ex As Exception
            testAccount = False
        End Try

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' If the boxes changed while the worker ran, the result belongs to other values.
        ' accountDataChanged has already turned the button red.
        If accountToTest <> inpAccount.Text Or passwordToTest <> inpPassword.Text Then
            testAccount = False 'edited during the test: what the boxes hold is not tested
        ElseIf testAccount Then
            cmdTestAccount.BackColor = Color.Green
        Else
            cmdTestAccount.BackColor = Color.Red
            MsgBox("This account cannot be verified!", MsgBoxStyle.Information, "Account Test Failed")
            ' Only failed completed tests are counted, and the count is never reset. With
            ' failedAttempts greater than 5, the sixth failure exits the application.
            failedAttempts = failedAttempts + 1

            If failedAttempts > 5 Then
                MsgBox("You have tried to many times. This program will shut down now!", MsgBoxStyle.Information, "Too many attempts")
                Application.Exit()
            End If
        End If
    End Sub

    Private Sub accountDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpAccount.TextChanged, inpPassword.TextChanged
        ' Any edit invalidates an earlier account test, so the account must be tested again before
        ' OK is accepted.
        cmdTestAccount.BackColor = Color.Red
        testAccount = False
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Settings are only saved when both flags are set. Setting initialized makes the next load
        ' start with both buttons green.
        If testAccount And testCard Then
            'save settings and quit
            My.Settings.password = inpPassword.Text
            My.Settings.username = inpAccount.Text
            My.Settings.k8055 = cmbPorts.SelectedIndex
            My.Settings.initialized = True
            Close()
        Else
            MsgBox("Cannot quit this dialog! Please fill in all required account/k8055 settings,and TEST each setting afterwards. You cannot continue before you have tested each setting.", MsgBoxStyle.Information, "Account Test Failed")
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes without saving, so the stored settings stay unchanged.
        Close()
    End Sub

    Private Sub cmbPorts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPorts.SelectedIndexChanged
        ' Choosing a different port invalidates the card test, so the card must be tested again
        ' before OK is accepted.
        If formloaded Then
            testCard = False
            cmdTestCard.BackColor = Color.Red
        End If
    End Sub
End Class
