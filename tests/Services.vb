Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The stand-in broadcast service and speech program, started in the test's own process on free
''' ports, with the program's web requests sent to the service as its http_proxy setting does.
''' </summary>
Public Class Services
    Implements IDisposable

    Public ReadOnly Broadcast As New BroadcastService.Service()
    Public ReadOnly Speech As New SpeechService.Speech(50001)

    Public Sub New(Optional signedIn As String = "owner-session")
        Broadcast.HttpPort = FreePort()
        Broadcast.CommentPort = FreePort()
        Broadcast.AlertPort = FreePort()
        Broadcast.Start()
        SpeechService.Speech.Said.Clear()
        Speech.Start()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Broadcast.HttpPort)
        Environment.SetEnvironmentVariable("COOKIE_USER_SESSION", signedIn)
        WindowsApplication1.cookies = New CookieContainer()
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Broadcast.Stop()
        Speech.Stop()
        BroadcastService.Service.Paid = False
    End Sub
End Class
