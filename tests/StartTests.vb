''' <summary>
''' Starts the program from empty files and checks that Form1 opens with 11 grid columns and that
''' the kote and kaesi tables exist in test.db. It then changes three settings and closes the
''' program, which saves config.sav. A second App started from that saved config must show the same
''' three values.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensForm1WithItsTablesAndKeepsItsSettings()
        Using app As New App()
            Assert.IsType(Of WindowsApplication1.Form1)(app.Form)
            Assert.Equal(11, app.Ui(Function() app.Form.DataGridView1.Columns.Count))
            Assert.Equal(2L, App.Query("test.db", "SELECT count(*) FROM sqlite_master WHERE type='table' AND name IN ('kote','kaesi')"))
            app.Ui(Sub()
                       app.Form.NumericUpDown1.Value = 250
                       app.Form.CheckBox16.Checked = True
                       app.Form.ComboBox1.Text = "Firefox"
                   End Sub)
        End Using
        Using app As New App(App.SavedConfig())
            Assert.Equal(250D, app.Ui(Function() app.Form.NumericUpDown1.Value))
            Assert.True(app.Ui(Function() app.Form.CheckBox16.Checked))
            Assert.Equal("Firefox", app.Ui(Function() app.Form.ComboBox1.Text))
        End Using
    End Sub
End Class
