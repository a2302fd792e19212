Imports System.Data.SQLite
''' <summary>
''' The broadcaster's comment replies: each row of the kaesi table pairs a comment with the reply
''' that OnReceiveChat posts when that comment comes (CheckBox8).
''' </summary>
Public Class コメント返し管理
    ''' <summary>
    ''' Every method shares one connection and one command. Each method opens the connection, runs
    ''' its statement and closes it again. Because the command is shared, kaesiexecute clears its
    ''' parameters before adding new ones.
    ''' </summary>
    Dim sql As New SQLiteConnection("Data Source=test.db")
    Dim cmd As SQLiteCommand = sql.CreateCommand
    Private Sub コメント返し管理_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Puts Form1 back on top when its CheckBox7 is checked.
        If Form1.CheckBox7.Checked Then Form1.TopMost = True
    End Sub

    Private Sub コメント返し管理_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        kaesilist()
        Me.Icon = Form1.Icon
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on each call, so after every change it matches the table.
    ''' GetString expects both columns to be non-NULL text.
    ''' </summary>
    Private Sub kaesilist()
        DataGridView1.Rows.Clear()
        sql.Open()
        cmd.CommandText = "SELECT coment,kaesi FROM kaesi"
        Dim reader As SQLiteDataReader = cmd.ExecuteReader
        While reader.Read
            DataGridView1.Rows.Add(reader.GetString(0), reader.GetString(1))
        End While
        reader.Close()
        sql.Close()
    End Sub

    ' 登録: the UNIQUE coment makes INSERT OR REPLACE give a stored comment its new reply.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both boxes must be filled, and they are cleared only after the save returns.
        If TextBox1.Text = "" Or TextBox2.Text = "" Then Exit Sub
        kaesiexecute("INSERT OR REPLACE INTO kaesi (coment,kaesi) VALUES (@coment,@kaesi)", TextBox1.Text, TextBox2.Text)
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ' 削除: the selected pair.
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim row As Integer = -1
        ' With several rows selected, the last one the loop visits is deleted; the DELETE ignores
        ' the "" passed for @kaesi.
        For Each a As DataGridViewRow In DataGridView1.SelectedRows
            row = a.Index
        Next
        If row = -1 Then Exit Sub
        kaesiexecute("DELETE FROM kaesi WHERE coment = @coment", DataGridView1.Rows(row).Cells(0).Value, "")
    End Sub

    Private Sub kaesiexecute(ByVal text As String, ByVal coment As String, ByVal kaesi As String)
        sql.Open()
        cmd.CommandText = text
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@coment", coment)
        cmd.Parameters.AddWithValue("@kaesi", kaesi)
        cmd.ExecuteNonQuery()
        sql.Close()
        ' The grid is refreshed only after Close, because kaesilist opens the same connection
        ' itself.
        kaesilist()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Close()
    End Sub
End Class
