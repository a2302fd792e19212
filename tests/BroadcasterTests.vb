Imports System.Windows.Forms

''' <summary>Posting comments and the broadcaster's tools.</summary>
Public Class BroadcasterTests
    ''' <summary>
    ''' Post sets the command box (TextBox6) and the comment box (TextBox7), then clicks Button14,
    ''' all in one Ui call so the click sees both boxes already filled. It does not wait for the
    ''' comment to come back, so each caller follows it with RowOf.
    ''' </summary>
    Private Shared Sub Post(app As App, command As String, text As String)
        app.Ui(Sub()
                   app.Form.TextBox6.Text = command
                   app.Form.TextBox7.Text = text
                   app.Form.Button14.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub AViewerPostsToTheCommentServerFromEitherBox()
        ' The "viewer-1" session signs in a user who is not the broadcaster, so posts here go out
        ' as an ordinary viewer's comments.
        Using services As New Services("viewer-1"), app As New App()
            app.Connect("lv1000001")
            ' The text mixes <, >, & and a double quote. RowOf only finds it if the message comes
            ' back from the comment server exactly as typed.
            Post(app, "red", "a<b>&""c")
            Dim row As Integer = app.RowOf("a<b>&""c")
            ' Column 4 holds the post's commands. With the settings of a fresh start, "184" comes
            ' before the chosen "red". The comment box is expected to be emptied once the post is
            ' sent.
            Assert.Equal("184 red", app.Cell(row, 4))
            Assert.Equal("", app.Ui(Function() app.Form.TextBox7.Text))

            ' Without 184 the post carries the user's own id; Enter posts too.
            app.Ui(Sub()
                       ' TextBox6 is cleared as well, so this post carries no command at all.
                       app.Form.CheckBox11.Checked = False
                       app.Form.TextBox6.Text = ""
                       app.Form.TextBox7.Text = "名前つき"
                       ' Raise calls the protected OnKeyDown with Enter, the way the framework
                       ' does for a key press, so the form's KeyDown handler runs without a real
                       ' keyboard.
                       App.Raise(app.Form.TextBox7, "KeyDown", New KeyEventArgs(Keys.Enter))
                   End Sub)
            ' Column 6 holds the poster's id. The pattern accepts digits only, so an empty or
            ' anonymous id would fail here.
            Assert.Matches("^\d+$", app.Cell(app.RowOf("名前つき"), 6))

            ' Button11 opens Form8. Window waits until a Form8 is visible and returns the last
            ' visible one.
            app.Ui(Sub() app.Form.Button11.PerformClick())
            Dim preview As WindowsApplication1.Form8 = app.Window(Of WindowsApplication1.Form8)()
            app.Ui(Sub()
                       ' The preview's menu item, CheckBox3 and TextBox4 are a second way to post.
                       ' Checking CheckBox3 is expected to give "184" alone in column 4, with no
                       ' colour.
                       preview.コメント欄ToolStripMenuItem.PerformClick()
                       preview.CheckBox3.Checked = True
                       preview.TextBox4.Text = "プレビューから"
                       preview.Button1.PerformClick()
                   End Sub)
            Assert.Equal("184", app.Cell(app.RowOf("プレビューから"), 4))
        End Using
    End Sub

    <Fact>
    Public Sub TheBroadcastersPostsAreOperatorCommentsAndCommands()
        ' Services() signs in as "owner-session" by default, so here the user is the broadcaster
        ' and their posts become operator comments.
        Using services As New Services(), app As New App()
            app.Connect("lv1000001")
            Post(app, "red", "主のコメント")
            Dim row As Integer = app.RowOf("主のコメント")
            ' Column 9 reading "3", together with the fore colour 255,66,0 checked next, is how
            ' this test recognises the broadcaster's own comment. Unlike the viewer's post, the
            ' command column keeps "red" without 184.
            Assert.Equal("3", app.Cell(row, 9))
            Assert.Equal("red", app.Cell(row, 4))
            Assert.Equal(Color.FromArgb(255, 66, 0).ToArgb(), app.Ui(Function() app.Form.DataGridView1.Item(1, row).Style.ForeColor.ToArgb()))
            ' OpenMenu selects the row and shows ContextMenuStrip1 at point (5,5) of the grid. For
            ' the broadcaster, the operator-command submenu must then be visible.
            app.OpenMenu(row)
            Assert.True(app.Ui(Function() app.Form.運営コマンドToolStripMenuItem.Visible))
            ' Each menu item posts a command that comes back as a row of its own. RowOf waits up
            ' to 20 seconds, so a missing command fails with a TimeoutException rather than an
            ' assertion.
            app.Ui(Sub() app.Form.上のみToolStripMenuItem.PerformClick())
            app.RowOf("/commentmode ue")
            app.Ui(Sub() app.Form.SwpToolStripMenuItem.PerformClick())
            app.RowOf("/swap")

            services.Broadcast.Command("/id 2001 sm9 を流して")
            app.OpenMenu(app.RowOf("sm9 を流して"))
            Assert.True(app.Ui(Function() app.Form.動画を再生するToolStripMenuItem.Visible))
            ' Choosing サブ should post "/play sm9 sub" and mark the requesting comment's column 3
            ' as 再生済.
            app.Ui(Sub() app.Form.サブToolStripMenuItem.PerformClick())
            app.RowOf("/play sm9 sub")
            Assert.Equal("再生済", app.Cell(app.RowOf("sm9 を流して"), 3))
        End Using
    End Sub

    <Fact>
    Public Sub NgUsersLeaveGapsThatTheNgNoticeAnnouncesForLiveCommentsOnly()
        Using services As New Services(), app As New App()
            ' This comment is queued before connecting, so it arrives among the past comments.
            ' CheckBox13 is set before connecting as well.
            services.Broadcast.Command("/id 2001 過去1")
            app.Ui(Sub() app.Form.CheckBox13.Checked = True)
            app.Connect("lv1000001")
            app.OpenMenu(app.RowOf("過去1"))
            ' The menu item opens a modal Yes/No box. Invoke would block until that box closed, so
            ' the click goes through Later and Answer clicks the box from the test's thread.
            app.Later(Sub() app.Form.NGユーザーと追加ToolStripMenuItem.PerformClick())
            app.Answer("ＮＧユーザー追加", DialogResult.Yes)
            ' The status bar text confirms the NG user was stored before the next two comments are
            ' sent.
            app.WaitFor(Function() app.Form.StatusBar1.Text = "NGに追加しました")
            services.Broadcast.Command("/id 2001 見えない")
            services.Broadcast.Command("/id 2002 見える")
            app.RowOf("見える")
            app.RowOf("2さんNGです")
            ' The three rows are 過去1, 見える and the notice. The NG user's 見えない leaves no row of its
            ' own.
            Assert.Equal(3, app.Rows())

            ' Connecting again replays the gap among past comments: no second notice.
            app.Connect("lv1000001")
            ' Reconnecting rebuilds the grid from past comments. The notice is expected once more,
            ' as part of that replay.
            app.RowOf("2さんNGです")
            ' The second of waiting gives any extra notice time to arrive, so the row count of 3
            ' proves no second one was posted.
            Threading.Thread.Sleep(1000)
            Assert.Equal(3, app.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub RemainingTimeActionsFireAtTheChosenMinute()
        ' This first App runs without Services only to set the options. Disposing it closes the
        ' form, which writes config.sav for SavedConfig below.
        Using app As New App()
            app.Ui(Sub()
                       app.Form.lestcomentcheck.Checked = True
                       app.Form.lestcomentCombo.Text = "1分"
                       app.Form.lestcomenttext.Text = "あと1分です"
                       app.Form.lestsoundCheck.Checked = True
                       app.Form.lestsoundCombo.Text = "1分"
                       app.Form.TrackBar1.Value = 40
                   End Sub)
        End Using
        ' The sound file comes from the 参照 dialog; here it stands in the saved settings.
        Dim config As WindowsApplication1.save = App.SavedConfig()
        ' The sound file is written straight into the saved settings under the field's own name,
        ' lestsounfile, in place of picking it in a dialog.
        config.lestsounfile = "/tmp/chime.wav"
        Using services As New Services(), app As New App(config)
            ' An end time 63 seconds ahead leaves just over one minute. The actions set for 1分
            ' should therefore fire shortly after connecting.
            services.Broadcast.EndTime = Date.UtcNow.AddSeconds(63)
            app.Connect("lv1000001")
            ' Waiting on Label4 first ensures the remaining-time display is running before the
            ' announcement row is looked for.
            app.WaitFor(Function() app.Form.Label4.Text.StartsWith("残り時間:0:0"))
            app.RowOf("あと1分です")
            Assert.Equal("/tmp/chime.wav", app.Ui(Function() app.Form.AxWindowsMediaPlayer1.URL))
            Assert.Equal("playing", app.Ui(Function() app.Form.AxWindowsMediaPlayer1.playState))
            ' Button18 stops the chime. Button13 plays it again at the volume of 40 that was saved
            ' from TrackBar1.
            app.Ui(Sub() app.Form.Button18.PerformClick())
            Assert.Equal("stopped", app.Ui(Function() app.Form.AxWindowsMediaPlayer1.playState))
            app.Ui(Sub() app.Form.Button13.PerformClick())
            Assert.Equal(40, app.Ui(Function() app.Form.AxWindowsMediaPlayer1.settings.volume))
            Assert.Equal("playing", app.Ui(Function() app.Form.AxWindowsMediaPlayer1.playState))
        End Using
    End Sub

    <Fact>
    Public Sub APollIsStartedAnsweredAndShown()
        Using services As New Services(), app As New App()
            app.Connect("lv1000001")
            app.Ui(Sub()
                       app.Form.TabControl1.SelectedTab = app.Form.TabPage3
                       app.Form.que.Text = "好きなのは"
                       app.Form.ans1.Text = "いぬ"
                       app.Form.ans2.Text = "ねこ"
                       app.Form.ans3.Text = "とりさんたちです"
                       app.Form.anstart.PerformClick()
                   End Sub)
            ' In the quoted form, the question and each answer sit in double quotes. The doubled
            ' quotes in the VB literal are single quote characters in the text.
            app.OpenMenu(app.RowOf("/vote start ""好きなのは"" ""いぬ"" ""ねこ"" ""とりさんたちです"""))
            Assert.True(app.Ui(Function() app.Form.アンケートに答えるToolStripMenuItem.Visible))
            ' Answer items read "index:answer". With three answers, C shows the third one and D
            ' stays hidden.
            Assert.Equal("3:とりさんたちです", app.Ui(Function() app.Form.CToolStripMenuItem.Text))
            Assert.False(app.Ui(Function() app.Form.DToolStripMenuItem.Visible))
            ' B is the second answer, ねこ. The service records it as 1, so vote numbers count from
            ' 0.
            app.Ui(Sub() app.Form.BToolStripMenuItem.PerformClick())
            Assert.Equal({1}, services.Broadcast.votes.ToArray())
            ' Once answered, the answer menu is gone, while other items such as the font settings
            ' stay available.
            Assert.False(app.Ui(Function() app.Form.アンケートに答えるToolStripMenuItem.Available))
            Assert.True(app.Ui(Function() app.Form.フォント設定ToolStripMenuItem.Available))
            app.Ui(Sub() app.Form.anresult.PerformClick())
            ' With the single vote on the second of three answers, the result command carries 1000
            ' for that answer and 0 for the others.
            app.RowOf("/vote showresult per 0 1000 0")
            app.Ui(Sub() app.Form.anend.PerformClick())
            app.RowOf("/vote stop")

            ' The unquoted form splits on spaces.
            services.Broadcast.Command("/id 2001 /vote start 質問 はい いいえ")
            app.OpenMenu(app.RowOf("/vote start 質問 はい いいえ"))
            ' Unquoted, 質問 is the question and はい and いいえ the answers, so B reads "2:いいえ".
            Assert.Equal("2:いいえ", app.Ui(Function() app.Form.BToolStripMenuItem.Text))

            ' A quoted poll with one option shows no choices; one with six shows the first four.
            services.Broadcast.Command("/id 2001 /vote start ""一択"" ""はい""")
            app.OpenMenu(app.RowOf("/vote start ""一択"" ""はい"""))
            ' A quoted poll with only one option leaves even item A unavailable.
            Assert.False(app.Ui(Function() app.Form.AToolStripMenuItem.Available))
            services.Broadcast.Command("/id 2001 /vote start ""六択"" ""1"" ""2"" ""3"" ""4"" ""5"" ""6""")
            app.OpenMenu(app.RowOf("/vote start ""六択"" ""1"" ""2"" ""3"" ""4"" ""5"" ""6"""))
            ' There are only the four items A to D. Of six options, D shows "4:4", and options 5
            ' and 6 are not offered.
            Assert.Equal("4:4", app.Ui(Function() app.Form.DToolStripMenuItem.Text))
        End Using
    End Sub

    <Fact>
    Public Sub TheAnchorNumberShowsAndAnnouncesItsComment()
        Using services As New Services(), app As New App()
            app.Connect("lv1000001")
            app.Ui(Sub()
                       app.Form.TabControl1.SelectedTab = app.Form.TabPage4
                       ' TextBox4 sets the anchor number to 2. With CheckBox5 and CheckBox15 on,
                       ' Button7 is expected to post the announcement 安価番号は2です.
                       app.Form.TextBox4.Text = "2"
                       app.Form.CheckBox5.Checked = True
                       app.Form.CheckBox15.Checked = True
                       app.Form.Button7.PerformClick()
                   End Sub)
            app.RowOf("安価番号は2です")
            ' The next viewer comment is the one the test expects as number 2. Its text must be
            ' both announced and shown in Label13.
            services.Broadcast.Command("/id 2001 これが安価")
            app.RowOf("2は「これが安価]です")
            Assert.Equal("これが安価", app.Ui(Function() app.Form.Label13.Text))
        End Using
    End Sub

    <Fact>
    Public Sub TheFreeExtensionPostsItsOutcome()
        Using services As New Services(), app As New App()
            app.Connect("lv1000001")
            app.Ui(Sub()
                       app.Form.TabControl1.SelectedTab = app.Form.TabPage2
                       app.Form.Button5.PerformClick()
                   End Sub)
            ' The first click of Button5 posts TextBox3's text.
            app.RowOf(app.Ui(Function() app.Form.TextBox3.Text))
            ' The end time is read only after the first click, so the 30 minutes asserted below
            ' come from the second click alone.
            Dim before As Date = services.Broadcast.EndTime
            ' Paid is shared by all Services instances. Services.Dispose sets it back to False, so
            ' other tests start unpaid.
            BroadcastService.Service.Paid = True
            app.Ui(Sub() app.Form.Button5.PerformClick())
            app.RowOf(app.Ui(Function() app.Form.TextBox2.Text))
            Assert.Equal(before.AddMinutes(30), services.Broadcast.EndTime)
        End Using
    End Sub

    <Fact>
    Public Sub BspRepliesCountersAndNoticesWork()
        Using services As New Services(), app As New App()
            app.Connect("lv1000001")
            app.Ui(Sub()
                       app.Form.TabControl1.SelectedTab = app.Form.TabPage5
                       app.Form.Button10.PerformClick()
                   End Sub)
            Dim replies As WindowsApplication1.コメント返し管理 = app.Window(Of WindowsApplication1.コメント返し管理)()
            ' こんにちは gets two replies and ばんわ one. After ばんわ is deleted, a single row remains
            ' showing ようこそ: the second reply for the same word took the place of the first.
            For Each pair In {({"こんにちは", "いらっしゃい"}), ({"こんにちは", "ようこそ"}), ({"ばんわ", "ばんわー"})}
                app.Ui(Sub()
                           replies.TextBox1.Text = pair(0)
                           replies.TextBox2.Text = pair(1)
                           replies.Button1.PerformClick()
                       End Sub)
            Next
            app.Ui(Sub()
                       replies.DataGridView1.ClearSelection()
                       replies.DataGridView1.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "ばんわ").Selected = True
                       replies.Button2.PerformClick()
                   End Sub)
            Assert.Equal(1, app.Ui(Function() replies.DataGridView1.RowCount))
            Assert.Equal("ようこそ", app.Ui(Function() CStr(replies.DataGridView1.Rows(0).Cells(1).Value)))
            ' With CheckBox8 on, a viewer's こんにちは should bring back the stored reply ようこそ as a
            ' row.
            app.Ui(Sub() app.Form.CheckBox8.Checked = True)
            services.Broadcast.Command("/id 2001 こんにちは")
            app.RowOf("ようこそ")

            ' Panel6, with the BSP controls, shows for the broadcaster.
            ' AViewerGetsNoBroadcastersTools expects it hidden for a viewer.
            Assert.True(app.Ui(Function() app.Form.Panel6.Visible))
            app.Ui(Sub()
                       app.Form.BSPComboBox.Text = "red"
                       app.Form.BSPCOME.Text = "裏から"
                       App.Raise(app.Form.BSPCOME, "KeyDown", New KeyEventArgs(Keys.Enter))
                   End Sub)
            ' Enter in BSPCOME posts /press show with the chosen colour, the text and 放送主 as the
            ' name.
            app.RowOf("/press show red 裏から 放送主")

            ' Label4 and PictureBox1 get their Click raised directly. Each is expected to put its
            ' notice into AlertWindow1.
            app.Ui(Sub() App.Raise(app.Form.Label4, "Click", EventArgs.Empty))
            Assert.Equal("現在枠待ちはない模様です", app.Ui(Function() app.Form.AlertWindow1.Message))
            app.Ui(Sub() App.Raise(app.Form.PictureBox1, "Click", EventArgs.Empty))
            app.WaitFor(Function() app.Form.AlertWindow1.Message.Contains("コミュ名：テストコミュ"))

            ' Button16 is expected to post a /prepare command for sm900 first. The result window
            ' may take up to 45 seconds to appear, longer than WaitFor's default of 20.
            app.Ui(Sub() app.Form.Button16.PerformClick())
            app.WaitFor(Function() app.Form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Any(Function(r) CStr(r.Cells(1).Value).StartsWith("/prepare sm900")))
            app.WaitFor(Function() app.Form.AlertWindow1.Title = "リアルタイムカウンター結果", 45)
            Assert.Equal("測定結果は 1人くらいでしょ", app.Ui(Function() app.Form.AlertWindow1.Message))
        End Using
    End Sub

    <Fact>
    Public Sub AViewerGetsNoBroadcastersTools()
        Using services As New Services("viewer-1"), app As New App()
            app.Connect("lv1000001")
            Assert.True(app.Ui(Function() app.Form.Label15.Visible))
            Assert.False(app.Ui(Function() app.Form.Panel6.Visible))
            ' For a viewer, the same Button16 only opens Msgboxform with 生主専用です.
            app.Ui(Sub() app.Form.Button16.PerformClick())
            Dim notice As WindowsApplication1.Msgboxform = app.Window(Of WindowsApplication1.Msgboxform)()
            Assert.Equal("生主専用です", app.Ui(Function() notice.Label1.Text))
        End Using
    End Sub
End Class
