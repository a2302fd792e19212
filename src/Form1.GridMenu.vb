' Context-menu actions for the comment grid on the main form, plus two parsers that read an
' incoming comment. anke shows or hides the poll-answer menu and its four choice items, and
' dougahanbetu stores a video id in the shared field sm, which the two play handlers later send
' through mastercoment. The other handlers act on one grid row: cell 1 is the comment, cell 2 the
' shown name, cell 3 the play status, cell 5 the stored name and cell 6 the user id. They keep the
' grid, the table tbl and the kote store in step through KOTEINSERT, colorinsert and cmd. Name and
' color changes are handed on by setting shared fields before calling a BackgroundWorker DoWork
' handler directly.
Imports System.Data.SQLite
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.IO
Imports System.Net


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

    ''' <summary>
    ''' Any comment that does not begin with "/vote start" hides the poll-answer menu, so only a
    ''' poll command keeps it visible. A poll command first hides all four choice items, then shows
    ''' as many as the parsed options, up to four.
    ''' </summary>
    Private Sub anke(ByVal come As Object)
        ' InStr returns 1 only when the text begins with the command, so "/vote start" appearing
        ' later in a comment does not start a poll.
        If InStr(1, come, "/vote start") = 1 Then
            アンケートに答えるToolStripMenuItem.Visible = True
            ' Choices left from an earlier poll are hidden; this poll shows its own.
            AToolStripMenuItem.Visible = False
            BToolStripMenuItem.Visible = False
            CToolStripMenuItem.Visible = False
            DToolStripMenuItem.Visible = False
            Dim caaa As String = Replace(come, "/vote start ", "")
            ' The quoted form is used only when the text right after the command opens with a
            ' quote. Otherwise the text is split on spaces.
            If InStr(1, caaa, """") = 1 Then
                Dim co(5) As String
                Dim v As Integer
                ' Each quoted string fills the next slot, with co(0) as the question and co(1)
                ' onward as the options. For example, /vote start "Q" "A" "B" gives co(0)="Q",
                ' co(1)="A" and co(2)="B". Quoted strings past the sixth are left out.
                For Each m As Match In Regex.Matches(caaa, """(.+?)""")
                    If v > 5 Then Exit For
                    ' The lazy group can take in a quote when two quotes sit side by side, as in
                    ' ""a", so any quote left inside the group is removed.
                    co(v) = Replace(m.Groups(1).Value, """", "")
                    v = v + 1
                Next m
                ' Unfilled slots of co are Nothing, and VB treats Nothing = "" as True, so co(3) =
                ' "" means only the question and two options were quoted. One option shows no
                ' choices, as in the unquoted form.
                If co(2) = "" Then
                ElseIf co(3) = "" Then
                    AToolStripMenuItem.Visible = True
                    BToolStripMenuItem.Visible = True
                    AToolStripMenuItem.Text = "1:" + Left2(co(1), 8)
                    BToolStripMenuItem.Text = "2:" + Left2(co(2), 8)
                ElseIf co(4) = "" Then
                    AToolStripMenuItem.Visible = True
                    BToolStripMenuItem.Visible = True
                    CToolStripMenuItem.Visible = True
                    AToolStripMenuItem.Text = "1:" + Left2(co(1), 8)
                    BToolStripMenuItem.Text = "2:" + Left2(co(2), 8)
                    CToolStripMenuItem.Text = "3:" + Left2(co(3), 8)
                ElseIf co(4) <> "" Then
                    AToolStripMenuItem.Visible = True
                    BToolStripMenuItem.Visible = True
                    CToolStripMenuItem.Visible = True
                    DToolStripMenuItem.Visible = True
                    AToolStripMenuItem.Text = "1:" + Left2(co(1), 8)
                    BToolStripMenuItem.Text = "2:" + Left2(co(2), 8)
                    CToolStripMenuItem.Text = "3:" + Left2(co(3), 8)
                    DToolStripMenuItem.Text = "4:" + Left2(co(4), 8)
                End If
            Else
                ' Every quote is removed and the text is split on single spaces, with str(0) as
                ' the question. For example, "Q A B C" gives four parts and three choices. Two
                ' spaces in a row add an empty part that still counts.
                caaa = Replace(caaa, """", "")
                Dim str As String() = caaa.Split(New Char() {" "c})
                ' Two parts (question and one option), one part, or more than five parts leave all
                ' choices hidden.
                Select Case str.Count
                    Case 2
                    Case 3
                        AToolStripMenuItem.Visible = True
                        BToolStripMenuItem.Visible = True
                        AToolStripMenuItem.Text = "1:" + Left2(str(1), 8)
                        BToolStripMenuItem.Text = "2:" + Left2(str(2), 8)
                    Case 4
                        AToolStripMenuItem.Visible = True
                        BToolStripMenuItem.Visible = True
                        CToolStripMenuItem.Visible = True
                        AToolStripMenuItem.Text = "1:" + Left2(str(1), 8)
                        BToolStripMenuItem.Text = "2:" + Left2(str(2), 8)
                        CToolStripMenuItem.Text = "3:" + Left2(str(3), 8)
                    Case 5
                        AToolStripMenuItem.Visible = True
                        BToolStripMenuItem.Visible = True
                        CToolStripMenuItem.Visible = True
                        DToolStripMenuItem.Visible = True
                        AToolStripMenuItem.Text = "1:" + Left2(str(1), 8)
                        BToolStripMenuItem.Text = "2:" + Left2(str(2), 8)
                        CToolStripMenuItem.Text = "3:" + Left2(str(3), 8)
                        DToolStripMenuItem.Text = "4:" + Left2(str(4), 8)
                End Select
            End If
        Else
            アンケートに答えるToolStripMenuItem.Visible = False
        End If
    End Sub

    '動画判断------------------------------------------------------------------------
    Private Sub dougahanbetu(ByVal come As Object)
        ' sm is cleared first, so a comment with no id leaves it empty instead of keeping the last
        ' one. Later patterns overwrite earlier ones: "sm1 so2" ends with sm = "so2".
        sm = ""
        ' \b must follow the digits, so "sm123abc" gives no match. There is no boundary before the
        ' prefix, so "xsm12" still yields "sm12". The named group is the only group, so Groups(1)
        ' is that group.
        Dim s1 As Match = Regex.Match(come, "(?<sm>sm[0-9]+)\b")
        If s1.Success Then
            sm = s1.Groups(1).Value
        End If

        Dim s2 As Match = Regex.Match(come, "(?<nm>nm[0-9]+)\b")
        If s2.Success Then
            sm = s2.Groups(1).Value
        End If

        Dim s3 As Match = Regex.Match(come, "(?<ze>ze[0-9]+)\b")
        If s3.Success Then
            sm = s3.Groups(1).Value
        End If

        Dim s4 As Match = Regex.Match(come, "(?<so>so[0-9]+)\b")
        If s4.Success Then
            sm = s4.Groups(1).Value
        End If

    End Sub

    'コテをつけるーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーー
    Private Sub 色をつけるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 色をつけるToolStripMenuItem.Click
        Dim index As Integer
        ' When several rows are selected, the index of the last row in SelectedRows is kept. With
        ' nothing selected, index stays 0 and the first row is used. Every handler below finds its
        ' row this way.
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next
        ' Color is a structure, so comparing it with Nothing tests for the default empty color. An
        ' empty color becomes White so the dialog starts from a real color and the R,G,B string
        ' has values.
        If DataGridView1.Rows(index).DefaultCellStyle.BackColor = Nothing Then
            DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.White
        End If
        Dim cd As New ColorDialog
        cd.Reset()

        ' The starting color is kept so that Cancel can put it back.
        Dim setColor As Color = DataGridView1.Rows(index).DefaultCellStyle.BackColor

        cd.Color = setColor
        cd.FullOpen = True
        Dim newColor As Color
        Dim colorstring As String

        If cd.ShowDialog() = DialogResult.OK Then
            newColor = cd.Color

            DataGridView1.Rows(index).DefaultCellStyle.BackColor = newColor
            Dim vv As String = DataGridView1.Rows(index).Cells(6).Value
            ' The color is saved as decimal R,G,B joined by commas. For example,
            ' Color.FromArgb(255, 128, 0) becomes "255,128,0", the same format givecolor writes
            ' into cell 10.
            colorstring = newColor.R.ToString & "," & newColor.G.ToString & "," & newColor.B.ToString
            colorinsert(vv, DataGridView1.Rows(index).Cells(5).Value, colorstring)

            ' These shared fields are set before BackgroundWorker3_DoWork runs. Because it is
            ' called directly, not through RunWorkerAsync, it runs on the UI thread before this
            ' handler returns.
            givenameid = vv
            givecolor2 = newColor
            givecolorrgb = colorstring
            DataGridView1.CurrentCell = Nothing
            BackgroundWorker3_DoWork(Nothing, Nothing)
        Else
            ' After Cancel the row keeps setColor, which is White if the row had no color before.
            DataGridView1.Rows(index).DefaultCellStyle.BackColor = setColor
        End If
        DataGridView1.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Colors every grid row whose cell 6 equals id and writes the R,G,B string into cell 10, so
    ''' all comments by one user share the color.
    ''' </summary>
    Private Sub givecolor(ByVal id As Object, ByVal color As Object, ByVal colorrgb As Object)
        Dim GridView As DataGridView = DataGridView1
        Dim rowIndex As Integer
        Dim star As String
        For rowIndex = 0 To DataGridView1.Rows.Count - 1
            star = GridView.Rows(rowIndex).Cells(6).Value
            ' star is a String and id an Object, so this is a late-bound comparison. A row with an
            ' empty id cell compares as "".
            If star = id Then
                GridView.Rows(rowIndex).Cells(10).Value = colorrgb
                GridView.Rows(rowIndex).DefaultCellStyle.BackColor = color
            End If
        Next
        GridView = Nothing
    End Sub

    'コメントをコピー-----------------------------------------------------------------
    Private Sub コメントをコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コメントをコピーToolStripMenuItem.Click
        Dim index As Integer
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next

        Try
            ' Cell 1 holds the comment text. Any failure, including an empty cell that SetText
            ' rejects, shows the error form instead of throwing.
            Clipboard.SetText(DataGridView1.Rows(index).Cells(1).Value)
        Catch
            Msgboxform.Label1.Text = "コピーに失敗しました"
            Msgboxform.Text = "エラー"
            Msgboxform.Show()
        End Try
        DataGridView1.CurrentCell = Nothing
    End Sub

    'IDをコピーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーー
    Private Sub IDをコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IDをコピーToolStripMenuItem.Click
        Dim index As Integer
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next
        Try
            ' Cell 6 holds the user id.
            Clipboard.SetText(DataGridView1.Rows(index).Cells(6).Value)
        Catch
            Msgboxform.Label1.Text = "コピーに失敗しました"
            Msgboxform.Text = "エラー"
            Msgboxform.Show()
        End Try
        DataGridView1.CurrentCell = Nothing
    End Sub


    'IDから名前を取得----------------------------------------------------------------
    Private Sub IDから名前を取得ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IDから名前を取得ToolStripMenuItem.Click
        Dim index As Integer
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next
        Dim t As DataGridView = DataGridView1
        ' Name is not declared locally, so the fetched name is held in the form's Name property.
        Name = getuser(t.Rows(index).Cells(6).Value)
        ' getuser returns "" on any failure, so the row is left unchanged.
        If Name = "" Then
            Exit Sub
        End If
        DataGridView1.Rows(index).Cells(2).Value = Name
        If DataGridView1.Rows(index).DefaultCellStyle.BackColor = Nothing Then
            DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.White
        End If
        Dim rowColor = t.Rows(index).DefaultCellStyle.BackColor
        Dim colorstring As String = rowColor.R.ToString & "," & rowColor.G.ToString & "," & rowColor.B.ToString

        ' givenameid and givenamename are set before BackgroundWorker2_DoWork is called directly
        ' on this thread.
        givenameid = t.Rows(index).Cells(6).Value
        givenamename = Name
        BackgroundWorker2_DoWork(Nothing, Nothing)
        ' The name is stored together with the row's current color string, so a later load keeps
        ' both.
        KOTEINSERT(t.Rows(index).Cells(6).Value, Name, colorstring)
        t = Nothing
    End Sub

    ''' <summary>
    ''' Reads the display name from the user's friend page by taking the page title up to the
    ''' "さんのユーザーページ" suffix. It returns "" when the page asks for a login or when any step throws.
    ''' </summary>
    Private Function getuser(ByVal userid As Object)
        Dim url As String = "http://www.nicovideo.jp/user/" & userid & "/friend"
        Dim req As System.Net.HttpWebRequest = System.Net.WebRequest.Create(url)
        ' The shared cookie container is sent, so the page is fetched as the logged-in session.
        req.CookieContainer = cookies
        Try
            Dim html As String
            Using res As System.Net.HttpWebResponse = req.GetResponse()
                Using sr As System.IO.StreamReader = New System.IO.StreamReader(res.GetResponseStream())
                    html = sr.ReadToEnd
                End Using
            End Using
            ' The error form is shown only for the login-page case. Network or parse failures fall
            ' to the Catch and return "" with no message.
            If InStr(1, html, "ログインフォーム") > 1 Then
                getuser = ""
                Msgboxform.Text = "エラー"
                Msgboxform.Label1.Text = "名前の取得に失敗しました"
                Msgboxform.Show()
                Exit Function
            End If
            ' For a title "abc さんのユーザーページ", the first Mid takes everything after "<title>" and the
            ' second keeps "abc " (the space before the suffix stays). If the suffix is missing,
            ' InStr gives 0, Mid receives length -1 and throws, so the Catch returns "".
            Dim t1 As String = Mid(html, InStr(1, html, "<title>") + Len("<title>"), Len(html))
            t1 = Mid(t1, 1, InStr(1, t1, "さんのユーザーページ") - 1)
            getuser = t1
        Catch ex As Exception
            getuser = ""
        End Try
    End Function

    ''' <summary>
    ''' Sets column 2 (shown name) and column 5 (stored name) on every tbl row whose column 6
    ''' matches id. deleteuser undoes this.
    ''' </summary>
    Public Sub giveaname(ByVal id As Object, ByVal name As Object)
        Dim t As DataTable = tbl
        For rowIndex As Integer = 0 To tbl.Rows.Count - 1
            Dim userid2 As String = t.Rows(rowIndex).Item(6)
            If userid2 = id Then
                t.Rows(rowIndex).Item(2) = name
                t.Rows(rowIndex).Item(5) = name
            End If
        Next
        t = Nothing
    End Sub

    Private Sub 名前をつけるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 名前をつけるToolStripMenuItem.Click
        Dim index As Integer
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next
        ' The text after the first full-width ＠ in the comment becomes the default name. For
        ' example, "hello＠abc" proposes "abc".
        If InStr(1, DataGridView1.Rows(index).Cells(1).Value, "＠") > 0 Then
            Form2.TextBox1.Text = Mid(DataGridView1.Rows(index).Cells(1).Value, InStr(1, DataGridView1.Rows(index).Cells(1).Value, "＠") + 1, Len(DataGridView1.Rows(index).Cells(1).Value))
        End If
        ' The half-width @ is checked second, so when a comment has both kinds, the text after @
        ' wins.
        If InStr(1, DataGridView1.Rows(index).Cells(1).Value, "@") > 0 Then
            Form2.TextBox1.Text = Mid(DataGridView1.Rows(index).Cells(1).Value, InStr(1, DataGridView1.Rows(index).Cells(1).Value, "@") + 1, Len(DataGridView1.Rows(index).Cells(1).Value))
        End If
        Form2.TextBox1.TabIndex = 0
        Form2.TextBox1.Focus()
        ' The dialog is modal, so the text is read only after the user closes it.
        Form2.ShowDialog()

        Dim yomu As String = Form2.TextBox1.Text
        ' The shared Form2 text box is cleared so the next use starts empty.
        Form2.TextBox1.Text = ""

        If yomu = "" Then
            Exit Sub
        ElseIf yomu = "/delete/" Then
            cmd.CommandText = "DELETE FROM kote WHERE id = @id"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", DataGridView1.Rows(index).Cells(6).Value)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            deleteuser(DataGridView1.Rows(index).Cells(6).Value)
        Else
            DataGridView1.Rows(index).Cells(2).Value = yomu
            If DataGridView1.Rows(index).DefaultCellStyle.BackColor = Nothing Then
                DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.White
            End If
            Dim rowColor = DataGridView1.Rows(index).DefaultCellStyle.BackColor
            Dim colorstring As String = rowColor.R.ToString & "," & rowColor.G.ToString & "," & rowColor.B.ToString
            ' tbl is updated for every row of this user. The grid cell above is set directly for
            ' the selected row only.
            giveaname(DataGridView1.Rows(index).Cells(6).Value.ToString, yomu)
            KOTEINSERT(DataGridView1.Rows(index).Cells(6).Value, yomu, colorstring)
        End If
    End Sub

    ''' <summary>
    ''' For each tbl row of the user, the stored name in column 5 is cleared and the shown name in
    ''' column 2 falls back to the id. For example, id "123" shows "123" again.
    ''' </summary>
    Private Sub deleteuser(ByVal id As Object)
        Dim t As DataTable = tbl
        For rowIndex As Integer = 0 To tbl.Rows.Count - 1
            Dim userid2 = t.Rows(rowIndex).Item(6)
            If userid2 = id Then
                t.Rows(rowIndex).Item(5) = ""
                t.Rows(rowIndex).Item(2) = t.Rows(rowIndex).Item(6)
            End If
        Next
    End Sub
    'NGーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーー
    Private Sub このユーザの放送内コメントToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles このユーザの放送内コメントToolStripMenuItem.Click
        Dim index As Integer
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next
        ' All rows in tbl with this id are gathered, not just those shown in the grid.
        Dim moto As String = DataGridView1.Rows(index).Cells(6).Value
        Dim dtb As New DataTable()

        ' The No column is read-only. Values given to Rows.Add when a row is created are still
        ' accepted; only later edits are refused.
        Dim idCol As New DataColumn()
        idCol.DataType = System.Type.GetType("System.Int32")
        idCol.ColumnName = "No"
        idCol.AutoIncrement = False
        idCol.Caption = "No"
        idCol.ReadOnly = True
        idCol.Unique = False
        dtb.Columns.Add(idCol)
        dtb.Columns.Add("Message")
        For ii As Integer = 0 To tbl.Rows.Count - 1
            If tbl.Rows(ii).Item(6) = moto Then
                dtb.Rows.Add(tbl.Rows(ii).Item(0), tbl.Rows(ii).Item(1))
            End If
        Next
        Dim url As String = "http://www.nicovideo.jp/user/" & moto & "/friend"
        Dim req As System.Net.HttpWebRequest = System.Net.WebRequest.Create(url)
        req.CookieContainer = cookies
        ' The icon URL runs from the icon prefix to the next quote. If the prefix is missing,
        ' InStr gives 0 and Mid throws, and the empty Catch leaves the picture box as it was while
        ' the rest of the window still fills.
        Try
            Using res As System.Net.HttpWebResponse = req.GetResponse()
                Using sr As System.IO.StreamReader = New System.IO.StreamReader(res.GetResponseStream())
                    Dim html As String = sr.ReadToEnd
                    Dim t1 As String = Mid(html, InStr(1, html, "http://usericon.nimg.jp/usericon/"), Len(html))
                    t1 = Mid(t1, 1, InStr(1, t1, """") - 1)
                    NowcastUser.PictureBox1.Load(t1)
                End Using
            End Using
        Catch ex As Exception

        End Try

        NowcastUser.Label3.Text = moto
        ' coteselect is given the id, and its result is shown as the user's stored name.
        NowcastUser.Label4.Text = coteselect(moto)
        NowcastUser.Label6.Text = dtb.Rows.Count
        NowcastUser.DataGridView1.AutoGenerateColumns = True
        NowcastUser.DataGridView1.DataSource = dtb
        NowcastUser.Show()

    End Sub


    Private Sub NGユーザーと追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NGユーザーと追加ToolStripMenuItem.Click
        Dim index As Integer
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next
        Dim moto As String = DataGridView1.Rows(index).Cells(6).Value
        Dim result As DialogResult = MessageBox.Show(moto + "をＮＧユーザーに追加しますか？", _
                                             "ＮＧユーザー追加", _
                                             MessageBoxButtons.YesNo, _
                                             MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            ' The live id and the user id go in the query string, so the user is added by id to
            ' the NG list of the current broadcast.
            Dim url As String = String.Format("http://watch.live.nicovideo.jp/api/configurengword?video={0}&mode=add&source={1}&type=id&use_case_unify=false", LIVEID, moto)
            Dim req As System.Net.HttpWebRequest = System.Net.WebRequest.Create(url)
            req.CookieContainer = cookies
            Try
                Using res As System.Net.HttpWebResponse = req.GetResponse()
                    Using sr As System.IO.StreamReader = New System.IO.StreamReader(res.GetResponseStream())
                        Dim html As String = sr.ReadToEnd
                        Dim xmlDoc As New XmlDocument()
                        ' With no resolver, the parser does not fetch external DTDs or entities
                        ' named in the response.
                        xmlDoc.XmlResolver = Nothing
                        xmlDoc.LoadXml(html)
                        Dim track As XmlNode = xmlDoc("response_ngword")
                        ' The status bar changes only when the root element's status attribute is
                        ' "ok". Web and XML parse errors are swallowed, so a failed request shows
                        ' nothing.
                        If track.Attributes("status").Value = "ok" Then
                            StatusBar1.Text = "NGに追加しました"
                        End If
                    End Using
                End Using
            Catch ex As Net.WebException
            Catch ex As System.Xml.XmlException
            End Try
        End If

    End Sub

    Private Sub メインToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メインToolStripMenuItem.Click
        ' sm is the id dougahanbetu last stored; it is not read from the selected row. The row is
        ' marked as played after the send, whatever mastercoment did.
        mastercoment(LIVEID, "", sm, cookies)
        Dim index As Integer
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next
        DataGridView1.Rows(index).Cells(3).Value = "再生済"
    End Sub

    Private Sub メイン音のみToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メイン音のみToolStripMenuItem.Click
        ' The same id is sent behind the "/playsound " command. If sm is empty, only the command
        ' text is sent.
        mastercoment(LIVEID, "", "/playsound " + sm, cookies)
        Dim index As Integer
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            index = item.Index
        Next
        DataGridView1.Rows(index).Cells(3).Value = "再生済"
    End Sub


End Class
