' Hosts an embedded ActiveX player with an optional comment-entry panel (Panel1), and resizes the
' window to match whichever panels the menu items switch on. The height of each layout is set from
' fixed base values plus Panel1.Height, so every toggle handler reads the check states of the
' other menu items before choosing a height. A right-click on the title bar opens the form's own
' ContextMenuStrip. Text typed into TextBox4 is handed to Form1.comepost along with TextBox3 and
' CheckBox3.
Option Explicit On
Option Strict Off

Imports AxShockwaveFlashObjects
Imports System.Threading


Partial Public Class Form8
    Dim ippanthre As Thread
    Dim ippan As String
    Dim mousePoint As Point
    Private Sub 閉じるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じるToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub 調整バーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 調整バーToolStripMenuItem.Click
        ' The check state is read before it is flipped, so each branch picks the height for the
        ' new state. For example, unchecking while 運営コメント欄 is checked and コメント欄 is not gives 472.
        If 調整バーToolStripMenuItem.Checked Then
            調整バーToolStripMenuItem.Checked = False
            If 運営コメント欄ToolStripMenuItem.Checked Then
                If コメント欄ToolStripMenuItem.Checked Then
                    Me.Height = 472 + Panel1.Height
                Else
                    Me.Height = 472
                End If
            Else
                If コメント欄ToolStripMenuItem.Checked Then
                    Me.Height = 411 + Panel1.Height
                Else
                    Me.Height = 411
                End If
            End If
        Else
            If 運営コメント欄ToolStripMenuItem.Checked Then
                If コメント欄ToolStripMenuItem.Checked Then
                    Me.Height = 533
                Else
                    Me.Height = 533 - Panel1.Height
                End If
            Else
                If コメント欄ToolStripMenuItem.Checked Then
                    Me.Height = 444 + Panel1.Height
                Else
                    Me.Height = 444
                End If
            End If
            調整バーToolStripMenuItem.Checked = True
        End If
    End Sub
    ''↓コンテキストメニュー
    Const WM_NCRBUTTONDOWN As Integer = 164
    Const HTCAPTION As Integer = 2
    ''↑コンテキストメニュー
    ''↓コンテキストメニュ－
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' A right-button press in the caption area (hit-test HTCAPTION) shows this form's menu at
        ' the cursor, and the message is not passed on. All other messages go to the base handler.
        If m.Msg = WM_NCRBUTTONDOWN And m.WParam.ToInt32() = HTCAPTION Then
            Me.ContextMenuStrip.Show(Me, Me.PointToClient(Cursor.Position))
        Else
            MyBase.WndProc(m)
        End If
    End Sub
    ''↑コンテキストメニュー
    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The negative offsets push the player's left 5 and top 63 pixels out of view. The
        ' starting height of 411 is the same value the toggle handlers use when no extra panel is
        ' shown.
        AxShockwaveFlash1.Location = New Point(-5, -63)
        Me.Width = Me.Width - 5
        Me.Icon = Form1.Icon
        Me.Height = 411
        Panel1.Visible = False
        常に手前ToolStripMenuItem.Checked = False
        ' The post option starts from the shared value ippan184.
        CheckBox3.Checked = ippan184
    End Sub
    Private Sub 常に手前ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 常に手前ToolStripMenuItem.Click
        ' The menu check mirrors TopMost, so each click flips both together.
        If 常に手前ToolStripMenuItem.Checked Then
            Me.TopMost = False
            常に手前ToolStripMenuItem.Checked = False
        Else
            常に手前ToolStripMenuItem.Checked = True
            Me.TopMost = True
        End If
    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub WebBrowser1_ContextMenuChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub WebBrowser1_ContextMenuShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.HtmlElementEventArgs)
        ' Returning False cancels the browser's built-in context menu.
        e.ReturnValue = False
    End Sub
    Private Sub Form8_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Marking Enter and Esc as handled stops the TextBox from acting on those characters.
        ' Sending still happens in KeyDown.
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = Chr(27) Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        ' An empty box ignores every key. Enter reuses the send button's handler, which does not
        ' use its arguments.
        If TextBox4.Text = "" Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Enter Then
            Button1_Click(Nothing, Nothing)
            TextBox4.Text = ""
        End If
    End Sub
    Private Sub コメント欄ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コメント欄ToolStripMenuItem.Click
        If コメント欄ToolStripMenuItem.Checked = True Then
            Panel1.Visible = False
            ' The form shrinks or grows by exactly Panel1.Height, so the rest of the layout keeps
            ' its size.
            Me.Height = Me.Height - Panel1.Height
            コメント欄ToolStripMenuItem.Checked = False
        Else
            ' Each time the panel opens, comment length is capped at 60 characters.
            TextBox4.MaxLength = 60
            Panel1.Visible = True
            Me.Height = Me.Height + Panel1.Height
            コメント欄ToolStripMenuItem.Checked = True
        End If
    End Sub
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Empty comments are never sent. After posting, the box is cleared so the next comment
        ' starts fresh.
        If TextBox4.Text = "" Then Exit Sub
        Form1.comepost(TextBox3.Text, TextBox4.Text, CheckBox3.Checked)
        TextBox4.Text = ""
    End Sub
    Private Sub 運営コメント欄ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 運営コメント欄ToolStripMenuItem.Click
        If 運営コメント欄ToolStripMenuItem.Checked Then
            運営コメント欄ToolStripMenuItem.Checked = False
            ' Moving the player's Y offset between -63 and 0 hides or reveals its top 63 pixels,
            ' and the window height follows the change.
            AxShockwaveFlash1.Location = New Point(0, -63)
            If コメント欄ToolStripMenuItem.Checked Then
                Me.Height = 411 + Panel1.Height
            Else
                Me.Height = 411
            End If
        Else
            運営コメント欄ToolStripMenuItem.Checked = True
            AxShockwaveFlash1.Location = New Point(0, 0)
            If コメント欄ToolStripMenuItem.Checked Then
                Me.Height = 471 + Panel1.Height
            Else
                Me.Height = 471
            End If
        End If
        ' The 調整バー check is cleared, so that item's next click takes its checking branch.
        If 調整バーToolStripMenuItem.Checked Then
            調整バーToolStripMenuItem.Checked = False
        End If
    End Sub
End Class
