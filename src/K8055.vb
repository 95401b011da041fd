''' <summary>
''' the K8055 USB interface card, reached through the card's driver K8055D.dll
''' </summary>
''' <remarks>when watching, the inputs are polled and a change is raised as an event on the UI thread</remarks>
Public Class K8055
    ''' <summary>
    ''' The driver's exports are bound here. connect treats any result from OpenDevice other than -1
    ''' as a card that answered at that address.
    ''' </summary>
    Private Declare Function OpenDevice Lib "k8055d.dll" (ByVal CardAddress As Integer) As Integer
    Private Declare Sub CloseDevice Lib "k8055d.dll" ()
    Private Declare Function ReadAnalogChannel Lib "k8055d.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function ReadDigitalChannel Lib "k8055d.dll" (ByVal Channel As Integer) As Boolean
    Private Declare Sub SetDigitalChannel Lib "k8055d.dll" (ByVal Channel As Integer)
    Private Declare Sub ClearDigitalChannel Lib "k8055d.dll" (ByVal Channel As Integer)
    Private Declare Sub ClearAllDigital Lib "k8055d.dll" ()

    Public Event AnalogInputChanged(ByVal channel As Integer, ByVal Value As Integer)
    Public Event digitalInputChanged(ByVal channel As Integer, ByVal Value As Boolean)

    ''' <summary>
    ''' tmrWatch exists only when the object was built with watchInputs True. connect and disconnect
    ''' check it for Nothing, so without it no polling happens and no change events are raised.
    ''' </summary>
    Private WithEvents tmrWatch As Timer

    'the driver can't read the outputs back: keep what was set
    Private digitalOutputs(8) As Boolean

    'last values seen by the watch, -1 = none yet
    Private lastAnalog(2) As Integer
    ''' <summary>
    ''' Both arrays are indexed by channel number. The watch uses indexes 1 to 2 for analog and 1 to
    ''' 5 for digital, so index 0 is spare. The elements are Integer rather than Boolean so that -1
    ''' can stand for "no reading yet".
    ''' </summary>
    Private lastDigital(5) As Integer

    ''' <summary>
    ''' With this constructor tmrWatch stays Nothing, so connect only opens the card and no input
    ''' events are ever raised.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal watchInputs As Boolean, ByVal interval As Integer)
        If watchInputs Then
            tmrWatch = New Timer
            ' interval is the poll period in milliseconds, passed straight to the timer.
            tmrWatch.Interval = interval
        End If
    End Sub

    Public Function connect(ByVal address As Integer) As Boolean
        Dim connected As Boolean = OpenDevice(address) <> -1

        ' A reading can never equal the reset value: digital readings become 0 or 1, never -1. So
        ' the first tick after a successful connect raises digitalInputChanged for channels 1 to
        ' 5.
        If connected And tmrWatch IsNot Nothing Then
            'report every input at the first poll
            For i As Integer = 0 To 5
                lastDigital(i) = -1
            Next
            lastAnalog(1) = -1
            lastAnalog(2) = -1
            ' The timer is started only after the reset, so its first tick compares against -1.
            tmrWatch.Start()
        End If
        Return connected
    End Function

    Public Sub disconnect()
        ' The timer is stopped before CloseDevice, so no later tick reads the driver after the
        ' card is closed.
        If tmrWatch IsNot Nothing Then tmrWatch.Stop()
        CloseDevice()
    End Sub

    Public Function ReadAnalogInput(ByVal channel As Integer) As Integer
        Return ReadAnalogChannel(channel)
    End Function

    Public Function getDigitalInput(ByVal channel As Integer) As Boolean
        Return ReadDigitalChannel(channel)
    End Function

    Public Sub setDigitalOutput(ByVal channel As Integer)
        SetDigitalChannel(channel)
        ' The flag is stored after the driver call. It is the only record of the output, because
        ' getDigitalOutput never asks the card.
        digitalOutputs(channel) = True
    End Sub

    Public Sub clearDigitalOutput(ByVal channel As Integer)
        ClearDigitalChannel(channel)
        digitalOutputs(channel) = False
    End Sub

    Public Sub clearAllDigtalOutputs()
        ClearAllDigital()
        ' Array.Clear sets all nine flags to False, matching ClearAllDigital on the card.
        Array.Clear(digitalOutputs, 0, digitalOutputs.Length)
    End Sub

    Public Function getDigitalOutput(ByVal channel As Integer) As Boolean
        ' This returns only what this object last set. Outputs changed by anything else are not
        ' reflected here.
        Return digitalOutputs(channel)
    End Function

    ''' <summary>
    ''' Each tick raises an event only for inputs whose reading differs from the stored one, storing
    ''' the new value first. For example, AD1 reading 200 on two ticks in a row raises one event.
    ''' </summary>
    Private Sub tmrWatch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrWatch.Tick
        For channel As Integer = 1 To 2
            Dim value As Integer = ReadAnalogChannel(channel)
            If value <> lastAnalog(channel) Then
                lastAnalog(channel) = value
                RaiseEvent AnalogInputChanged(channel, value)
            End If
        Next

        For channel As Integer = 1 To 5
            ' IIf yields 1 or 0 so the value can be compared with the -1 reset. The event turns it
            ' back into a Boolean through value = 1.
            Dim value As Integer = IIf(ReadDigitalChannel(channel), 1, 0)
            If value <> lastDigital(channel) Then
                lastDigital(channel) = value
                RaiseEvent digitalInputChanged(channel, value = 1)
            End If
        Next
    End Sub
End Class
