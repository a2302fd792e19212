''' <summary>
''' A small browser window with an address box and Go button, back/forward/refresh/close menu items,
''' and two menu items that open fixed pages. Enter in the address box navigates through the Go
''' button's handler. The status-text event copies the page URL into the box and the status text
''' into the status bar. The window size is saved to wbbHeight and wbbWidth on closing and reapplied
''' on the next load.
''' </summary>
Public Class webb

    Private Sub 戻るToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 戻るToolStripMenuItem.Click
        WebBrowser1.GoBack()
    End Sub

    Private Sub 進むToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 進むToolStripMenuItem.Click
        WebBrowser1.GoForward()
    End Sub

    Private Sub 更新ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更新ToolStripMenuItem.Click
        WebBrowser1.Refresh()
    End Sub

    Private Sub webb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saved here so the next load can restore this size.
        wbbHeight = Me.Height
        wbbWidth = Me.Width
    End Sub

    Private Sub webb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Aligns the address box's left edge with the browser so the widths set in Resize line up.
        TextBox1.Location = New Point(WebBrowser1.Location.X, TextBox1.Location.Y)
        ' Nothing compares as the type's default value, so a zero (never saved) size keeps the
        ' designer size.
        If wbbHeight <> Nothing Then
            Me.Height = wbbHeight
        End If
        If wbbWidth <> Nothing Then
            Me.Width = wbbWidth
        End If
    End Sub

    Private Sub webb_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Example: a width of 800 makes the browser 790 wide; with a 75-wide button, the text box
        ' gets 705 and the button sits 5 pixels past its right edge.
        WebBrowser1.Width = Me.Width - 10
        WebBrowser1.Height = Me.Height - 90 - StatusBar1.Height
        TextBox1.Width = Me.Width - 20 - Button1.Width
        Button1.Location = New Point(TextBox1.Width + TextBox1.Location.X + 5, Button1.Location.Y)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        WebBrowser1.Navigate(TextBox1.Text)
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' With an empty box, no key navigates.
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        If e.KeyValue = Keys.Enter = True Then
            ' The button handler ignores its arguments, so Nothing can be passed.
            Button1_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter and Escape characters are marked handled so the text box does not process them.
        ' Enter has already triggered navigation in KeyDown.
        If e.KeyChar = vbCr OrElse e.KeyChar = Chr(Keys.Escape) Then
            '"\r"は"Enter"   "Escape"は"\x1b"
            e.Handled = True
            Return
        End If
    End Sub

    Private Sub 閉じるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じるToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub WebBrowser1_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.StatusTextChanged
        ' Each status change overwrites the address box with the current page URL, replacing any
        ' text not yet sent. Before the first document exists there is no URL to show.
        If WebBrowser1.Document IsNot Nothing Then TextBox1.Text = Me.WebBrowser1.Document.Url.ToString
        ' The status bar mirrors the browser's own status text.
        StatusBar1.Text = WebBrowser1.StatusText
    End Sub

    Private Sub ニコ動マイページToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ニコ動マイページToolStripMenuItem1.Click
        WebBrowser1.Navigate("http://www.nicovideo.jp/my/top")
    End Sub

    Private Sub ニコ生マイページToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ニコ生マイページToolStripMenuItem.Click
        WebBrowser1.Navigate("http://live.nicovideo.jp/my")
    End Sub
End Class
