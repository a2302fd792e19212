' Connects the form's comment grid, a local SQLite store and the streaming site's HTTP API. Menu
' handlers act on the selected grid row: they post broadcaster commands through mastercoment, open
' a link found in a comment in the configured browser, or add the current video to the default
' list through gettoken. gettoken scrapes an item id and token from a page and falls back to a
' second host through gettoken2. livepic and getapi load XML status for a live id and fill shared
' fields that later calls depend on, so they must run first: livepic sets maintitle, which names
' the per-broadcast comment table, and getapi sets token, which mastercoment posts. Per-user
' names, colors and reply texts sit behind the shared command cmd, while each broadcast's comments
' go through comecmd on comentsql.
Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports System.Data.SQLite
Imports System.Text
Imports System.Web
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Broadcast title copied from livepic; comentdataCREAT escapes and may bracket it in place,
    ''' and comentINSERT builds its table name from that modified value, so the two only agree when
    ''' comentdataCREAT has run after livepic.
    ''' </summary>
    Dim maintitle As String

    Dim co As String
    ''' <summary>
    ''' Filled by livepic from the user's room label in the player status.
    ''' </summary>
    Dim seet As String
    ''' <summary>
    ''' Filled by livepic from the user's seat number in the player status.
    ''' </summary>
    Dim zaseki As String

    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label

    ''' <summary>
    ''' Posts "/play &lt;sm&gt; sub" as a broadcaster comment, then writes the played mark into the
    ''' fourth column of the selected row. With several rows selected, the last one enumerated gets
    ''' the mark; with none selected, row stays 0 and the first row is marked.
    ''' </summary>
    Private Sub サブToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles サブToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/play " + sm + " sub", cookies)
        Dim row As Integer
        For Each r As DataGridViewRow In DataGridView1.SelectedRows

            row = r.Index


        Next
        DataGridView1.Rows(row).Cells(3).Value = "再生済"

    End Sub

    ''' <summary>
    ''' Same flow as the sub-play item, but posts the "/playsound" command; the row choice follows
    ''' the same last-selected, default-zero rule.
    ''' </summary>
    Private Sub サブ音のみToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles サブ音のみToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/playsound " + sm + " sub", cookies)
        Dim row As Integer
        For Each r As DataGridViewRow In DataGridView1.SelectedRows

            row = r.Index


        Next
        DataGridView1.Rows(row).Cells(3).Value = "再生済"

    End Sub

    ''' <summary>
    ''' Shows the current sm for confirmation and, only on Yes, starts the list-add chain through
    ''' gettoken; the grid selection is cleared only on that path.
    ''' </summary>
    Private Sub とりあえずマイリストToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles とりあえずマイリストToolStripMenuItem.Click
        For Each r As DataGridViewRow In DataGridView1.SelectedRows

            Dim row As Integer = r.Index


        Next
        If MessageBox.Show(sm, "とりあえずマイリスト登録確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            gettoken()
        Else
            Exit Sub

        End If
        DataGridView1.CurrentCell = Nothing


    End Sub

    ''' <summary>
    ''' Takes the comment text from the second column of the selected row (row 0 when nothing is
    ''' selected) and hands it to urlfilter.
    ''' </summary>
    Private Sub URLを開くToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles URLを開くToolStripMenuItem.Click
        Dim come As String
        Dim row As Integer
        For Each r As DataGridViewRow In DataGridView1.SelectedRows

            row = r.Index

        Next
        come = DataGridView1.Rows(row).Cells(1).Value
        urlfilter(come)

    End Sub
    Private Sub urlfilter(ByVal come)
        ' A comment with no link opens nothing.
        If InStr(1, come, "http://") = 0 Then Exit Sub
        come = Mid(come, InStr(1, come, "http://"), Len(come))

        Dim kana As Integer
        Dim x As Integer
        ' Walks the text until LenB reports 2 for a character after narrowing; if that happens
        ' first at x = 14, Mid below keeps characters 1 to 13. If it never happens, the loop ends
        ' with x = Len + 1 and the whole text is kept.
        For x = 1 To Len(come)
            kana = LenB(StrConv(Mid(come, x, 1), vbNarrow))
            If kana = 2 Then

                Exit For
            End If
        Next

        come = Mid(come, 1, x - 1)
        ' Strips ASCII and ideographic spaces, and encodes double quotes as %22, so the URL cannot
        ' close the quoted argument built below.
        come = Replace(come, " ", "")
        come = Replace(come, "　", "")
        come = Replace(come, """", "%22")
        Dim url As String = come
        url = url & New String("\"c, url.Length - url.TrimEnd("\"c).Length)
        ' Starts the browser at Bropath with the URL as one quoted argument.
        Shell(Bropath + " """ & url & """", AppWinStyle.NormalFocus)
    End Sub

    Private Sub デフォルトに戻すToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles デフォルトに戻すToolStripMenuItem.Click
        ' RowTemplate height applies to rows added afterwards, so rows that are already shown keep
        ' their old height.
        DataGridView1.RowsDefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 11)
        DataGridView1.RowTemplate.Height = 21
    End Sub

    Private Sub 設定ダイアログToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定ダイアログToolStripMenuItem.Click
        Dim ss As New FontDialog()
        ss.Font = DataGridView1.RowsDefaultCellStyle.Font
        ' The dialog allows 9 to 21 points, so row height stays between 19 and 31. The default
        ' 11-point font gives 21, matching the reset item.
        ss.MaxSize = 21
        ss.MinSize = 9
        If ss.ShowDialog() = Windows.Forms.DialogResult.OK Then

            DataGridView1.RowsDefaultCellStyle.Font = ss.Font
            ' Font.Size is a Single, so the sum is rounded when stored in the Integer height; 10.5
            ' points gives 20.5, which becomes 20.
            DataGridView1.RowTemplate.Height = ss.Font.Size + 10


        End If

    End Sub

    ''' <summary>
    ''' Creates the lookup tables on the shared cmd: kote holds one name and color per unique id,
    ''' and kaesi holds one reply per unique comment text. Each CREATE has its own empty Catch, so
    ''' an error on the first, such as a table that already exists, does not skip the second, and
    ''' the routine can run on every start.
    ''' </summary>
    Private Sub CREAT()
        Try
            cmd.CommandText = "CREATE TABLE kote (id TEXT UNIQUE,kote TEXT,color TEXT)"
            cmd.ExecuteNonQuery()

        Catch ex As Exception
        End Try
        Try
            cmd.CommandText = "CREATE TABLE kaesi (coment TEXT UNIQUE,kaesi TEXT)"
            cmd.ExecuteNonQuery()

        Catch ex As Exception
        End Try

    End Sub
    Private Sub comentdataCREAT()
        Try
            comentsql.Open()
            ' Doubles single quotes because the name is placed inside a quoted identifier. A title
            ' containing "-" is also wrapped in brackets, and since maintitle itself is changed,
            ' comentINSERT reuses exactly the same text.
            maintitle = Replace(maintitle, "'", "''")

            If InStr(1, maintitle, "-") <> 0 Then
                maintitle = "[" + maintitle + "]"
            End If
            ' The table name is LIVEID, an underscore, then the adjusted title. Its "no" column is
            ' unique, which the INSERT OR REPLACE in comentINSERT relies on.
            comecmd.CommandText = "CREATE TABLE '" + LIVEID + "_" + maintitle + "' (no TEXT UNIQUE,come TEXT,id TEXT,mail TEXT,data TEXT,prepre TEXT)"
            comecmd.ExecuteNonQuery()


        Catch ex As Exception
            ' A failed CREATE, for example when the table already exists, only closes the
            ' connection; the error is not reported.
            comentsql.Close()
        End Try
        comentsql.Close()

    End Sub

    ''' <summary>
    ''' Opens the connection for each call and writes one comment inside a transaction. Because "no"
    ''' is unique, a repeated comment number replaces the earlier row instead of failing.
    ''' Convert.ToString turns Nothing into an empty string, so missing fields are stored as "".
    ''' </summary>
    Private Sub comentINSERT(ByVal no2, ByVal comment, ByVal id, ByVal mail, ByVal data, ByVal prepre)


        comentsql.Open()
        Dim trn As SQLiteTransaction = comentsql.BeginTransaction()
        Try
            comecmd.CommandText = "INSERT OR REPLACE INTO '" + LIVEID + "_" + maintitle + "' (no,come,id,mail,data,prepre) VALUES (@no,@come,@id,@mail,@data,@prepre)"
            comecmd.Parameters.Clear()
            comecmd.Parameters.AddWithValue("@no", Convert.ToString(no2))
            comecmd.Parameters.AddWithValue("@come", Convert.ToString(comment))
            comecmd.Parameters.AddWithValue("@id", Convert.ToString(id))
            comecmd.Parameters.AddWithValue("@mail", Convert.ToString(mail))
            comecmd.Parameters.AddWithValue("@data", Convert.ToString(data))
            comecmd.Parameters.AddWithValue("@prepre", Convert.ToString(prepre))

            comecmd.ExecuteNonQuery()
            comecmd.Parameters.Clear()
            ' The commit is reached only after the insert succeeds; on an exception the connection
            ' is closed without committing, and the error is not passed on.
            trn.Commit()

        Catch ex As Exception
            comentsql.Close()
        End Try
        comentsql.Close()

    End Sub

    Private Sub comentinsert2(ByVal no2, ByVal comment, ByVal id, ByVal mail, ByVal data, ByVal prepre)

    End Sub
    ''' <summary>
    ''' Upserts a whole kote row by id, so color is overwritten too. A caller changing only the name
    ''' must pass the current color, for example from colorselect, or that color is replaced.
    ''' </summary>
    Private Sub KOTEINSERT(ByVal id, ByVal kote, ByVal color)

        Try
            cmd.CommandText = "INSERT OR REPLACE INTO kote (id,kote,color) VALUES (@id,@kote,@color)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", Convert.ToString(id))
            cmd.Parameters.AddWithValue("@kote", Convert.ToString(kote))
            cmd.Parameters.AddWithValue("@color", Convert.ToString(color))

            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Runs the same upsert as KOTEINSERT, so changing only the color needs the current name, for
    ''' example from coteselect.
    ''' </summary>
    Private Sub colorinsert(ByVal id, ByVal kote, ByVal color)

        Try
            cmd.CommandText = "INSERT OR REPLACE INTO kote (id,kote,color) VALUES (@id,@kote,@color)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", Convert.ToString(id))
            cmd.Parameters.AddWithValue("@kote", Convert.ToString(kote))
            cmd.Parameters.AddWithValue("@color", Convert.ToString(color))

            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Returns the stored color for a user id, or "" when there is no row or the query fails.
    ''' Because id is unique, the loop sees at most one row.
    ''' </summary>
    Private Function colorselect(ByVal kote)
        Dim color As Object = ""
        Dim r As SQLiteDataReader
        Try

            cmd.CommandText = "SELECT color FROM kote WHERE id = @id"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", Convert.ToString(kote))
            r = cmd.ExecuteReader()
            cmd.Parameters.Clear()
            While r.Read
                color = r.GetString(0)
            End While


        Catch ex As Exception
            Return color

        End Try
        r.Close()
        Return color
    End Function
    ''' <summary>
    ''' Returns the stored name for a user id, using the same empty-string rules as colorselect.
    ''' </summary>
    Private Function coteselect(ByVal kote)
        Dim color As Object = ""
        Dim r As SQLiteDataReader
        Try

            cmd.CommandText = "SELECT kote FROM kote WHERE id = @id"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", Convert.ToString(kote))
            r = cmd.ExecuteReader()
            cmd.Parameters.Clear()
            While r.Read
                color = r.GetString(0)
            End While


        Catch ex As Exception
            Return color

        End Try
        r.Close()
        Return color
    End Function

    ''' <summary>
    ''' Returns the reply stored for exactly this comment text, or "" when none matches or the query
    ''' fails.
    ''' </summary>
    Private Function kaeshiselect(ByVal keycome)
        Dim color As Object = ""
        Dim r As SQLiteDataReader
        Try

            cmd.CommandText = "SELECT kaesi FROM kaesi WHERE coment = @coment"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@coment", Convert.ToString(keycome))
            r = cmd.ExecuteReader()
            cmd.Parameters.Clear()
            While r.Read
                color = r.GetString(0)
            End While


        Catch ex As Exception
            Return color

        End Try
        r.Close()
        Return color
    End Function

    ''' <summary>
    ''' Loads the sale list for a live id with the session cookies and returns the text of the inner
    ''' "item" of the first item element. A network error, or a missing label, price, num, code or
    ''' item element, makes it return "".
    ''' </summary>
    Private Function getenchocode(ByVal lv)

        Try
            Dim uriString As String = "http://watch.live.nicovideo.jp/api/getsalelist?v=" & lv
            Dim req As HttpWebRequest = WebRequest.Create(uriString)
            req.CookieContainer = cookies
            Dim load As String
            Using res As HttpWebResponse = req.GetResponse
                Using st As StreamReader = New StreamReader(res.GetResponseStream)

                    load = st.ReadToEnd()


                End Using
            End Using



            Dim doc2 As New XmlDocument()
            doc2.LoadXml(load)
            Dim dtlabel As XmlNodeList = doc2.GetElementsByTagName("label")
            Dim dtprice As XmlNodeList = doc2.GetElementsByTagName("price")


            Dim dtnum As XmlNodeList = doc2.GetElementsByTagName("num")
            Dim dtcode As XmlNodeList = doc2.GetElementsByTagName("code")
            Dim dtitem As XmlNodeList = doc2.GetElementsByTagName("item")

            Dim label As String = dtlabel.Item(0).InnerText
            Dim price As String = dtprice.Item(0).InnerText
            Dim num As String = dtnum.Item(0).InnerText
            Dim code As String = dtcode.Item(0).InnerText
            Dim item As String = dtitem.Item(0).Item("item").InnerText
            Return item
        Catch ex As Exception
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Posts a comment as the broadcaster using the token that getapi stored. The cmd parameter
    ''' hides the form's cmd field inside this method. There is no Try here, so network errors reach
    ''' the caller, and the reply body is read and discarded.
    ''' </summary>
    Sub mastercoment(ByVal lv As String, ByVal cmd As String, ByVal come As String, ByVal cookies As CookieContainer)

        Dim enc1 As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("UTF-8")
        Dim come2 As String = System.Web.HttpUtility.UrlEncode(come, enc1)

        Dim enc As System.Text.Encoding = _
System.Text.Encoding.GetEncoding("UTF-8")
        ' Only the body is URL-encoded as UTF-8, so the ASCII conversion below keeps it intact.
        ' The mail value and the token are inserted unencoded and must already be ASCII-safe.
        Dim postString As String = "is184=true&mail=" + cmd + "&body=" + come2 + "&token=" + token

        Dim postStringBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(postString)
        Dim req As HttpWebRequest = WebRequest.Create("http://watch.live.nicovideo.jp/api/broadcast/" + lv)

        req.CookieContainer = cookies

        req.Method = "POST"

        req.ContentType = "application/x-www-form-urlencoded"
        req.ContentLength = postStringBytes.Length
        req.CookieContainer = cookies

        Dim reqStream As Stream = req.GetRequestStream()
        reqStream.Write(postStringBytes, 0, postStringBytes.Length)
        reqStream.Close()

        Dim response As WebResponse = req.GetResponse()


        Dim resStream As Stream = response.GetResponseStream()
        Dim sr As New StreamReader(resStream, enc)


        Dim s As String = sr.ReadToEnd()
        sr.Close()
        response.Close()
    End Sub

    ''' <summary>
    ''' Fetches the player status for a live id. Only on status "ok" does it fill the message-server
    ''' thread, port and address, the user fields, the seat fields, the title and maintitle, and the
    ''' two labels. Any other status leaves all of them unchanged.
    ''' </summary>
    Public Sub livepic(ByVal lv As String, ByVal cookies As CookieContainer)
        Dim uriString As String = "http://live.nicovideo.jp/api/getplayerstatus?v=" & lv
        Dim req As HttpWebRequest = WebRequest.Create(uriString)
        req.CookieContainer = cookies
        Dim load As String
        Using res As HttpWebResponse = req.GetResponse
            Using st As StreamReader = New StreamReader(res.GetResponseStream)
                load = st.ReadToEnd()
            End Using
        End Using


        Dim doc As New XmlDocument()
        doc.LoadXml(load)
        Dim element As XmlNode = doc("getplayerstatus")
        Dim premium As String = ""

        If element.Attributes("status").Value = "ok" Then
            ' Integer.Parse throws on a missing or non-numeric value; a missing element raises an
            ' exception before Parse runs. Neither case is caught here.
            ThreadId = Integer.Parse(element("ms").Item("thread").InnerText)
            MessageServerPort = Integer.Parse(element("ms").Item("port").InnerText)
            MessageServerAddress = element("ms").Item("addr").InnerText
            is_premium = element("user").Item("is_premium").InnerText
            userid = element("user").Item("user_id").InnerText

            default_community = element("stream").Item("default_community").InnerText
            title = element("stream").Item("title").InnerText
            zaseki = element("user").Item("room_seetno").InnerText
            seet = element("user").Item("room_label").InnerText
            livestatus = element.Attributes("status").Value
            Label16.Text = "放送名：" + title
            maintitle = title
            ' An empty community marks the broadcast as official. Otherwise coname scrapes the
            ' community page, and "" from it means the page could not be read.
            If default_community <> "" Then
                Dim coname As String = Me.coname(default_community)
                If coname = "" Then
                    Label17.Text = "closeコミュのためタイトル取得できませんでした"
                Else

                    Label17.Text = "コミュ名：" + coname
                End If

            Else
                Label17.Text = "公式放送"

            End If
        End If


    End Sub
    ''' <summary>
    ''' Scrapes a community page title. A download error jumps to ehun and returns "", while the
    ''' parsing below runs under Resume Next, so its errors are skipped. For "&lt;title&gt; ABC
    ''' &lt;/title&gt;", starting 8 past the tag skips the tag and one character, then cutting 2
    ''' before "&lt;/title&gt;" leaves "ABC". The site suffix and commas are then removed.
    ''' </summary>
    Private Function coname(ByVal co)

        Dim url As String = "http://com.nicovideo.jp/community/" & co
        Dim req As HttpWebRequest = WebRequest.Create(url)
        req.CookieContainer = cookies

        Dim str As String
        On Error GoTo ehun
        Using res As HttpWebResponse = req.GetResponse
            Using sr As StreamReader = New StreamReader(res.GetResponseStream())
                str = sr.ReadToEnd
            End Using
        End Using
        On Error GoTo 0
        On Error Resume Next
        ' VB strings have no escapes, so this removes the two characters backslash and n, not line
        ' breaks.
        str = Replace(str, "\n", "")
        coname = Mid(str, InStr(1, str, "<title>") + 8, Len(str))
        coname = Mid(coname, 1, InStr(1, coname, "</title>") - 2)
        coname = Replace(coname, "<title>", "")
        coname = Replace(coname, "<", "")

        coname = Replace(coname, "-ニコニコミュニティ", "")

        coname = Replace(coname, ",", "")
        On Error Resume Next
        On Error GoTo 0
        Exit Function

ehun:
        coname = ""
        Exit Function

    End Function

    ''' <summary>
    ''' Fetches the publish status for a live id. On "ok" it stores the posting token used by
    ''' mastercoment, converts the start and end times through info.unixtogmt into Module1, and sets
    ''' nusi True. Any other status only sets nusi False and keeps the previous token.
    ''' </summary>
    Public Sub getapi(ByVal lv As String, ByVal cookies As CookieContainer)
        Dim uriString As String = "http://live.nicovideo.jp/api/getpublishstatus?v=" & lv
        Dim req As HttpWebRequest = WebRequest.Create(uriString)
        req.CookieContainer = cookies
        Dim load As String
        Using res As HttpWebResponse = req.GetResponse
            Using st As StreamReader = New StreamReader(res.GetResponseStream)
                load = st.ReadToEnd()
            End Using
        End Using


        Dim doc As New XmlDocument()
        doc.LoadXml(load)
        Dim element As XmlNode = doc("getpublishstatus")

        If element.Attributes("status").Value = "ok" Then
            Dim end_time As String = element("stream").Item("end_time").InnerText
            Dim start_time As String = element("stream").Item("start_time").InnerText
            token = element("stream").Item("token").InnerText
            Module1.end_time = info.unixtogmt(end_time)

            Module1.start_time = info.unixtogmt(start_time)
            nusi = True
        Else
            nusi = False

        End If
    End Sub

    ''' <summary>
    ''' Fallback for gettoken, run against the second host. Here any failure, including one inside
    ''' addmylist2, ends in a failure message box instead of another retry.
    ''' </summary>
    Private Sub gettoken2(ByVal sm)

        Dim req As HttpWebRequest = WebRequest.Create("http://www.nicovideo.jp/mylist_add/video/" & sm)
        req.CookieContainer = cookies

        ' An unreachable host or an error answer lands in the Catch below too.
        Try
        Dim res As HttpWebResponse = req.GetResponse()


        Dim enc As System.Text.Encoding _
            = System.Text.Encoding.GetEncoding("utf-8")
        Dim st As System.IO.Stream = res.GetResponseStream()

        Dim sr As New System.IO.StreamReader(st, enc)

        Dim strline As String = sr.ReadToEnd()
        sr.Close()
        res.Close()

        Dim id As String
            ' Same scrape as gettoken. If a marker is missing, InStr returns 0, Mid gets an
            ' invalid start, and the exception lands in the Catch.
            id = Mid(strline, InStr(1, strline, "item_id"), 30)
            id = Mid(id, InStr(1, id, "=") + 2, 15)
            id = Mid(id, 1, InStr(1, id, ">") - 2)


            Dim token2 As String = Mid(strline, InStr(1, strline, "NicoAPI.token = ") + Len("NicoAPI.token = "), 80)

            token2 = Mid(token2, 2, InStr(1, token2, ";") - 3)

            addmylist2(id, token2)


            Exit Sub

        Catch ex As Exception
            MessageBox.Show("マイリストに登録できませんでした")

            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Posts the item to the default list on the second host. Success means the word "ok" appears
    ''' anywhere in the reply; anything else is reported as a possible duplicate.
    ''' </summary>
    Private Sub addmylist2(ByVal id, ByVal token)
        Dim enccc As System.Text.Encoding _
            = System.Text.Encoding.GetEncoding("utf-8")
        Dim str As String = "item_type=0&item_id=" & id & "&description=&token=" & token

        Dim postStringBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(str)
        Dim reqqq As HttpWebRequest = WebRequest.Create("http://www.nicovideo.jp/api/deflist/add")

        reqqq.CookieContainer = cookies

        reqqq.Method = "POST"

        reqqq.ContentType = "application/x-www-form-urlencoded"
        reqqq.ContentLength = postStringBytes.Length
        reqqq.CookieContainer = cookies

        Dim reqStream As Stream = reqqq.GetRequestStream()
        reqStream.Write(postStringBytes, 0, postStringBytes.Length)
        reqStream.Close()

        Dim response As WebResponse = reqqq.GetResponse()


        Dim resStream As Stream = response.GetResponseStream()
        Dim sr As New StreamReader(resStream, enccc)


        Dim ok As String = sr.ReadToEnd()
        sr.Close()
        response.Close()
        If InStr(1, ok, "ok") >= 1 Then
            MessageBox.Show("マイリストに登録しました", "")
            Exit Sub
        Else
            MessageBox.Show("マイリストに登録できませんでした" + vbCrLf + "すでに登録済みの可能性があります", "")
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Scrapes an item id and token from the primary host's list-add page, then posts through
    ''' addmylist. Any exception, including one thrown by addmylist, falls through to gettoken2, so
    ''' the same work is tried once more on the second host.
    ''' </summary>
    Private Sub gettoken()

        Dim req As HttpWebRequest = WebRequest.Create("http://nine.nicovideo.jp/mylist_add/video/" + sm)
        req.CookieContainer = cookies

        ' An unreachable host or an error answer lands in the Catch below too.
        Try
        Dim res As HttpWebResponse = req.GetResponse()


        Dim enc As System.Text.Encoding _
            = System.Text.Encoding.GetEncoding("utf-8")
        Dim st As System.IO.Stream = res.GetResponseStream()

        Dim sr As New System.IO.StreamReader(st, enc)

        Dim strline As String = sr.ReadToEnd()
        sr.Close()
        res.Close()

        Dim id As String
            ' For text like item_id" value="12345">, this takes 30 characters from the marker,
            ' skips the "=" and the opening quote, and stops before the closing quote and ">",
            ' which leaves "12345".
            id = Mid(strline, InStr(1, strline, "item_id"), 30)
            id = Mid(id, InStr(1, id, "=") + 2, 15)
            id = Mid(id, 1, InStr(1, id, ">") - 2)


            ' For text like = "abc";, this takes 80 characters after the marker, then drops the
            ' opening quote and stops before the closing quote and ";", which leaves "abc". A
            ' missing ";" makes the length negative, Mid throws, and the fallback runs.
            Dim token As String = Mid(strline, InStr(1, strline, "NicoAPI.token = ") + Len("NicoAPI.token = "), 80)

            token = Mid(token, 2, InStr(1, token, ";") - 3)


            addmylist(id, token)

            Exit Sub

        Catch ex As Exception
            gettoken2(sm)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Posts the item to the default list on the primary host. A thrown error here is caught by
    ''' gettoken and triggers the gettoken2 retry. A reply without "ok" shows the failure message
    ''' without any retry.
    ''' </summary>
    Private Sub addmylist(ByVal id, ByVal token)

        Dim enccc As System.Text.Encoding _
            = System.Text.Encoding.GetEncoding("utf-8")
        Dim str As String = "item_type=0&item_id=" & id & "&description=&token=" & token

        Dim postStringBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(str)
        Dim reqqq As HttpWebRequest = WebRequest.Create("http://nine.nicovideo.jp/api/deflist/add")

        reqqq.CookieContainer = cookies

        reqqq.Method = "POST"

        reqqq.ContentType = "application/x-www-form-urlencoded"
        reqqq.ContentLength = postStringBytes.Length
        reqqq.CookieContainer = cookies

        Dim reqStream As Stream = reqqq.GetRequestStream()
        reqStream.Write(postStringBytes, 0, postStringBytes.Length)
        reqStream.Close()

        Dim response As WebResponse = reqqq.GetResponse()


        Dim resStream As Stream = response.GetResponseStream()
        Dim sr As New StreamReader(resStream, enccc)


        Dim ok As String = sr.ReadToEnd()
        sr.Close()
        response.Close()
        If InStr(1, ok, "ok") >= 1 Then
            MessageBox.Show("マイリストに登録しました", "")
            Exit Sub
        Else
            MessageBox.Show("マイリストに登録できませんでした" + vbCrLf + "すでに登録済みの可能性があります", "")
            Exit Sub

        End If

    End Sub

End Class
