' Sets the widths of the first two DataGridView1 columns to 60 and 499 when the form loads.
Option Explicit On
Option Strict On
Public Class NowcastUser

  
    Private Sub NowcastUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Columns(0).Width = 60
        DataGridView1.Columns(1).Width = 499
    End Sub
End Class
