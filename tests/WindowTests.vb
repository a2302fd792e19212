Imports System.Windows.Forms

''' <summary>The alert, windows and modes.</summary>
Public Class WindowTests
    ''' <summary>
    ''' Choosing "コミュ" with CheckBox6 checked and pressing Button9 sets an alert watch, after which
    ''' the form is expected to cut the entered community URL down to its id "co1002" and relabel
    ''' the button "解除".
    ''' </summary>
    <Fact>
    Public Sub AnAlertForTheWatchedCommunityOrUserConnectsToItsBroadcast()
        Using services As New Services(), app As New App()
            app.Ui(Sub()
                       app.Form.CheckBox6.Checked = True
                       app.Form.ComboBox2.Text = "コミュ"
                       app.Form.TextBox5.Text = "http://com.nicovideo.jp/community/co1002"
                       app.Form.Button9.PerformClick()
                   End Sub)
            Assert.Equal("co1002", app.Ui(Function() app.Form.TextBox5.Text))
            Assert.Equal("解除", app.Ui(Function() app.Form.Button9.Text))
            ' The wait ensures the broadcast service has exactly one alert watcher connected, so
            ' the alerts sent next reach it.
            app.WaitFor(Function() services.Broadcast.AlertWatchersCount() = 1)
            ' Two alerts are sent and only the second names the watched community; the waits below
            ' then expect the form to show broadcast lv1000003 and its title.
            services.Broadcast.Command("alert co1003 1000")
            services.Broadcast.Command("alert co1002 1000")
            app.WaitFor(Function() app.Form.TextBox1.Text = "lv1000003")
            app.WaitFor(Function() app.Form.Label16.Text = "放送名：テスト放送")
            ' A comment from id 2001 is posted and then looked up among the grid rows, showing the
            ' form is receiving the broadcast it connected to.
            services.Broadcast.Command("/id 2001 アラートから")
            app.RowOf("アラートから")

            ' 解除 breaks off the watcher's read. The test host keeps an exception that ends a thread
            ' from ending the process, as it ends the program, so the test reads what connect reports.
            Dim standard As IO.TextWriter = Console.Out, output As New IO.StringWriter()
            ' Console output goes to a StringWriter until the "transport connection" message
            ' appears, and standard output is restored straight after, before the later asserts.
            Console.SetOut(output)
            app.Ui(Sub() app.Form.Button9.PerformClick())
            app.WaitFor(Function() output.ToString().Contains("transport connection"))
            Console.SetOut(standard)
            ' Once the watch is released, the service should count no watchers, the button should
            ' read "セット" again and the id box should be empty.
            app.WaitFor(Function() services.Broadcast.AlertWatchersCount() = 0)
            Assert.Equal("セット", app.Ui(Function() app.Form.Button9.Text))
            Assert.Equal("", app.Ui(Function() app.Form.TextBox5.Text))

            ' A user is watched by id.
            app.Ui(Sub()
                       app.Form.ComboBox2.Text = "ユーザー"
                       app.Form.TextBox5.Text = "3000"
                       app.Form.Button9.PerformClick()
                   End Sub)
            app.WaitFor(Function() services.Broadcast.AlertWatchersCount() >= 1)
            Threading.Thread.Sleep(500)
            ' The alert carries community co1009 but user 3000, so only the user watch on 3000 can
            ' match it and lead to lv1000004.
            services.Broadcast.Command("alert co1009 3000")
            app.WaitFor(Function() app.Form.TextBox1.Text = "lv1000004")
        End Using
    End Sub

    ''' <summary>
    ''' Button3 hides the settings group box and the grid grows into the freed height; Button4 shows
    ''' it again, and the grid must then end exactly where the group box begins.
    ''' </summary>
    <Fact>
    Public Sub SettingsShowAndHideAndTheLayoutFollowsTheWindow()
        Using app As New App()
            Dim height As Integer = app.Ui(Function() app.Form.DataGridView1.Height)
            app.Ui(Sub() app.Form.Button3.PerformClick())
            Assert.False(app.Ui(Function() app.Form.GroupBox1.Visible))
            Assert.True(app.Ui(Function() app.Form.DataGridView1.Height) > height)
            app.Ui(Sub() app.Form.Button4.PerformClick())
            Assert.True(app.Ui(Function() app.Form.GroupBox1.Visible))
            Assert.Equal(app.Ui(Function() app.Form.GroupBox1.Top - app.Form.DataGridView1.Top), app.Ui(Function() app.Form.DataGridView1.Height))
            app.Ui(Sub() app.Form.Width = 800)
            ' At a form width of 800 the grid is expected to be 790, 10 pixels narrower than the
            ' form.
            Assert.Equal(790, app.Ui(Function() app.Form.DataGridView1.Width))

            ' App.Raise fires the named event with a left double click at (1,1); double-clicking
            ' Panel1 is expected to put Panel6 at the left edge, and Panel2 likewise Panel3.
            app.Ui(Sub() App.Raise(app.Form.Panel1, "MouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)))
            Assert.Equal(0, app.Ui(Function() app.Form.Panel6.Left))
            app.Ui(Sub() App.Raise(app.Form.Panel2, "MouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)))
            Assert.Equal(0, app.Ui(Function() app.Form.Panel3.Left))
        End Using
    End Sub

    ''' <summary>
    ''' CheckBox7 makes the main form topmost; while the oldlogform opened by Button17 is shown the
    ''' main form must drop TopMost, and closing that window must restore it.
    ''' </summary>
    <Fact>
    Public Sub AlwaysOnTopStaysAcrossTheOtherWindows()
        Using app As New App()
            app.Ui(Sub() app.Form.CheckBox7.Checked = True)
            Assert.True(app.Ui(Function() app.Form.TopMost))
            app.Ui(Sub() app.Form.Button17.PerformClick())
            Dim log As WindowsApplication1.oldlogform = app.Window(Of WindowsApplication1.oldlogform)()
            Assert.False(app.Ui(Function() app.Form.TopMost))
            app.Ui(Sub() log.Close())
            Assert.True(app.Ui(Function() app.Form.TopMost))
        End Using
    End Sub

    <Fact>
    Public Sub PreviewBrowserModeAndVideoDetailsOpen()
        Using services As New Services(), app As New App()
            ' After connecting to lv1000001, Button11 opens a Form8 whose flash movie and title
            ' are built from that broadcast id and name.
            app.Connect("lv1000001")
            app.Ui(Sub() app.Form.Button11.PerformClick())
            Dim preview As WindowsApplication1.Form8 = app.Window(Of WindowsApplication1.Form8)()
            Assert.Equal("http://live.nicovideo.jp/liveplayer.swf?v=lv1000001", app.Ui(Function() preview.AxShockwaveFlash1.Movie))
            Assert.Equal("放送名：テスト放送 http://live.nicovideo.jp/watch/lv1000001", app.Ui(Function() preview.Text))

            ' The controls front to back, but for the browser, which is hidden in comment mode.
            Dim shown = Function() String.Join(",", app.Form.Controls.Cast(Of Control)().Where(Function(c) c IsNot app.Form.WebBrowser1).Select(Function(c) c.Name))
            ' The control order is taken before switching modes; toggling Button12 twice must
            ' bring back the same order, so returning to comment mode restores the stacking.
            Dim comments As String = app.Ui(shown)
            app.Ui(Sub() app.Form.Button12.PerformClick())
            Assert.True(app.Ui(Function() app.Form.WebBrowser1.Visible))
            Assert.Equal("コメントモード", app.Ui(Function() app.Form.Button12.Text))
            app.Ui(Sub() app.Form.Button12.PerformClick())
            Assert.False(app.Ui(Function() app.Form.WebBrowser1.Visible))
            Assert.Equal(comments, app.Ui(shown))
            ' Setting TextBox7 to "ブラウザモードON" is expected to open a webb window.
            app.Ui(Sub() app.Form.TextBox7.Text = "ブラウザモードON")
            app.Window(Of WindowsApplication1.webb)()

            ' With several codes in a comment, the last kind checked (sm, nm, ze, so) is the one shown.
            services.Broadcast.Command("/id 2001 これ見て so12 sm34 です")
            Dim row As Integer = app.RowOf("これ見て so12 sm34 です")
            ' Clicking column 1 of the comment's row opens AlertWindow1 titled "動画詳細"; its message
            ' starts with "動画so12", a line break and "再生数:12".
            app.Ui(Sub() App.Raise(app.Form.DataGridView1, "CellClick", New DataGridViewCellEventArgs(1, row)))
            app.WaitFor(Function() app.Form.AlertWindow1.Visible And app.Form.AlertWindow1.Title = "動画詳細")
            Assert.StartsWith("動画so12" & vbCrLf & "再生数:12", app.Ui(Function() app.Form.AlertWindow1.Message))
        End Using
    End Sub
End Class
