' Stand-in for the speech program (its local socket interface), which is a Windows program.
' Listens on 127.0.0.1 at the interface's usual port 50001 (or the first argument), reads each
' message in the interface's format (Int16 command, speed, tone, volume, voice, Byte encoding,
' Int32 length, text) and prints the text it is asked to read; with --speak it also says it with
' espeak-ng where that is installed.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Speech
    Public Shared ReadOnly Said As New List(Of String)
    Private listener As TcpListener
    Private ReadOnly speak As Boolean

    Public Sub New(port As Integer, Optional speak As Boolean = False)
        Me.speak = speak
        listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public Sub Start()
        listener.Start()
        Dim t As New Thread(AddressOf AcceptLoop)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub [Stop]()
        listener.Stop()
    End Sub

    Private Sub AcceptLoop()
        Try
            Do
                Using client As TcpClient = listener.AcceptTcpClient()
                    Dim text As String = Read(New BinaryReader(client.GetStream()))
                    If text IsNot Nothing Then Say(text)
                End Using
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ''' <summary>One message; Nothing when it is not a read-aloud command.</summary>
    Private Shared Function Read(reader As BinaryReader) As String
        Try
            Dim command As Short = reader.ReadInt16()
            If command <> 1 Then Return Nothing
            reader.ReadInt16() : reader.ReadInt16() : reader.ReadInt16() : reader.ReadInt16()
            Dim code As Byte = reader.ReadByte()
            Dim bytes As Byte() = reader.ReadBytes(reader.ReadInt32())
            Select Case code
                Case 1 : Return Encoding.Unicode.GetString(bytes)
                Case 2 : Return Encoding.GetEncoding("shift_jis").GetString(bytes)
                Case Else : Return Encoding.UTF8.GetString(bytes)
            End Select
        Catch ex As EndOfStreamException
            Return Nothing
        End Try
    End Function

    Private Sub Say(text As String)
        SyncLock Said
            Said.Add(text)
        End SyncLock
        Console.WriteLine("speak: " & text)
        If speak Then
            Try
                Process.Start("espeak-ng", """" & text.Replace("""", "") & """").WaitForExit()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Shared Sub Main(args As String())
        Dim port As Integer = 50001
        If args.Length > 0 AndAlso IsNumeric(args(0)) Then port = CInt(args(0))
        Dim s As New Speech(port, args.Contains("--speak"))
        s.Start()
        Console.WriteLine("speech stand-in listening on 127.0.0.1:" & port)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Class
