''' <summary>
''' Field-only record with no behavior; unset Strings stay Nothing and numbers stay 0.
''' </summary>
Public Class view
    Public no As Integer
    Public message As String
    Public command As String
    Public time As String
    Public name As String
    Public id As String
    Public pre As Integer
    Public vpost As Long
    Public kote As String


End Class
