Imports System.Threading
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Youryella.Windows.Forms
Imports System.Data.SQLite
Imports System.Xml
Imports System.IO
Imports System.Net

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by BSPcheck from getuser(userid); Button21_Click posts under it when BSPNAMETEXT is left
    ''' empty.
    ''' </summary>
    Private username As String
    ''' <summary>
    ''' Holds the thread that PictureBox1_Click starts for nusicoinfo; each click puts a new thread
    ''' here.
    ''' </summary>
    Private dougasyutoku As Threading.Thread
    ''' <summary>
    ''' Community id that nusicoinfo and nusihyouji append to the community page and icon URLs.
    ''' </summary>
    Private conusi As String
    Private nameget As Boolean
    ''' <summary>
    ''' While False, commentsave returns before opening the database; logsavecheck_CheckedChanged
    ''' keeps it equal to the check box.
    ''' </summary>
    Private logsaveflag As Boolean
    ''' <summary>
    ''' BSPcheck sets BSP and BSPToken together. BSP is True, with the token cut from the page, when
    ''' a presscast_token field is present. Otherwise BSP is False and BSPToken keeps its old value.
    ''' </summary>
    Private BSP As Boolean
    Private BSPToken As String

    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' All periodic work keys off cnt, the whole seconds from start_time to nowtime. A task fires
    ''' only on a run whose cnt is an exact multiple of its period: 2700 s for the livepic/getapi
    ''' refresh, 300 s for activecountcalc, and 60 s for the heartbeats and a full garbage
    ''' collection. A second skipped between runs delays that task to the next multiple. At cnt = 0
    ''' all three match. Any exception disables Timer1.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        Dim cnt As Integer
        Dim Tm As String
        Dim cou As Long
        Dim CheckFlag As Boolean = True
        Try
            ' Any livestatus other than "ok" disables Timer1, but this pass still runs to the end.
            If livestatus = "ok" Then
            Else
                Timer1.Enabled = False
            End If
            cnt = DateDiff(DateInterval.Second, CDate(start_time), nowtime)
            If cnt Mod 2700 = 0 Then
                livepic(LIVEID, cookies)
                getapi(LIVEID, cookies)
            End If
            ' Only at exactly 1800 s elapsed does the refresh also check the heartbeat. A result
            ' other than "ok" stops Timer1 and leaves before the labels are updated.
            If cnt = 30 * 60 Then
                livepic(LIVEID, cookies)
                getapi(LIVEID, cookies)
                If info.gethartbeat(LIVEID, cookies) <> "ok" Then
                    Timer1.Enabled = False
                    Exit Sub
                End If
            End If
            If cnt Mod 300 = 0 Then
                activecountcalc()
            End If
            ' raijyou and harat are refreshed only here, so between minute marks the mode branches
            ' below read the values from the last mark.
            If cnt Mod 60 = 0 Then
                raijyou = info.gethartbeat2(LIVEID, cookies)
                harat = info.gethartbeat(LIVEID, cookies)
                GC.Collect(0)
                GC.Collect(1)
                GC.Collect(2)
            End If
            ' CheckFlag stays True, so the second Case is the nusi = True path. False shows time
            ' elapsed since start_time; True shows time left until end_time.
            Select Case nusi
                '通常モード
                Case False
                    ' A "fail" heartbeat closes Form8 and stops Timer1 only when info.livest is
                    ' also "fail"; either way the labels below are still updated. Any other result
                    ' restarts the start thread once it has ended. thread must already hold a
                    ' Thread, since Nothing there throws and the Catch stops Timer1.
                    If harat = "fail" Then
                        Form8.Close()
                        If info.livest = "fail" Then
                            Timer1.Enabled = False
                        End If
                    Else
                        If thread.IsAlive = False Then
                            thread = New Thread(AddressOf start)
                            thread.Start()
                        End If
                    End If
                    Tm = hhmmss(cnt)
                    ' A negative cnt means nowtime is before start_time; the minus sign is put in
                    ' front of the hhmmss text here.
                    If cnt < 0 Then
                        Label4.Text = "経過時間:" & "-" & Tm
                        StatusBar1.Text = Label4.Text & " " & raijyou & " " & activecount & " 総コメント人数" & Form7.DataGridView1.Rows.Count & "人 " & seet & "-" & zaseki & "番"
                    Else
                        Label4.Text = "経過時間:" & Tm
                        StatusBar1.Text = Label4.Text & " " & raijyou & " " & activecount & " 総コメント人数" & Form7.DataGridView1.Rows.Count & "人 " & seet & "-" & zaseki & "番"
                    End If
                    '番組主モード
                Case CheckFlag
                    If harat = "fail" Then
                        Label4.Text = "残り時間:" & TimeSerial(0, 0, 0)
                        StatusBar1.Text = Label4.Text
                        Form8.Close()
                        If info.livest = "fail" Then
                            Timer1.Enabled = False
                        End If
                    Else
                        If thread.IsAlive = False Then
                            thread = New Thread(AddressOf start)
                            thread.Start()
                        End If
                    End If
                    ' cou counts down to end_time, and getapi runs whenever the remainder is a
                    ' whole minute. For example, 1200 s left calls it, and 1199 s does not.
                    cou = DateDiff(DateInterval.Second, nowtime, end_time)
                    If cou Mod 60 = 0 Then
                        getapi(LIVEID, cookies)
                    End If
                    Label4.Text = "残り時間:" & hhmmss(cou)
                    StatusBar1.Text = Label4.Text & " " & raijyou & " " & activecount & " 総コメント人数" & Form7.DataGridView1.Rows.Count & "人"
                    ' Once end_time has passed, the countdown shows zero, Timer1 stops and nusi
                    ' turns False, so any later run would take the first Case.
                    If cou < 0 Then
                        Timer1.Enabled = False
                        Label4.Text = "残り時間:" & TimeSerial(0, 0, 0)
                        StatusBar1.Text = Label4.Text
                        nusi = False
                    End If
            End Select
        Catch ex As Exception
            Timer1.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' e.Argument must convert to comentyou, the record comesave unpacks; the save runs on the
    ''' worker's thread.
    ''' </summary>
    Private Sub BackgroundWorker5_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork
        comesave(e.Argument)
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Dropping TopMost first lets oldlogform come up above Form1 instead of behind it.
        If TopMost Then
            TopMost = False
        End If
        oldlogform.Show()
    End Sub
    Private Sub comesave(ByVal _come As comentyou)
        Dim _no As Integer
        Dim _comment As String
        Dim _id As String
        Dim _mail As String
        Dim _vpost As String
        Dim _prepre As String
        _no = _come._no
        _comment = _come._comment
        _id = _come._id
        _mail = _come._mail
        _vpost = _come._vpost
        _prepre = _come._prepre
        ' Doubles each single quote, the SQL string-literal escape, so "it's" reaches comentINSERT
        ' as "it''s". No other field is changed.
        _comment = Replace(_comment, "'", "''")
        comentINSERT(_no, _comment, _id, _mail, _vpost, _prepre)
    End Sub
    Private Sub commentsave()
        If logsaveflag = False Then
            Exit Sub
        End If
        Dim newdbcon As New SQLiteConnection("Data Source=comedata.db")
        Dim comm As SQLiteCommand = newdbcon.CreateCommand()
        newdbcon.Open()
        Dim sqtrans As SQLiteTransaction = newdbcon.BeginTransaction()
        Dim namae As String
        Dim namac As String
        Dim total As String
        Dim namaid As String
        Dim come As Integer
        Dim i As Integer
        Dim pre As String
        Try
            ' Every row is written inside one transaction. A failure on any row, such as a DBNull
            ' cell that CStr cannot convert, skips Commit. Closing the connection then rolls back
            ' the whole pass.
            For i = 0 To tbl.Rows.Count - 1
                come = CInt(tbl.Rows(i)(0))
                namac = CStr(tbl.Rows(i)(1))
                namaid = CStr(tbl.Rows(i)(5))
                namae = CStr(tbl.Rows(i)(4))
                total = CStr(tbl.Rows(i)(3))
                pre = CStr(tbl.Rows(i)(8))
                ' Single quotes in LIVEID & "_" & maintitle are doubled so the name stays one
                ' quoted identifier; a title Bob's gives a table ending _Bob''s. INSERT OR REPLACE
                ' overwrites any stored row that clashes on a unique key.
                comm.CommandText = "INSERT OR REPLACE INTO '" & Replace(LIVEID & "_" & maintitle, "'", "''") & "' (no,come,id,mail,data,prepre) VALUES (@no,@come,@id,@mail,@data,@prepre)"
                comm.Parameters.Clear()
                ' Row columns map as 0 to no, 1 to come, 5 to id, 4 to mail, 3 to data and 8 to
                ' prepre.
                comm.Parameters.AddWithValue("@no", CStr(come))
                comm.Parameters.AddWithValue("@come", namac)
                comm.Parameters.AddWithValue("@id", namaid)
                comm.Parameters.AddWithValue("@mail", namae)
                comm.Parameters.AddWithValue("@data", total)
                comm.Parameters.AddWithValue("@prepre", pre)
                comm.ExecuteNonQuery()
            Next
            sqtrans.Commit()
        Catch ex As Exception
        End Try
        newdbcon.Close()
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        userget2(1)
    End Sub
    ''' <summary>
    ''' Returns the text after the 送信先ユーザー header on the friend-request page for id, fetched with
    ''' the session cookies. Any failure returns "". That includes a page without either marker,
    ''' where Mid gets a start of 0 or a negative length and throws.
    ''' </summary>
    Private Function userget2(ByVal id) As Object
        Dim req As System.Net.HttpWebRequest
        Dim uri As String = "http://www.nicovideo.jp/friendrequest/new?receiver_id=" & id
        Dim html As String = Nothing
        Dim content As String = Nothing
        Dim um As String
        Dim spaceRegex As Regex
        req = CType(WebRequest.Create(uri), System.Net.HttpWebRequest)
        req.CookieContainer = cookies
        Try
            Using res As System.Net.HttpWebResponse = CType(req.GetResponse(), System.Net.HttpWebResponse)
                Using sr As New StreamReader(res.GetResponseStream())
                    html = sr.ReadToEnd()
                End Using
            End Using
            content = Mid(html, (InStr(1, html, "送信先ユーザー")), Len(html))
            content = Mid(content, 1, (InStr(1, content, " <a href=") - 1))
            ' Trailing half- and full-width spaces and tabs must go while line breaks still mark
            ' line ends. Once the breaks below are stripped, those spaces would sit inside the
            ' joined text and survive.
            spaceRegex = New Regex("[ 　\t]+(?=\r?\n|$)")
            content = spaceRegex.Replace(content, "")
            content = Replace(content, vbCrLf, "")
            content = Replace(content, vbCr, "")
            content = Replace(content, vbLf, "")
            content = Replace(content, vbTab, "")
            content = Replace(content, "送信先ユーザー</th><td>", "")
            um = content
            Return um
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads the user's name from the title of their friend page; a title
    ''' "&lt;title&gt;taroさんのユーザーページ" gives "taro". The name goes into columns 2 and 5 of every tbl
    ''' row whose column 2 equals idd, and through KOTEINSERT. A title without that suffix makes Mid
    ''' throw, and the empty Catch swallows it. That case, or an empty name, leaves tbl unchanged.
    ''' </summary>
    Private Sub autogetname(ByVal idd)
        Dim req As System.Net.HttpWebRequest
        Dim uri As String = "http://www.nicovideo.jp/user/" & idd & "/friend"
        Dim html As String = Nothing
        Dim content As String = Nothing
        Dim i As Integer
        req = CType(WebRequest.Create(uri), System.Net.HttpWebRequest)
        req.CookieContainer = cookies
        Try
            Using res As System.Net.HttpWebResponse = CType(req.GetResponse(), System.Net.HttpWebResponse)
                Using sr As New StreamReader(res.GetResponseStream())
                    html = sr.ReadToEnd()
                End Using
            End Using
            ' A page containing ログインフォーム past its first character ends the lookup without touching
            ' tbl.
            If InStr(1, html, "ログインフォーム") > 1 Then
                Exit Sub
            End If
            'ここからしょりばしょ
            content = Mid(html, (InStr(1, html, "<title>") + Len("<title>")), Len(html))
            content = Mid(content, 1, (InStr(1, content, "さんのユーザーページ") - 1))
            If content = "" Then
                Exit Sub
            End If
            For i = 0 To tbl.Rows.Count - 1
                If tbl.Rows(i)(2) = idd Then
                    tbl.Rows(i)(2) = content
                    tbl.Rows(i)(5) = content
                    Call KOTEINSERT(idd, content, tbl.Rows(i)(10))
                End If
            Next
        Catch
        End Try

    End Sub
    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        nameget = CheckBox10.Checked
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        ' The thread is a foreground thread, the Thread default, so the process stays alive until
        ' allnameget finishes its loop.
        Dim th As New System.Threading.Thread(AddressOf allnameget)
        th.Start()
    End Sub
    ''' <summary>
    ''' Fills names for each tbl row whose column 6 is numeric and for which coteselect has no
    ''' stored name. Under VB string comparison, Nothing and "" both count as none. Each name found
    ''' goes to columns 2 and 5, to KOTEINSERT and to giveaname. A login-form page stops the whole
    ''' run; any other failure skips only that row.
    ''' </summary>
    Private Sub allnameget()
        Dim namea As String
        Dim i As Integer
        Dim already As Object
        Dim catcount As Integer
        For i = 0 To tbl.Rows.Count - 1
            namea = CStr(tbl.Rows(i)(6))
            If IsNumeric(tbl.Rows(i)(6)) = True Then
                already = coteselect(tbl.Rows(i)(6))
                If already = "" Then
                Else
                    Continue For
                End If
                ' Spaces the requests at least one second apart, so 50 rows to fill take at least
                ' 50 seconds.
                System.Threading.Thread.Sleep(1000)
                Dim uri As String = "http://nine.nicovideo.jp/user/" & namea & "/friend"
                Dim html As String
                Dim content As String
                Dim req As System.Net.HttpWebRequest = CType(WebRequest.Create(uri), System.Net.HttpWebRequest)
                req.CookieContainer = cookies
                Try
                    Using res As System.Net.HttpWebResponse = CType(req.GetResponse(), System.Net.HttpWebResponse)
                        Using sr As New StreamReader(res.GetResponseStream())
                            html = sr.ReadToEnd()
                        End Using
                    End Using
                    If InStr(1, html, "ログインフォーム") > 1 Then
                        Exit For
                    End If
                    content = Mid(html, (InStr(1, html, "<title>") + Len("<title>")), Len(html))
                    ' A title without the name suffix makes Mid throw here, and the Catch moves on
                    ' to the next row.
                    content = Mid(content, 1, InStr(1, content, "さんのユーザーページ") - 1)
                    tbl.Rows(i)(2) = content
                    tbl.Rows(i)(5) = content
                    Call KOTEINSERT(namea, content, tbl.Rows(i)(10))
                    giveaname(namea, content)
                    catcount += 1
                Catch
                    Continue For
                End Try
            End If
        Next
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

    End Sub

    ''' <summary>
    ''' logsaveflag follows the box both ways, and comentdataCREAT runs on checking and unchecking
    ''' alike, but only once maintitle is non-empty.
    ''' </summary>
    Private Sub logsavecheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles logsavecheck.CheckedChanged
        logsaveflag = logsavecheck.Checked
        If maintitle = "" Then
            Exit Sub
        End If
        comentdataCREAT()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Bouyomiflag = CheckBox1.Checked
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Community details are offered only when nusi is True. The download runs on dougasyutoku
        ' so the UI thread is not held up.
        If nusi = False Then
            Exit Sub
        End If
        dougasyutoku = New Threading.Thread(AddressOf nusicoinfo)
        dougasyutoku.Start()
    End Sub
    ''' <summary>
    ''' Downloads the community page of conusi as UTF-8 and cuts the name, owner, level, founding
    ''' date and member count out of it by text markers. It then hands the message and icon URL to
    ''' pop2 on the UI thread through Invoke. A missing marker makes Mid throw; the Catch then sends
    ''' the still-empty msg with "ない", the value nusihyouji treats as nothing to show.
    ''' </summary>
    Private Sub nusicoinfo()
        Dim msg As String = ""
        Dim comeinfo As String = ""
        Dim siteadd As String = ""
        Dim commuzyouhou As String = ""
        Dim lv As String = ""
        ' This local zaseki hides the zaseki that BackgroundWorker4_DoWork puts in the status bar,
        ' so this method does not change that value.
        Dim zaseki As String = ""
        Dim iconurl As String
        Dim sr As System.IO.StreamReader
        Dim st As System.IO.Stream
        Dim cli As System.Net.WebClient
        Dim str As String = ""
        Try
            cli = New System.Net.WebClient
            st = cli.OpenRead("http://com.nicovideo.jp/community/" & conusi)
            sr = New System.IO.StreamReader(st, System.Text.Encoding.GetEncoding("UTF-8"))
            str = sr.ReadToEnd()
            sr.Close()
            ' The cut starts one character past the end of "<title>" (InStr + 8, while the tag is
            ' 7 long) and ends two before "</title>". That drops one character at each end of the
            ' title text. Leftover "<title>", "<", the -ニコニコミュニティ suffix and commas are then
            ' removed.
            commuzyouhou = Mid(str, (InStr(1, str, "<title>") + 8), Len(str))
            commuzyouhou = Mid(commuzyouhou, 1, InStr(1, commuzyouhou, "</title>") - 2)
            commuzyouhou = Replace(commuzyouhou, "<title>", "")
            commuzyouhou = Replace(commuzyouhou, "<", "")
            commuzyouhou = Replace(commuzyouhou, "-ニコニコミュニティ", "")
            commuzyouhou = Replace(commuzyouhou, ",", "")
            ' Each field below follows the same pattern: find its label, skip to the first
            ' <strong> after it, keep the text up to </strong>, and put the label back in front.
            lv = Mid(str, InStr(1, str, "オーナー：<a href="), Len(str))
            lv = Mid(lv, (InStr(1, lv, "<strong>") + Len("<strong>")), Len(lv))
            lv = "オーナー：" & Mid(lv, 1, InStr(1, lv, "</strong>") - 1)
            siteadd = Mid(str, InStr(1, str, "<td nowrap>レベル："), Len(str))
            siteadd = Mid(siteadd, (InStr(1, siteadd, "<strong>") + Len("<strong>")), Len(siteadd))
            siteadd = "レベル:" & Mid(siteadd, 1, InStr(1, siteadd, "</strong>") - 1)
            comeinfo = Mid(str, InStr(1, str, "開設日：<strong>"), Len(str))
            comeinfo = Mid(comeinfo, (InStr(1, comeinfo, "<strong>") + Len("<strong>")), Len(comeinfo))
            comeinfo = "開設日：" & Mid(comeinfo, 1, InStr(1, comeinfo, "</strong>") - 1)
            zaseki = Mid(str, InStr(1, str, "参加メンバー：</td>"), Len(str))
            zaseki = Mid(zaseki, (InStr(1, zaseki, "<strong>") + Len("<strong>")), Len(zaseki))
            zaseki = "参加メンバー：" & Mid(zaseki, 1, InStr(1, zaseki, "</strong>") - 1) & "人"
            iconurl = "http://icon.nimg.jp/community/s/" & conusi & ".jpg"
            msg = "　　　　      コミュ名：" & commuzyouhou & vbCrLf & "　　　　      " & lv & " " & siteadd & " " & zaseki & vbCrLf & "　　　　      " & comeinfo
            Me.Invoke(pop2, msg, iconurl)
        Catch
            Me.Invoke(pop2, msg, "ない")
        End Try
    End Sub
    ''' <summary>
    ''' A url of "ない" marks a failed lookup and shows nothing. This touches PictureBox2 and
    ''' AlertWindow1, so it has to run on the UI thread. PictureBox2.Load fetches the icon
    ''' synchronously, and that image becomes the alert's BackgroundImage.
    ''' </summary>
    Private Sub nusihyouji(ByVal msg, ByVal url)
        If url = "ない" Then
            Exit Sub
        End If
        smcourl = "http://com.nicovideo.jp/community/" & conusi
        PictureBox2.Load(url)
        Dim im As Image = PictureBox2.Image
        AlertWindow1.Title = "　　　    コミュの詳細"
        AlertWindow1.Message = msg
        AlertWindow1.Icon = AlertIcons.Information
        AlertWindow1.ShowCloseButton = True
        AlertWindow1.TitleForeColor = Color.Red
        AlertWindow1.BackgroundImage = im
        AlertWindow1.BackgroundImageLayout = ImageLayout.None
        AlertWindow1.Show()
    End Sub

    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        If nusi = False Then
        Else
            ' Clears the icon left by the community alert so it does not appear behind this
            ' message.
            AlertWindow1.BackgroundImage = Nothing
            Try
                Dim uri As String = "http://live.nicovideo.jp/api/getwaituser"
                Dim wreq As System.Net.WebRequest = System.Net.HttpWebRequest.Create(uri)
                Dim content As String
                Using res As System.Net.HttpWebResponse = CType(wreq.GetResponse(), System.Net.HttpWebResponse)
                    Using sr As New System.IO.StreamReader(res.GetResponseStream())
                        content = sr.ReadToEnd()
                    End Using
                End Using
                AlertWindow1.Title = "順番待ち人数"
                Dim xmldoc As New XmlDocument()
                ' With no resolver, LoadXml does not fetch external DTDs or entities named in the
                ' reply.
                xmldoc.XmlResolver = Nothing
                xmldoc.LoadXml(content)
                Dim objek As XmlNode = xmldoc.Item("waituser")
                ' When status is not "ok", Message keeps whatever text it held before. A reply
                ' whose root is not waituser gives a Nothing node and lands in the Catch.
                If (objek.Attributes("status").Value = "ok") Then
                    Dim vv As String = objek.Item("count").InnerText
                    ' A count of "37" shows the approximate-count message with 37; "0" shows the
                    ' none-waiting message instead.
                    If vv = "0" Then
                        AlertWindow1.Message = "現在枠待ちはない模様です"
                    Else
                        AlertWindow1.Message = "現在の枠待ち人数は約" & vv & "人くらいです"
                    End If
                End If
            Catch
                AlertWindow1.Message = "順番待ちを取得できませんでした"
            End Try
            AlertWindow1.Icon = AlertIcons.Information
            AlertWindow1.ShowCloseButton = True
            AlertWindow1.Show()
        End If
    End Sub

    ''' <summary>
    ''' Takes the token from the first presscast_token in the source. For example,
    ''' name="presscast_token" value="ab12"&gt; is cut at "&gt;" to presscast_token" value="ab12".
    ''' Cutting from value= leaves value="ab12", and stripping value= and the quotes leaves ab12.
    ''' value= must follow the marker inside that same tag; otherwise Mid gets 0 and throws out of
    ''' this method.
    ''' </summary>
    Private Sub BSPcheck(ByVal sorce)
        If InStr(1, sorce, "presscast_token") >= 1 Then
            Dim bsptok As String
            bsptok = Mid(sorce, InStr(1, sorce, "presscast_token"), Len(sorce))
            bsptok = Mid(bsptok, 1, InStr(1, bsptok, ">") - 1)
            bsptok = Mid(bsptok, InStr(1, bsptok, "value="), Len(bsptok))
            bsptok = Replace(bsptok, "value=", "")
            bsptok = Replace(bsptok, """", "")
            BSPToken = bsptok
            BSP = True
            BspcomboAdd()
            ' BspcomboAdd already wrote the previous username into BSPNAMETEXT; the new name from
            ' getuser replaces it on the next line.
            username = getuser(userid)
            BSPNAMETEXT.Text = username
        Else
            BSP = False
            Panel6.Visible = False
        End If

    End Sub
    Private Sub BspcomboAdd()
        ' Each call appends these ten names without clearing the list first, so every further call
        ' that finds a token adds them again.
        Dim bspcolor() = New String() {"white", "red", "green", "blue", "cyan", "yellow", "purple", "pink", "orange", "niconicowhite"}
        BSPComboBox.Items.AddRange(bspcolor)
        BSPNAMETEXT.Text = username
    End Sub


    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        '色を取得
        Dim bspcol As String = BSPComboBox.Text
        Dim bspnam As String = BSPNAMETEXT.Text
        Dim bspmsg As String = BSPCOME.Text
        ' An empty message posts nothing; an empty name falls back to username.
        If bspmsg = "" Then
            Exit Sub
        End If
        If bspnam = "" Then
            bspnam = username
        End If
        ' The combo text can be typed freely. Anything not matching a listed color exactly, such
        ' as "" or "Red", is sent as "white".
        If BSPComboBox.Items.Contains(bspcol) = False Then
            bspcol = "white"
        End If
        ' The input box is cleared only after backpasspost returns without throwing.
        backpasspost(bspcol, bspnam, bspmsg, cookies)
        BSPCOME.Text = ""
    End Sub

End Class
