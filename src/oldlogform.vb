' Browses saved comment logs: each table in comedata.db is one log, listed by name in
' DataGridView1, and double-clicking a name loads that table into DataGridView2 through tbl2 on
' BackgroundWorker1. The worker reads rows through comecmd, looks up a display name and an "R,G,B"
' colour for each row's ID in test.db's kote table through cmd, and passes each row to the UI
' thread by Invoke on dgto2. dgto3 appends the row to tbl2, which raises DataGridView2_RowsAdded
' to colour it from the hidden columns. Both connections are opened in Load, before any handler
' uses the shared commands.
Imports System.Data.SQLite
Imports System.ComponentModel

Public Class oldlogform

    ''' <summary>
    ''' Holds one table per log; comecmd runs on it for listing, counting, reading and dropping
    ''' tables.
    ''' </summary>
    Dim comentsql As New SQLiteConnection("Data Source=comedata.db")
    ''' <summary>
    ''' Holds the kote table that maps an ID to a display name and a colour; cmd runs on it.
    ''' </summary>
    Dim sql As New SQLiteConnection("Data Source=test.db")
    Dim tbl2 As DataTable

    ''' <summary>
    ''' One command per connection, reused by every query, so a reader left open on it would block
    ''' the next use.
    ''' </summary>
    Dim comecmd As SQLiteCommand = comentsql.CreateCommand
    Dim cmd As SQLiteCommand = sql.CreateCommand
    ''' <summary>
    ''' Bound to dgto3 so the worker thread can add rows through Me.Invoke.
    ''' </summary>
    Dim dgto2 As New dgto(AddressOf dgto3)

    Private Sub oldlogform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Restores Form1's always-on-top state when its CheckBox7 asks for it.
        If Form1.CheckBox7.Checked = True Then Form1.TopMost = True

    End Sub


    Private Sub oldlogform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' DoubleBuffered is not public on DataGridView, so it is switched on through reflection.
        Dim prop As Reflection.PropertyInfo = _
          GetType(DataGridView).GetProperty( _
          "DoubleBuffered", _
          Reflection.BindingFlags.NonPublic Or _
          Reflection.BindingFlags.Instance)
        prop.SetValue(DataGridView2, True, Nothing)
        ' Ten columns, indices 0 to 9. dgto3 fills them by position and RowsAdded reads 8
        ' (preindex) and 9 (color) by index, so reordering them breaks both.
        tbl2 = New DataTable
        Dim col As DataColumn

        col = New DataColumn
        col.DataType = System.Type.GetType("System.Int32")
        col.ColumnName = "No"
        col.AutoIncrement = False
        col.Caption = "No"
        col.ReadOnly = True
        col.Unique = False

        tbl2.Columns.Add(col)

        tbl2.Columns.Add("Message")
        tbl2.Columns.Add("ID&" & _
                           "NAME")
        tbl2.Columns.Add("TIME")

        tbl2.Columns.Add("Command")
        tbl2.Columns.Add("ID")


        col = New DataColumn
        col.DataType = System.Type.GetType("System.Boolean")
        col.ColumnName = "Pre"
        col.AutoIncrement = False
        col.Caption = "Pre"
        col.ReadOnly = True
        col.Unique = False

        tbl2.Columns.Add(col)

        tbl2.Columns.Add("vpost")
        tbl2.Columns.Add("preindex")
        tbl2.Columns.Add("color")


        DataGridView2.AutoGenerateColumns = True
        DataGridView2.DataSource = tbl2
        ' Hides vpost, preindex and color, which only drive row colouring.
        DataGridView2.Columns(7).Visible = False
        DataGridView2.Columns(8).Visible = False
        DataGridView2.Columns(9).Visible = False

        comentsql.Open()
        sql.Open()

        ' Matches the first seven visible widths to Form1's grid, which must have at least seven
        ' columns.
        DataGridView2.Columns(0).Width = Form1.DataGridView1.Columns(0).Width
        DataGridView2.Columns(1).Width = Form1.DataGridView1.Columns(1).Width
        DataGridView2.Columns(2).Width = Form1.DataGridView1.Columns(2).Width
        DataGridView2.Columns(3).Width = Form1.DataGridView1.Columns(3).Width
        DataGridView2.Columns(4).Width = Form1.DataGridView1.Columns(4).Width
        DataGridView2.Columns(5).Width = Form1.DataGridView1.Columns(5).Width
        DataGridView2.Columns(6).Width = Form1.DataGridView1.Columns(6).Width

        Dim rdr As SQLiteDataReader
        Try
            ' テーブル名の一覧を取得
            comecmd.CommandText = String.Format("select name from sqlite_master where type='table' order by name")

            rdr = comecmd.ExecuteReader() 'テーブル名の一覧を取得
            While rdr.Read()
                Me.DataGridView1.Rows.Add(rdr.GetString(0))
            End While
            rdr.Close()
        Catch ex As Exception
            Exit Sub
        End Try

        rdr.Close()


    End Sub

    ''' <summary>
    ''' Toggles between the list of logs and an opened log.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If DataGridView2.Visible = False Then
            Me.DataGridView1.SendToBack()
        Else
            DataGridView2.Visible = False


        End If
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        tbl2.Rows.Clear()
        Dim index As Integer
        ' index ends as the last selected row enumerated; with no selection it stays 0, so the
        ' first log opens.
        For Each dgr As DataGridViewRow In DataGridView1.SelectedRows
            index = dgr.Index

        Next
        If tbl2.Rows.Count <> 0 Then
            tbl2.Rows.Clear()

        End If
        If DataGridView2.Rows.Count <> 0 Then

            DataGridView2.Rows.Clear()
        End If
        DataGridView2.Visible = True
        Me.DataGridView1.SendToBack()


        Dim filename As String
        ' Doubling any single quote keeps the name inside one quoted literal; SQLite accepts a
        ' single-quoted name as the table name in FROM and DROP TABLE.
        filename = "'" & Replace(CStr(DataGridView1.Rows(index).Cells(0).Value), "'", "''") & "'"

        Me.Text = DataGridView1.Rows(index).Cells(0).Value
        ' While a load is running, a new double-click clears the grid, sets the title and stops
        ' that load, but starts nothing.
        If BackgroundWorker1.IsBusy = True Then
            BackgroundWorker1.CancelAsync()
            Exit Sub
        End If
        Me.Text = filename
        Me.BackgroundWorker1.RunWorkerAsync(filename)


    End Sub

    Public Delegate Sub dgto(ByVal no2 As Object, ByVal comment As Object, ByVal name2 As Object, _
                            ByVal data As Object, ByVal mail As Object, _
                            ByVal id As Object, ByVal pre2 As Object, ByVal pre As Object, ByVal color As Object, ByVal countup As Object)

    Private Sub dgto3( _
                                ByVal no2 As Object, ByVal comment As Object, ByVal name2 As Object, _
                      ByVal data As Object, ByVal mail As Object, _
                      ByVal id As Object, ByVal pre2 As Object, ByVal pre As Object, ByVal color As Object, ByVal countup As Object)
        ' The empty string fills vpost. Reading dgto3's parameters in DoWork's call order: TIME
        ' receives reader column 4, Command receives column 3, ID the raw name, Pre the Boolean,
        ' and preindex the raw text of column 5.
        tbl2.Rows.Add(no2, comment, name2, data, mail, id, pre2, "", pre, color)
        ' countup is the progress text built in DoWork.
        StatusBar1.Text = countup

    End Sub
    ''' <summary>
    ''' Returns the colour for an ID, or "" when no row matches or the query fails; with several
    ''' matches the last one read wins.
    ''' </summary>
    Private Function colorselect(ByVal kote As Object)
        colorselect = ""
        Dim rdr As SQLiteDataReader
        Try
            cmd.CommandText = "SELECT color FROM kote WHERE id = @id"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", kote)
            rdr = cmd.ExecuteReader()
            While rdr.Read()
                colorselect = rdr.GetString(0)
            End While
        Catch
            ' The reader is closed here too, or cmd could run no later lookup.
            rdr?.Close()
            Exit Function
        End Try
        rdr.Close()

    End Function

    ''' <summary>
    ''' Same lookup as colorselect but returns the kote column, used as the display name.
    ''' </summary>
    Private Function coteselect(ByVal kote As Object)
        coteselect = ""
        Dim rdr As SQLiteDataReader
        Try
            cmd.CommandText = "SELECT kote FROM kote WHERE id = @id"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", kote)
            rdr = cmd.ExecuteReader()
            While rdr.Read()
                coteselect = rdr.GetString(0)
            End While
        Catch ex As Exception
            rdr?.Close()
            Exit Function
        End Try
        rdr.Close()

    End Function

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView2_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView2.RowsAdded
        Dim setsu As String
        Dim preset As String


        Dim i As Integer = e.RowIndex

        ' Cell 8 is preindex; a value of 3 or 6 turns the message text orange-red, anything else
        ' black.
        If DataGridView2.Rows(i).Cells(8).Value = 3 Or DataGridView2.Rows(i).Cells(8).Value = 6 Then
            DataGridView2.Item(1, i).Style.ForeColor = ColorTranslator.FromOle(RGB(255, 66, 0))

        Else
            DataGridView2.Item(1, i).Style.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))

        End If


        ' Cell 9 holds "R,G,B". For "255,200,100": R is "255", G becomes "200,100" and is copied
        ' to setsu, then G is cut to "200".
        preset = DataGridView2.Rows(i).Cells(9).Value
        Dim R As String = Mid(preset, 1, InStr(1, preset, ",") - 1)
        '最初の","までを抜き出し
        Dim G As String = Mid(preset, InStr(1, preset, ",") + 1, Len(preset))
        setsu = G
        G = Mid(G, 1, InStr(1, G, ",") - 1)


        ' Removing "200," once from "200,100" leaves "100" as blue, so RGB gets 255, 200, 100.
        setsu = Replace(setsu, G & ",", "", 1)
        DataGridView2.Rows(i).DefaultCellStyle.BackColor = ColorTranslator.FromOle(RGB(R, G, setsu))

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim filename As String = CStr(e.Argument)
        Try

            ' The row count only feeds the progress text, so the last row can be marked complete.
            comecmd.CommandText = String.Format("select count(*) from " & filename)
            Dim ComeTotal As Integer = CInt(comecmd.ExecuteScalar())

            '選択したテーブルから全カラムを抽出  
            comecmd.CommandText = String.Format("select * from " & filename)

            ' Using closes the reader on every way out, so the next load can use comecmd.
            Using rdr As SQLiteDataReader = comecmd.ExecuteReader()
            Dim ComeController As Integer = 1
            While rdr.Read()

                ' Every column is read as text; no2 takes an implicit string-to-Integer conversion
                ' and throws on non-numeric text, which ends the load in the empty Catch.
                Dim no2 As Integer = rdr.GetString(0)
                Dim comment As String = rdr.GetString(1)
                Dim name2 As String = rdr.GetString(2)
                Dim data As String = rdr.GetString(3)
                Dim mail As String = rdr.GetString(4)
                Dim pre2 As String = rdr.GetString(5)
                Dim pre As Boolean
                ' The string is compared numerically: "0" gives False, any other number True.
                If pre2 = 0 Then
                    pre = False

                Else
                    pre = True

                End If

                Dim pre_name As String
                pre_name = coteselect(name2)
                Dim pre_color As String
                pre_color = colorselect(name2)
                ' Without a kote entry the row gets white and its own ID as name.
                If pre_color = "" Then
                    pre_color = "255,255,255"

                End If

                If pre_name = "" Then
                    pre_name = name2

                End If

                Dim counttext As String
                ' For a 3-row table the texts run "1/3読み込み", "2/3読み込み", "3/3読み込み完了".
                If ComeController = ComeTotal Then
                    counttext = ComeController & "/" & ComeTotal & "読み込み完了"
                Else
                    counttext = ComeController & "/" & ComeTotal & "読み込み"

                End If

                ' レスを追加して順番に表示
                If Me.Visible = False Or BackgroundWorker1.CancellationPending Then

                    ' Leaving here ends the load quietly once the form is hidden or a new
                    ' double-click cancelled it.
                    Exit Sub
                End If

                ' Invoke waits until the UI thread has added the row, so rows arrive in reader
                ' order.
                Me.Invoke(dgto2, _
                                                   no2, comment, pre_name, mail, data, name2, pre, pre2, pre_color, counttext)

                ComeController = ComeController + 1

            End While
            rdr.Close()
            End Using

            ' 読込終了
        Catch ex As Exception
        End Try


    End Sub

    Private Sub oldlogform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Stretches both grids down to the status bar and keeps Button1 just above it.
        DataGridView2.Height = StatusBar1.Location.Y - DataGridView2.Location.Y

        Me.Button1.Location = New System.Drawing.Point(Button1.Location.X, StatusBar1.Location.Y - Button1.Height)

        DataGridView1.Height = StatusBar1.Location.Y - DataGridView1.Location.Y


    End Sub

    ''' <summary>
    ''' Drops the log table selected in the list; right-clicking a row first selects it through
    ''' CellMouseDown.
    ''' </summary>
    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click
        Dim index As Integer
        For Each dgr As DataGridViewRow In DataGridView1.SelectedRows
            index = dgr.Index

        Next
        Dim filename As String
        filename = "'" & Replace(CStr(DataGridView1.Rows(index).Cells(0).Value), "'", "''") & "'"

        Try
            'テーブルを削除する
            comecmd.CommandText = String.Format("DROP TABLE " & filename)
            comecmd.ExecuteNonQuery()
            ' The list row is removed only after the drop succeeded; a failure shows the error and
            ' leaves the list unchanged.
            DataGridView1.Rows.RemoveAt(index)
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try


    End Sub

    Private Sub DataGridView1_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' Right-click replaces the selection with the clicked row, so the context menu acts on it.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            '選択中のセルの選択を解除
            Me.DataGridView1.ClearSelection()
            '選択中のセルの外で右クリックされた場合の例外を回避
            If e.RowIndex < 0 Then
                ' A negative row index means the header was clicked, which has no row to select.
                Exit Sub
            End If
            '右クリックされたセルを選択する
            Me.DataGridView1.Rows(e.RowIndex).Selected = True
        End If

    End Sub
End Class
