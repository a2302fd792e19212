' A window that lists the entries of the SQLite table kote (id, name and an "R,G,B" colour string)
' in a grid and tints each row with its stored colour. The user can recolour, rename or delete the
' selected row from a context menu. Button2 removes every entry whose id is not numeric. The
' shared connection and command fields serve the helpers, and each helper opens and closes the
' connection around its own statement. After each write, the grid is rebuilt by calling
' Button1_Click.
Imports System.Data.SQLite
Public Class コテハン管理
    ''' <summary>
    ''' Shared by userdelete, KOTEINSERT, colorinsert, colorselect, coteselect and Button2_Click.
    ''' Button1_Click uses its own local connection instead.
    ''' </summary>
    Dim sql As New SQLiteConnection("Data Source=test.db")
    Dim cmd As SQLiteCommand = sql.CreateCommand
    Private Sub コテハン管理_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Restores Form1's always-on-top state when its CheckBox7 is ticked.
        If Form1.CheckBox7.Checked Then Form1.TopMost = True
    End Sub

    Private Sub コテハン管理_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the grid as soon as the form opens by reusing the reload handler.
        Button1_Click(Nothing, Nothing)
        Me.Icon = Form1.Icon
    End Sub

    ''' <summary>
    ''' Clears and reloads the grid from kote, then sets each row's background from the third
    ''' column.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim hairetu, r, g As String
        Dim c As Color
        Dim A As String
        DataGridView1.Rows.Clear()

        Dim sql As New SQLiteConnection("Data Source=test.db")
        Dim cmd As SQLiteCommand = sql.CreateCommand
        sql.Open()
        cmd.CommandText = String.Format("SELECT * FROM kote")
        Dim reader As SQLiteDataReader = cmd.ExecuteReader
        Try
            While reader.Read
                ' Column 0 (id) and column 1 (name) become the two grid cells; the colour is never
                ' shown as text.
                DataGridView1.Rows.Add(reader.GetString(0), reader.GetString(1))
                hairetu = reader.GetString(2)
                ' An empty colour string leaves the row with its default background.
                If hairetu = "" Then Continue While
                ' Splits "R,G,B" by hand. For "10,20,30": r = "10", g becomes "20,30" and then
                ' "20", and A becomes "30". RGB(10,20,30) gives an OLE colour that FromOle turns
                ' into a Color.
                r = Mid$(hairetu, 1, InStr(1, hairetu, ","c) - 1)
                g = Mid$(hairetu, InStr(1, hairetu, ","c) + 1, Len(hairetu))
                A = g
                g = Mid$(g, 1, InStr(1, g, ",") - 1)
                A = Replace(A, g & ",", "")
                c = ColorTranslator.FromOle(RGB(r, g, A))
                DataGridView1.Rows.Item(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = c
            End While
            reader.Close()
        Catch
            sql.Close()
        End Try
        sql.Close()
    End Sub

    ''' <summary>
    ''' Deletes every kote entry whose grid id is not numeric, then shows the reloaded list.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            sql.Open()
            ' The grid is refreshed first, so the loop walks the current table contents.
            Button1_Click(Nothing, Nothing)
            For i As Integer = 0 To DataGridView1.RowCount - 1
                Dim A As String = DataGridView1.Rows(i).Cells(0).Value
                If IsNumeric(A) = True Then Continue For
                cmd.CommandText = "DELETE FROM kote WHERE id = @id"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@id", A)
                cmd.ExecuteNonQuery()
            Next
            sql.Close()
        Catch
            sql.Close()
        End Try
        Button1_Click(Nothing, Nothing)
    End Sub

    Private Sub 色を変えるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 色を変えるToolStripMenuItem.Click
        Dim ss As String
        Dim row As Integer = -1
        Dim aft, bef As Drawing.Color
        With DataGridView1
            Dim a As DataGridViewRow
            ' If several rows are selected, the last one enumerated is the one used.
            For Each a In DataGridView1.SelectedRows
                row = a.Index
            Next
            ' -1 means no row is selected, so nothing is recoloured.
            If row = -1 Then Exit Sub
            ' An unassigned Color equals Color.Empty, which is the back colour of rows never
            ' tinted. Such rows are switched to White, so the dialog starts on white rather than
            ' an empty colour.
            Dim SHIRO As Color
            If DataGridView1.Rows(row).DefaultCellStyle.BackColor = SHIRO Then DataGridView1.Rows(row).DefaultCellStyle.BackColor = Color.White
            Dim Red As New ColorDialog

            Red.Reset()
            bef = DataGridView1.Rows(row).DefaultCellStyle.BackColor
            Red.Color = bef
            Red.FullOpen = True

            Dim d As DialogResult = Red.ShowDialog()

            If d = Windows.Forms.DialogResult.OK Then
                aft = Red.Color
                DataGridView1.Rows(row).DefaultCellStyle.BackColor = aft
                Dim id As String = .Rows(row).Cells(0).Value
                ' Stored in the same "R,G,B" form that Button1_Click parses back.
                ss = aft.R.ToString & "," & aft.G.ToString & "," & aft.B.ToString
                colorinsert(id, .Rows(row).Cells(1).Value, ss)
                ' Removing the current cell keeps the selection highlight from hiding the new
                ' background.
                DataGridView1.CurrentCell = Nothing
            Else
                ' On cancel the row keeps its old colour. A row that had no colour stays White
                ' because of the switch above.
                DataGridView1.Rows(row).DefaultCellStyle.BackColor = bef
            End If
        End With
    End Sub

    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click
        Dim row As Integer = -1
        With DataGridView1
            Dim a As DataGridViewRow
            For Each a In DataGridView1.SelectedRows
                row = a.Index
            Next
            If row = -1 Then Exit Sub
            Dim SHIRO As Color
            If DataGridView1.Rows(row).DefaultCellStyle.BackColor = SHIRO Then DataGridView1.Rows(row).DefaultCellStyle.BackColor = Color.White
            ' userdelete rebuilds the grid only when the delete succeeds.
            userdelete(DataGridView1.Rows(row).Cells(0).Value)
        End With
    End Sub
    ''' <summary>
    ''' Right-clicking a data row makes it the only selected row, so the menu items act on the row
    ''' under the mouse.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            'クリックされた場所の行が未選択の時は、その行を選択する 
            DataGridView1.ClearSelection()
            '列見出し、行見出しがクリックされた時は何もしない
            If e.RowIndex < 0 Then
            Else
                'クリックされた行を選択する
                DataGridView1.Rows(e.RowIndex).Selected = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes the entry with this id. On failure it closes the connection and returns without
    ''' reloading the grid.
    ''' </summary>
    Private Sub userdelete(ByVal id)
        Try
            sql.Open()
            cmd.CommandText = "DELETE FROM kote WHERE id = @id"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", id)
            cmd.ExecuteNonQuery()
        Catch
            sql.Close()
            Exit Sub
        End Try
        sql.Close()
        Button1_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Writes id, name and colour in one statement. INSERT OR REPLACE overwrites an existing row
    ''' when the id conflicts with a uniqueness constraint.
    ''' </summary>
    Private Sub KOTEINSERT(ByVal id, ByVal kote, ByVal color)
        sql.Open()
        cmd.CommandText = "INSERT OR REPLACE INTO kote (id,kote,color) VALUES (@id,@kote,@color)"
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@id", id)
        cmd.Parameters.AddWithValue("@kote", kote)
        cmd.Parameters.AddWithValue("@color", color)
        cmd.ExecuteNonQuery()
        sql.Close()
    End Sub
    Private Sub colorinsert(ByVal id, ByVal kote, ByVal color)
        sql.Open()
        cmd.CommandText = "INSERT OR REPLACE INTO kote (id,kote,color) VALUES (@id,@kote,@color)"
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@id", id)
        cmd.Parameters.AddWithValue("@kote", kote)
        cmd.Parameters.AddWithValue("@color", color)
        cmd.ExecuteNonQuery()
        sql.Close()
    End Sub
    ''' <summary>
    ''' Returns the colour string of the last matching row, or "" when none match or the query
    ''' fails.
    ''' </summary>
    Private Function colorselect(ByVal kote)
        Dim color = ""
        Dim reader As SQLiteDataReader
        Try
            sql.Open()
            cmd.CommandText = "SELECT color FROM kote WHERE id = @id"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", kote)
            reader = cmd.ExecuteReader
            While reader.Read
                color = reader.GetString(0)
            End While
        Catch
            sql.Close()
            Return color
        End Try
        reader.Close()
        sql.Close()
        Return color
    End Function
    ''' <summary>
    ''' Returns the name of the last matching row, or "" when none match; read errors are ignored.
    ''' </summary>
    Private Function coteselect(ByVal kote)
        Dim cote = ""
        sql.Open()
        cmd.CommandText = "SELECT kote FROM kote WHERE id = @id"
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@id", kote)
        Dim reader As SQLiteDataReader = cmd.ExecuteReader
        Try
            While reader.Read
                cote = reader.GetString(0)
            End While
        Catch
        End Try
        reader.Close()
        sql.Close()
        Return cote
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Close()

    End Sub

    Private Sub 名前を変えるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 名前を変えるToolStripMenuItem.Click
        Dim row As Integer = -1
        For Each a As DataGridViewRow In DataGridView1.SelectedRows
            row = a.Index
        Next
        ' -1 means no row is selected, so nothing is renamed.
        If row = -1 Then Exit Sub
        ' Form2 opens pre-filled with the current name, and its text box is read again after the
        ' dialog closes.
        Form2.TextBox1.Text = DataGridView1.Rows(row).Cells(1).Value
        Form2.TextBox1.TabIndex = 0
        Form2.TextBox1.Focus()
        Form2.ShowDialog()

        ' Typing "/delete/" deletes the selected row instead of renaming it.
        If Form2.TextBox1.Text = "/delete/" Then
            Form2.TextBox1.Text = ""
            削除ToolStripMenuItem_Click(Nothing, Nothing)
            Exit Sub
        End If

        Dim kote As String = Form2.TextBox1.Text
        Form2.TextBox1.Text = ""
        ' An empty name leaves both the grid and the table unchanged.
        If kote = "" Then Exit Sub
        DataGridView1.Rows.Item(row).Cells(1).Value = kote

        Dim id As String = DataGridView1.Rows(row).Cells(0).Value
        Dim S As String
        Dim z As Drawing.Color
        ' An untinted row is saved as "255,255,255" rather than the zero RGB values of
        ' Color.Empty.
        If DataGridView1.Rows(row).DefaultCellStyle.BackColor = z Then DataGridView1.Rows(row).DefaultCellStyle.BackColor = Color.White
        z = DataGridView1.Rows(row).DefaultCellStyle.BackColor
        S = z.R.ToString & "," & z.G.ToString & "," & z.B.ToString

        KOTEINSERT(DataGridView1.Rows(row).Cells(0).Value, kote, S)
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' The menu does not open on an empty grid, so its handlers always have rows to select
        ' from.
        If DataGridView1.RowCount <= 0 Then e.Cancel = True
    End Sub
End Class
