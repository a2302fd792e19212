Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Threading
Imports System.Text.RegularExpressions
Imports Youryella.Windows.Forms
Imports CookieGetterSharp

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private postkey As String
    Private arobject As String
    Private archeck As Boolean
    Private arThreadId As String
    Private arMessageServerAddress As String
    Private arMessageServerPort As Integer
    Private wavepath As String
    Const BUFFER_SIZE As Integer = 8192
    Const POST_MESSAGE_FORMAT As String = "<chat thread=""{0}"" ticket=""{1}"" vpos=""{2}"" postkey=""{3}"" mail=""{4}"" user_id=""{5}"" premium=""{6}"">"
    Const GETPOST_KEY_FORMAT As String = "http://live.nicovideo.jp/api/getpostkey?thread={0}&block_no={1}"

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        sql.Open()
        CREAT()
        tbl = New DataTable
        Dim col As New DataColumn("No", System.Type.GetType("System.Int32"))
        tbl.Columns.Add(col)
        tbl.Columns.Add("Message")
        tbl.Columns.Add("ID&NAME")
        tbl.Columns.Add("TIME")
        tbl.Columns.Add("Command")
        tbl.Columns.Add("NAME")
        tbl.Columns.Add("ID")
        tbl.Columns.Add("Pre", System.Type.GetType("System.Boolean"))
        tbl.Columns.Add("DATE")
        tbl.Columns.Add("preindex")
        tbl.Columns.Add("color")
        DataGridView1.DataSource = tbl
        DataGridView1.Columns(8).Visible = False
        DataGridView1.Columns(9).Visible = False
        DataGridView1.Columns(10).Visible = False
        DataGridView1.RowsDefaultCellStyle.Font = DataGridView1.DefaultCellStyle.Font
        ' Mono's TextBox has a menu of its own that it shows in preference to ContextMenuStrip2.
        TextBox1.ContextMenu = Nothing

        ComboBox1.Items.AddRange(New String() {"IE", "Firefox", "Chrome", "Opera", "Safari", "Lunascape"})
        ComboBox2.Items.AddRange(New String() {"コミュ", "ユーザー"})
        ComboBox2.Text = "コミュ"
        Dim minutes As String() = {"1分", "2分", "3分", "5分", "10分"}
        lestcomentCombo.Items.AddRange(minutes)
        lestsoundCombo.Items.AddRange(minutes)
        Label18.Text = "vol=" & TrackBar1.Value
        If File.Exists(My.Application.Info.DirectoryPath & "\config.sav") Then
            configload()
        Else
            DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        End If
        AxWindowsMediaPlayer1.settings.volume = TrackBar1.Value
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        configsave()
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmr.Dispose()
        Timer1.Enabled = False
        If thread.IsAlive Then thread.Abort()
        If arthread.IsAlive Then arthread.Abort()
        tcp.Close()
        sql.Close()
    End Sub

    '接続----------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If cookies.Count = 0 Then cookieget()
        Dim m As Match = Regex.Match(TextBox1.Text, "\b(?<lv>lv[0-9]+)\b")
        If m.Success = False Then
            m = Regex.Match(TextBox1.Text, "\b(?<co>co[0-9]+)\b")
            If m.Success = False Then Exit Sub
            TextBox1.Text = CotoLIVEID(m.Groups(1).Value)
            m = Regex.Match(TextBox1.Text, "\b(?<lv>lv[0-9]+)\b")
            If m.Success = False Then
                StatusBar1.Text = "放送が見つかりませんでした"
                Exit Sub
            End If
        End If
        LIVEID = m.Groups(1).Value

        ' The previous connection ends before the new one starts.
        Timer1.Enabled = False
        If thread.IsAlive Then thread.Abort()
        tcp.Close()
        If thread.ThreadState <> ThreadState.Unstarted Then thread.Join(2000)
        tbl.Rows.Clear()
        Form7.DataGridView1.Rows.Clear()
        kako = True
        ngcomentcount = 0
        comecount = 0
        last_res = "0"
        livestatus = ""
        Panel6.Visible = False
        Try
            livepic(LIVEID, cookies)
            If livestatus <> "ok" Then
                StatusBar1.Text = "放送に接続できませんでした"
                Exit Sub
            End If
            getapi(LIVEID, cookies)
            Label15.Visible = Not nusi
            Dim li As Liveinfo = info.getLiveInfo(LIVEID, cookies)
            If li Is Nothing Then
                StatusBar1.Text = "放送に接続できませんでした"
                Exit Sub
            End If
            info = li
            raijyou = info.gethartbeat2(LIVEID, cookies)
            harat = info.gethartbeat(LIVEID, cookies)
        Catch ex As Exception
            StatusBar1.Text = "放送に接続できませんでした"
            Exit Sub
        End Try
        conusi = default_community
        Try
            PictureBox1.Load("http://icon.nimg.jp/community/s/" & conusi & ".jpg")
        Catch
        End Try
        Try
            Dim req As HttpWebRequest = WebRequest.Create("http://live.nicovideo.jp/watch/" & LIVEID)
            req.CookieContainer = cookies
            Using res As HttpWebResponse = req.GetResponse()
                Using sr As New StreamReader(res.GetResponseStream())
                    BSPcheck(sr.ReadToEnd())
                End Using
            End Using
            Panel6.Visible = BSP
        Catch
        End Try

        kakocom = CheckBox2.Checked
        getkakocome = NumericUpDown1.Value
        If logsavecheck.Checked Then comentdataCREAT()
        thread = New Thread(AddressOf start)
        thread.IsBackground = True
        thread.Start()
        Timer1.Interval = 1000
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' The receiving thread: reads the comment server until the connection ends.
    ''' </summary>
    Private Sub start()
        startReceiveChat(info)
    End Sub

    ''' <summary>
    ''' One chat element from the comment server: the per-comment work that the settings ask for,
    ''' then the row on the grid.
    ''' </summary>
    Private Sub OnReceiveChat(ByVal chat As String)
        Dim v As New view
        v.no = Val(chatattribute(chat, "no"))
        v.message = getChatMessage(chat)
        v.command = chatattribute(chat, "mail")
        v.time = info.unixtogmt(Val(chatattribute(chat, "date")))
        v.id = chatattribute(chat, "user_id")
        v.pre = Val(chatattribute(chat, "premium"))
        v.vpost = Val(chatattribute(chat, "vpos"))
        v.kote = coteselect(v.id)

        ' "@name" names the commenter; a digit right after the mark is not a name.
        If atname = True Then
            Dim at As Integer = Math.Max(InStr(1, v.message, "@"), InStr(1, v.message, "＠"))
            Dim newname As String = Mid(v.message, at + 1)
            If at > 0 And newname <> "" And IsNumeric(Mid(newname, 1, 1)) = False Then
                Dim color As String = colorselect(v.id)
                If color = "" Then color = "255,255,255"
                KOTEINSERT(v.id, newname, color)
                v.kote = newname
                Invoke(New Action(Of Object, Object)(AddressOf giveaname), v.id, newname)
            End If
        End If

        cometodatagrid(v)
        Invoke(activev, v.time, v.id)
        If logsaveflag = True Then
            Invoke(comes2, v.no, v.message, v.id, v.command, hhmmss(v.vpost / 100), v.pre)
        End If
        If nameget = True And v.kote = "" And IsNumeric(v.id) Then
            autogetname(v.id)
        End If
        ' The broadcaster's registered reply to this comment text.
        If CheckBox8.Checked And nusi = True And v.no > Val(last_res) And v.pre <> 3 Then
            Dim reply As String = kaeshiselect(v.message)
            If reply <> "" Then mastercoment(LIVEID, "", reply, cookies)
        End If
    End Sub

    '投稿----------------------------------------------------------------------------
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If TextBox7.Text = "" Then Exit Sub
        comepost(TextBox6.Text, TextBox7.Text, ippan184)
        TextBox7.Text = ""
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyValue = Keys.Enter Then Button14_Click(Nothing, Nothing)
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then e.Handled = True
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        ippan184 = CheckBox11.Checked
    End Sub

    ''' <summary>
    ''' Posts a comment: the broadcaster's as an operator comment, a viewer's to the comment server
    ''' with "184" in its command when is184 is set.
    ''' </summary>
    Friend Sub comepost(ByVal cmd As String, ByVal come As String, ByVal is184 As Boolean)
        Try
            If nusi = True Then
                uneicmd = cmd
                uneicome = come
                postmastarcoment()
            Else
                ippancmd = Trim(If(is184, "184 ", "") & cmd)
                ippancome = come
                postippancome()
            End If
        Catch ex As Exception
            StatusBar1.Text = "コメントを投稿できませんでした"
        End Try
    End Sub

    Private Function chatattribute(ByVal chat As String, ByVal name As String) As String
        Dim m As Match = Regex.Match(chat, "^<chat[^>]*\s" & name & "=""([^""]*)""")
        Return arunsanitizing(m.Groups(1).Value)
    End Function

    ''' <summary>Seconds as H:MM:SS; the sign is left to the caller.</summary>
    Private Function hhmmss(ByVal sec As Object) As String
        Dim s As Long = Math.Abs(Fix(CDbl(sec)))
        Return (s \ 3600) & ":" & ((s \ 60) Mod 60).ToString("00") & ":" & (s Mod 60).ToString("00")
    End Function

    ''' <summary>The broadcast now live in a community, or "" when there is none.</summary>
    Private Function CotoLIVEID(ByVal co As String) As String
        If cookies.Count = 0 Then cookieget()
        Dim req As HttpWebRequest = WebRequest.Create("http://live.nicovideo.jp/api/getplayerstatus?v=" & co)
        req.CookieContainer = cookies
        Try
            Using res As HttpWebResponse = req.GetResponse()
                Using sr As New StreamReader(res.GetResponseStream())
                    Dim doc As New XmlDocument()
                    doc.LoadXml(sr.ReadToEnd())
                    Dim element As XmlNode = doc("getplayerstatus")
                    If element.Attributes("status").Value = "ok" Then
                        Return element("stream").Item("id").InnerText
                    End If
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>The sign-in cookies of the browser chosen in ComboBox1, and its path for Bropath.</summary>
    Private Sub cookieget()
        Dim path As New WebBrowserPath
        Dim browser As BrowserType
        Select Case ComboBox1.Text
            Case "Firefox"
                browser = BrowserType.Firefox
                Bropath = path.FirefoxPATH()
            Case "Chrome"
                browser = BrowserType.GoogleChrome
                Bropath = path.ChromePATH()
            Case "Opera"
                browser = BrowserType.Opera
                Bropath = path.OperaPATH()
            Case "Safari"
                browser = BrowserType.Safari
                Bropath = path.SafariPATH()
            Case "Lunascape"
                browser = BrowserType.Lunascape
                Bropath = path.LunaPATH()
            Case Else
                browser = BrowserType.IE
                Bropath = path.Iepath()
        End Select
        Try
            cookies.Add(CookieGetter.CreateInstance(browser).GetCookieCollection(New Uri("http://live.nicovideo.jp/")))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        cookies = New CookieContainer
        cookieget()
    End Sub

    ''' <summary>
    ''' Every second on a pool thread: moves nowtime on, and hands the broadcaster's remaining
    ''' time to nusiyou on the form's thread.
    ''' </summary>
    Private Sub nowtimetick(ByVal state As Object)
        nowtime = nowtime.AddSeconds(1)
        If nusi = False Or IsHandleCreated = False Then Exit Sub
        Try
            Dim lest As Long = DateDiff(DateInterval.Second, nowtime, end_time)
            Invoke(nusijikan, CDbl(lest), lest / 60)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub statusview(ByVal res)
        StatusBar1.Text = res
    End Sub

    Private Sub scroll3()
        If DataGridView1.RowCount > 0 Then
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
        End If
    End Sub

    ''' <summary>
    ''' The broadcaster's remaining-time actions: at the minute chosen in lestcomentCombo the
    ''' operator comment, at the one in lestsoundCombo the sound.
    ''' </summary>
    Private Sub nusiyou(ByVal lestsecond As Double, ByVal mina As Double)
        If lestcomentcheck.Checked And mina = Val(lestcomentCombo.Text) And lestcomenttext.Text <> "" Then
            Try
                mastercoment(LIVEID, "", lestcomenttext.Text, cookies)
            Catch ex As Exception
            End Try
        End If
        If CheckBox3.Checked And lestsecond = 120 Then enchou()
        If lestsoundCheck.Checked And mina = Val(lestsoundCombo.Text) And wavepath <> "" Then
            AxWindowsMediaPlayer1.URL = wavepath
            AxWindowsMediaPlayer1.Ctlcontrols.play()
        End If
    End Sub

    ''' <summary>The video details pop-up; a click on it opens url.</summary>
    Private Sub hyouji(ByVal Status, ByVal amesssage, ByVal url)
        If Status <> "ok" Then Exit Sub
        smcourl = url
        AlertWindow1.BackgroundImage = PictureBox2.Image
        AlertWindow1.Title = "動画詳細"
        AlertWindow1.Message = amesssage
        AlertWindow1.Icon = AlertIcons.Information
        AlertWindow1.ShowCloseButton = True
        AlertWindow1.Show()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        BackgroundWorker4_DoWork(Nothing, Nothing)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TopMost Then TopMost = False
        コテハン管理.Show()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If TopMost Then TopMost = False
        コメント返し管理.Show()
    End Sub

    '設定の表示----------------------------------------------------------------------
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        GroupBox1.Visible = True
        Form1_ResizeEnd(Nothing, Nothing)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox1.Visible = False
        Form1_ResizeEnd(Nothing, Nothing)
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Created And WindowState <> FormWindowState.Minimized Then Form1_ResizeEnd(sender, e)
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        TopMost = CheckBox7.Checked
    End Sub

    Private Sub Panel1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDoubleClick
        ' Swaps places with the BSP panel beside it.
        Dim x As Integer = Panel1.Location.X
        Panel1.Location = New System.Drawing.Point(Panel6.Location.X, Panel1.Location.Y)
        Panel6.Location = New System.Drawing.Point(x, Panel6.Location.Y)
    End Sub

    'プレビューとブラウザモード------------------------------------------------------
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If LIVEID = "" Then Exit Sub
        Form8.AxShockwaveFlash1.LoadMovie(0, "http://live.nicovideo.jp/liveplayer.swf?v=" & LIVEID)
        Form8.Text = Label16.Text & " " & "http://live.nicovideo.jp/watch/" & LIVEID
        Form8.Show()
        Form8.Activate()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If Button12.Text = "ブラウザモード" Then
            If cookies.Count = 0 Then cookieget()
            WebBrowser1.Visible = True
            WebBrowser1.BringToFront()
            Button15.BringToFront()
            WebBrowser1.Navigate("http://live.nicovideo.jp/")
            Button12.Text = "コメントモード"
        Else
            WebBrowser1.Visible = False
            Button15.SendToBack()
            Button12.Text = "ブラウザモード"
        End If
    End Sub

    '動画詳細------------------------------------------------------------------------
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If CheckBox9.Checked = False Or e.RowIndex < 0 Then Exit Sub
        dougahanbetu(DataGridView1.Rows(e.RowIndex).Cells(1).Value)
        If sm = "" Then Exit Sub
        dougasyutoku = New Threading.Thread(AddressOf dougainfo)
        dougasyutoku.IsBackground = True
        dougasyutoku.Start(sm)
    End Sub

    Private Sub dougainfo(ByVal id As Object)
        Try
            Dim doc As New XmlDocument()
            Using sr As New StreamReader(New WebClient().OpenRead("http://ext.nicovideo.jp/api/getthumbinfo/" & CStr(id)), System.Text.Encoding.UTF8)
                doc.LoadXml(sr.ReadToEnd())
            End Using
            Dim res As XmlNode = doc("nicovideo_thumb_response")
            Dim msg As String = ""
            If res.Attributes("status").Value = "ok" Then
                Dim thumb As XmlNode = res("thumb")
                msg = thumb("title").InnerText & vbCrLf & "再生数:" & thumb("view_counter").InnerText & " 長さ:" & thumb("length").InnerText
                PictureBox2.Load(thumb("thumbnail_url").InnerText)
            End If
            Invoke(popup, res.Attributes("status").Value, msg, "http://www.nicovideo.jp/watch/" & id)
        Catch ex As Exception
        End Try
    End Sub

    '放送主の道具--------------------------------------------------------------------
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If wavepath = "" Then Exit Sub
        AxWindowsMediaPlayer1.URL = wavepath
        AxWindowsMediaPlayer1.settings.volume = TrackBar1.Value
        AxWindowsMediaPlayer1.Ctlcontrols.play()
    End Sub

    Private Sub lestsoundopen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lestsoundopen.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "音声ファイル|*.wav;*.mp3"
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            wavepath = ofd.FileName
            lestsoundfilepath.Text = Path.GetFileName(wavepath)
            AxWindowsMediaPlayer1.URL = wavepath
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ankano = Val(TextBox4.Text)
        Label13.Text = "ここに表示"
        If CheckBox15.Checked And nusi = True Then
            mastercoment(LIVEID, "", "安価番号は" & ankano & "です", cookies)
        End If
    End Sub

    Private Sub anstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles anstart.Click
        If nusi = False Or que.Text = "" Then Exit Sub
        Dim vote As String = "/vote start """ & que.Text & """"
        For Each ans As TextBox In New TextBox() {ans1, ans2, ans3, ans4}
            If ans.Text <> "" Then vote = vote & " """ & ans.Text & """"
        Next
        mastercoment(LIVEID, "", vote, cookies)
    End Sub

    Private Sub anresult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles anresult.Click
        If nusi = False Then Exit Sub
        mastercoment(LIVEID, "", "/vote showresult", cookies)
    End Sub

    Private Sub anend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles anend.Click
        If nusi = False Then Exit Sub
        mastercoment(LIVEID, "", "/vote stop", cookies)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If nusi = False Then Exit Sub
        enchou()
    End Sub

    ''' <summary>
    ''' Buys the free extension that getsalelist offers, then posts TextBox2 when it went through
    ''' and TextBox3 when it did not.
    ''' </summary>
    Private Sub enchou()
        Dim item As String = getenchocode(LIVEID)
        Dim ok As Boolean = False
        If item <> "" Then
            Try
                Dim post As Byte() = System.Text.Encoding.ASCII.GetBytes("v=" & LIVEID & "&item=" & item & "&token=" & token)
                Dim req As HttpWebRequest = WebRequest.Create("http://watch.live.nicovideo.jp/api/usepoint")
                req.CookieContainer = cookies
                req.Method = "POST"
                req.ContentType = "application/x-www-form-urlencoded"
                req.ContentLength = post.Length
                Using st As Stream = req.GetRequestStream()
                    st.Write(post, 0, post.Length)
                End Using
                Dim doc As New XmlDocument()
                Using res As HttpWebResponse = req.GetResponse(), sr As New StreamReader(res.GetResponseStream())
                    doc.LoadXml(sr.ReadToEnd())
                End Using
                ok = doc("usepoint").Attributes("status").Value = "ok"
            Catch ex As Exception
            End Try
        End If
        If ok Then getapi(LIVEID, cookies)
        mastercoment(LIVEID, "", If(ok, TextBox2.Text, TextBox3.Text), cookies)
    End Sub
End Class
