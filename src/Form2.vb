''' <summary>
''' A small dialog that opens at the mouse pointer with focus in TextBox1. Button1 closes it and
''' keeps the typed text, Button2 clears the text first, and Button3 sets it to "/delete/". While it
''' is open, Form1's TopMost flag is turned off. It is turned back on at close only if CheckBox7 is
''' checked.
''' </summary>
Public Class Form2

    Declare Function SetCursorPos Lib "user32" Alias "SetCursorPos" (ByVal x As Integer, ByVal y As Integer) As Integer
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Form1.CheckBox7.Checked = True Then
            Form1.TopMost = True
        End If

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Icon = Form1.Icon

        ' Form1 loses TopMost so it cannot sit above this dialog.
        If Form1.TopMost = True Then
            Form1.TopMost = False


        End If

        ' フォームをマウスの位置に表示
        Dim x = System.Windows.Forms.Control.MousePosition.X
        Dim y = System.Windows.Forms.Control.MousePosition.Y
        Me.Location = New Point(x, y)
        ' Moving the cursor 5 right and 3 down puts it just inside the dialog's top-left corner.
        SetCursorPos(x + 5, y + 3)
        TextBox1.Focus()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.TextBox1.Text = ""
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.TextBox1.Text = "/delete/"
        Me.Close()
    End Sub
End Class
