' Stand-in for the live broadcast web service, its comment server and its alert server, which
' cannot be reached from here. Written from the program's own calls in src/: one broadcast at a
' time, set at start; everything it answers comes from what it was sent and its own state.
'
' - Web API on 127.0.0.1 (the program reaches it through http_proxy): the requests come as proxy
'   requests with the service's own host names, and are answered by host and path.
' - Comment server: <thread/> requests, past and live <chat>s separated by NUL, posted <chat>s.
' - Alert server: tells watchers when a broadcast starts.
' - The signed-in user is the one whose user_session cookie is the owner's setting (the owner,
'   the broadcaster); any other user_session is a viewer; no cookie is not signed in.
' - The purchase of the free extension is a billing call: it answers unpaid unless Paid is set
'   by a test's own call.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Web
Imports System.Drawing
Imports System.Security

Public Class Service
    ' Settings
    Public HttpPort As Integer = 8080
    Public CommentPort As Integer = 2805
    Public AlertPort As Integer = 2806
    Public OwnerSession As String = "owner-session"
    Public OwnerId As String = "1000"
    Public OwnerName As String = "放送主"
    Public Minutes As Integer = 30
    Public WaitUsers As Integer = 0
    ''' <summary>The billing stand-in: purchases fail as unpaid unless a test sets this.</summary>
    Public Shared Paid As Boolean = False

    ' The broadcast
    Public LiveNumber As Integer = 1000001
    Public Title As String = "テスト放送"
    Public Community As String = "co1001"
    Public CommunityName As String = "テストコミュ"
    Public StartTime As Date
    Public EndTime As Date
    Private token As String
    Private ReadOnly comments As New List(Of String)
    Private ReadOnly ng As New HashSet(Of String)
    Private ReadOnly watchers As New HashSet(Of String)
    Public ReadOnly votes As New List(Of Integer)
    Private vote As Integer
    Private choices As Integer
    Private ended As Boolean

    ' Users, videos, mylists, post keys
    Private ReadOnly names As New Dictionary(Of String, String)
    Private ReadOnly views As New Dictionary(Of String, Integer)
    Public ReadOnly mylist As New HashSet(Of String)
    Private ReadOnly postkeys As New HashSet(Of String)
    Private ReadOnly viewers As String() = {"2001", "2002", "a8Xk3bQ9zT", "2003", "Qm7pW2eRt5"}
    Private nextViewer As Integer

    Private ReadOnly listeners As New List(Of TcpListener)
    Private ReadOnly subscribers As New List(Of Stream)
    Private ReadOnly alertWatchers As New List(Of Stream)
    Private ReadOnly gate As New Object
    Private endTimer As Timer

    Public Sub Start()
        names(OwnerId) = OwnerName
        For Each v As String In viewers
            If IsNumeric(v) Then names(v) = "視聴者" & v
        Next
        StartBroadcast()
        Listen(HttpPort, AddressOf ServeHttp)
        Listen(CommentPort, AddressOf ServeComments)
        Listen(AlertPort, AddressOf ServeAlerts)
        endTimer = New Timer(Sub(s) CheckEnd(), Nothing, 1000, 1000)
    End Sub

    Public Sub [Stop]()
        endTimer.Dispose()
        For Each l As TcpListener In listeners
            l.Stop()
        Next
        SyncLock gate
            For Each s As Stream In subscribers.Concat(alertWatchers)
                s.Close()
            Next
        End SyncLock
    End Sub

    Private Sub StartBroadcast()
        SyncLock gate
            StartTime = Date.UtcNow
            EndTime = StartTime.AddMinutes(Minutes)
            token = "tk" & LiveNumber & "x" & Environment.TickCount
            comments.Clear()
            watchers.Clear()
            ended = False
        End SyncLock
    End Sub

    Public ReadOnly Property LiveId As String
        Get
            Return "lv" & LiveNumber
        End Get
    End Property

    Private ReadOnly Property ThreadId As String
        Get
            Return (1000000000L + LiveNumber).ToString()
        End Get
    End Property

    Private Shared Function Unix(d As Date) As Long
        Return CLng((d - New Date(1970, 1, 1)).TotalSeconds)
    End Function

    Private Shared Function X(s As String) As String
        Return SecurityElement.Escape(If(s, ""))
    End Function

    ' ------------------------------------------------------------------ standard input commands
    ''' <summary>
    ''' "alert coNNN USERID" starts a new broadcast of that community and user; "end" ends the
    ''' broadcast now; "/id ID text" comments as that user; any other line is a comment from one
    ''' of the other viewers.
    ''' </summary>
    Public Sub Command(line As String)
        If line.StartsWith("alert ") Then
            Dim p As String() = line.Split(" "c)
            EndBroadcast()
            SyncLock gate
                LiveNumber += 1
                Community = p(1)
                OwnerId = If(p.Length > 2, p(2), OwnerId)
                If Not names.ContainsKey(OwnerId) Then names(OwnerId) = "ユーザー" & OwnerId
            End SyncLock
            StartBroadcast()
            SendAlert(LiveNumber & "," & Community & "," & OwnerId)
            Console.WriteLine("started " & LiveId & " in " & Community & " by " & OwnerId)
        ElseIf line = "end" Then
            EndTime = Date.UtcNow
            CheckEnd()
        ElseIf line.StartsWith("/id ") AndAlso line.Split(" "c).Length > 2 Then
            Dim p As String() = line.Split(New Char() {" "c}, 3)
            AddComment(p(1), "", p(2), 1)
        ElseIf line <> "" Then
            Dim id As String = viewers(nextViewer Mod viewers.Length)
            nextViewer += 1
            AddComment(id, If(IsNumeric(id), "", "184"), line, 0)
        End If
    End Sub

    ' ------------------------------------------------------------------ comments
    ''' <summary>Numbers, stores and sends a comment; one from an NG user takes a number but is not sent.</summary>
    Public Function AddComment(userId As String, mail As String, text As String, premium As Integer) As Integer
        Dim chat As String
        Dim no As Integer
        SyncLock gate
            If ended Then Return 0
            no = comments.Count + 1
            Dim vpos As Long = CLng((Date.UtcNow - StartTime).TotalMilliseconds / 10)
            chat = String.Format("<chat thread=""{0}"" no=""{1}"" vpos=""{2}"" date=""{3}"" mail=""{4}"" user_id=""{5}"" premium=""{6}"" anonymity=""{7}"">{8}</chat>",
                                 ThreadId, no, vpos, Unix(Date.UtcNow), X(mail), X(userId), premium, If(IsNumeric(userId), 0, 1), X(text))
            If ng.Contains(userId) And premium < 2 Then
                comments.Add(Nothing)
            Else
                comments.Add(chat)
            End If
            ' Sent under the same lock as a new subscriber takes the past comments, so none gets it twice.
            If comments(no - 1) IsNot Nothing Then Send(subscribers, chat)
        End SyncLock
        Console.WriteLine("comment " & no & " " & userId & " [" & mail & "] " & text)
        Return no
    End Function

    Private Sub Send(targets As List(Of Stream), message As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(message & vbNullChar)
        SyncLock gate
            For Each s As Stream In targets.ToArray()
                Try
                    s.Write(bytes, 0, bytes.Length)
                Catch ex As Exception
                    targets.Remove(s)
                End Try
            Next
        End SyncLock
    End Sub

    Private Sub CheckEnd()
        If ended Or Date.UtcNow < EndTime Then Return
        EndBroadcast()
    End Sub

    ''' <summary>Ends the broadcast: its last comment is /disconnect, and the comment connections close.</summary>
    Private Sub EndBroadcast()
        SyncLock gate
            If ended Then Return
            ended = True
            Dim chat As String = "<chat thread=""" & ThreadId & """ no=""" & (comments.Count + 1) & """ vpos=""" & CLng((Date.UtcNow - StartTime).TotalMilliseconds / 10) &
                """ date=""" & Unix(Date.UtcNow) & """ mail="""" user_id=""394"" premium=""2"">/disconnect</chat>"
            comments.Add(chat)
            Send(subscribers, chat)
            For Each s As Stream In subscribers
                s.Close()
            Next
            subscribers.Clear()
        End SyncLock
        Console.WriteLine(LiveId & " ended")
    End Sub

    Private Sub Listen(port As Integer, serve As Action(Of TcpClient))
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        listeners.Add(l)
        Dim t As New Thread(Sub()
                                Try
                                    Do
                                        Dim c As TcpClient = l.AcceptTcpClient()
                                        Dim w As New Thread(Sub()
                                                                Try
                                                                    serve(c)
                                                                Catch ex As Exception
                                                                End Try
                                                            End Sub)
                                        w.IsBackground = True
                                        w.Start()
                                    Loop
                                Catch ex As Exception
                                End Try
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>Reads the NUL-separated messages of one connection.</summary>
    Private Shared Iterator Function Messages(s As Stream) As IEnumerable(Of String)
        Dim buffer As New List(Of Byte)
        Dim b As Integer = s.ReadByte()
        Do While b >= 0
            If b = 0 Then
                Yield Encoding.UTF8.GetString(buffer.ToArray())
                buffer.Clear()
            Else
                buffer.Add(CByte(b))
            End If
            b = s.ReadByte()
        Loop
    End Function

    Private Shared Function Attribute(element As String, name As String) As String
        Dim m = RegularExpressions.Regex.Match(element, "\s" & name & "=""([^""]*)""")
        Return HttpUtility.HtmlDecode(m.Groups(1).Value)
    End Function

    Private Sub ServeComments(client As TcpClient)
        Dim s As NetworkStream = client.GetStream()
        For Each message As String In Messages(s)
            If message.StartsWith("<thread ") Then
                Dim from As Integer = Math.Abs(CInt(Val(Attribute(message, "res_from"))))
                Dim count As Integer
                SyncLock gate
                    count = comments.Count
                    ' The reply and the last res_from comments go out in one write, as the real server's
                    ' often arrive in one read.
                    Write(s, String.Join(vbNullChar, {"<thread resultcode=""0"" thread=""" & ThreadId & """" & If(count > 0, " last_res=""" & count & """", "") &
                        " ticket=""0x" & Hex(LiveNumber) & """ revision=""1"" server_time=""" & Unix(Date.UtcNow) & """/>"}.Concat(
                        comments.Skip(Math.Max(0, count - from)).Where(Function(x) x IsNot Nothing))))
                    If ended Then
                        client.Close()
                        Return
                    End If
                    subscribers.Add(s)
                End SyncLock
            ElseIf message.StartsWith("<chat ") Then
                Dim userId As String = Attribute(message, "user_id")
                Dim key As String = Attribute(message, "postkey")
                Dim status As Integer = 0
                Dim no As Integer = 0
                If Attribute(message, "thread") <> ThreadId Or Attribute(message, "ticket") <> "0x" & Hex(LiveNumber) Or Not message.EndsWith("</chat>") Then
                    status = 1
                ElseIf Not postkeys.Contains(userId & ":" & key) Then
                    status = 4
                Else
                    Dim text As String = HttpUtility.HtmlDecode(RegularExpressions.Regex.Match(message, ">(.*)</chat>$", RegularExpressions.RegexOptions.Singleline).Groups(1).Value)
                    Dim mail As String = Attribute(message, "mail")
                    Dim shown As String = If((" " & mail & " ").Contains(" 184 "), "a" & Hex(userId.GetHashCode()), userId)
                    no = AddComment(shown, mail, text, CInt(Val(Attribute(message, "premium"))))
                    If no = 0 Then status = 1
                End If
                Write(s, "<chat_result thread=""" & ThreadId & """ status=""" & status & """ no=""" & no & """/>")
            End If
        Next
        SyncLock gate
            subscribers.Remove(s)
        End SyncLock
    End Sub

    Private Shared Sub Write(s As Stream, message As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(message & vbNullChar)
        s.Write(bytes, 0, bytes.Length)
    End Sub

    Private Sub ServeAlerts(client As TcpClient)
        Dim s As NetworkStream = client.GetStream()
        For Each message As String In Messages(s)
            If message.StartsWith("<thread ") Then
                Write(s, "<thread resultcode=""0"" thread=""1000000000"" ticket=""0x1"" server_time=""" & Unix(Date.UtcNow) & """/>")
                SyncLock gate
                    alertWatchers.Add(s)
                End SyncLock
            End If
        Next
        SyncLock gate
            alertWatchers.Remove(s)
        End SyncLock
    End Sub

    ''' <summary>How many connections watch for alerts.</summary>
    Public Function AlertWatchersCount() As Integer
        SyncLock gate
            Return alertWatchers.Count
        End SyncLock
    End Function

    Private alertNo As Integer
    Private Sub SendAlert(text As String)
        alertNo += 1
        Send(alertWatchers, "<chat date=""" & Unix(Date.UtcNow) & """ thread=""1000000000"" no=""" & alertNo & """ user_id=""394"" premium=""2"">" & X(text) & "</chat>")
    End Sub

    ' ------------------------------------------------------------------ web API
    Private Class Request
        Public Method As String
        Public Host As String
        Public Path As String
        Public Query As Specialized.NameValueCollection
        Public Form As Specialized.NameValueCollection
        Public UserId As String
    End Class

    Private Sub ServeHttp(client As TcpClient)
        Using client
            Dim s As NetworkStream = client.GetStream()
            Dim line As String = ReadLine(s)
            Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim h As String = ReadLine(s)
            Do While h <> ""
                Dim i As Integer = h.IndexOf(":"c)
                If i > 0 Then headers(h.Substring(0, i).Trim()) = h.Substring(i + 1).Trim()
                h = ReadLine(s)
            Loop
            Dim body As String = ""
            If headers.ContainsKey("Content-Length") Then
                Dim bytes(CInt(headers("Content-Length")) - 1) As Byte
                Dim read As Integer = 0
                Do While read < bytes.Length
                    Dim n As Integer = s.Read(bytes, read, bytes.Length - read)
                    If n = 0 Then Exit Do
                    read += n
                Loop
                body = Encoding.UTF8.GetString(bytes, 0, read)
            End If
            Dim parts As String() = line.Split(" "c)
            Dim target As String = parts(1)
            If Not target.StartsWith("http://") Then target = "http://" & headers("Host") & target
            Dim uri As New Uri(target)
            Dim r As New Request With {.Method = parts(0), .Host = uri.Host, .Path = uri.AbsolutePath,
                .Query = HttpUtility.ParseQueryString(uri.Query), .Form = HttpUtility.ParseQueryString(body)}
            r.UserId = SignedIn(If(headers.ContainsKey("Cookie"), headers("Cookie"), ""))
            Dim status As String = "200 OK"
            Dim type As String = "text/xml; charset=utf-8"
            Dim reply As Object = Nothing
            Try
                reply = Answer(r, type)
            Catch ex As Exception
                Console.WriteLine("error " & ex.Message)
            End Try
            If reply Is Nothing Then
                status = "404 Not Found"
                reply = "not found"
                type = "text/plain"
            End If
            Console.WriteLine(r.Method & " " & uri.Host & uri.PathAndQuery & If(r.UserId <> "", " (user " & r.UserId & ")", "") & " -> " & status.Split(" "c)(0))
            Dim content As Byte() = If(TypeOf reply Is Byte(), reply, Encoding.UTF8.GetBytes(reply.ToString()))
            Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: " & type & vbCrLf &
                "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            s.Write(head, 0, head.Length)
            s.Write(content, 0, content.Length)
        End Using
    End Sub

    Private Shared Function ReadLine(s As Stream) As String
        Dim bytes As New List(Of Byte)
        Dim b As Integer = s.ReadByte()
        Do While b >= 0 And b <> 10
            If b <> 13 Then bytes.Add(CByte(b))
            b = s.ReadByte()
        Loop
        Return Encoding.UTF8.GetString(bytes.ToArray())
    End Function

    ''' <summary>The user a Cookie header signs in, or "".</summary>
    Private Function SignedIn(cookie As String) As String
        For Each c As String In cookie.Split(";"c)
            Dim kv As String() = c.Trim().Split(New Char() {"="c}, 2)
            If kv.Length = 2 AndAlso kv(0) = "user_session" AndAlso kv(1) <> "" Then
                If kv(1) = OwnerSession Then Return OwnerId
                ' Any session other than the owner's signs in a made-up viewer whose id, from 2100
                ' to 9099, comes from the session string's hash. The real service instead looks up
                ' the account behind the session.
                Dim id As String = (2100 + Math.Abs(kv(1).GetHashCode() Mod 7000)).ToString()
                SyncLock gate
                    If Not names.ContainsKey(id) Then names(id) = "視聴者" & id
                End SyncLock
                Return id
            End If
        Next
        Return ""
    End Function

    Private Shared Function Fail(root As String, code As String) As String
        Return "<" & root & " status=""fail""><error><code>" & code & "</code></error></" & root & ">"
    End Function

    Private Function Answer(r As Request, ByRef type As String) As Object
        Dim owner As Boolean = r.UserId = OwnerId And r.UserId <> ""
        Dim v As String = If(r.Query("v"), "")
        Select Case r.Host & r.Path
            Case "live.nicovideo.jp/api/getplayerstatus"
                If r.UserId = "" Then Return Fail("getplayerstatus", "notlogin")
                If v <> LiveId And v <> Community Then Return Fail("getplayerstatus", "notfound")
                If ended Then Return Fail("getplayerstatus", "closed")
                Dim seat As Integer
                SyncLock gate
                    watchers.Add(r.UserId)
                    seat = watchers.ToList().IndexOf(r.UserId) + 1
                End SyncLock
                Return "<getplayerstatus status=""ok"" time=""" & Unix(Date.UtcNow) & """><stream><id>" & LiveId & "</id><title>" & X(Title) &
                    "</title><default_community>" & Community & "</default_community><owner_id>" & OwnerId & "</owner_id><base_time>" & Unix(StartTime) &
                    "</base_time><open_time>" & Unix(StartTime) & "</open_time><start_time>" & Unix(StartTime) & "</start_time><end_time>" & Unix(EndTime) &
                    "</end_time></stream><user><user_id>" & r.UserId & "</user_id><nickname>" & X(names(r.UserId)) & "</nickname><is_premium>" & If(owner, 1, 0) &
                    "</is_premium><room_label>" & If(owner, "アリーナ", "立ち見A列") & "</room_label><room_seetno>" & seat & "</room_seetno></user><ms><addr>127.0.0.1</addr><port>" &
                    CommentPort & "</port><thread>" & ThreadId & "</thread></ms></getplayerstatus>"
            Case "live.nicovideo.jp/api/getpublishstatus"
                If Not owner Or v <> LiveId Or ended Then Return Fail("getpublishstatus", If(r.UserId = "", "notlogin", "permission_denied"))
                Return "<getpublishstatus status=""ok"" time=""" & Unix(Date.UtcNow) & """><stream><id>" & LiveId & "</id><token>" & token &
                    "</token><start_time>" & Unix(StartTime) & "</start_time><end_time>" & Unix(EndTime) & "</end_time></stream></getpublishstatus>"
            Case "watch.live.nicovideo.jp/api/heartbeat"
                If r.UserId = "" Then Return Fail("heartbeat", "NOTLOGIN")
                If v <> LiveId Or ended Then Return Fail("heartbeat", "NOTFOUND_SLOT")
                Return "<heartbeat status=""ok"" time=""" & Unix(Date.UtcNow) & """><watchCount>" & watchers.Count & "</watchCount><commentCount>" &
                    comments.Count & "</commentCount><waitTime>60</waitTime></heartbeat>"
            Case "live.nicovideo.jp/api/getpostkey"
                If r.UserId = "" Then Return ""
                Dim key As String = "pk" & Hex((r.UserId & ":" & r.Query("thread") & ":" & r.Query("block_no")).GetHashCode())
                SyncLock gate
                    postkeys.Add(r.UserId & ":" & key)
                End SyncLock
                type = "text/plain"
                Return "postkey=" & key
            Case "watch.live.nicovideo.jp/api/broadcast/" & LiveId
                If Not owner Or r.Form("token") <> token Or ended Then Return "status=error"
                Dim body As String = r.Form("body")
                If body = "/vote showresult" Then body &= " per " & String.Join(" ", VoteShares())
                If body.StartsWith("/vote start") Then
                    Dim quoted As Integer = RegularExpressions.Regex.Matches(body, """(.+?)""").Count
                    SyncLock gate
                        votes.Clear()
                        vote += 1
                        choices = If(quoted > 0, quoted, body.Split(" "c).Length - 2) - 1
                    End SyncLock
                End If
                If body.StartsWith("/prepare ") Then Watch(body.Substring(9).Trim())
                AddComment(OwnerId, r.Form("mail"), body, 3)
                type = "text/plain"
                Return "status=ok"
            Case "live.nicovideo.jp/api/presscast"
                ' In this stub the press token is always "bsp" followed by the user id, the same
                ' value the watch page puts in its hidden field. The real service issues its own
                ' token.
                If r.UserId = "" Or r.Form("token") <> "bsp" & r.UserId Then Return Fail("presscast", "permission_denied")
                AddComment(r.UserId, "", "/press show " & r.Form("color") & " " & r.Form("body") & " " & r.Form("name"), 3)
                Return "<presscast status=""ok""/>"
            Case "watch.live.nicovideo.jp/api/configurengword"
                If Not owner Then Return "<response_ngword status=""fail""/>"
                SyncLock gate
                    If r.Query("mode") = "add" Then ng.Add(r.Query("source")) Else ng.Remove(r.Query("source"))
                End SyncLock
                Return "<response_ngword status=""ok""/>"
            Case "live.nicovideo.jp/api/configurestream/" & LiveId
                If Not owner Or r.Query("token") <> token Then Return Fail("response_configurestream", "permission_denied")
                Return "<response_configurestream status=""ok""/>"
            Case "live.nicovideo.jp/api/vote"
                If r.UserId = "" Or vote = 0 Then Return Fail("response_vote", "notfound")
                SyncLock gate
                    votes.Add(CInt(Val(r.Query("id"))))
                End SyncLock
                Return "<response_vote status=""ok""/>"
            Case "watch.live.nicovideo.jp/api/getsalelist"
                If Not owner Then Return Fail("getsalelist", "permission_denied")
                Return "<getsalelist status=""ok""><list><item><item>freeextend</item><label>無料延長(30分)</label><price>0</price><num>30</num><code>ex30</code></item></list></getsalelist>"
            Case "watch.live.nicovideo.jp/api/usepoint"
                If Not owner Or r.Form("token") <> token Then Return Fail("usepoint", "permission_denied")
                If Not Paid Then Return Fail("usepoint", "notpaid")
                EndTime = EndTime.AddMinutes(30)
                Return "<usepoint status=""ok""><end_time>" & Unix(EndTime) & "</end_time></usepoint>"
            Case "live.nicovideo.jp/api/getwaituser"
                ' The waiting count is always the fixed WaitUsers setting in this stub, not a live
                ' count as the real service gives.
                Return "<waituser status=""ok""><count>" & WaitUsers & "</count></waituser>"
            Case "live.nicovideo.jp/api/getalertinfo"
                Return "<getalertstatus status=""ok""><user_id>" & r.UserId & "</user_id><ms><addr>127.0.0.1</addr><port>" & AlertPort &
                    "</port><thread>1000000000</thread></ms></getalertstatus>"
            Case "live.nicovideo.jp/watch/" & LiveId
                type = "text/html; charset=utf-8"
                Dim bsp As String = If(owner, "<input type=""hidden"" name=""presscast_token"" value=""bsp" & r.UserId & """>", "")
                Return "<html><head><title>" & X(Title) & "</title></head><body><h1>" & X(Title) & "</h1>" & bsp & "</body></html>"
            Case "com.nicovideo.jp/community/" & Community
                type = "text/html; charset=utf-8"
                ' The level and the member count both come from the number of watchers plus one,
                ' and the opening date is this broadcast's start. The real page shows the
                ' community's own figures and date.
                Return "<html><head><title> " & X(CommunityName) & "-ニコニコミュニティ </title></head><body><table><tr><td>オーナー：<a href=""/user/" & OwnerId &
                    """><strong>" & X(names(OwnerId)) & "</strong></a></td><td nowrap>レベル：<strong>" & (watchers.Count + 1) &
                    "</strong></td><td>開設日：<strong>" & StartTime.ToString("yyyy年MM月dd日") & "</strong></td><td>参加メンバー：</td><td><strong>" &
                    (watchers.Count + 1) & "</strong></td></tr></table></body></html>"
            Case "www.nicovideo.jp/newarrival"
                Dim items As New StringBuilder
                ' This stub's feed always lists the same five videos, sm9001 to sm9005, where the
                ' real feed changes as new videos are uploaded.
                For n As Integer = 1 To 5
                    Dim sm As String = "sm" & (9000 + n)
                    items.Append("<item><title>新着動画" & n & "</title><link>http://www.nicovideo.jp/watch/" & sm & "</link></item>")
                Next
                Return "<rss version=""2.0""><channel><title>新着動画</title><link>http://www.nicovideo.jp/newarrival</link>" & items.ToString() & "</channel></rss>"
            Case "icon.nimg.jp" & r.Path, "usericon.nimg.jp" & r.Path, "tn.smilevideo.jp" & r.Path
                type = "image/png"
                ' Every image path, whatever its extension, gets a 48x48 PNG filled with one
                ' colour taken from the path's hash. The real image hosts serve the stored picture
                ' instead.
                Return Icon(r.Path)
        End Select
        Dim m = RegularExpressions.Regex.Match(r.Host & r.Path, "^(www|nine)\.nicovideo\.jp/user/(\w+)/friend$")
        If m.Success Then
            type = "text/html; charset=utf-8"
            If r.UserId = "" Then Return "<html><head><title>ログイン</title></head><body><form>ログインフォーム</form></body></html>"
            Dim id As String = m.Groups(2).Value
            If Not names.ContainsKey(id) Then Return Nothing
            Return "<html><head><title>" & X(names(id)) & "さんのユーザーページ</title></head><body><img src=""http://usericon.nimg.jp/usericon/" & id & ".jpg"" alt=""""></body></html>"
        End If
        m = RegularExpressions.Regex.Match(r.Host & r.Path, "^ext\.nicovideo\.jp/api/getthumbinfo/((sm|nm|so|ze)\d+)$")
        If m.Success Then
            Dim id As String = m.Groups(1).Value
            ' The length and the view count come from the id's number in this stub, not from a
            ' real video. For example, sm1234 gives 1234 Mod 10 + 1 = 5, so "5:00", and 1234 Mod
            ' 1000 = 234 views until a /prepare adds watchers.
            Return "<nicovideo_thumb_response status=""ok""><thumb><video_id>" & id & "</video_id><title>動画" & id & "</title><thumbnail_url>http://tn.smilevideo.jp/smile?i=" &
                id & "</thumbnail_url><length>" & (Val(id.Substring(2)) Mod 10 + 1) & ":00</length><view_counter>" & ViewCount(id) & "</view_counter></thumb></nicovideo_thumb_response>"
        End If
        m = RegularExpressions.Regex.Match(r.Host & r.Path, "^(www|nine)\.nicovideo\.jp/mylist_add/video/((sm|nm|so|ze)\d+)$")
        If m.Success Then
            type = "text/html; charset=utf-8"
            If r.UserId = "" Then Return "<html><body><form>ログインフォーム</form></body></html>"
            Return "<html><head><script>NicoAPI.token = """ & MylistToken(r.UserId) & """;</script></head><body><form><input type=""hidden"" name=""item_id"" value=""" &
                (1000000 + Val(m.Groups(2).Value.Substring(2))) & """></form></body></html>"
        End If
        If RegularExpressions.Regex.IsMatch(r.Host & r.Path, "^(www|nine)\.nicovideo\.jp/api/deflist/add$") Then
            type = "application/json"
            If r.UserId = "" Or r.Form("token") <> MylistToken(r.UserId) Then Return "{""status"":""fail"",""error"":{""code"":""INVALIDTOKEN""}}"
            SyncLock gate
                If Not mylist.Add(r.UserId & ":" & r.Form("item_id")) Then Return "{""status"":""fail"",""error"":{""code"":""EXIST""}}"
            End SyncLock
            Return "{""status"":""ok""}"
        End If
        Return Nothing
    End Function

    Private Function MylistToken(userId As String) As String
        Return "ml" & Hex(userId.GetHashCode())
    End Function

    ''' <summary>Shares of each choice in tenths of a percent, for /vote showresult.</summary>
    Private Function VoteShares() As String()
        SyncLock gate
            Dim total As Integer = Math.Max(1, votes.Count)
            Return Enumerable.Range(0, choices).Select(Function(i) CStr(votes.Where(Function(x) x = i).Count() * 1000 \ total)).ToArray()
        End SyncLock
    End Function

    Private Function ViewCount(id As String) As Integer
        SyncLock gate
            If Not views.ContainsKey(id) Then views(id) = CInt(Val(id.Substring(2)) Mod 1000)
            Return views(id)
        End SyncLock
    End Function

    ''' <summary>"/prepare" shows the video to the broadcast's watchers, each counting one view.</summary>
    Private Sub Watch(id As String)
        ViewCount(id)
        SyncLock gate
            views(id) += watchers.Count
        End SyncLock
    End Sub

    Private Shared Function Icon(path As String) As Byte()
        Using bmp As New Bitmap(48, 48)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(&HFF000000 Or (path.GetHashCode() And &HFFFFFF)))
            End Using
            Using ms As New MemoryStream()
                bmp.Save(ms, Imaging.ImageFormat.Png)
                Return ms.ToArray()
            End Using
        End Using
    End Function
End Class
