Imports System.Windows.Forms

''' <summary>Connecting, the grid's menu, TextBox1's menu, names, the log, reading aloud.</summary>
Public Class ViewerTests
    <Fact>
    Public Sub ConnectShowsTheBroadcastWithSavedNamesAndColoursUntilItEnds()
        Using services As New Services(), app As New App()
            ' Queued before connecting, this comment arrives as a past one. The kote row inserted
            ' below gives user 2001 the name たろう and the colour "255,0,0", which must show in
            ' column 2 and as the row's background.
            services.Broadcast.Command("/id 2001 過去のコメント")
            App.Query("test.db", "INSERT INTO kote (id,kote,color) VALUES ('2001','たろう','255,0,0')")
            ' Connecting with the community number co1001 leads to the broadcast: its title shows,
            ' and TextBox1 is rewritten to lv1000001.
            app.Connect("co1001")
            Assert.Equal("放送名：テスト放送", app.Ui(Function() app.Form.Label16.Text))
            Assert.Equal("コミュ名：テストコミュ", app.Ui(Function() app.Form.Label17.Text))
            Assert.Equal("lv1000001", app.Ui(Function() app.Form.TextBox1.Text))
            Dim past As Integer = app.RowOf("過去のコメント")
            Assert.Equal("たろう", app.Cell(past, 2))
            Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), app.Ui(Function() app.Form.DataGridView1.Rows(past).DefaultCellStyle.BackColor.ToArgb()))
            services.Broadcast.Command("/id 2002 今のコメント")
            Assert.Equal("2002", app.Cell(app.RowOf("今のコメント"), 6))
            ' And, not AndAlso, evaluates both Contains calls. The status bar must show both
            ' counts at once: 1 visitor and 2 active users.
            app.WaitFor(Function() app.Form.StatusBar1.Text.Contains("来場者数1人") And app.Form.StatusBar1.Text.Contains("アクティブ人数2人"))

            ' A second connect replaces the first: the grid starts again.
            app.Connect("lv1000001")
            ' The grid is cleared and refilled with the broadcast's two comments, so it ends with
            ' exactly 2 rows.
            app.WaitFor(Function() app.Form.DataGridView1.RowCount = 2)

            ' "end" ends the broadcast. Timer1 turning off is how the test sees that the program
            ' stopped following it.
            services.Broadcast.Command("end")
            app.WaitFor(Function() app.Form.Timer1.Enabled = False)
        End Using
    End Sub

    <Fact>
    Public Sub TheGridFollowsNewCommentsUntilTheUserScrollsUp()
        Using services As New Services(), app As New App()
            app.Connect("lv1000001")
            Dim grid As DataGridView = app.Form.DataGridView1
            ' top calls grid.Update so pending layout is applied before GetFirstRow reads the
            ' first displayed row. It touches the control, so it always runs through Ui.
            Dim top = Function()
                          grid.Update()
                          Return grid.Rows.GetFirstRow(DataGridViewElementStates.Displayed)
                      End Function
            For i As Integer = 1 To 20
                ' Each comment is awaited before the next is sent, so the rows arrive one at a
                ' time, as in a live broadcast.
                services.Broadcast.Command("コメント" & i)
                app.RowOf("コメント" & i)
            Next
            app.Ui(top)
            ' After 20 comments, the second-to-last row being displayed shows the grid has
            ' followed the new rows down.
            Assert.True(app.Ui(Function() grid.Rows(grid.RowCount - 2).Displayed))

            For i As Integer = 1 To 3
                ' Three wheel steps with a positive delta of 120 go through OnMouseWheel, like a
                ' user scrolling up.
                app.Ui(Sub() App.Raise(grid, "MouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120)))
            Next
            Dim scrolled As Integer = app.Ui(top)
            services.Broadcast.Command("上を読んでいる間")
            app.RowOf("上を読んでいる間")
            ' While the user has scrolled up, a new comment must not move the first displayed row.
            Assert.Equal(scrolled, app.Ui(top))
        End Using
    End Sub

    <Fact>
    Public Sub PastCommentsFollowTheCheckBoxAndTheirCount()
        Using services As New Services(), app As New App()
            For i As Integer = 1 To 5
                services.Broadcast.Command("/id 2001 past" & i)
            Next
            ' Two past comments are allowed. Of past1 to past5 only past4 and past5 are kept, with
            ' past4 at row 0.
            app.Ui(Sub() app.Form.NumericUpDown1.Value = 2)
            app.Connect("lv1000001")
            app.RowOf("past5")
            Assert.Equal(2, app.Rows())
            Assert.Equal("past4", app.Cell(0, 1))
            ' With CheckBox2 unchecked, reconnecting is expected to leave a single row, past5.
            app.Ui(Sub() app.Form.CheckBox2.Checked = False)
            app.Connect("lv1000001")
            app.RowOf("past5")
            Assert.Equal(1, app.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub TheGridMenuColoursCopiesAndNamesAUser()
        Using services As New Services(), app As New App()
            app.Connect("lv1000001")
            services.Broadcast.Command("/id 2001 よろしく")
            services.Broadcast.Command("/id 2001 もう一度")
            Dim row As Integer = app.RowOf("もう一度")

            ' A double-click gives the user a random colour on every row and in the kote table.
            app.Ui(Sub()
                       app.Form.DataGridView1.ClearSelection()
                       app.Form.DataGridView1.Rows(row).Selected = True
                       ' The double-click is raised on column 1 of the selected row, as a
                       ' left-button click with a count of 2. The colour must reach kote and
                       ' column 10 of every row from 2001, including the earlier よろしく.
                       App.Raise(app.Form.DataGridView1, "CellMouseDoubleClick", New DataGridViewCellMouseEventArgs(1, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)))
                   End Sub)
            Dim colour As String = App.Query("test.db", "SELECT color FROM kote WHERE id='2001'")
            ' The colour is stored as three comma-separated numbers, the same form as "255,0,0" in
            ' the connect test.
            Assert.Matches("^\d+,\d+,\d+$", colour)
            Assert.Equal(colour, app.Cell(app.RowOf("よろしく"), 10))

            app.OpenMenu(row)
            app.Ui(Sub() app.Form.コメントをコピーToolStripMenuItem.PerformClick())
            ' The clipboard is read inside Ui because clipboard access needs an STA thread, and
            ' the program's thread is STA.
            Assert.Equal("もう一度", app.Ui(Function() Clipboard.GetText()))
            app.OpenMenu(row)
            app.Ui(Sub() app.Form.IDをコピーToolStripMenuItem.PerformClick())
            Assert.Equal("2001", app.Ui(Function() Clipboard.GetText()))

            app.OpenMenu(row)
            ' For a numeric id, this item is expected to fetch 視聴者2001 into both column 2 and the
            ' kote table.
            Assert.True(app.Ui(Function() app.Form.IDから名前を取得ToolStripMenuItem.Visible))
            app.Ui(Sub() app.Form.IDから名前を取得ToolStripMenuItem.PerformClick())
            Assert.Equal("視聴者2001", app.Cell(row, 2))
            Assert.Equal("視聴者2001", App.Query("test.db", "SELECT kote FROM kote WHERE id='2001'"))

            ' 名前をつける: Form2 names every comment of the user; "/delete/" takes the name away.
            app.OpenMenu(row)
            ' 名前をつける shows Form2 modally. Later keeps the test's thread free to fill it in through
            ' Window.
            app.Later(Sub() app.Form.名前をつけるToolStripMenuItem.PerformClick())
            Dim dialog As WindowsApplication1.Form2 = app.Window(Of WindowsApplication1.Form2)()
            app.Ui(Sub()
                       dialog.TextBox1.Text = "はなこ"
                       dialog.Button1.PerformClick()
                   End Sub)
            ' Row 0 is よろしく, also from 2001. The name must therefore reach every comment of the
            ' user, not only the selected one.
            app.WaitFor(Function() CStr(app.Form.DataGridView1.Rows(0).Cells(2).Value) = "はなこ")
            Assert.Equal("はなこ", App.Query("test.db", "SELECT kote FROM kote WHERE id='2001'"))
            app.OpenMenu(row)
            app.Later(Sub() app.Form.名前をつけるToolStripMenuItem.PerformClick())
            dialog = app.Window(Of WindowsApplication1.Form2)()
            ' Button3 removes the name. Column 2 falls back to the id, and Query returns Nothing
            ' because the kote row no longer has a name.
            app.Ui(Sub() dialog.Button3.PerformClick())
            app.WaitFor(Function() CStr(app.Form.DataGridView1.Rows(0).Cells(2).Value) = "2001")
            Assert.Null(App.Query("test.db", "SELECT kote FROM kote WHERE id='2001'"))
        End Using
    End Sub

    <Fact>
    Public Sub TheGridMenuShowsThisUsersCommentsAndAddsToTheMylist()
        Using services As New Services(), app As New App()
            app.Connect("lv1000001")
            services.Broadcast.Command("/id 2001 一つ目")
            services.Broadcast.Command("/id 2002 他の人")
            services.Broadcast.Command("/id 2001 /play sm9")
            Dim row As Integer = app.RowOf("/play sm9")
            app.OpenMenu(row)
            app.Ui(Sub() app.Form.このユーザの放送内コメントToolStripMenuItem.PerformClick())
            Dim user As WindowsApplication1.NowcastUser = app.Window(Of WindowsApplication1.NowcastUser)()
            ' Label6 counts user 2001's comments. 一つ目 and /play sm9 make 2, while 他の人 from 2002 is
            ' not counted.
            Assert.Equal("2", app.Ui(Function() user.Label6.Text))
            Assert.Equal("2001", app.Ui(Function() user.Label3.Text))

            app.OpenMenu(row)
            Assert.True(app.Ui(Function() app.Form.とりあえずマイリストToolStripMenuItem.Visible))
            ' Two message boxes follow each other: a confirmation answered Yes, then one with an
            ' empty caption answered OK. Answer matches boxes by their caption.
            app.Later(Sub() app.Form.とりあえずマイリストToolStripMenuItem.PerformClick())
            app.Answer("とりあえずマイリスト登録確認", DialogResult.Yes)
            app.Answer("", DialogResult.OK)
            Assert.Single(services.Broadcast.mylist)

            ' With the first mylist host unreachable, the second one adds the video.
            Net.WebRequest.DefaultWebProxy = New FirstMylistHostDown(services.Broadcast.HttpPort)
            ' The proxy set just above stays in force for the rest of this test. Services sets the
            ' default proxy again when the next test starts.
            services.Broadcast.Command("/id 2001 /play sm10")
            app.OpenMenu(app.RowOf("/play sm10"))
            app.Later(Sub() app.Form.とりあえずマイリストToolStripMenuItem.PerformClick())
            app.Answer("とりあえずマイリスト登録確認", DialogResult.Yes)
            app.Answer("", DialogResult.OK)
            Assert.Equal(2, services.Broadcast.mylist.Count)
        End Using
    End Sub

    ''' <summary>Sends the requests for nine.nicovideo.jp to a closed port, the rest to the service.</summary>
    Private Class FirstMylistHostDown
        Implements Net.IWebProxy
        ''' <summary>
        ''' The service's HTTP port, to which every other host is sent.
        ''' </summary>
        Private ReadOnly port As Integer
        Public Sub New(port As Integer)
            Me.port = port
        End Sub
        Public Property Credentials As Net.ICredentials Implements Net.IWebProxy.Credentials
        Public Function GetProxy(destination As Uri) As Uri Implements Net.IWebProxy.GetProxy
            ' Port 1 on the loopback address stands for the unreachable host. Any other
            ' destination goes through the service.
            Return New Uri("http://127.0.0.1:" & If(destination.Host = "nine.nicovideo.jp", 1, port))
        End Function
        ''' <summary>
        ''' Returning False means no request skips the proxy, so every request passes through
        ''' GetProxy.
        ''' </summary>
        Public Function IsBypassed(host As Uri) As Boolean Implements Net.IWebProxy.IsBypassed
            Return False
        End Function
    End Class

    <Fact>
    Public Sub TheServicesTimesAreReadInTheUsersCulture()
        ' DefaultThreadCurrentCulture applies to threads with no culture of their own, including
        ' the program thread that App starts. The Finally block clears it so later tests get the
        ' system culture again.
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Using services As New Services(), app As New App()
                app.Connect("lv1000001")
                ' A remaining time beginning "0:2" shows that the service's end time was read
                ' correctly under en-US formatting.
                app.WaitFor(Function() app.Form.Label4.Text.StartsWith("残り時間:0:2"))
            End Using
        Finally
            Globalization.CultureInfo.DefaultThreadCurrentCulture = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub TheTextBoxMenuPastesConnectsAndCopies()
        Using services As New Services(), app As New App()
            ' A right click reaches the box as the window system's WM_CONTEXTMENU; Mono's own menu would not return.
            app.Later(Sub() GetType(TextBox).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app.Form.TextBox1, New Object() {Message.Create(app.Form.TextBox1.Handle, &H7B, app.Form.TextBox1.Handle, IntPtr.Zero)}))
            ' The message is sent with Later so the test's thread is not held while WndProc
            ' handles it. The test only checks that ContextMenuStrip2 opens, then closes it.
            app.WaitFor(Function() app.Form.ContextMenuStrip2.Visible)
            app.Ui(Sub() app.Form.ContextMenuStrip2.Close())
            app.Ui(Sub()
                       ' The clipboard holds a community link among other words. 貼り付けて接続 is
                       ' expected to pick out the number and connect.
                       Clipboard.SetText("見てね http://live.nicovideo.jp/watch/co1001")
                       app.Form.貼り付けて接続ToolStripMenuItem.PerformClick()
                   End Sub)
            app.WaitFor(Function() app.Form.Label16.Text = "放送名：テスト放送")
            app.Ui(Sub() app.Form.URLでコピーToolStripMenuItem.PerformClick())
            ' The copied URL is built from lv1000001, the number TextBox1 holds after connecting.
            Assert.Equal("http://live.nicovideo.jp/watch/lv1000001", app.Ui(Function() Clipboard.GetText()))
            ' Cutting empties the box, and pasting puts "lv1000001" back from the clipboard.
            app.Ui(Sub() app.Form.切り取りToolStripMenuItem.PerformClick())
            Assert.Equal("", app.Ui(Function() app.Form.TextBox1.Text))
            app.Ui(Sub() app.Form.貼り付けToolStripMenuItem.PerformClick())
            Assert.Equal("lv1000001", app.Ui(Function() app.Form.TextBox1.Text))
            app.Ui(Sub()
                       app.Form.TextBox1.Focus()
                       app.Form.TextBox1.Select(0, 0)
                       ' ProcessDialogKey is called with Control+A, as for a key press. The
                       ' expected length of 9 is that of "lv1000001", so all of the text is
                       ' selected.
                       app.Form.GetType().GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app.Form, New Object() {Keys.Control Or Keys.A})
                   End Sub)
            Assert.Equal(9, app.Ui(Function() app.Form.TextBox1.SelectionLength))
        End Using
    End Sub

    <Fact>
    Public Sub NamesComeFromAtNamesAndUserPagesAndAreManaged()
        Using services As New Services(), app As New App()
            app.Ui(Sub()
                       ' CheckBox4 and CheckBox10 are turned on before connecting. The test title
                       ' links them to @ names and to names taken from user pages.
                       app.Form.CheckBox4.Checked = True
                       app.Form.CheckBox10.Checked = True
                   End Sub)
            app.Connect("lv1000001")
            ' "@ジョン" names user Qm7pW2eRt5, so their next comment shows ジョン. "@123" is digits only
            ' and is expected not to name a8Xk3bQ9zT, whose column keeps the id.
            services.Broadcast.Command("/id Qm7pW2eRt5 よろしく@ジョン")
            services.Broadcast.Command("/id Qm7pW2eRt5 二回目")
            services.Broadcast.Command("/id 2003 数字のID")
            services.Broadcast.Command("/id a8Xk3bQ9zT @123 は名前でない")
            Assert.Equal("ジョン", app.Cell(app.RowOf("二回目"), 2))
            ' Row 2 is 数字のID. It is waited on because its name, 視聴者2003, may arrive after the row
            ' itself.
            app.WaitFor(Function() CStr(app.Form.DataGridView1.Rows(2).Cells(2).Value) = "視聴者2003")
            Assert.Equal("a8Xk3bQ9zT", app.Cell(app.RowOf("@123 は名前でない"), 2))

            app.Ui(Sub() app.Form.Button2.PerformClick())
            Dim names As WindowsApplication1.コテハン管理 = app.Window(Of WindowsApplication1.コテハン管理)()
            ' The name list is expected to hold two entries. Deleting row 0 leaves one in the grid
            ' and one in kote.
            Assert.Equal(2, app.Ui(Function() names.DataGridView1.RowCount))
            app.Ui(Sub()
                       names.DataGridView1.ClearSelection()
                       names.DataGridView1.Rows(0).Selected = True
                       names.削除ToolStripMenuItem.PerformClick()
                   End Sub)
            Assert.Equal(1, app.Ui(Function() names.DataGridView1.RowCount))
            Assert.Equal(1L, App.Query("test.db", "SELECT count(*) FROM kote"))

            ' After a right click on a header no row is selected: renaming names no one.
            app.Ui(Sub() names.DataGridView1.ClearSelection())
            app.Later(Sub() names.名前を変えるToolStripMenuItem.PerformClick())
            ' The second of waiting gives Form2 time to appear if it would. No visible Form2 means
            ' renaming did nothing.
            Threading.Thread.Sleep(1000)
            Assert.False(app.Ui(Function() Application.OpenForms.OfType(Of WindowsApplication1.Form2)().Any(Function(f) f.Visible)))
        End Using
    End Sub

    <Fact>
    Public Sub TheLogKeepsEveryCommentAndOldLogShowsAndDeletesIt()
        Using services As New Services(), app As New App()
            ' Saving the log is switched on before connecting. The comments are expected in a
            ' comedata.db table named from the broadcast number and its title.
            app.Ui(Sub() app.Form.logsavecheck.Checked = True)
            app.Connect("lv1000001")
            services.Broadcast.Command("/id 2001 記録1")
            services.Broadcast.Command("/id 2002 記録2")
            app.RowOf("記録2")
            ' ExecuteScalar returns the count as an Object, hence CLng. WaitFor is used because
            ' writing the log may lag behind the grid.
            app.WaitFor(Function() CLng(App.Query("comedata.db", "SELECT count(*) FROM 'lv1000001_テスト放送'")) = 2)

            app.Ui(Sub() app.Form.Button17.PerformClick())
            Dim log As WindowsApplication1.oldlogform = app.Window(Of WindowsApplication1.oldlogform)()
            Assert.Equal("lv1000001_テスト放送", app.Ui(Function() CStr(log.DataGridView1.Rows(0).Cells(0).Value)))
            app.Ui(Sub()
                       log.DataGridView1.Rows(0).Selected = True
                       ' Double-clicking the selected log should load its comments into
                       ' DataGridView2, with 記録2 in the second row.
                       App.Raise(log.DataGridView1, "DoubleClick", EventArgs.Empty)
                   End Sub)
            app.WaitFor(Function() log.DataGridView2.RowCount = 2)
            Assert.Equal("記録2", app.Ui(Function() CStr(log.DataGridView2.Rows(1).Cells(1).Value)))
            ' Deleting the log should leave DataGridView1 empty.
            app.Ui(Sub() log.削除ToolStripMenuItem.PerformClick())
            Assert.Equal(0, app.Ui(Function() log.DataGridView1.RowCount))
        End Using
    End Sub

    <Fact>
    Public Sub ReadAloudSendsLiveCommentsButNotTheLeftOutOnes()
        Using services As New Services(), app As New App()
            ' The past comment, the broadcaster's own post and the later 読んでね test three cases.
            ' Only the live viewer comment may be read aloud.
            services.Broadcast.Command("/id 2001 過去は読まない")
            app.Ui(Sub()
                       app.Form.CheckBox1.Checked = True
                       app.Form.CheckBox14.Checked = True
                   End Sub)
            app.Connect("lv1000001")
            app.RowOf("過去は読まない")
            app.Ui(Sub()
                       app.Form.TextBox7.Text = "運営のコメント"
                       app.Form.Button14.PerformClick()
                   End Sub)
            app.RowOf("運営のコメント")
            services.Broadcast.Command("/id 2002 読んでね")
            app.RowOf("読んでね")
            Threading.Thread.Sleep(500)
            Assert.Equal({"読んでね"}, SpeechService.Speech.Said.ToArray())

            ' Unchecking sends nothing more.
            app.Ui(Sub() app.Form.CheckBox1.Checked = False)
            ' Said was cleared by the Services constructor, so after unchecking it must still hold
            ' just the one earlier message.
            services.Broadcast.Command("/id 2002 もう読まない")
            app.RowOf("もう読まない")
            Threading.Thread.Sleep(500)
            Assert.Single(SpeechService.Speech.Said)
        End Using
    End Sub
End Class
