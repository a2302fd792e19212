' Wires TextBox1's context menu to clipboard actions, and reacts when the embedded browser reaches
' a live watch page by taking the ID, setting LIVEID, opening Form8 and turning the window into
' grid view. DataGridView1 is kept sized against GroupBox1 or StatusBar1 and coloured from each
' row's cells 9 and 10. A worker thread measures a view-count change over 30 seconds and passes
' its results to the UI only through Me.Invoke with real. Sorting the grid starts
' BackgroundWorker1, whose two DoWork handlers run on the UI thread to recolour rows and to apply
' a pending rename held in givenameid and givenamename.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents AlertWindow1 As Youryella.Windows.Forms.AlertWindow
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Mirrors CheckBox4.Checked and is updated on every change of that box.
    ''' </summary>
    Private atname As Boolean
    ''' <summary>
    ''' Set to True when TextBox7 holds the browser-mode text; no code here sets it back to False.
    ''' </summary>
    Private bromode As Boolean
    ''' <summary>
    ''' Passed with Bropath to Shell when AlertWindow1 is clicked, then cleared; nothing here gives
    ''' it a value.
    ''' </summary>
    Private smcourl As String

#Region "コピペ用コード"

    Private Sub コピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーToolStripMenuItem.Click
        ' Clipboard.SetText throws on an empty string, so empty text returns before the call.
        If TextBox1.Text = "" Then Return

        ' The clipboard can be held by another process; any failure is swallowed and the copy does
        ' nothing.
        Try
            Clipboard.SetText(TextBox1.Text)
        Catch
        End Try

    End Sub

    Private Sub IDコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IDコピーToolStripMenuItem.Click
        ' An lv token wins, and the co token is looked for only when there is none. The word
        ' boundaries need the ID to stand alone: "xlv12" does not match, while "lv12," yields
        ' "lv12".
        Dim lvMatch As Match = Regex.Match(TextBox1.Text, "\b(?<lv>lv[0-9]+)\b")
        If lvMatch.Success = True Then
            Clipboard.SetText(lvMatch.Groups(1).Value)
        Else
            Dim coMatch As Match = Regex.Match(TextBox1.Text, "\b(?<co>co[0-9]+)\b")
            If coMatch.Success = True Then
                Clipboard.SetText(coMatch.Groups(1).Value)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both blocks below run independently, so when the text holds both tokens the second SetText
    ''' replaces the first and the clipboard ends with the co address.
    ''' </summary>
    Private Sub URLでコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles URLでコピーToolStripMenuItem.Click
        Dim lvMatch As Match = Regex.Match(TextBox1.Text, "\b(?<lv>lv[0-9]+)\b")
        If lvMatch.Success = True Then
            Try
                Clipboard.SetText("http://live.nicovideo.jp/watch/" & lvMatch.Groups(1).Value)
            Catch
            End Try
        End If

        Dim coMatch As Match = Regex.Match(TextBox1.Text, "\b(?<co>co[0-9]+)\b")
        If coMatch.Success = True Then
            Try
                Clipboard.SetText("http://live.nicovideo.jp/watch/" & coMatch.Groups(1).Value)
            Catch
            End Try
        End If

    End Sub

    Private Sub 貼り付けToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 貼り付けToolStripMenuItem.Click
        ' Replaces the whole text with the clipboard text instead of inserting at the caret.
        TextBox1.Text = Clipboard.GetText
    End Sub

    Private Sub すべて選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles すべて選択ToolStripMenuItem.Click
        ' Len of empty text is 0, so nothing is selected then.
        TextBox1.Select(0, Len(TextBox1.Text))
    End Sub

    Private Sub 切り取りToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 切り取りToolStripMenuItem.Click
        ' Cuts the whole text, not just the selection; empty text is left alone because SetText
        ' rejects an empty string.
        If TextBox1.Text = "" Then
        Else
            Clipboard.SetText(TextBox1.Text)
            TextBox1.Text = ""
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Sends a configurestream request for the current LIVEID with token, using the shared cookies
    ''' container so the request carries its session cookies. The reply is read and discarded, and
    ''' any network or HTTP error is ignored. It is called only after getapi when nusi is True.
    ''' </summary>
    Private Sub Openlive()
        Try
            Dim itemString As String
            Dim openlivebrapass As String = "http://live.nicovideo.jp/api/configurestream/" & LIVEID & "?key=exclude&value=0&token=" & token

            Dim request1 As HttpWebRequest = HttpWebRequest.Create(openlivebrapass)
            request1.CookieContainer = cookies

            ' The Using blocks dispose the reader and the response, which frees the connection for
            ' later requests.
            Using webResponse As HttpWebResponse = request1.GetResponse()
                Using webStream As StreamReader = New System.IO.StreamReader(webResponse.GetResponseStream())
                    itemString = webStream.ReadToEnd()
                End Using
            End Using


        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Acts only when the loaded URL starts with the watch prefix (InStr returns 1 for a match at
    ''' the first character). A co ID is looked for first and converted with CotoLIVEID; otherwise
    ''' an lv ID is used as it is, so a watch page ending in lv123 sets LIVEID to "lv123".
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Dim URL As String = WebBrowser1.Document.Url.ToString
        If InStr(1, WebBrowser1.Document.Url.ToString, "http://live.nicovideo.jp/watch/", CompareMethod.Binary) = 1 Then
            Dim m As Match = Regex.Match(URL, "\b(?<co>co[0-9]+)\b")
            Dim lvMatch As Match
            If m.Success Then
                ' TextBox1 is filled first and LIVEID copied from it, so both hold the same ID.
                TextBox1.Text = CotoLIVEID(m.Groups(1).Value)
                LIVEID = TextBox1.Text
                ' getapi runs before nusi is tested, so the branch follows nusi's value after that
                ' call.
                getapi(LIVEID, cookies)
                If nusi = True Then
                    Openlive()
                    ' Either navigation leaves the watch prefix, so the next DocumentCompleted
                    ' does not repeat this setup for the same page.
                    WebBrowser1.Navigate("http://live.nicovideo.jp/console.swf?v=" & LIVEID)
                Else
                    WebBrowser1.Navigate("http://live.nicovideo.jp")
                End If

                ' The browser is hidden behind the grid, and Button12's caption switches to offer
                ' browser mode again.
                WebBrowser1.Visible = False
                DataGridView1.BringToFront()
                Button12.Text = "ブラウザモード"

                ' Form8 loads the player for LIVEID, takes Label16's text plus the watch address
                ' as its title, and is shown in front.
                Form8.AxShockwaveFlash1.LoadMovie(0, "http://live.nicovideo.jp/liveplayer.swf?v=" & LIVEID)
                Form8.Text = Label16.Text & " " & "http://live.nicovideo.jp/watch/" & LIVEID
                Form8.Show()
                Form8.Activate()

                StatusBar1.BringToFront()
                ' The grid fills down to the top of GroupBox1 when that box is visible, otherwise
                ' to the status bar, the same rule Form1_ResizeEnd uses.
                If GroupBox1.Visible = True Then
                    DataGridView1.Height = GroupBox1.Location.Y - DataGridView1.Location.Y
                Else
                    DataGridView1.Height = StatusBar1.Location.Y - DataGridView1.Location.Y
                End If

                ' Button1_Click is called with Nothing for both arguments, so it must not rely on
                ' sender or e.
                Button1_Click(Nothing, Nothing)
            Else
                ' This lv branch repeats every step of the co branch above; a change to one
                ' usually belongs in the other.
                lvMatch = Regex.Match(URL, "\b(?<lv>lv[0-9]+)\b")
                If lvMatch.Success = True Then
                    TextBox1.Text = lvMatch.Groups(1).Value
                    LIVEID = TextBox1.Text
                    getapi(LIVEID, cookies)
                    If nusi = True Then
                        Openlive()
                        WebBrowser1.Navigate("http://live.nicovideo.jp/console.swf?v=" & LIVEID)
                    Else
                        WebBrowser1.Navigate("http://live.nicovideo.jp")
                    End If

                    WebBrowser1.Visible = False
                    DataGridView1.BringToFront()
                    Button12.Text = "ブラウザモード"

                    Form8.AxShockwaveFlash1.LoadMovie(0, "http://live.nicovideo.jp/liveplayer.swf?v=" & LIVEID)
                    Form8.Text = Label16.Text & " " & "http://live.nicovideo.jp/watch/" & LIVEID
                    Form8.Show()
                    Form8.Activate()
                    StatusBar1.BringToFront()
                    If GroupBox1.Visible = True Then
                        DataGridView1.Height = GroupBox1.Location.Y - DataGridView1.Location.Y
                    Else
                        DataGridView1.Height = StatusBar1.Location.Y - DataGridView1.Location.Y
                    End If

                    Button1_Click(Nothing, Nothing)
                End If
            End If
        End If

    End Sub


    Private Sub Panel3_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseDoubleClick
        ' Double-clicking swaps the two panels: the clicked panel moves to x 517 and the other to
        ' the origin. Panel2's handler below does the mirror swap.
        Panel3.Location = New System.Drawing.Point(517, 0)
        Panel2.Location = New System.Drawing.Point(0, 0)
    End Sub

    Private Sub Panel2_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseDoubleClick
        Panel2.Location = New System.Drawing.Point(517, 0)
        Panel3.Location = New System.Drawing.Point(0, 0)
    End Sub


    ''' <summary>
    ''' Ctrl+A in a focused TextBox selects all its text and returns True, so the base class never
    ''' sees the key. Other keys, or a focus on a non-TextBox control (TryCast gives Nothing), fall
    ''' through to the base.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Control Or Keys.A
                Dim tb As TextBox = TryCast(Me.ActiveControl, TextBox)
                If tb IsNot Nothing Then
                    tb.SelectionStart = 0
                    tb.SelectionLength = tb.Text.Length
                    Return True
                End If
                Exit Select
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Swaps Panel4 and Panel5 between (495, 14) and (6, 8); Panel5's handler does the reverse.
    ''' </summary>
    Private Sub Panel4_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel4.MouseDoubleClick
        Panel4.Location = New System.Drawing.Point(495, 14)
        Panel5.Location = New System.Drawing.Point(6, 8)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint

    End Sub

    Private Sub Panel5_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel5.MouseDoubleClick
        Panel5.Location = New System.Drawing.Point(495, 14)
        Panel4.Location = New System.Drawing.Point(6, 8)
    End Sub

    ''' <summary>
    ''' When checked, column 1 wraps and rows size to all their cells so long text grows the row;
    ''' unchecked turns wrapping and row autosizing off.
    ''' </summary>
    Private Sub CheckBox16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox16.CheckedChanged
        If CheckBox16.Checked = True Then
            DataGridView1.Columns(1).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
            DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        Else
            DataGridView1.Columns(1).DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        End If

    End Sub

    ''' <summary>
    ''' Returns the browser to the site's top page and sends Button15 behind the controls that
    ''' overlap it.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        WebBrowser1.Navigate("http://live.nicovideo.jp/")
        Button15.SendToBack()


    End Sub

    ''' <summary>
    ''' Widths are the form width less 10, so an 800-pixel form gives a 790-pixel browser and grid.
    ''' Heights reach the top of GroupBox1 when it is visible, otherwise the top of the status bar.
    ''' </summary>
    Private Sub Form1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Dim w As Integer, y As Integer


        If GroupBox1.Visible = False Then
            WebBrowser1.Width = Me.Width - 10

            WebBrowser1.Height = StatusBar1.Location.Y - DataGridView1.Location.Y

            DataGridView1.Height = StatusBar1.Location.Y - DataGridView1.Location.Y
            DataGridView1.Width = Me.Width - 10
        Else

            WebBrowser1.Width = Me.Width - 10
            WebBrowser1.Height = GroupBox1.Location.Y - DataGridView1.Location.Y
            DataGridView1.Height = GroupBox1.Location.Y - DataGridView1.Location.Y


            DataGridView1.Width = Me.Width - 10
        End If

        ' The status bar coordinates go through ToString into Integers by implicit conversion, and
        ' Panel1 is placed at the status bar's top-left corner.
        w = StatusBar1.Location.X.ToString
        y = StatusBar1.Location.Y.ToString

        Panel1.Location = New System.Drawing.Point(w, y)


        ' A value below 0 means no row is on screen, so nothing is scrolled. Otherwise, unless
        ' CheckBox10 is checked, the grid scrolls to its last row so the newest entry stays in
        ' view.
        If DataGridView1.FirstDisplayedScrollingRowIndex < 0 Then
        Else
            If DataGridView1.RowCount > 0 And CheckBox10.Checked = False Then
                DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
            End If



        End If

    End Sub

    ''' <summary>
    ''' An alert titled with the queue-count title ignores clicks. Any other click opens Bropath
    ''' with smcourl through Shell, with launch failures swallowed, then clears smcourl, sm and co
    ''' and activates webb.
    ''' </summary>
    Private Sub AlertWindow1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlertWindow1.Click
        If AlertWindow1.Title = "順番待ち人数" Then Exit Sub
        Try
            Shell(Bropath & " " & smcourl, vbNormalFocus)
        Catch
        End Try

        smcourl = ""
        sm = ""
        co = ""

        webb.Activate()

    End Sub


    ''' <summary>
    ''' Runs on every keystroke, so each command fires only when the whole text equals its literal.
    ''' The browser-mode text fetches cookies first if the container is empty, then shows webb and
    ''' sets bromode; the second literal reveals column 8.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged


        If TextBox7.Text = "ブラウザモードON" Then
            If cookies.Count = 0 Then
                cookieget()

            End If

            webb.Show()

            bromode = True

        End If
        If TextBox7.Text = "asdfgh" Then
            DataGridView1.Columns(8).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Holds the thread started by Button16; each press replaces it, and an earlier thread keeps
    ''' running.
    ''' </summary>
    Dim rearltime As Threading.Thread

    ''' <summary>
    ''' Runs on a worker thread. It picks a random watch link from the new-arrivals RSS, reads its
    ''' view count, posts "/prepare" with that ID through mastercoment, waits 30 seconds, reads the
    ''' count again, and reports the difference. Any failure ends the method silently, with no
    ''' result alert.
    ''' </summary>
    Private Sub newmoiveget()
        Dim newmoivepass As String = "http://www.nicovideo.jp/newarrival?rss=2.0"
        Dim itemString As String
        Dim xmlDoc As XmlDocument
        Dim NodeSmile As XmlNode
        Dim list As XmlNodeList

        Dim url As String
        Try


            Dim request1 As HttpWebRequest = HttpWebRequest.Create(newmoivepass)


            Using webResponse As HttpWebResponse = request1.GetResponse()
                Using webStream As StreamReader = New System.IO.StreamReader(webResponse.GetResponseStream())
                    itemString = webStream.ReadToEnd()
                End Using
            End Using


            xmlDoc = New XmlDocument

            xmlDoc.LoadXml(itemString)
            ' The index runs from 1 to Count - 2, which skips the first link element (in RSS 2.0
            ' the channel's own). Draws repeat until a link starts with the watch prefix.
            list = xmlDoc.GetElementsByTagName("link")
            Do
                Dim r As New Random()

                Dim n = r.Next(1, list.Count - 1)
                url = list.Item(n).InnerText
                If InStr(1, url, "http://www.nicovideo.jp/watch", CompareMethod.Binary) = 1 Then Exit Do
            Loop

            ' Removing the prefix leaves only the trailing ID, which both the thumbnail request
            ' and the "/prepare" comment use.
            url = Replace(url, "http://www.nicovideo.jp/watch/", "")

            Dim wc As New WebClient

            Dim strm As Stream = wc.OpenRead("http://ext.nicovideo.jp/api/getthumbinfo/" & url)
            Dim sr As New StreamReader(strm, System.Text.Encoding.GetEncoding("UTF-8"))


            itemString = sr.ReadToEnd
            sr.Close()
            xmlDoc.LoadXml(itemString)
            ' The count is read only when the root element's status attribute is "ok"; otherwise
            ' bef stays "0".
            NodeSmile = xmlDoc.Item("nicovideo_thumb_response")
            Dim bef As String
            bef = "0"
            If NodeSmile.Attributes("status").Value = "ok" Then
                bef = NodeSmile.Item("thumb").Item("view_counter").InnerText
            End If

            ' The start alert is sent only after the comment is posted; tuti gives that alert a
            ' 30-second display, matching the sleep below.
            mastercoment(LIVEID, "", "/prepare " & url, cookies)
            Me.Invoke(real, {"", "リアルタイムカウントスタート"})
            Thread.Sleep(30000)

            strm = wc.OpenRead("http://ext.nicovideo.jp/api/getthumbinfo/" & url)
            sr = New StreamReader(strm, System.Text.Encoding.GetEncoding("UTF-8"))

            Dim itemString2 As String

            itemString2 = sr.ReadToEnd
            sr.Close()

            Dim aft As String = "0"
            xmlDoc.LoadXml(itemString2)
            NodeSmile = xmlDoc.Item("nicovideo_thumb_response")
            If NodeSmile.Attributes("status").Value = "ok" Then
                aft = NodeSmile.Item("thumb").Item("view_counter").InnerText
            End If

            ' With bef "1500" and aft "1542", 42 is sent as the count. If either text is not
            ' numeric, no result is reported.
            If IsNumeric(bef) And IsNumeric(aft) Then
                Me.Invoke(real, {CDbl(aft) - CDbl(bef), ""})
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The parameters are untyped, so they are compared late-bound. Each call clears the alert's
    ''' image, title and message before filling them.
    ''' </summary>
    Private Sub tuti(ByVal count, ByVal come)

        AlertWindow1.BackgroundImage = Nothing
        AlertWindow1.Message = ""
        AlertWindow1.Title = ""

        If come = "リアルタイムカウントスタート" Then
            AlertWindow1.Title = come
            AlertWindow1.Message = "30秒ほどお待ちください"
            ' The start alert shows for 30000 ms. Time is then set to 5000, leaving 5000 in place
            ' for the next alert.
            AlertWindow1.Time = 30000
            AlertWindow1.Show()
            AlertWindow1.Time = 5000
        ElseIf count < -1 Then
            AlertWindow1.Title = "リアルタイムカウンター結果"
            AlertWindow1.Message = "測定失敗しました"
            AlertWindow1.Show()
            AlertWindow1.Time = 5000
        Else
            AlertWindow1.Title = "リアルタイムカウンター結果"
            AlertWindow1.Message = "測定結果は " & count & "人くらいでしょ"
            AlertWindow1.Show()
            AlertWindow1.Time = 5000
        End If
    End Sub

    ''' <summary>
    ''' Only runs when nusi is True; otherwise an error message is shown and no thread starts. Each
    ''' click starts a new measuring thread.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click

        If nusi = False Then
            Msgboxform.Text = "エラー"
            Msgboxform.Label1.Text = "生主専用です"
            Msgboxform.Show()
            Exit Sub
        End If
        rearltime = New Threading.Thread(AddressOf newmoiveget)
        rearltime.Start()
        rearltime.IsBackground = True
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        atname = CheckBox4.Checked
    End Sub

    Private Sub DataGridView1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick
        DataGridView1.CurrentCell = Nothing

    End Sub
    ''' <summary>
    ''' Colours only the row at e.RowIndex. Column 1's text is orange-red when cell 9 is 3 or 6 and
    ''' blue when it is 7. The back colour comes from cell 10's "R,G,B" text. When cell 10 has no
    ''' comma, Mid gets a negative length and throws; the catch skips that row's back colour.
    ''' </summary>
    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        Dim suziwiht, i, i1, I2 As String
        Try
            Dim i1abs As Integer = e.RowIndex

            If DataGridView1.Rows(i1abs).Cells(9).Value = 3 Or DataGridView1.Rows(i1abs).Cells(9).Value = 6 Then
                DataGridView1.Item(1, i1abs).Style.ForeColor = ColorTranslator.FromOle(RGB(255, 66, 0))
            End If
            If DataGridView1.Rows(i1abs).Cells(9).Value = 7 Then
                DataGridView1.Item(1, i1abs).Style.ForeColor = Color.Blue
            End If
            i1 = DataGridView1.Rows(i1abs).Cells(10).Value
            ' For "10,20,30": I2 = "10" and i = "20,30"; i is cut to "20", and removing "20," from
            ' "20,30" leaves "30", giving RGB(10, 20, 30). RGB puts red in the low byte, the order
            ' FromOle reads.
            I2 = Mid(i1, 1, InStr(1, i1, ",") - 1)
            i = Mid(i1, InStr(1, i1, ",") + 1, Len(i1))
            suziwiht = i
            i = Mid(i, 1, InStr(1, i, ",") - 1)

            suziwiht = Replace(suziwiht, i & ",", "")
            DataGridView1.Rows(i1abs).DefaultCellStyle.BackColor = ColorTranslator.FromOle(RGB(I2, i, suziwiht))


        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        ' Stops playback of the media player control.
        AxWindowsMediaPlayer1.Ctlcontrols.stop()
    End Sub
    ''' <summary>
    ''' Only user scrolling changes the volume; ValueChanged below updates the label alone, so a
    ''' value set in code does not reach the player.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Label18.Text = "vol=" & TrackBar1.Value
        AxWindowsMediaPlayer1.settings.volume = TrackBar1.Value

    End Sub

    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        Label18.Text = "vol=" & TrackBar1.Value
    End Sub

    Dim columswiht As Boolean

    Private Sub DataGridView1_ColumnMinimumWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnMinimumWidthChanged

        columswiht = True
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' DoWork runs on a worker thread; Invoke runs datagridviewsort2 on the UI thread and
        ' blocks the worker until it returns.
        Me.Invoke(datagridviewsort2)

    End Sub

    ''' <summary>
    ''' Recolours every row after a sort. Column 1's text is orange-red for cell 9 values 3 or 6 and
    ''' black for all others, so the blue that RowsAdded gives to 7 becomes black here. The back
    ''' colour is parsed from cell 10 exactly as in RowsAdded.
    ''' </summary>
    Private Sub datagridviewsortrun()
        If DataGridView1.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim i1, I2, suziwiht, i As String

        For i11 As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i11).Cells(9).Value = 3 Or DataGridView1.Rows(i11).Cells(9).Value = 6 Then
                DataGridView1.Item(1, i11).Style.ForeColor = ColorTranslator.FromOle(RGB(255, 66, 0))
            Else
                DataGridView1.Item(1, i11).Style.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
            End If

            i1 = DataGridView1.Rows(i11).Cells(10).Value
            ' A user with no saved colour has no "R,G,B" here and keeps the row's colour.
            If InStr(1, i1, ",") = 0 Then Continue For
            I2 = Mid(i1, 1, InStr(1, i1, ",") - 1)
            i = Mid(i1, InStr(1, i1, ",") + 1, Len(i1))
            suziwiht = i
            i = Mid(i, 1, InStr(1, i, ",") - 1)

            suziwiht = Replace(suziwiht, i & ",", "")
            DataGridView1.Rows(i11).DefaultCellStyle.BackColor = ColorTranslator.FromOle(RGB(I2, i, suziwiht))
        Next
    End Sub


    ''' <summary>
    ''' While a pass is still running, a new sort starts no pass of its own.
    ''' </summary>
    Private Sub DataGridView1_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Sorted
        If BackgroundWorker1.IsBusy = True Then
            Exit Sub
        End If
        BackgroundWorker1.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Also handles BackgroundWorker1.DoWork, so it runs with every sort-triggered pass, moved to the
    ''' UI thread as the recolouring is. It renames the rows whose cell 6 equals givenameid, then
    ''' clears both fields so later passes do not repeat the rename.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim i As Integer
        Dim dupe As String
        ' On the worker thread this re-invokes itself on the UI thread, blocking until the rename
        ' finishes, and then returns.
        If InvokeRequired Then
            Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker2_DoWork), sender, e)
            Exit Sub
        End If

        With DataGridView1
            For i = 0 To DataGridView1.Rows.Count - 1
                dupe = .Rows(i).Cells(6).Value

                ' When givenameid is empty, any row whose cell 6 is Nothing or empty also matches,
                ' since VB string comparison treats Nothing as "".
                If dupe = givenameid Then
                    .Rows(i).Cells(2).Value = givenamename
                    .Rows(i).Cells(5).Value = givenamename
                End If
            Next
        End With
        givenamename = ""
        givenameid = ""


    End Sub

    ''' <summary>
    ''' Gives rows whose cell 6 equals givenameid the colour in givecolor2, and stores givecolorrgb
    ''' in cell 10 so later recolour passes rebuild the same colour. It then clears all three fields
    ''' so the change is not applied again.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        Dim i As Integer
        Dim dupe As String

        With DataGridView1
            For i = 0 To DataGridView1.Rows.Count - 1
                dupe = .Rows(i).Cells(6).Value

                If dupe = givenameid Then
                    .Rows(i).Cells(10).Value = givecolorrgb
                    .Rows(i).DefaultCellStyle.BackColor = givecolor2

                End If

            Next
        End With
        givenameid = ""
        givecolorrgb = ""
        givecolor2 = Nothing
    End Sub


End Class
