' Turns a list or community reference into an RSS feed URL, downloads feeds over HTTP, and turns
' each feed item into an RssInfo. GetRssVideoInfo calls GetResponseText, which returns an empty
' string when any request step throws, so a failed download gives Nothing instead of an exception.
' Every request uses the shared cookie container named cookies.
Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

Class Utility
    Private Const MYLIST_URL As String = "http://www.nicovideo.jp/mylist/"
    Private Const COMMUNITY_URL As String = "http://ch.nicovideo.jp/video/"
    ''' <summary>
    ''' The prefix group is optional and the pattern has no end anchor, so "12345", "mylist/12345"
    ''' and "12345abc" all give id "12345", while text starting with letters, such as "co9", fails
    ''' here.
    ''' </summary>
    Private Shared _MyListFilter As New Regex("^(http://www.nicovideo.jp/mylist/|mylist/)?(?<id>\d+)")
    Private Shared _Communityilter As New Regex("(?<id>co\d+)")

    Public Shared Function GetResponseText(ByVal url As String, ByVal encoding As System.Text.Encoding) As String
        Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        req.CookieContainer = cookies
        Try
            Using res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
                Using sr As New StreamReader(res.GetResponseStream())
                    Return sr.ReadToEnd()
                End Using
            End Using
        Catch e As System.Exception
            Return ""
        End Try
    End Function

    Public Shared Function GetRssUrl(ByVal url As String) As String
        Try
            Dim m As Match = _MyListFilter.Match(url)
            If m.Success Then
                Return MYLIST_URL + m.Groups("id").Value + "?rss=2.0&sort=n&order=a"
            End If
            ' Tried only after the list pattern fails; it has no anchors, so "abc co77" gives id
            ' "co77" and a URL ending in "video/co77?rss=2.0&sort=n&order=a".
            m = _Communityilter.Match(url)
            If m.Success Then
                Return COMMUNITY_URL + m.Groups("id").Value + "?rss=2.0&sort=n&order=a"
            End If
        Catch
        End Try
        Return Nothing
    End Function

    Public Shared Function GetCommunityId(ByVal str As String) As String
        ' Only the "co" prefix is checked, so "co" alone or "cox" comes back unchanged.
        If str.StartsWith("co") = True Then
            Return str
        End If

        Return Nothing
    End Function

    Public Shared Function GetRssVideoInfo(ByVal url As String) As RssInfo()
        Dim xdoc As XmlDocument = Nothing
        Dim xml As String = GetResponseText(url, System.Text.Encoding.UTF8)
        ' GetResponseText gives "" on failure; <> "" is False for "" and for Nothing alike.
        If xml <> "" Then
            xdoc = New XmlDocument
            xdoc.XmlResolver = Nothing
            ' Malformed non-empty text makes LoadXml throw, and nothing in this method catches it.
            xdoc.LoadXml(xml)
            If Not (xdoc Is Nothing) Then
                Dim nodes As XmlNodeList = xdoc.SelectNodes("rss/channel/item")
                ' With no items, Count is 0, so the upper bound is -1 and an empty array is
                ' returned rather than Nothing.
                Dim infos(nodes.Count - 1) As RssInfo
                For i As Integer = 0 To nodes.Count - 1
                    infos(i) = New RssInfo(nodes(i))
                Next
                Return infos
            End If
        End If

        Return Nothing
    End Function

    Public Class RssInfo
        Public Link As String
        Public Id As String
        Public Title As String

        Public Sub New(ByVal node As XmlNode)
            If node Is Nothing Then
                Return
            End If

            Me.Link = node.SelectSingleNode("link").InnerText
            Me.Title = node.SelectSingleNode("title").InnerText
            ' Id is the link with the watch URL prefix removed, so ".../watch/sm9" gives "sm9"; a
            ' link without that prefix is kept whole.
            Me.Id = Replace(node.SelectSingleNode("link").InnerText, "http://www.nicovideo.jp/watch/", "")
        End Sub

        Public Overrides Function ToString() As String
            Return Id + ":" + Title
        End Function

    End Class

End Class
