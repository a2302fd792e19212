' Stand-in for Youryella.Windows.Forms.AlertWindow, a pop-up notice library that no registry
' serves. A small working replacement: Show pops up a borderless window at the bottom right of
' the screen with Title and Message, hides it after Time milliseconds, and raises Click when
' the window is clicked.
Namespace Youryella.Windows.Forms
    Public Enum AlertIcons
        None
        Information
        Warning
        [Error]
    End Enum

    Public Class AlertWindow
        Inherits System.Windows.Forms.Form

        Private WithEvents hideTimer As New System.Windows.Forms.Timer()
        Private _title As String = ""
        Private _message As String = ""

        Public Property BackColor2 As Color = Color.White
        Public Property Time As Integer = 5000
        Public Property TitleFont As Font = New Font(FontFamily.GenericSansSerif, 11, FontStyle.Bold)
        Public Property TitleForeColor As Color = Color.Black
        Public Property ShowCloseButton As Boolean
        Public Shadows Property Icon As AlertIcons

        Public Sub New()
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            ShowInTaskbar = False
            TopMost = True
            StartPosition = FormStartPosition.Manual
            Size = New Size(330, 110)
        End Sub

        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                _title = value
                Invalidate()
            End Set
        End Property

        Public Property Message As String
            Get
                Return _message
            End Get
            Set(value As String)
                _message = value
                Invalidate()
            End Set
        End Property

        Public Shadows Sub Show()
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Location = New Point(area.Right - Width - 4, area.Bottom - Height - 4)
            MyBase.Show()
            Invalidate()
            hideTimer.Stop()
            hideTimer.Interval = Math.Max(1, Time)
            hideTimer.Start()
        End Sub

        Private Sub hideTimer_Tick(sender As Object, e As EventArgs) Handles hideTimer.Tick
            hideTimer.Stop()
            Hide()
        End Sub

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            Using b As New Drawing2D.LinearGradientBrush(ClientRectangle, BackColor, BackColor2, 90.0F)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
            If BackgroundImage IsNot Nothing Then e.Graphics.DrawImage(BackgroundImage, 4, 4, 48, 48)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim left As Integer = If(BackgroundImage Is Nothing, 8, 58)
            TextRenderer.DrawText(e.Graphics, Title, TitleFont, New Point(left, 6), TitleForeColor)
            TextRenderer.DrawText(e.Graphics, Message, Font, New Rectangle(left, 30, Width - left - 8, Height - 36), ForeColor, TextFormatFlags.WordBreak)
            If ShowCloseButton Then TextRenderer.DrawText(e.Graphics, "×", Font, New Point(Width - 18, 4), ForeColor)
        End Sub
    End Class
End Namespace
