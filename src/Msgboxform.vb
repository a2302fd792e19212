' Closes this form when its Button1 is clicked.
Option Explicit On
Option Strict On
Public Class Msgboxform
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
