Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Client of the speech program's local socket interface: one connection a message, in its
''' read-aloud command format (command 1, speed, tone, volume, voice, encoding 0 = UTF-8, length,
''' text).
''' </summary>
Public Class Bouyomi
    Public Host As String = "127.0.0.1"
    Public Port As Integer = 50001

    ''' <summary>Reads name and text aloud, name first when it is given.</summary>
    Public Sub Mozi(ByVal name As String, ByVal text As String)
        Dim message As Byte() = Encoding.UTF8.GetBytes(name & text)
        Using client As New TcpClient(Host, Port)
            Using writer As New BinaryWriter(client.GetStream())
                writer.Write(CShort(1))
                writer.Write(CShort(-1))
                writer.Write(CShort(-1))
                writer.Write(CShort(-1))
                writer.Write(CShort(0))
                writer.Write(CByte(0))
                writer.Write(message.Length)
                writer.Write(message)
            End Using
        End Using
    End Sub
End Class
