' Starts the broadcast service stand-in (Service.vb) and reads commands from standard input.
Module Program
    Sub Main(args As String())
        Dim s As New Service()
        For i As Integer = 0 To args.Length - 2 Step 2
            Dim value As String = args(i + 1)
            Select Case args(i)
                Case "--http-port" : s.HttpPort = CInt(value)
                Case "--comment-port" : s.CommentPort = CInt(value)
                Case "--alert-port" : s.AlertPort = CInt(value)
                Case "--owner-session" : s.OwnerSession = value
                Case "--owner-id" : s.OwnerId = value
                Case "--owner-name" : s.OwnerName = value
                Case "--lv" : s.LiveNumber = CInt(value.Replace("lv", ""))
                Case "--title" : s.Title = value
                Case "--community" : s.Community = value
                Case "--community-name" : s.CommunityName = value
                Case "--minutes" : s.Minutes = CInt(value)
                Case "--wait-users" : s.WaitUsers = CInt(value)
            End Select
        Next
        s.Start()
        Console.WriteLine(s.LiveId & " """ & s.Title & """ in " & s.Community & " by user " & s.OwnerId & ", ends " & s.EndTime.ToLocalTime())
        Console.WriteLine("web API on 127.0.0.1:" & s.HttpPort & " (http_proxy), comments on " & s.CommentPort & ", alerts on " & s.AlertPort)
        Console.WriteLine("type a line to comment as a viewer; ""/id ID text"", ""alert coNNN USERID"", ""end""")
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            s.Command(line.Trim())
            line = Console.ReadLine()
        Loop
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
