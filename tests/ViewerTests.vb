Public Class ViewerTests
    <Fact>
    Public Sub ConnectShowsTheBroadcastAndItsComments()
        Using services As New Services(), app As New App()
            services.Broadcast.Command("/id 2001 こんにちは")
            app.Ui(Sub()
                       app.Form.TextBox1.Text = services.Broadcast.LiveId
                       app.Form.Button1.PerformClick()
                   End Sub)
            app.WaitFor(Function() app.Form.DataGridView1.RowCount = 1)
            app.Ui(Sub()
                       Dim g = app.Form.DataGridView1
                       Dim shot = Sub(n As String)
                                      Dim bmp As New Bitmap(800, 60)
                                      g.DrawToBitmap(bmp, New Rectangle(0, 0, 800, 60))
                                      bmp.Save("/tmp/grid" & n & ".png")
                                  End Sub
                       shot("a")
                       g.RowsDefaultCellStyle.Font = Nothing
                       shot("b")
                       g.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                       shot("c")
                       g.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                       shot("d")
                       g.DefaultCellStyle.Font = New Font("Sans", 10)
                       shot("e")
                       g.Columns(1).DefaultCellStyle.ForeColor = Color.Red
                       shot("f")
                       Console.WriteLine("DBG " & g.Columns(1).GetType().Name & " " & g.Columns(1).CellTemplate.GetType().Name & " " & g.Rows(0).Cells(1).GetType().Name & " " & g.Columns(1).DefaultCellStyle.Format & "|" & g.Rows(0).Cells(1).ValueType.ToString())
                   End Sub)
            Assert.Equal("こんにちは", app.Ui(Function() app.Form.DataGridView1.Rows(0).Cells(1).Value))
        End Using
    End Sub
End Class
