' Sends comments to a live stream's message server over TCP, listens on an alert server for
' broadcasts that match a chosen target, and saves and restores the form's layout and options as
' an XML file. getpostkey must run before a post is built: it stores the key in the postkey field,
' and postcome then reads that field into the NUL-terminated chat message. Alerting runs on
' arthread. Button9_Click starts saba, which loads the alert server's address, port and thread id
' into the ar fields and then calls connect. connect reads until the socket closes and passes each
' chat's text to ballootipgo on the UI thread. configsave and configload must use the same mapping
' from grid column indexes 0 to 7 to the saved fields.
Imports System.Net.Sockets.TcpClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Web.HttpUtility
Imports System.Xml
Imports CookieGetterSharp


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "追加したコード"
    ''' <summary>
    ''' Sends the queued operator command and text through mastercoment, then empties both fields so
    ''' a later call does not post them again.
    ''' </summary>
    Sub postmastarcoment()
        mastercoment(LIVEID, uneicmd, uneicome, cookies)
        uneicmd = ""
        uneicome = ""
    End Sub

    ''' <summary>
    ''' Posts the queued ordinary comment through postcome and then empties the queue fields, the
    ''' same pattern as postmastarcoment.
    ''' </summary>
    Sub postippancome()
        postcome(ippancmd, ippancome)
        ippancmd = ""
        ippancome = ""
    End Sub

    ''' <summary>
    ''' Builds one chat element from the escaped comment and writes it to the message server, then
    ''' does one read of the reply. The post key is requested before the address check, so the
    ''' postkey field is refreshed even when nothing is sent.
    ''' </summary>
    Sub postcome(cmd, come)


        ' The return value is always Nothing; only the side effect on the postkey field matters
        ' here, and String.Format below reads that field.
        getpostkey(LIVEID, cookies)
        Dim encoding As Encoding = System.Text.Encoding.UTF8

        ' An empty server address means no connection details are loaded yet, so the send is
        ' skipped entirely.
        If MessageServerAddress = "" Then
        Else

            Using client As New TcpClient(MessageServerAddress, MessageServerPort)

                Dim currenttime As Date = Date.Now
                ' Whole seconds between open_time and the nowtime field are multiplied by 100 and
                ' the millisecond part of nowtime is added. For example, 5 seconds and 250 ms give
                ' 5 * 100 + 250 = 750.
                Dim pasttime As Long = (DateDiff(DateInterval.Second, CDate(open_time), nowtime) * 100) + nowtime.Millisecond
                Using networkStream As NetworkStream = client.GetStream()


                    ' "&" has to be escaped first; escaping it after "<" would turn the "&lt;"
                    ' just produced into "&amp;lt;".
                    come = Replace(come, "&", "&amp;")
                    come = Replace(come, "<", "&lt;")
                    come = Replace(come, ">", "&gt;")
                    come = Replace(come, """", "&quot;")

                    Dim postdate As String = POST_MESSAGE_FORMAT
                    Dim iettaicome As String
                    Dim size As Integer

                    ' The format fills its placeholders in this order: thread id, ticket,
                    ' pasttime, post key, command, user id and premium flag. The escaped comment
                    ' text is appended directly after the result.
                    iettaicome = String.Format(postdate, ThreadId, ticket, pasttime, postkey, cmd, userid, is_premium)

                    iettaicome = iettaicome & come
                    ' The trailing space is the byte that the NUL terminator replaces.
                    iettaicome = iettaicome & "</chat> "
                    Dim send_message As Byte() = System.Text.Encoding.UTF8.GetBytes(iettaicome)
                    ' The last character is the single-byte space, so overwriting the final byte
                    ' with 0 never cuts a multi-byte UTF-8 character in the comment.
                    send_message(send_message.Length - 1) = 0
                    networkStream.Write(send_message, 0, send_message.Length)
                    ' Response
                    Dim responce As Byte()
                    responce = New Byte(BUFFER_SIZE - 1) {}
                    ' Only one Read is made, and the whole buffer is decoded, including any zero
                    ' bytes after the received data.
                    size = networkStream.Read(responce, 0, responce.Length)
                    Dim postcome As String = encoding.GetString(responce)
                End Using
            End Using
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Requests a post key for the current thread using the session cookies and stores it in the
    ''' postkey field with the "postkey=" prefix removed. A WebException or XmlException is
    ''' swallowed, which leaves the previous key in place.
    ''' </summary>
    Function getpostkey(ByVal liveID As String, ByVal cookies As CookieContainer) As String

        Dim vposTime As Double
        ' The second URL value is derived from the comment count. For example, comecount 249 gives
        ' 250 / 100 = 2.5, which is floored to 2.
        vposTime = (comecount + 1) / 100
        ' Assigning the Double result to a String produces text such as "2" for the URL.
        Dim vpos As String = Math.Floor(vposTime)
        vposTime = vpos
        Dim url As String = String.Format(GETPOST_KEY_FORMAT, New Object() {ThreadId, vpos})

        Dim getRequest As HttpWebRequest = WebRequest.Create(url)
        getRequest.CookieContainer = cookies
        Try

            Using getResponse As HttpWebResponse = getRequest.GetResponse()
                Using sr As New StreamReader(getResponse.GetResponseStream())
                    Dim responseString As String = sr.ReadToEnd()
                    ' The body is expected to be the key behind a "postkey=" prefix. Any other
                    ' body is stored unchanged except for removing that prefix.
                    postkey = Replace(responseString, "postkey=", "")
                End Using
            End Using

        Catch e As WebException
        Catch e As XmlException
        End Try
        Return Nothing
    End Function

