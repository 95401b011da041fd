Imports System.Net

'drives the program's forms as a user would, with the stand-ins for the card and the service
Friend Module Ui
    Public ReadOnly Cards As String = IO.Path.Combine(IO.Path.GetTempPath(), "k8055-test-cards")
    Public Const Port As Integer = 18055
    Public ReadOnly Reports As New List(Of String) 'what the stand-in service printed
    Private server As Process

    'runs a test on an STA thread of its own, as the forms need, closes its forms and fails with what failed there
    Sub OnUiThread(ByVal body As Action)
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Dim thread As New Threading.Thread(Sub()
                                               WindowsFormsSynchronizationContext.AutoInstall = False
                                               Threading.SynchronizationContext.SetSynchronizationContext(New ThreadContext())
                                               Try
                                                   body()
                                               Catch ex As Exception
                                                   failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                               End Try
                                               For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                   form.Dispose()
                                               Next
                                           End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        If Not thread.Join(60000) Then Throw New TimeoutException("the test's window waits for an answer")
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    'handles the form's events until the condition holds
    Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > limit Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    'fresh settings; with an account, the program set up for card 0 and that account
    Sub FreshSettings(Optional ByVal account As Boolean = False)
        My.Settings.Reset()
        If account Then
            My.Settings.username = "alice"
            My.Settings.password = "secret123"
            My.Settings.k8055 = 0
            My.Settings.initialized = True
        End If
    End Sub

    'the stand-in's card at the address, with its inputs line ("10010 200 35"); Nothing takes it away
    Sub SetCard(ByVal address As Integer, ByVal inputs As String)
        Environment.SetEnvironmentVariable("K8055_CARDS", Cards)
        IO.Directory.CreateDirectory(Cards)
        Dim file As String = IO.Path.Combine(Cards, "k8055-card" & address)
        If inputs Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, inputs)
    End Sub

    'the main window, shown as at a start, with its card
    Function ShowMain() As frmMain
        Dim main As New frmMain
        main.Show()
        Return main
    End Function

    'the card that the main window drives
    Function CardOf(ByVal main As frmMain) As K8055
        Return GetType(frmMain).GetProperty("mycard", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main)
    End Function

    'the next update at once, as the timer starts it when the minute is up, and the reply handled
    Sub UpdateNow(ByVal main As frmMain)
        GetType(frmMain).GetMethod("doUpdate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, Nothing)
        WaitFor(Function() Not main.bgWorker.IsBusy)
    End Sub

    'a GET call on the stand-in service (started at the first call, knowing alice/secret123), to set what it answers
    Function Service(ByVal path As String) As String
        If server Is Nothing Then
            server = New Process()
            server.StartInfo = New ProcessStartInfo("mono", "server.exe " & Port & " alice:secret123") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            AddHandler server.OutputDataReceived, Sub(sender, e)
                                                      SyncLock Reports
                                                          If e.Data IsNot Nothing Then Reports.Add(e.Data)
                                                      End SyncLock
                                                  End Sub
            server.Start()
            server.BeginOutputReadLine()
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() server.Kill()
            WaitFor(Function() Reports.Count > 0)
        End If
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Port)
        Return New WebClient().DownloadString("http://127.0.0.1:" & Port & path)
    End Function
End Module

'hands the forms' background work back to the test's own thread (Mono's own context hands it to
'the first thread that made a form)
Friend Class ThreadContext
    Inherits Threading.SynchronizationContext
    Private ReadOnly target As New Control

    Sub New()
        target.CreateControl()
    End Sub

    Public Overrides Sub Post(ByVal work As Threading.SendOrPostCallback, ByVal state As Object)
        target.BeginInvoke(work, state)
    End Sub
End Class

'answers the message boxes that the program shows with the button given, and keeps their captions;
'hands the setup dialog, when it opens, to the action given
Friend Class Answers
    Private WithEvents tmrAnswer As New Timer With {.Interval = 50}
    Public Answer As String
    Public Setup As Action(Of frmSetup)
    Public ReadOnly Captions As New List(Of String)

    Sub New(Optional ByVal answer As String = "OK", Optional ByVal setup As Action(Of frmSetup) = Nothing)
        Me.Answer = answer
        Me.Setup = setup
        tmrAnswer.Start()
    End Sub

    Private Sub tmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnswer.Tick
        For Each box As Form In Application.OpenForms
            If box.GetType().Name = "MessageBoxForm" Then
                Captions.Add(box.Text)
                For Each button As Control In box.Controls
                    If TypeOf button Is Button AndAlso button.Text.Replace("&", "") = Answer Then CType(button, Button).PerformClick()
                Next
                Exit For
            ElseIf TypeOf box Is frmSetup And Setup IsNot Nothing Then
                Dim action As Action(Of frmSetup) = Setup
                Setup = Nothing
                box.BeginInvoke(action, box) 'out of the tick, so that the answers go on
                Exit For
            End If
        Next
    End Sub
End Class
