''' <summary>
''' The commenters of the connected broadcast: one row an id, with its latest comment time.
''' </summary>
Public Class Form7
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As New System.Windows.Forms.DataGridView

    Public Sub New()
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.ReadOnly = True
        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.Columns.Add("ID", "ID")
        DataGridView1.Columns.Add("TIME", "TIME")
        Controls.Add(DataGridView1)
        Text = "アクティブユーザー"
    End Sub
End Class
