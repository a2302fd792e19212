' Stand-in for CookieGetterSharp, which reads a browser's saved cookies for the broadcast service
' (a sign-in service). A plain stand-in: whichever browser is asked for, it gives the session
' cookie named by the setting COOKIE_USER_SESSION (the environment variable, "name=value", or a
' bare value for the cookie user_session) for the service's domain, and none when it is unset.
Imports System.Net

Namespace CookieGetterSharp
    Public Enum BrowserType
        IE
        Firefox
        GoogleChrome
        Opera
        Safari
        Lunascape
    End Enum

    Public Class CookieGetter
        Public ReadOnly Property Browser As BrowserType

        Private Sub New(browser As BrowserType)
            Me.Browser = browser
        End Sub

        Public Shared Function CreateInstance(browser As BrowserType) As CookieGetter
            Return New CookieGetter(browser)
        End Function

        Public Function GetCookieCollection(url As Uri) As CookieCollection
            Dim found As New CookieCollection()
            Dim setting As String = Environment.GetEnvironmentVariable("COOKIE_USER_SESSION")
            If String.IsNullOrEmpty(setting) Then Return found
            Dim name As String = "user_session"
            Dim value As String = setting
            If setting.Contains("=") Then
                name = setting.Substring(0, setting.IndexOf("="c))
                value = setting.Substring(setting.IndexOf("="c) + 1)
            End If
            Dim host As String = url.Host
            Dim parts As String() = host.Split("."c)
            If parts.Length > 2 Then host = "." & String.Join(".", parts, parts.Length - 2, 2)
            found.Add(New Cookie(name, value, "/", host))
            Return found
        End Function
    End Class
End Namespace