#Region "アラートの部分"
    ''' <summary>
    ''' Splits an alert entry on commas. The first field becomes the numeric part of a live id, and
    ''' the second and third fields are compared with arobject. On a match it fills TextBox1 with
    ''' the live id, stops the running thread and Timer1, and connects through Button1_Click.
    ''' </summary>
    Private Sub autocone2(ByVal message As String)
        ' Resume Next lets an entry with fewer than three fields pass over the failing indexes
        ' instead of raising an error.
        On Error Resume Next
        Dim ameta As String = message

        Dim sp() As String = ameta.Split(",")
        Dim name, ID, der As String

        ' NUL characters are removed because messages from the socket are NUL-separated and one
        ' may stay attached to a field.
        ID = Replace(sp(0).ToString, vbNullChar, "")
        name = Replace(sp(1).ToString, vbNullChar, "")
        der = Replace(sp(2).ToString, vbNullChar, "")

        ' The target is matched against either the second or the third field. For example, with
        ' arobject "co123", the entry "456,co123,789" sets TextBox1 to "lv456".
        If arobject = name Or arobject = der Then
            TextBox1.Text = "lv" & ID
            If thread.IsAlive Then
                thread.Abort()
            End If
            If Timer1.Enabled Then
                Timer1.Enabled = False
            End If

            Button1_Click(Nothing, Nothing)
        End If

        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' POSTs a form body holding only an empty "ticket" value to the alert-info API and parses the
    ''' XML reply. When status is "ok", it stores the message server thread, port and address in the
    ''' ar fields. connect is then called whatever the status, so it uses whatever those fields
    ''' already hold.
    ''' </summary>
    Private Sub saba()
        Dim encode As Encoding = Encoding.GetEncoding("UTF-8")
        Dim postData As String = "ticket="

        '文字列をByte型配列に変換
        Dim byteDataParams As Byte() = System.Text.Encoding.ASCII.GetBytes(postData)

        'リクエストを作成
        Dim req As System.Net.HttpWebRequest =
            System.Net.HttpWebRequest.Create(
                "http://live.nicovideo.jp/api/getalertinfo")

        'メソッドにPOSTを指定
        req.Method = "POST"
        'ContentTypeを"application/x-www-form-urlencoded"にする
        req.ContentType = "application/x-www-form-urlencoded"
        'POST送信するデータの長さを指定
        req.ContentLength = byteDataParams.Length


        '送信するデータを書き込む
        Dim reqStream As System.IO.Stream = req.GetRequestStream()
        reqStream.Write(byteDataParams, 0, byteDataParams.Length)
        reqStream.Close()

        'サーバーからの応答を受信するためのWebResponseを取得
        Dim res As System.Net.WebResponse = req.GetResponse()
        'ResponseStreamを取得
        Dim ResStream As System.IO.Stream = res.GetResponseStream()
        Dim objReader As System.IO.StreamReader = New System.IO.StreamReader(ResStream, encode)
        '内容をすべて読み取る
        Dim resHTML As String = objReader.ReadToEnd()
        objReader.Close()
        res.Close()

        Dim doc As XmlDocument = New XmlDocument()
        doc.LoadXml(resHTML)
        Dim root As XmlNode
        ' The root element must be getalertstatus. Its ms child supplies the thread, port and addr
        ' elements read below.
        root = doc("getalertstatus")
        If root.Attributes("status").Value = "ok" Then
            arThreadId = root("ms")("thread").InnerText
            arMessageServerPort = root("ms")("port").InnerText
            arMessageServerAddress = root("ms")("addr").InnerText
        End If

        connect()
    End Sub


    ''' <summary>
    ''' Runs on arthread. It subscribes to the alert thread with THREAD_MESSAGE_FORMAT and then
    ''' loops over reads until the server closes the connection or the read fails.
    ''' </summary>
    Private Sub connect()
        Try
            Dim encoding As Encoding = System.Text.Encoding.UTF8
            Dim stickies As New StringBuilder()

            Using client As New TcpClient(arMessageServerAddress, arMessageServerPort)
                Using networkStream As NetworkStream = client.GetStream()

                    Dim iettaicome As String
                    ' The second argument, -1, fills the format's second placeholder.
                    iettaicome = String.Format(THREAD_MESSAGE_FORMAT, arThreadId, -1)
                    Dim send_message As Byte() = System.Text.Encoding.UTF8.GetBytes(iettaicome)
                    ' The final byte is overwritten with 0 so the request ends with the NUL
                    ' terminator that the server splits messages on, the same framing postcome
                    ' uses.
                    send_message(send_message.Length - 1) = 0

                    networkStream.Write(send_message, 0, send_message.Length)


                    Dim size As Integer
                    Dim responce As Byte()
                    Dim postcome As String
                    Dim k As String
                    Dim re As String()
                    Do

                        responce = New Byte(BUFFER_SIZE - 1) {}
                        size = networkStream.Read(responce, 0, responce.Length)

                        ' A zero-byte read means the server closed the connection, so the loop
                        ' ends.
                        If size = 0 Then
                            Exit Do
                        End If
                        postcome = encoding.GetString(responce)

                        ' One read can hold several NUL-separated messages. Removing empty entries
                        ' also drops the zero bytes that fill the rest of the fresh buffer.
                        re = postcome.Split(New String() {vbNullChar}, StringSplitOptions.RemoveEmptyEntries)
                        For Each k In re
                            ' Only chat elements are handled; any other element in the stream is
                            ' ignored.
                            If (k.StartsWith("<chat date")) Then


                                postcome = lv(k)

                                If archeck = True Then
                                    ' The text is marshalled to the UI thread through Invoke,
                                    ' because this loop runs on arthread and the delegate may
                                    ' touch controls.
                                    Me.Invoke(ballootipgo, postcome)
                                End If
                            End If
                        Next
                    Loop While networkStream.CanRead

                    client.Close()
                    Console.WriteLine("Disconnect")
                End Using
            End Using
        Catch e As Sockets.SocketException
            Console.WriteLine(e.Message)
        Catch e As IO.IOException
            ' Under Mono the abort from Button9_Click arrives wrapped in an IOException.
            Console.WriteLine(e.Message)
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' Returns the text after the first '&gt;' up to the next '&lt;', passed through
    ''' arunsanitizing, or an empty string when there is no match. For example, "&lt;chat
    ''' date=\"1\"&gt;12,co3,45&lt;/chat&gt;" yields "12,co3,45" before that call.
    ''' </summary>
    Private Function lv(ByVal data) As String

        Dim iin As String = ""
        Dim str As String
        Dim m As Match
        str = ">([^<>]*)"

        m = Regex.Match(data, str)
        If m.Success Then
            iin = arunsanitizing(m.Groups(1).Value)
        End If
        Return iin
    End Function

    ''' <summary>
    ''' Turns the five entity forms back into their characters. "&amp;amp;" is replaced first,
    ''' before the other four. "&amp;#39;" is handled here although postcome's escaping never
    ''' produces it.
    ''' </summary>
    Private Function unsanitizing(ByVal src As String) As String

        src = src.Replace("&amp;", "&")
        src = src.Replace("&lt;", "<")
        src = src.Replace("&gt;", ">")
        src = src.Replace("&quot;", """")
        src = src.Replace("&#39;", "'")

        Return src
    End Function

    ''' <summary>
    ''' archeck mirrors this check box, and connect reads it on the alert thread before showing each
    ''' alert.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        archeck = CheckBox6.Checked
    End Sub

    ''' <summary>
    ''' Toggles alert watching. With the button showing "セット", it checks the input, stores the
    ''' target in arobject, locks the inputs and starts saba on arthread if none is running. With
    ''' "解除" showing, it restores the inputs, clears arobject and aborts the thread.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        On Error Resume Next

        ' An empty target does nothing in either state, so the button stays as it is.
        If TextBox5.Text = "" Then
            Exit Sub
        End If



        If Button9.Text = "セット" Then
            If ComboBox2.Text = "コミュ" Then
                '正規表現バージョン
                Dim m As Match

                ' Pulls a community number out of any surrounding text. For example, "see co12345
                ' here" gives "co12345". The word boundaries reject forms such as "co12x".
                m = Regex.Match(TextBox5.Text, "\b(?<co>co[0-9]+)\b")

                If m.Success = False Then
                    MsgBox("コミュ番号に誤りがあります")
                    Exit Sub
                Else
                    TextBox5.Text = m.Groups(1).Value

                End If
            End If
            Button9.Text = "解除"
            arobject = TextBox5.Text
            ComboBox2.Enabled = False
            TextBox5.Enabled = False
            ' A new thread is created only when the previous one has ended, so two listeners never
            ' run at the same time.
            If arthread.IsAlive = False Then
                arthread = New Thread(New ThreadStart(AddressOf saba))

                arthread.Start()
            End If

        Else
            Button9.Text = "セット"
            TextBox5.Text = ""
            ' Clearing arobject means an alert that arrives before the abort takes effect matches
            ' nothing in autocone2.
            arobject = ""
            ComboBox2.Enabled = True
            TextBox5.Enabled = True
            ' Aborting the thread ends connect's blocking read; connect catches the IOException
            ' that Mono wraps the abort in.
            If arthread.IsAlive Then
                arthread.Abort()
            End If

        End If

        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Copies check boxes, combo texts, grid column visibility, width and display order, window
    ''' geometry and the row font into a save object. It then XML-serializes that object to
    ''' config.sav in the application folder; FileMode.Create overwrites any earlier file.
    ''' </summary>
    Private Sub configsave()
        Dim conf As New save()

        conf.topmostc = CheckBox7.Checked
        conf.kakovalue = NumericUpDown1.Value
        conf.sortoder = DataGridView1.SortOrder
        conf.vol = TrackBar1.Value
        ' This also updates the on-screen volume label, so each save refreshes it.
        Label18.Text = "vol=" & TrackBar1.Value
        conf.kaigyou = CheckBox16.Checked
        conf.nusiyomic = CheckBox14.Checked
        conf.ngc = CheckBox13.Checked
        conf.kakocome = CheckBox2.Checked
        conf.bouche = CheckBox1.Checked
        conf.arche = CheckBox6.Checked
        conf.userorcom = ComboBox2.Text
        conf.aleart = TextBox5.Text
        conf.attocote = CheckBox4.Checked

        conf.lestc = lestcomentcheck.Checked
        conf.lesttimecom = lestcomentCombo.Text
        conf.lesttext = lestcomenttext.Text
        conf.lestsoundc = lestsoundCheck.Checked
        conf.lestsoundcom = lestsoundCombo.Text
        conf.lestsounfile = wavepath

        conf.extendc = CheckBox3.Checked
        conf.extendtrue = TextBox2.Text
        conf.extendfalse = TextBox3.Text
        conf.bro = ComboBox1.Text
        conf.ippan184c = ippan184

        conf.kaeshicc = CheckBox8.Checked
        conf.dougasyusai = CheckBox9.Checked

        ' Index 0 to 7 pairs with no, message, idname, time, command, name, id and pre. configload
        ' and the column menu handlers use the same indexes.
        conf.novisible = DataGridView1.Columns(0).Visible
        conf.nowidth = DataGridView1.Columns(0).Width
        conf.messagevisble = DataGridView1.Columns(1).Visible
        conf.messagewidth = DataGridView1.Columns(1).Width
        conf.idnamevisible = DataGridView1.Columns(2).Visible
        conf.idnamewidth = DataGridView1.Columns(2).Width
        conf.timevisble = DataGridView1.Columns(3).Visible
        conf.timeidwidth = DataGridView1.Columns(3).Width
        conf.commandvisble = DataGridView1.Columns(4).Visible
        conf.commandwidth = DataGridView1.Columns(4).Width
        conf.namevisble = DataGridView1.Columns(5).Visible
        conf.namewidth = DataGridView1.Columns(5).Width
        conf.idvisble = DataGridView1.Columns(6).Visible
        conf.idwidth = DataGridView1.Columns(6).Width
        conf.previsble = DataGridView1.Columns(7).Visible
        conf.prewidth = DataGridView1.Columns(7).Width

        ' A minimized window is restored first, so the saved position and size are those of the
        ' normal window and not the minimized one.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Visible = True
            Me.WindowState = FormWindowState.Normal
        End If


        conf.mexpos = Me.Location.X
        conf.meheight = Me.Height
        conf.mewidth = Me.Width

        conf.meypos = Me.Location.Y

        conf.mexpos = Me.Location.X
        conf.ue = CheckBox10.Checked
        conf.noindex = DataGridView1.Columns(0).DisplayIndex
        conf.messageindex = DataGridView1.Columns(1).DisplayIndex
        conf.idnameindex = DataGridView1.Columns(2).DisplayIndex
        conf.timeindex = DataGridView1.Columns(3).DisplayIndex
        conf.commandindex = DataGridView1.Columns(4).DisplayIndex
        conf.nameindex = DataGridView1.Columns(5).DisplayIndex
        conf.idindex = DataGridView1.Columns(6).DisplayIndex
        conf.preindex = DataGridView1.Columns(7).DisplayIndex
        conf.uniecmdc = CheckBox12.Checked
        conf.logsavec = logsavecheck.Checked
        conf.fontname = DataGridView1.RowsDefaultCellStyle.Font.Name
        conf.fontsize = DataGridView1.RowsDefaultCellStyle.Font.Size
        conf.fontb = DataGridView1.RowsDefaultCellStyle.Font.Bold
        conf.fontI = DataGridView1.RowsDefaultCellStyle.Font.Italic


        Dim xmls As New System.Xml.Serialization.XmlSerializer(GetType(save))

        '書き込むファイルを開く
        Dim sw As New System.IO.FileStream(
      My.Application.Info.DirectoryPath & "\config.sav",
      System.IO.FileMode.Create)
        'シリアル化し、XMLファイルに保存する
        xmls.Serialize(sw, conf)
        '閉じる
        sw.Close()

    End Sub

    ''' <summary>
    ''' Deserializes config.sav from the application folder and applies it to the controls.
    ''' FileMode.Open raises an exception if the file is absent. Fields that are missing from the
    ''' file keep their default values, and the zero checks below handle those defaults.
    ''' </summary>
    Private Sub configload()

        Dim conf As save
        Dim xmls As New System.Xml.Serialization.XmlSerializer(GetType(save))
        '読み込むファイルを開く
        Dim sr As New System.IO.FileStream(
            My.Application.Info.DirectoryPath & "\config.sav",
                System.IO.FileMode.Open)
        'XMLファイルから読み込み、逆シリアル化する
        conf = DirectCast(xmls.Deserialize(sr), save)
        '閉じる
        sr.Close()
        sr = Nothing
        GC.Collect(2)

        ' SortOrder stores None as 0, Ascending as 1 and Descending as 2. Both None and Ascending
        ' sort column 0 ascending, and only Descending reverses it.
        Select Case conf.sortoder
            Case 0
                DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            Case 1
                DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

            Case 2
                DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End Select

        CheckBox7.Checked = conf.topmostc
        ' A zero value, which is also what a file without this field produces, is replaced by 100.
        If conf.kakovalue = 0 Then
            NumericUpDown1.Value = 100
        Else
            NumericUpDown1.Value = conf.kakovalue
        End If
        TrackBar1.Value = conf.vol
        CheckBox16.Checked = conf.kaigyou
        CheckBox14.Checked = conf.nusiyomic
        CheckBox13.Checked = conf.ngc
        CheckBox2.Checked = conf.kakocome
        CheckBox1.Checked = conf.bouche
        CheckBox6.Checked = conf.arche
        ComboBox2.Text = conf.userorcom
        TextBox5.Text = conf.aleart
        CheckBox4.Checked = conf.attocote
        lestcomentcheck.Checked = conf.lestc
        lestcomentCombo.Text = conf.lesttimecom
        lestcomenttext.Text = conf.lesttext
        lestsoundCheck.Checked = conf.lestsoundc
        lestsoundCombo.Text = conf.lestsoundcom
        wavepath = conf.lestsounfile
        ' The text box shows only the part after the last backslash. For example, a path ending in
        ' "\sounds\ding.wav" shows "ding.wav", while the player receives the full path.
        If wavepath <> Nothing Or InStr(wavepath, "\") <> 0 Then
            Dim f As String() = wavepath.Split("\")
            lestsoundfilepath.Text = f(f.Count - 1).ToString
            AxWindowsMediaPlayer1.URL = wavepath
        End If

        CheckBox3.Checked = conf.extendc
        ComboBox1.Text = conf.bro
        ippan184 = conf.ippan184c
        CheckBox11.Checked = conf.ippan184c


        CheckBox8.Checked = conf.kaeshicc
        CheckBox9.Checked = conf.dougasyusai

        Me.Height = conf.meheight
        Me.Width = conf.mewidth

        DataGridView1.Columns(0).Visible = conf.novisible
        DataGridView1.Columns(0).Width = conf.nowidth
        ToolStripMenuItem1.Checked = DataGridView1.Columns(0).Visible
        DataGridView1.Columns(1).Visible = conf.messagevisble
        DataGridView1.Columns(1).Width = conf.messagewidth
        MessageToolStripMenuItem.Checked = DataGridView1.Columns(1).Visible
        DataGridView1.Columns(2).Visible = conf.idnamevisible
        DataGridView1.Columns(2).Width = conf.idnamewidth
        IDNAMEToolStripMenuItem.Checked = DataGridView1.Columns(2).Visible
        DataGridView1.Columns(3).Visible = conf.timevisble
        DataGridView1.Columns(3).Width = conf.timeidwidth
        TIMEToolStripMenuItem.Checked = DataGridView1.Columns(3).Visible
        DataGridView1.Columns(4).Visible = conf.commandvisble
        DataGridView1.Columns(4).Width = conf.commandwidth

        CommandToolStripMenuItem.Checked = DataGridView1.Columns(4).Visible
        DataGridView1.Columns(5).Visible = conf.namevisble
        DataGridView1.Columns(5).Width = conf.namewidth
        NAMEToolStripMenuItem.Checked = DataGridView1.Columns(5).Visible
        DataGridView1.Columns(6).Visible = conf.idvisble
        DataGridView1.Columns(6).Width = conf.idwidth
        IDToolStripMenuItem.Checked = DataGridView1.Columns(6).Visible
        DataGridView1.Columns(7).Visible = conf.previsble
        DataGridView1.Columns(7).Width = conf.prewidth
        PreToolStripMenuItem.Checked = DataGridView1.Columns(7).Visible
        Dim x As Long = conf.mexpos
        Dim y As Long = conf.meypos
        CheckBox10.Checked = conf.ue
        Me.Location = New Point(x, y)
        ' Display indexes are assigned from column 7 down to column 0, and that order should be
        ' kept when columns are added.
        DataGridView1.Columns(7).DisplayIndex = conf.preindex
        DataGridView1.Columns(6).DisplayIndex = conf.idindex
        DataGridView1.Columns(5).DisplayIndex = conf.nameindex
        DataGridView1.Columns(4).DisplayIndex = conf.commandindex
        DataGridView1.Columns(3).DisplayIndex = conf.timeindex
        DataGridView1.Columns(2).DisplayIndex = conf.idnameindex
        DataGridView1.Columns(1).DisplayIndex = conf.messageindex
        DataGridView1.Columns(0).DisplayIndex = conf.noindex
        CheckBox12.Checked = conf.uniecmdc

        logsavecheck.Checked = conf.logsavec

        ' A name column that is saved as hidden with zero width, which is also what a file lacking
        ' both fields gives, is forced visible at width 100 in display position 5.
        If conf.namevisble = False And conf.namewidth = 0 Then DataGridView1.Columns(5).Visible = True : DataGridView1.Columns(5).Width = 100 : DataGridView1.Columns(5).DisplayIndex = 5
        ' The font is applied only when both a name and a non-zero size were saved; otherwise the
        ' designer's font stays.
        If conf.fontname <> "" And conf.fontsize <> 0 Then
            DataGridView1.RowsDefaultCellStyle.Font = New Font(conf.fontname, conf.fontsize)
            If conf.fontb = True Then
                ' Bold replaces the plain font. Italic then ORs with the style already set, so
                ' bold and italic together give both styles.
                DataGridView1.RowsDefaultCellStyle.Font = New Font(conf.fontname, conf.fontsize, FontStyle.Bold)
            End If
            If conf.fontI = True Then
                DataGridView1.RowsDefaultCellStyle.Font = New Font(conf.fontname, conf.fontsize, DataGridView1.RowsDefaultCellStyle.Font.Style Or FontStyle.Italic)
            End If

            ' Row height follows the font size plus 10 pixels. For example, size 12 gives rows 22
            ' pixels high.
            DataGridView1.RowTemplate.Height = conf.fontsize + 10
        End If
        conf = Nothing
        GC.Collect(2)

    End Sub
    ''' <summary>
    ''' Each column menu item toggles its own check mark and the visibility of one grid column,
    ''' using the same index mapping as configsave and configload.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        If ToolStripMenuItem1.Checked = True Then
            ToolStripMenuItem1.Checked = False
            DataGridView1.Columns(0).Visible = False

        Else
            ToolStripMenuItem1.Checked = True
            DataGridView1.Columns(0).Visible = True
        End If

    End Sub
    Private Sub MessageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MessageToolStripMenuItem.Click
        If MessageToolStripMenuItem.Checked = True Then
            DataGridView1.Columns(1).Visible = False
            MessageToolStripMenuItem.Checked = False
        Else
            DataGridView1.Columns(1).Visible = True
            MessageToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub IDNAMEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IDNAMEToolStripMenuItem.Click
        If IDNAMEToolStripMenuItem.Checked = True Then
            DataGridView1.Columns(2).Visible = False
            IDNAMEToolStripMenuItem.Checked = False
        Else
            IDNAMEToolStripMenuItem.Checked = True
            DataGridView1.Columns(2).Visible = True

        End If
    End Sub

    Private Sub TIMEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TIMEToolStripMenuItem.Click
        If TIMEToolStripMenuItem.Checked = True Then
            DataGridView1.Columns(3).Visible = False
            TIMEToolStripMenuItem.Checked = False
        Else
            DataGridView1.Columns(3).Visible = True
            TIMEToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub CommandToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CommandToolStripMenuItem.Click
        If CommandToolStripMenuItem.Checked = True Then
            DataGridView1.Columns(4).Visible = False
            CommandToolStripMenuItem.Checked = False
        Else
            DataGridView1.Columns(4).Visible = True
            CommandToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub NAMEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NAMEToolStripMenuItem.Click
        If NAMEToolStripMenuItem.Checked = True Then
            DataGridView1.Columns(5).Visible = False
            NAMEToolStripMenuItem.Checked = False
        Else
            DataGridView1.Columns(5).Visible = True
            NAMEToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub IDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IDToolStripMenuItem.Click
        If IDToolStripMenuItem.Checked = True Then
            DataGridView1.Columns(6).Visible = False
            IDToolStripMenuItem.Checked = False
        Else
            DataGridView1.Columns(6).Visible = True
            IDToolStripMenuItem.Checked = True
        End If

    End Sub

    Private Sub PreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreToolStripMenuItem.Click
        If PreToolStripMenuItem.Checked = True Then
            DataGridView1.Columns(7).Visible = False
            PreToolStripMenuItem.Checked = False
        Else
            PreToolStripMenuItem.Checked = True
            DataGridView1.Columns(7).Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The operator menu items send a fixed slash command as operator text with an empty command
    ''' field. The other items differ only in the command string.
    ''' </summary>
    Private Sub StopSubToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopSubToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/stop sub", cookies)

    End Sub

    Private Sub SwpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwpToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/swap", cookies)
    End Sub

    Private Sub StopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/stop", cookies)
    End Sub

    Private Sub PlayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlayToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/play", cookies)
    End Sub

    Private Sub 上のみToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上のみToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/commentmode ue", cookies)
    End Sub

    Private Sub 下のみToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下のみToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/commentmode shita", cookies)
    End Sub

    Private Sub 上下ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上下ToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/commentmode jouge", cookies)
    End Sub

    Private Sub 裏流しToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 裏流しToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/commentmode background", cookies)
    End Sub

    Private Sub 通常ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 通常ToolStripMenuItem.Click
        mastercoment(LIVEID, "", "/commentmode normal", cookies)
    End Sub

    ''' <summary>
    ''' Casts a vote for the given live id by a GET request with choice index i and the session
    ''' cookies. The response is read and discarded, and every exception is swallowed, so callers
    ''' cannot tell whether the vote succeeded.
    ''' </summary>
    Private Sub ankekaitou(ByVal liveid, ByVal i, ByVal cookies)

        Try

            Dim url As String = "http://live.nicovideo.jp/api/vote?v=" & liveid & "&id=" & i
            Dim required As HttpWebRequest = WebRequest.Create(url)
            required.CookieContainer = cookies

            Using getResponse As HttpWebResponse = required.GetResponse()
                Using sr As New StreamReader(getResponse.GetResponseStream())
                    Dim responseString As String = sr.ReadToEnd()
                End Using
            End Using
        Catch e As System.Exception
        End Try
    End Sub

    Private Sub AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AToolStripMenuItem.Click
        ankekaitou(LIVEID, "0", cookies)
        ' Item 8, アンケートに答える, is addressed by position. Once any vote is sent, it is hidden
        ' together with A to D.
        ContextMenuStrip1.Items(8).Visible = False
        AToolStripMenuItem.Visible = False
        BToolStripMenuItem.Visible = False
        CToolStripMenuItem.Visible = False
        DToolStripMenuItem.Visible = False
    End Sub

    ''' <summary>
    ''' Choice index 1. The hiding that follows matches the A handler, so the menu closes after any
    ''' vote.
    ''' </summary>
    Private Sub BToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BToolStripMenuItem.Click
        ankekaitou(LIVEID, "1", cookies)
        ContextMenuStrip1.Items(8).Visible = False
        AToolStripMenuItem.Visible = False
        BToolStripMenuItem.Visible = False
        CToolStripMenuItem.Visible = False
        DToolStripMenuItem.Visible = False
    End Sub

    Private Sub CToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CToolStripMenuItem.Click
        ankekaitou(LIVEID, "2", cookies)
        ContextMenuStrip1.Items(8).Visible = False
        AToolStripMenuItem.Visible = False
        BToolStripMenuItem.Visible = False
        CToolStripMenuItem.Visible = False
        DToolStripMenuItem.Visible = False
    End Sub

    Private Sub DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DToolStripMenuItem.Click
        ankekaitou(LIVEID, "3", cookies)
        ContextMenuStrip1.Items(8).Visible = False
        AToolStripMenuItem.Visible = False
        BToolStripMenuItem.Visible = False
        CToolStripMenuItem.Visible = False
        DToolStripMenuItem.Visible = False
    End Sub


    ''' <summary>
    ''' Reads the clipboard and connects through Button1_Click. A live id such as "lv3456" in "watch
    ''' lv3456 now" is used directly and takes priority over a community number. A community number
    ''' is passed through CotoLIVEID first. If neither is found, nothing happens.
    ''' </summary>
    Private Sub 貼り付けて接続ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 貼り付けて接続ToolStripMenuItem.Click

        Dim cl As String = Clipboard.GetText()
        Dim m As Match

        m = Regex.Match(cl, "\b(?<lv>lv[0-9]+)\b")

        If m.Success Then
            TextBox1.Text = m.Groups(1).Value
            Button1_Click(Nothing, Nothing)
        Else
            m = Regex.Match(cl, "\b(?<co>co[0-9]+)\b")
            If m.Success Then
                TextBox1.Text = CotoLIVEID(m.Groups(1).Value)
                Button1_Click(Nothing, Nothing)
            End If
        End If
    End Sub


End Class
