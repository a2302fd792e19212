Imports System.Data.SQLite
Imports System.IO

Public Class StartTests
    <Fact>
    Public Sub StartOpensForm1WithItsTablesAndKeepsItsSettings()
        Using app As New App()
            Assert.IsType(Of WindowsApplication1.Form1)(app.Form)
            Assert.Equal(11, app.Ui(Function() app.Form.DataGridView1.Columns.Count))
            app.Ui(Sub()
                       app.Form.NumericUpDown1.Value = 250
                       app.Form.CheckBox16.Checked = True
                   End Sub)
        End Using
        Using db As New SQLiteConnection("Data Source=" & Path.Combine(App.Folder, "test.db"))
            db.Open()
            Dim cmd As SQLiteCommand = db.CreateCommand()
            cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE type='table' AND name IN ('kote','kaesi')"
            Assert.Equal(2L, CLng(cmd.ExecuteScalar()))
        End Using
        Assert.True(File.Exists(Path.Combine(App.Folder, "config.sav")))
        Using app As New App(keepConfig:=True)
            Assert.Equal(250D, app.Ui(Function() app.Form.NumericUpDown1.Value))
            Assert.True(app.Ui(Function() app.Form.CheckBox16.Checked))
        End Using
    End Sub
End Class
