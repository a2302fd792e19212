' Stand-in for the Windows Media Player ActiveX control (AxWMPLib), which needs COM and Windows.
' A plain stand-in: it keeps the URL, the volume and the play state that the program sets and
' reads, and says on standard output what it would play; it renders no sound.
Imports System.ComponentModel

Namespace AxWMPLib
    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Ctlcontrols As New WMPControls(Me)
        Public ReadOnly Property settings As New WMPSettings()
        Public Property OcxState As AxHost.State
        ''' <summary>"playing" after play, "stopped" after stop, "" before either.</summary>
        Public Property playState As String = ""

        Public Property URL As String = ""

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class WMPControls
        Private ReadOnly player As AxWindowsMediaPlayer
        Friend Sub New(player As AxWindowsMediaPlayer)
            Me.player = player
        End Sub
        Public Sub play()
            player.playState = "playing"
            Console.WriteLine("media player: play " & player.URL & " at volume " & player.settings.volume)
        End Sub
        Public Sub [stop]()
            player.playState = "stopped"
            Console.WriteLine("media player: stop")
        End Sub
    End Class

    Public Class WMPSettings
        Public Property volume As Integer = 50
    End Class
End Namespace
