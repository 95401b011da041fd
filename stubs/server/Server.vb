'Stand-in for the program's remote service, for running the program without it: a small web
'server on this machine. The program reaches it through http_proxy=http://127.0.0.1:PORT.
'Usage: mono server.exe [port] user:password ...   (port 8055 when none is given)
'  /login/testAccount.php?user=U&pass=P   OK for a known account, else FAIL
'  /interface?dout=..&din=..&ad1=..&ad2=..&pass=P&usr=U
'                                         prints the report; FAIL for an unknown account,
'                                         else "10 <version> <channels>", "20" or "30"
'What the service's web site does, as plain GET calls:
'  /set?usr=U&channels=10100000           the outputs that account's card should take
'  /version?v=2                           the version that the replies carry (1 at start)
'  /mode?code=20|30|10                    terminate, service down, or back to normal
Imports System.Net

Module Server
    Private ReadOnly passwords As New Dictionary(Of String, String)
    Private ReadOnly channels As New Dictionary(Of String, String)
    Private version As String = "1"
    Private mode As String = "10"

    Sub Main(ByVal args() As String)
        Dim port As String = "8055"
        For Each arg As String In args
            Dim account() As String = arg.Split(":"c)
            If account.Length = 2 Then
                passwords(account(0)) = account(1)
                channels(account(0)) = "XXXXXXXX"
            Else
                port = arg
            End If
        Next

        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Console.WriteLine("listening on port " & port)

        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim reply As Byte() = Text.Encoding.ASCII.GetBytes(Answer(context.Request))
            context.Response.OutputStream.Write(reply, 0, reply.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Answer(ByVal request As HttpListenerRequest) As String
        Dim query As Specialized.NameValueCollection = request.QueryString
        Select Case request.Url.AbsolutePath
            Case "/login/testAccount.php"
                Return If(Known(query("user"), query("pass")), "OK", "FAIL")
            Case "/interface"
                Console.WriteLine("report usr=" & query("usr") & " dout=" & query("dout") & " din=" & query("din") & " ad1=" & query("ad1") & " ad2=" & query("ad2"))
                If Not Known(query("usr"), query("pass")) Then Return "FAIL"
                If mode <> "10" Then Return mode
                Return "10 " & version & " " & channels(query("usr"))
            Case "/set"
                If Not channels.ContainsKey(query("usr")) Then Return "FAIL"
                channels(query("usr")) = query("channels")
            Case "/version"
                version = query("v")
            Case "/mode"
                mode = query("code")
            Case Else
                Return "FAIL"
        End Select
        Console.WriteLine(request.Url.PathAndQuery)
        Return "OK"
    End Function

    Private Function Known(ByVal user As String, ByVal password As String) As Boolean
        Return user IsNot Nothing AndAlso passwords.ContainsKey(user) AndAlso passwords(user) = password
    End Function
End Module
