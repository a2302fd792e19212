' Stand-in for the Shockwave Flash ActiveX control (AxShockwaveFlashObjects), a renderer that
' needs COM and Windows. A plain stand-in: it keeps the movie it was asked to load and shows its
' address as text in place of the player.
Imports System.ComponentModel

Namespace AxShockwaveFlashObjects
    Public Class AxShockwaveFlash
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property Movie As String = ""

        Public Sub LoadMovie(layer As Integer, url As String)
            Movie = url
            Text = url
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(Color.Black)
            TextRenderer.DrawText(e.Graphics, Movie, Font, New Point(10, 80), Color.White)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
