' Receives live comments from a message server over TCP, adds them as rows to a grid bound to a
' DataTable, and drives the grid's context menu and per-user row colours. startReceiveChat keeps
' one connection open: it sends a thread request, splits the stream on NUL bytes and hands each
' complete chat element to OnReceiveChat. cometodatagrid marshals a parsed comment to the UI
' thread, and adddatagrid appends the row, follows the bottom, announces skipped numbers and
' starts speech. kako, last_res and ngcomentcount are shared between the receive loop and
' adddatagrid, so the thread reply must be parsed before live comments arrive. startReceiveChat2
' is a single request and read that passes on whatever chat elements the first reply holds.
Imports System.Text.RegularExpressions
Imports System.Net.Sockets
Imports System.Xml
Imports System.Data.SQLite
Imports System.Threading
Imports System.IO
Imports System.Web.HttpUtility
Imports System.Text
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' Rows are added in the order no, message, name, vpost, command, onlyname, id, pre, time,
    ''' prepre, color, which is why the grid code reads the message from cell 1, the name from cell
    ''' 5, the user id from cell 6 and the colour text from cell 10.
    ''' </summary>
    Private WithEvents tbl As System.Data.DataTable
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Set from last_res each time a thread reply is parsed.
    ''' </summary>
    Private kousikicomecount As Long
    Dim Bropath As String
    ''' <summary>
    ''' The number of the last comment added. A jump from it to the next number shows which numbers
    ''' were never received.
    ''' </summary>
    Private ngcomentcount As Integer
    ''' <summary>
    ''' Held as text and compared with CInt. It is "0" when the thread reply has no last_res.
    ''' </summary>
    Private last_res As String
    Private activecount As String
    ''' <summary>
    ''' When True, the broadcaster-only menu items are shown and skipped numbers can be announced.
    ''' </summary>
    Private nusi As Boolean
    ''' <summary>
    ''' A comment with this number has its message copied to Label13.
    ''' </summary>
    Private ankano As Integer
    Private comecount As Integer
    Private ticket As String
    ''' <summary>
    ''' Read right after dougahanbetu to decide whether the video menu items are shown.
    ''' </summary>
    Private sm As String
    ''' <summary>
    ''' Chooses whether the thread request asks for getkakocome past comments or only the last one.
    ''' </summary>
    Private kakocom As Boolean
    ''' <summary>
    ''' Index of the last row actually on screen, recomputed on every added row.
    ''' </summary>
    Private les As Long
    ''' <summary>
    ''' Keeps at most one row per id in Form7's grid. An existing row is removed and the id is
    ''' appended at the end with its new time, so the rows stay in order of last activity.
    ''' </summary>
    Private Sub activecountview(ByVal cometime As Object, ByVal ippanid As Object)
        With Form7.DataGridView1
            For i As Integer = 0 To Form7.DataGridView1.RowCount - 1
                If .Rows(i).Cells(0).Value = ippanid Then
                    .Rows.RemoveAt(i)
                    Exit For
                End If
            Next
            .Rows.Add(ippanid, cometime)
            activecountcalc()
        End With
    End Sub
    ''' <summary>
    ''' Counts the rows in Form7's grid whose time is less than 600 seconds before nowtime. ai is a
    ''' String, and each ai + 1 converts it to a number and back. Example: gaps of 120, 599 and 700
    ''' seconds give "アクティブ人数2人".
    ''' </summary>
    Private Sub activecountcalc()
        Dim ai As String = 0
        Dim datesa As Integer
        Dim g As Integer

        With Form7.DataGridView1
            For g = 0 To .RowCount - 1
                ' A row time later than nowtime gives a negative difference, so it is also
                ' counted.
                datesa = DateDiff(DateInterval.Second, CDate(.Rows(g).Cells(1).Value), nowtime)


                If datesa < 600 Then

                    ai = ai + 1
                End If


            Next
        End With
        activecount = "アクティブ人数" & ai & "人"
    End Sub


    ''' <summary>
    ''' Called once per comment on the UI thread. It appends the row, keeps the view at the bottom
    ''' when the user is already there, then handles speech and the watched number. The whole body
    ''' is inside a Try with an empty Catch, so any exception stops the remaining steps unseen and
    ''' leaves ngcomentcount unchanged.
    ''' </summary>
    Private Sub adddatagrid(ByVal no As Object, ByVal message As Object, ByVal command As Object, ByVal time As Object, ByVal name As Object, ByVal id As Object, ByVal pre As Object, ByVal prepre As Object, ByVal vpost As Object, ByVal color As Object, ByVal onlyname As Object)
        Try


            ' A comment numbered 0 always ends replay mode.
            If no = 0 Then
                kako = False

            Else
                ' While kako is set, past comments are being replayed. Once a number passes
                ' last_res from the thread reply, comments are live, and gap announcements and
                ' speech apply.
                If CInt(last_res) < CInt(no) And kako = True Then
                    kako = False

                End If
                Dim njj As Object
                If DataGridView1.RowCount Then
                    ' Example: ngcomentcount is 5 and no is 8, so njj runs from 1 to 2 and numbers
                    ' 6 and 7 are announced. Nothing is announced for the first row, during
                    ' replay, or unless nusi and CheckBox13 are both set.
                    If ngcomentcount + 1 <> no Then
                        If nusi = True And CheckBox13.Checked = True And kako = False Then
                            For njj = 1 To no - ngcomentcount - 1
                                mastercoment(LIVEID, "", (ngcomentcount + njj) & "さんNGです", cookies)
                            Next

                        End If

                    End If
                End If
            End If

            ' prepre2 is stored here so other code can see the kind of the latest comment.
            prepre2 = prepre 'マルチコメント対策用
            ' Both branches add the same row.
            If DataGridView1.RowCount = 0 Then
                tbl.Rows.Add(no, message, name, vpost, command, onlyname, id, pre, time, prepre, color)

            Else
                tbl.Rows.Add(no, message, name, vpost, command, onlyname, id, pre, time, prepre, color)
            End If
            ' Mono's grid raises no RowsAdded for a row added to its bound table.
            Dim mono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
            If mono Then DataGridView1_RowsAdded(DataGridView1, New DataGridViewRowsAddedEventArgs(DataGridView1.RowCount - 1, 1))
            ' les is read after the row is added. The grid follows new rows only while one of the
            ' last two rows is on screen, so a user who has scrolled up is not pulled down.
            ' Mono marks rows Displayed and sizes its scroll bar only when the grid paints, and
            ' leaves rows that scrolled out below marked Displayed.
            If mono Then DataGridView1.Update()
            ' GetLastRow can report a partly shown row. The Min with the first shown row plus
            ' DisplayedRowCount(True) - 1 clamps it to what is really on screen. Example: if rows
            ' 40 to 49 are shown, les is at most 49.
            les = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Displayed)
            les = Math.Min(les, DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Displayed) + DataGridView1.DisplayedRowCount(True) - 1)
            If DataGridView1.Rows.Count <> 0 And les >= DataGridView1.Rows.Count - 2 And DataGridView1.SortOrder = SortOrder.Ascending Then

                'スクロールを一番下までする
                DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                ' Mono's setter moves only the scroll bar; the rows drawn follow its mouse wheel.
                If mono Then GetType(DataGridView).GetMethod("OnMouseWheel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(DataGridView1, New Object() {New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120)})


            Else

                ' Only the non-following path calls ResumeLayout.
                DataGridView1.ResumeLayout()

            End If
            ' In descending order the newest comment sorts to the top, so the view is pinned
            ' there.
            If DataGridView1.SortOrder = SortOrder.Descending Then
                '降順なら
                'スクロールを一番上までする
                DataGridView1.FirstDisplayedScrollingRowIndex = 0

            End If

            Dim rcount As String = DataGridView1.RowCount - 1

            ' When the speech flag is off, CheckBox1 is cleared. bouyomichan speaks only while
            ' CheckBox1 is checked, so speech stays off until it is checked again.
            If Bouyomiflag = True Then '棒読みフラグがtrueなら
                '棒読みちゃんにコメを送る
                bouyomichan(message, prepre)
            Else
                CheckBox1.Checked = False
            End If

            If ankano = no Then
                '在籍番号イベント分岐
                If CheckBox5.Checked Then
                    mastercoment(LIVEID, "", no & "は「" & message & "]です", cookies)
                End If

                Label13.Text = message

            End If

            ' A row with no colour is made explicitly white, the state the double-click toggle
            ' treats as uncoloured.
            If DataGridView1.Rows(rcount).DefaultCellStyle.BackColor = Nothing Then
                DataGridView1.Rows(rcount).DefaultCellStyle.BackColor = System.Drawing.Color.White
            End If
            ' Updated only after every other step succeeds, so the next call compares against this
            ' number.
            ngcomentcount = no
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The first matching branch decides, and comments are never spoken during replay or when
    ''' CheckBox1 is clear. Kind-3 comments are silenced by CheckBox14. When CheckBox12 is set,
    ''' kind-3 comments that start with "/" or contain "&lt;" anywhere are also silenced, and so are
    ''' messages starting with "/press" or "/disc". Every other comment reaches the last branch and
    ''' is spoken. Example: a kind-0 "hello" is spoken; a kind-3 "/x" with CheckBox12 set is not.
    ''' </summary>
    Private Sub bouyomichan(ByVal msg As Object, ByVal prepre As Object)

        ' A thread is created on every call even if it is never started.
        Dim thread As System.Threading.Thread

        ' Speech runs on its own thread so it does not hold up the grid update. Each thread is
        ' handed its own message, so a comment that follows at once cannot replace it.
        thread = New System.Threading.Thread(AddressOf bouyomi2)

        If CheckBox1.Checked = True And kako = False Then

            If prepre = 3 And CheckBox14.Checked = True Then

            ElseIf prepre = 3 And (InStr(1, msg, "/", vbTextCompare) = 1 = True Or InStr(1, msg, "<", vbTextCompare)) And CheckBox12.Checked = True Then

            ElseIf InStr(1, msg, "/press", vbTextCompare) = 1 Or InStr(1, msg, "/disc", vbTextCompare) = 1 Then
                If CheckBox12.Checked = False Then
                    thread.Start(msg)

                End If
            ElseIf prepre = 3 And CheckBox14.Checked = False Then
                thread.Start(msg)
            ElseIf (prepre <> 3 And InStr(1, msg, "/press", vbTextCompare) <> 1) Or (InStr(1, msg, "/disc", vbTextCompare) <> 1 And CheckBox12.Checked = True) Then
                thread.Start(msg)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Speech errors are ignored.
    ''' </summary>
    Private Sub bouyomi2(ByVal msg As Object)
        Try
            ' msg is the object passed to Thread.Start in bouyomichan.
            bou.Mozi("", msg)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies the view's fields, turns pre into a flag (True for any non-zero value), and falls
    ''' back to the id when coteselect has no name for it. Invoke then runs comeh synchronously on
    ''' the UI thread, with arguments in the order of adddatagrid's parameter list.
    ''' </summary>
    Public Sub cometodatagrid(ByVal view As view)

        Dim no As Integer
        Dim message As String
        Dim command As String
        Dim time As String
        Dim name As String
        Dim id As String
        Dim pre As Integer
        Dim vpos As String
        no = view.no
        message = view.message
        command = view.command
        time = view.time
        name = view.name
        id = view.id
        pre = view.pre
        vpos = view.vpost
        Dim prc As Boolean
        If pre = 0 Then
            prc = False
        Else
            prc = True
        End If

        Dim onlyname As String
        onlyname = coteselect(id)
        If onlyname = "" Then
            onlyname = id
        End If
        ' vpost is in hundredths of a second. Example: "6000" becomes 60 before hhmmss formats it.
        vpos = hhmmss(vpos / 100)
        Invoke(comeh, no, message, command, time, onlyname, id, prc, pre, vpos, colorselect(id), view.kote)
    End Sub
    ''' <summary>
    ''' The format ends in a space, one byte in UTF-8. The senders overwrite that last byte with 0,
    ''' so the request goes out NUL-terminated.
    ''' </summary>
    Const THREAD_MESSAGE_FORMAT As String = "<thread thread=""{0}"" version=""20061206"" res_from=""{1}"" /> "
    Const CHAT_DATA_SYMBOL As String = "<chat thread="
    Const BUFFER_SIZE2 As Integer = 161840

    ''' <summary>
    ''' Opens its own connection, asks for the last 500 comments, and reads once into a 161840-byte
    ''' buffer. The whole buffer is decoded, so unused zero bytes become empty pieces after the
    ''' split.
    ''' </summary>
    Private Sub startReceiveChat2(ByVal liveInfo As Liveinfo)
        Try
            Dim encode As System.Text.Encoding = System.Text.Encoding.UTF8
            Using client As New TcpClient(liveInfo.MessageServerAddress, liveInfo.MessageServerPort)
                Using networkStream = client.GetStream()

                    Dim threadMessage As String = String.Format(THREAD_MESSAGE_FORMAT, liveInfo.ThreadId, -500)
                    Dim send As Byte() = System.Text.Encoding.UTF8.GetBytes(threadMessage)
                    send(send.Length - 1) = 0
                    networkStream.Write(send, 0, send.Length)

                    Dim reciveMSG2 As String
                    Dim reciveBuffer2(BUFFER_SIZE2 - 1) As Byte
                    Dim reciveSize2 As Integer = networkStream.Read(reciveBuffer2, 0, reciveBuffer2.Length)
                    If reciveSize2 = 0 Then
                    End If
                    reciveMSG2 = encode.GetString(reciveBuffer2)
                    Dim arr() As String
                    Dim ts As Integer
                    'メッセージの分割
                    arr = reciveMSG2.Split(Chr(0))
                    ts = 1
                    ' Pieces from index 1 up to Count - 2 are checked, so the piece before the
                    ' first NUL is never passed to OnReceiveChat.
                    Do While ts <> arr.Count - 1
                        If arr(ts).StartsWith(CHAT_DATA_SYMBOL) Then
                            OnReceiveChat(arr(ts).ToString)
                        End If
                        ts += 1
                    Loop
                    client.Close()
                End Using
            End Using
        Catch ex As SocketException
            ' Socket errors are shown to the user. Every other exception is ignored.
            MsgBox(ex.Message)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Number of past comments requested when kakocom is set. It is written after the minus sign of
    ''' res_from.
    ''' </summary>
    Private getkakocome As Integer
    ''' <summary>
    ''' Runs until the server closes the stream, a disconnect is handled, or an exception occurs.
    ''' Each read is decoded, joined to the leftover piece from the previous read, and split on NUL.
    ''' The thread reply sets last_res and ticket, and complete chat elements go to OnReceiveChat.
    ''' The connection is held in the tcp field so other code can reach it.
    ''' </summary>
    Private Sub startReceiveChat(ByVal liveInfo As Liveinfo)

        Dim LiveId1 As String
        LiveId1 = LIVEID

        Dim threadMessage As String
        If kakocom = True Then

            threadMessage = String.Format("<thread thread=""{0}"" version=""20061206"" res_from=""-{1}"" /> ", liveInfo.ThreadId, getkakocome)
        Else
            threadMessage = String.Format("<thread thread=""{0}"" version=""20061206"" res_from=""-1"" /> ", liveInfo.ThreadId)
        End If

        ' The port is parsed from text, so a non-numeric port throws before the Try and is not
        ' logged.
        tcp = New TcpClient(liveInfo.MessageServerAddress, Integer.Parse(liveInfo.MessageServerPort))
        Try
            Dim stream As NetworkStream = tcp.GetStream()

            ' スレッドIDを送信

            Dim send As Byte() = Encoding.UTF8.GetBytes(threadMessage)

            send(send.Length - 1) = &H0

            stream.Write(send, 0, send.Length)
            Dim buf As String = ""

            ' コメント受信
            Dim buffer As Byte()
            Dim size As Integer
            Dim msg As String
            Dim arr() As String
            ' The decoder keeps the bytes of a character that a read splits until the next read.
            Dim dec As Decoder = Encoding.UTF8.GetDecoder()
            ' Sized with GetMaxCharCount, which allows for bytes the decoder holds over, so the
            ' characters from one read always fit.
            Dim chars(Encoding.UTF8.GetMaxCharCount(2049)) As Char

            While True
                ' A VB array bound, so this is 2049 bytes. Only the bytes read are decoded.
                buffer = New Byte(2048) {}
                If thread.IsAlive = False Then

                End If

                ' Read blocks until data arrives. A return of 0 means the server closed the
                ' connection.
                size = stream.Read(buffer, 0, buffer.Length)

                If size = 0 Then
                    Exit While
                End If

                msg = New String(chars, 0, dec.GetChars(buffer, 0, size, chars, 0))
                msg = buf + msg
                buf = ""

                ' Empty pieces from consecutive or trailing NULs are dropped.
                arr = msg.Split(New String() {Chr(&H0)}, StringSplitOptions.RemoveEmptyEntries)
                ' Runs only when the chunk mentions "/disconnect", does not begin with a thread
                ' reply, and the heartbeat check is not "ok". Once past the chunk check, the loop
                ' always ends. A chat whose premium attribute is 2 first refreshes harat and
                ' livestatus.
                If InStr(1, msg, "/disconnect", CompareMethod.Binary) >= 1 And InStr(1, msg, "thread resultcode=", CompareMethod.Binary) <> 1 Then

                    If info.gethartbeat(LIVEID, cookies) <> "ok" Then

                        Dim comd As New XmlDocument
                        comd.LoadXml(Array.Find(arr, Function(x) x.Contains("/disconnect")))
                        Dim c As XmlNode = comd.Item("chat")
                        If Not msg.StartsWith("<thread resultcode") Then
                            If c.Attributes("premium").Value = 2 Then
                                harat = info.gethartbeat(LiveId1, cookies)
                                livestatus = info.livest()
                                If livestatus <> "ok" Then
                                    Exit While
                                End If
                            End If
                            Exit While
                        End If

                    End If

                End If

                'アップデートXML受信
                If InStr(1, msg, "<thread resultcode=", CompareMethod.Binary) >= 1 Then
                    '<thread resultcode="0" thread="1371183694" version="20061206" last_res="339" ticket="0xa153a72" server_time="1371183693" />

                    ' Only the thread element is parsed; the chunk may hold chat elements after it.
                    Dim ln As New XmlDocument
                    ' Example: last_res="339" sets comecount, last_res and kousikicomecount to
                    ' 339, so adddatagrid leaves replay mode at comment 340.
                    ln.LoadXml(Array.Find(arr, Function(x) x.StartsWith("<thread resultcode=")))
                    Dim r As XmlNode = ln.Item("thread")
                    If InStr(1, msg, "last_res", CompareMethod.Binary) <> 0 Then
                        comecount = r.Attributes("last_res").Value
                        last_res = comecount
                        kousikicomecount = last_res
                    Else

                        ' Without last_res the counters restart from 0, so the first numbered
                        ' comment already ends replay.
                        comecount = 0
                        last_res = 0


                    End If
                    ticket = r.Attributes("ticket").Value

                    ' A new post key is fetched after every thread reply.
                    getpostkey(LIVEID, cookies)

                End If

                Dim i As String
                For Each i In arr
                    ' Only a piece that both opens and closes a chat element is passed on. Any
                    ' other piece except a thread reply is kept in buf and put in front of the
                    ' next read, so a chat split across reads is joined. Example: "<chat ...>hel"
                    ' then "lo</chat>" becomes one element.
                    If (i.StartsWith("<chat") AndAlso i.EndsWith("</chat>")) Then
                        '下線コメント
                        OnReceiveChat(i)

                    Else

                        If Not i.StartsWith("<thread resultcode=") Then
                            '右線
                            buf = i

                        End If
                    End If
                Next

                ' Lets pending window messages be handled between reads.
                Application.DoEvents()
                Application.DoEvents()
                If stream.CanRead = False Then
                    Exit While

                End If


            End While
            tcp.Close()


        Catch e As Exception
            ' Errors other than those whose message contains the thread-abort text are appended to
            ' error.txt in the application folder, using file number 1.
            If InStr(1, e.Message, "スレッドを中止しようとしました", CompareMethod.Binary) = 0 Then
                FileOpen(1, My.Application.Info.DirectoryPath & "\error.txt", OpenMode.Append)
                WriteLine(1, e.Message)
                FileClose(1)

            End If


            tcp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Takes the text after the first '&gt;' up to the next '&lt;' or '&gt;', then unsanitizes it.
    ''' Example: &lt;chat no="5"&gt;hi&lt;/chat&gt; gives "hi". Input with no '&gt;' gives "".
    ''' </summary>
    Private Function getChatMessage(ByVal chatStr As String) As String
        Dim chatMessage As String
        Dim pattern As String
        Dim m As System.Text.RegularExpressions.Match
        pattern = ">([^<>]*)"
        m = Regex.Match(chatStr, pattern)
        If m.Success Then
            chatMessage = unsanitizing(m.Groups.Item(1).Value)
        Else
            '右線コメ
            chatMessage = ""
        End If
        Return chatMessage
    End Function
    ''' <summary>
    ''' The loop returns on its first pass with group 0, the whole match including its leading
    ''' '&gt;'. Example: &lt;chat&gt;hi&lt;/chat&gt; gives "&gt;hi".
    ''' </summary>
    Private Function getChatMessage2(ByVal chatStr As String) As String
        Dim chatMessage As String
        Dim pattern As String
        Dim m As System.Text.RegularExpressions.Match
        pattern = ">([^<>]*)"
        m = Regex.Match(chatStr, pattern)

        For intcount As Integer = 0 To m.Groups.Count - 1

            If m.Success Then
                chatMessage = unsanitizing(m.Groups.Item(intcount).Value)
                Return chatMessage
            End If
        Next
        '右線コメ
        chatMessage = ""

        Return chatMessage
    End Function
    ''' <summary>
    ''' Turns the five HTML entities back into characters, for example "a &amp;lt;b&amp;gt;" into "a
    ''' &lt;b&gt;".
    ''' </summary>
    Private Function arunsanitizing(ByVal src As String) As String
        src = src.Replace("&amp;", "&")
        src = src.Replace("&lt;", "<")
        src = src.Replace("&gt;", ">")
        src = src.Replace("&quot;", """")
        src = src.Replace("&#39;", "'")
        Return src
    End Function


    ''' <summary>
    ''' Uses the last row in SelectedRows, or row 0 when none is selected. The user id from cell 6
    ''' is escaped and appended to the user page address, which is passed to the browser path in
    ''' Bropath through Shell.
    ''' </summary>
    Private Sub ユーザーページを開くToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ユーザーページを開くToolStripMenuItem.Click
        Dim ipan As String
        Dim index As Integer
        With DataGridView1
            For Each r As DataGridViewRow In DataGridView1.SelectedRows

                index = r.Index
            Next
            ipan = DataGridView1.Rows(index).Cells(6).Value
            ipan = Uri.EscapeDataString(If(ipan, ""))
            Shell(Bropath & " http://www.nicovideo.jp/user/" & ipan, AppWinStyle.NormalFocus)
        End With
    End Sub

    ''' <summary>
    ''' Acts on the selected row, not the clicked one, and ignores clicks on the header row. An
    ''' uncoloured row gets a random colour with each part from 0 to 254, and a coloured row goes
    ''' back to white. Either way the colour text is stored through givecolor and colorinsert for
    ''' that user id. Example: 12, 200 and 7 are stored as "12,200,7".
    ''' </summary>
    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        Dim index As Integer
        With Me.DataGridView1

            For Each r As DataGridViewRow In DataGridView1.SelectedRows
                index = r.Index
            Next

            If e.RowIndex = -1 Then

                Exit Sub
            End If
            Dim hanret, hancolor As String
            If DataGridView1.RowCount Then
                If DataGridView1.Rows(index).DefaultCellStyle.BackColor = Nothing Or DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.White Then
                    Dim ran As Random = New Random()
                    Dim K As Integer = ran.Next(255)
                    Dim M As Integer = ran.Next(255)
                    Dim A As Integer = ran.Next(255)

                    Dim prec2 As System.Drawing.Color
                    ' RGB packs the parts into an OLE colour value, which FromOle turns back into
                    ' a Color.
                    prec2 = ColorTranslator.FromOle(RGB(K, M, A))
                    hanret = K & "," & M & "," & A
                    DataGridView1.Rows(index).Cells(10).Value = hanret
                    DataGridView1.Rows(index).DefaultCellStyle.BackColor = prec2

                    'ユーザー色をテーブルへいれる
                    givecolor(.Rows(index).Cells(6).Value, prec2, hanret)

                    colorinsert(.Rows(index).Cells(6).Value, .Rows(index).Cells(5).Value, hanret)
                Else

                    DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.White

                    Dim aa As System.Drawing.Color

                    aa = DataGridView1.Rows(index).DefaultCellStyle.BackColor
                    hancolor = aa.R.ToString & "," & aa.G.ToString & "," & aa.B.ToString
                    givecolor(.Rows(index).Cells(6).Value, aa, hancolor)
                    colorinsert(.Rows(index).Cells(6).Value, .Rows(index).Cells(5).Value, hancolor)

                End If
                ' Clearing the current cell removes the selection highlight, so the new colour
                ' shows at once.
                DataGridView1.CurrentCell = Nothing
            End If

        End With
    End Sub

    ''' <summary>
    ''' A right click selects only the row under the pointer, so the context menu acts on that row.
    ''' A right click on the header leaves nothing selected.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        If e.Button = MouseButtons.Right Then
            DataGridView1.ClearSelection()
            If e.RowIndex < 0 Then
                Exit Sub
            End If
            DataGridView1.Rows(e.RowIndex).Selected = True
        End If
    End Sub


    Dim prepre2 As Integer

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If DataGridView1.RowCount <= 0 Then
            e.Cancel = True
            Exit Sub
        End If
        Dim index As Integer
        If DataGridView1.SelectedCells.Count = 0 Then
            e.Cancel = True
        End If
        If DataGridView1.RowCount = 0 Then
            e.Cancel = True
        End If

        For Each r As DataGridViewRow In DataGridView1.SelectedRows
            index = r.Index
        Next
        If index < 0 Then
            Exit Sub
        End If
        IDから名前を取得ToolStripMenuItem.Visible = IsNumeric(DataGridView1.Rows(index).Cells(6).Value)
        ユーザーページを開くToolStripMenuItem.Visible = IsNumeric(DataGridView1.Rows(index).Cells(6).Value)
        Dim message As String
        message = DataGridView1.Rows(index).Cells(1).Value
        If nusi = True Then
            動画を再生するToolStripMenuItem.Visible = True
            運営コマンドToolStripMenuItem.Visible = True
            NGユーザーと追加ToolStripMenuItem.Visible = True
        Else
            動画を再生するToolStripMenuItem.Visible = False
            運営コマンドToolStripMenuItem.Visible = False
            NGユーザーと追加ToolStripMenuItem.Visible = False
        End If
        If nusi = True Then
            dougahanbetu(message)
            If sm <> "" Then
                動画を再生するToolStripMenuItem.Visible = True
            Else
                動画を再生するToolStripMenuItem.Visible = False
            End If
        Else
            動画を再生するToolStripMenuItem.Visible = False
        End If
        If InStr(1, message, "/play", CompareMethod.Binary) = 1 Then
            dougahanbetu(message)
            If sm <> "" Then
                とりあえずマイリストToolStripMenuItem.Visible = True
            Else
                とりあえずマイリストToolStripMenuItem.Visible = False
            End If
        Else
            とりあえずマイリストToolStripMenuItem.Visible = False
        End If
        ' anke gets the message on every opening, whatever the other items show.
        anke(message)
        If InStr(1, message, "http://", CompareMethod.Binary) >= 1 Then
            URLを開くToolStripMenuItem.Visible = True
        Else
            URLを開くToolStripMenuItem.Visible = False
        End If

    End Sub


End Class
