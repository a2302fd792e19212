' Talks to the live broadcast service's getplayerstatus and heartbeat XML APIs over HTTP, sending
' a cookie container with each request. It reads the broadcast status, message server details,
' viewer and comment counts and times from the replies. Results come back both as return values
' and as writes to the module's public fields, which other code shares. livest reads the module's
' LIVEID and cookies, so both must be set first, while getLiveInfo, liveapi and the heartbeat
' functions take the ID and cookies as arguments. Unix times from the APIs pass through unixtogmt,
' and ntp fetches the time from a public NTP server over UDP.
Option Explicit On
Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Text
Public Class Liveinfo
    '----------------------------------------------------------
    'クラス変数
    '----------------------------------------------------------
    ''' <summary>メッセージサーバーポート</summary>
    Public MessageServerPort As Integer
    ''' <summary>スレッドID</summary>
    Public ThreadId As Integer
    ''' <summary>メッセージサーバーアドレス</summary>
    Public MessageServerAddress As String

    '----------------------------------------------------------
    'クラス変数(定数)
    '----------------------------------------------------------
    Const LOGIN_PAGE_URL As String = "https://secure.nicovideo.jp/secure/login?site=niconico"
    Const LOGIN_POSTDATA_FORMAT As String = "mail={0}&password={1}"
    Const LOGIN_ERROR_SYMBOL As String = "<h1>ログインエラー</h1>"
    ''' <summary>
    ''' {0} is filled with the live ID, so an ID of lv123 gives a URL ending in ?v=lv123.
    ''' </summary>
    Const GETPLAYERSTATUS_FORMAT As String = "http://live.nicovideo.jp/api/getplayerstatus?v={0}"
    Const THREAD_MESSAGE_FORMAT As String = "<thread thread=""{0}"" res_from=""{1}"" version=""20061206"" /> "
    Const CHAT_DATA_SYMBOL As String = "<chat"
    Const BUFFER_SIZE As Integer = 8192
    'live情報を取得する関数
    Public Function livest()
        '放送の状態に応じてstatusを返す関数
        '放送中なら"ok"、放送終了なら"closed"、放送開始前なら"comingsoon"、エラーなら"fail"を返す

        '----------------------------------------------------------
        'コンテンツリクエスト
        '----------------------------------------------------------
        'PlayerStatusを取得するページにアクセス
        Dim playerStatusUrl As String = String.Format(GETPLAYERSTATUS_FORMAT, LIVEID)
        Dim playerStatusRequest As HttpWebRequest = CType(WebRequest.Create(playerStatusUrl), HttpWebRequest)
        ' cookies here is the module-level container, so the request carries whatever cookies
        ' other code has put there.
        playerStatusRequest.CookieContainer = cookies
        Try
            Using playerStatusResponse As HttpWebResponse = CType(playerStatusRequest.GetResponse(), HttpWebResponse), _
                  streamReader As New StreamReader(playerStatusResponse.GetResponseStream())
                Dim playerStatus As String = streamReader.ReadToEnd()
                'XMLの処理
                Dim xml As New XmlDocument()
                Dim rootNode As XmlNode
                xml.LoadXml(playerStatus)
                ' If the root element isn't getplayerstatus or has no status attribute, the next
                ' line throws, and the bare Catch turns that, like any network or parse error,
                ' into "fail".
                rootNode = xml.Item("getplayerstatus")
                '放送の状態をreturnで返す
                Return rootNode.Attributes("status").Value
            End Using
            '例外が発生した時は fail を返す
        Catch
            Return "fail"
        End Try
    End Function

    ''live情報を取得するメソッド
    ''' <summary>live情報を取得するメソッド</summary>
    ''' <param name="liveID">lv開始のライブID</param>
    ''' <param name="cookies">クッキー</param>
    ''' <returns>Liveinfo型、取得したライブ情報</returns>
    ''' <remarks>ライブ情報を取得します</remarks>
    Public Function getLiveInfo(ByVal liveID As String, ByVal cookies As CookieContainer) As Liveinfo
        'PlayerStatusを取得するページにアクセス
        '変数の定義
        Dim playerStatusUrl As String = String.Format(GETPLAYERSTATUS_FORMAT, liveID)
        Dim playerStatusRequest As HttpWebRequest = CType(WebRequest.Create(playerStatusUrl), HttpWebRequest)
        ' Unlike livest, this function uses its parameters rather than the module's LIVEID and
        ' cookies.
        playerStatusRequest.CookieContainer = cookies
        Try
            Using playerStatusResponse As HttpWebResponse = CType(playerStatusRequest.GetResponse(), HttpWebResponse), _
                  streamReader As New StreamReader(playerStatusResponse.GetResponseStream())
                Dim playerStatus As String = streamReader.ReadToEnd()
                'XMLの処理
                Dim xml As New XmlDocument()
                Dim rootNode As XmlNode
                xml.LoadXml(playerStatus)
                rootNode = xml.Item("getplayerstatus")
                'ステータスチェック
                If (rootNode.Attributes("status").Value = "ok") Then
                    'Thread、ポート番号、アドレスの取得
                    Dim info As New Liveinfo()
                    ' CInt on non-numeric text throws InvalidCastException, and a missing ms child
                    ' throws NullReferenceException; neither is caught below, so both reach the
                    ' caller.
                    info.ThreadId = CInt(rootNode("ms")("thread").InnerText)
                    info.MessageServerPort = CInt(rootNode("ms")("port").InnerText)
                    info.MessageServerAddress = rootNode("ms")("addr").InnerText
                    ' These three lines write module-level fields rather than the returned object,
                    ' so callers read the stream times from the module; base_Time is a Date while
                    ' start_time and open_time keep the text.
                    start_time = unixtogmt(rootNode("stream")("start_time").InnerText)
                    open_time = unixtogmt(rootNode("stream")("open_time").InnerText)
                    base_Time = unixtogmt(rootNode("stream")("base_time").InnerText)
                    Return info
                Else
                    ' A status other than ok gives Nothing, as do the two exceptions caught at the
                    ' end.
                    Return Nothing
                End If
            End Using
            'しながら、条件分岐のLivest = "fail"となったとき、
            'エラーとなるため、そのエラー発生を避けるため、catchを挿入
        Catch ex1 As WebException
        Catch ex2 As XmlException
        End Try
        ' Only WebException and XmlException end up here; other exceptions leave the function.
        Return Nothing


    End Function

    ''' <summary>
    ''' The argument is untyped and goes through CInt, so numeric text works and values beyond Int32
    ''' overflow. For example, "0" gives 1970-01-01 00:00:00, which ToLocalTime shifts to 09:00 on a
    ''' machine nine hours ahead of UTC.
    ''' </summary>
    Public Function unixtogmt(ByVal unixtime)
        Dim unix As Int32 = CInt(unixtime)
        Dim GMT As DateTime
        GMT = New DateTime(1970, 1, 1).AddSeconds(CDbl(unix)).ToLocalTime()
        ' Date and time are joined with a space, in the current culture's long formats, so that
        ' the text converts back to a Date in that culture.
        Dim local As Object = GMT.ToLongDateString & " " & GMT.ToLongTimeString
        Return local
    End Function
    ''' <summary>
    ''' Returns just the heartbeat status attribute, with no other fields read.
    ''' </summary>
    Public Function gethartbeat(ByVal lv As String, ByVal cookie As CookieContainer)
        'Heartbeatを取得するページにアクセス
        Dim heartbeatUrl As String = String.Format("http://watch.live.nicovideo.jp/api/heartbeat?" & "v=" & "" & lv & "")
        ' The request carries the caller's cookies, and with no Try here, network and XML errors
        ' reach the caller.
        Dim heartbeatRequest As HttpWebRequest = CType(WebRequest.Create(heartbeatUrl), HttpWebRequest)
        'cookieを設定
        heartbeatRequest.CookieContainer = cookie
        'レスポンス取得
        Using heartbeatResponse As HttpWebResponse = CType(heartbeatRequest.GetResponse(), HttpWebResponse), _
              streamReader As New StreamReader(heartbeatResponse.GetResponseStream())
            Dim heartbeat As String = streamReader.ReadToEnd()
            'XMLの処理
            Dim xml As New XmlDocument()
            Dim rootNode As XmlNode
            xml.LoadXml(heartbeat)
            ' Item returns Nothing when the root has another name, and the following line then
            ' throws NullReferenceException.
            rootNode = xml.Item("heartbeat")
            'statusを取得
            Return rootNode.Attributes("status").Value
        End Using
    End Function
#Region "gethartbeat2"
    'lv...avaibleの接続状態を普通に答えるので
    'もし空白やcertificateなどが ""となった時には、エラーが発生しないようにする
    Public Function gethartbeat2(ByVal lv As String, ByVal cookie As CookieContainer) As String
        ' The Try wraps the request as well as the parsing, so any failure at all gives an empty
        ' string.
        Try
            'Heartbeatを取得するページにアクセス
            Dim heartbeatUrl As String = String.Format("http://watch.live.nicovideo.jp/api/heartbeat?" & "v=" & "" & lv & "")
            Dim heartbeatRequest As HttpWebRequest = CType(WebRequest.Create(heartbeatUrl), HttpWebRequest)
            'cookieを設定
            heartbeatRequest.CookieContainer = cookie
            'レスポンス取得
            Using heartbeatResponse As HttpWebResponse = CType(heartbeatRequest.GetResponse(), HttpWebResponse), _
                  streamReader As New StreamReader(heartbeatResponse.GetResponseStream())
                Dim heartbeat As String = streamReader.ReadToEnd()
                'XMLの処理
                Dim xml As New XmlDocument()
                Dim rootNode As XmlNode
                xml.LoadXml(heartbeat)
                rootNode = xml.Item("heartbeat")
                '想定範囲内のXMLだった場合は参照可能な値を取得、それ以外な空白を返す
                If (rootNode.Attributes("status").Value = "ok") Then
                    '来場者数とコメント数の取得
                    Dim watchCount As String = rootNode("watchCount").InnerText
                    Dim commentCount As String = rootNode("commentCount").InnerText
                    ' nowtime, which ntp also writes, is overwritten with the server's time
                    ' attribute converted to local time.
                    nowtime = unixtogmt(rootNode.Attributes("time").Value)
                    ' With watchCount 120 and commentCount 45 the result is "来場者数120人 コメント数45".
                    Return "来場者数" & watchCount & "人" & " " & "コメント数" & commentCount
                Else
                    Return ""
                End If
            End Using
        Catch
            Return ""
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Repeats the player status request until the status is ok, then stores message server details
    ''' in this instance and user details in the module; it also stops, storing nothing, when the
    ''' reply mentions closed. Request and parse errors are not caught.
    ''' </summary>
    Sub liveapi(ByVal lv As String, ByVal cookies As CookieContainer)
        Dim content, threadIdText As String
        Dim liveNode As XmlNode
        While 1 = 1
#Region "リクエスト"
            Dim liveApiUrl As String = "http://live.nicovideo.jp/api/getplayerstatus?v=" + lv
            Dim liveApiRequest As HttpWebRequest = CType(WebRequest.Create(liveApiUrl), HttpWebRequest)
            liveApiRequest.CookieContainer = cookies

            Using liveApiResponse As HttpWebResponse = CType(liveApiRequest.GetResponse(), HttpWebResponse), _
                  streamReader As New StreamReader(liveApiResponse.GetResponseStream())
                content = streamReader.ReadToEnd()
            End Using

            ' InStr finds "closed" anywhere in the raw text, before any XML parsing, so a match
            ' inside another value also ends the loop.
            If InStr(1, content, "closed") >= 1 Then
                Exit While
            End If
#End Region
#Region "xml解析"
            Dim xml As New XmlDocument

            xml.LoadXml(content)
            liveNode = xml.Item("getplayerstatus")
            threadIdText = ""


            If liveNode.Attributes("status").Value = "ok" Then
                ' ThreadId, MessageServerPort and MessageServerAddress here are the instance
                ' fields, which hide the module fields of the same names, while is_premium and
                ' userid have no instance fields and go to the module.
                ThreadId = Integer.Parse(liveNode.Item("ms").Item("thread").InnerText)
                MessageServerPort = Integer.Parse(liveNode.Item("ms").Item("port").InnerText)
                MessageServerAddress = liveNode.Item("ms").Item("addr").InnerText
                is_premium = CInt(liveNode.Item("user").Item("is_premium").InnerText)
                userid = CLng(liveNode.Item("user").Item("user_id").InnerText)
                Exit While
            End If
#End Region
        End While
    End Sub
    Public Sub New()

    End Sub
End Class
Module Module1
    ''' <summary>
    ''' livest reads this container directly; other methods get it only when it is passed as an
    ''' argument.
    ''' </summary>
    Public cookies As New CookieContainer

#Region "新しいコメントを受け入れた時に文字数を計算するモジュール"
    ''' <summary>
    ''' Left2("abcdef", 3) gives "abc", and a length past the end, such as 10, returns the whole
    ''' string; a negative length makes Substring throw.
    ''' </summary>
    Function Left2(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Left2 = stTarget.Substring(0, iLength)
        Else
            Left2 = stTarget
        End If
    End Function
    ''' <summary>
    ''' Right2("abcdef", 2) gives "ef"; a length of 10 returns "abcdef" unchanged.
    ''' </summary>
    Public Function Right2(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Right2 = stTarget.Substring(stTarget.Length - iLength)
        Else
            Right2 = stTarget
        End If
    End Function
#End Region
    Public givenamename, givenameid As String
    Public givecolor2 As Color
    Public givecolorrgb As String
    Public Dh, Dw As Integer
#Region "ntp"
    ''' <summary>
    ''' Sends one 48-byte UDP packet to port 123 of the server, waits for the reply, and builds a
    ''' local Date from its seconds field, which it both returns and stores in nowtime. DNS and
    ''' socket errors, including a receive timeout, are not caught.
    ''' </summary>
    Function ntp()
        '変数宣言
        Dim addrServer As String = "time-nw.nist.gov"
        Dim iFromStructNTP(47) As Byte
        Dim iToStructNTP(50) As Byte
        Dim dtNow As Date
        Dim dcDate, dcHour, dcMinute, dcSecond As Decimal
        Dim dcSecondsAll As Decimal
        Dim stError As String
        'Windowsで動作するNTPサーバー
        ' time.windows.com
        'NIST Internet Time Servers 
        ' time-nw.nist.gov
        ' time-a.nist.gov
        ' time-a.timefreq.bldrdoc.gov
        ' time-b.timefreq.bldrdoc.gov    
        ' time-c.timefreq.bldrdoc.gov 
        '変数初期化
        stError = Nothing
        'パラメータ設定
        iFromStructNTP(0) = &HB       'time server パケットの１番目のbyteに10進数で11を設定
        Dim ipAddr As System.Net.IPAddress
        'DNS によるドメイン名のIPアドレス解決
        ipAddr = System.Net.Dns.GetHostEntry(addrServer).AddressList(0)
        '時間サーバーとの接続
        Dim epHost As New System.Net.IPEndPoint(ipAddr, 123)
        '受信用バッファー設定
        ' Using closes the socket when a call throws, and a reply that never comes ends the wait.
        Using skSend As New System.Net.Sockets.Socket( _
              System.Net.Sockets.AddressFamily.InterNetwork, _
              System.Net.Sockets.SocketType.Dgram, _
              System.Net.Sockets.ProtocolType.Udp)
        skSend.ReceiveTimeout = 5000
        skSend.Connect(epHost)
        '時間サーバーとの接続
        If skSend.Connected = False Then
            Return Now
        End If
        '送信
        skSend.Send(iFromStructNTP)
        '受信
        skSend.Receive(iToStructNTP)
        skSend.Close()
        End Using
        ' Bytes 40 to 43 are read most significant first into one seconds count; bytes 0, 0, 1, 0
        ' give 256.
        dcSecondsAll = CDec(iToStructNTP(40)) * &H1000000 + CDec(iToStructNTP(41)) * &H10000 + _
         CDec(iToStructNTP(42)) * &H100 + CDec(iToStructNTP(43))
        ' The count is split into days, hours, minutes and seconds by 86400, 3600 and 60; for
        ' 90061 that is 1 day, 1 hour, 1 minute and 1 second.
        dcDate = CType(dcSecondsAll, Long) \ &H15180
        dcSecondsAll = dcSecondsAll Mod &H15180
        dcHour = CType(dcSecondsAll, Long) \ &HE10
        dcSecondsAll = dcSecondsAll Mod &HE10
        dcMinute = CType(dcSecondsAll, Long) \ &H3C
        dcSecondsAll = dcSecondsAll Mod &H3C
        ' The string becomes a Date through the current culture's conversion, and the parts are
        ' then added to that starting day.
        dtNow = "1900/01/01"
        dtNow = DateAdd(DateInterval.Day, CType(dcDate, Double), dtNow)
        dtNow = DateAdd(DateInterval.Hour, CType(dcHour, Double), dtNow)
        dtNow = DateAdd(DateInterval.Minute, CType(dcMinute, Double), dtNow)
        dtNow = DateAdd(DateInterval.Second, CType(dcSecondsAll, Double), dtNow)
        ' dtNow has Unspecified kind, so ToLocalTime treats it as UTC and shifts it by the
        ' machine's offset.
        dtNow = dtNow.ToLocalTime
        nowtime = dtNow
        Return dtNow
    End Function
#End Region

#Region "バイト数計算"
    Public Function LenB(ByVal stTarget As String) As Integer
        ' Counts bytes in Shift_JIS, so "aあ" gives 3: one for the ASCII letter and two for the
        ' kana.
        LenB = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
#End Region

#Region "グローバル変数"
    Public wbbHeight, wbbWidth As Long

    Public sokutei As String

    Public start_time, open_time As String
    ''' <summary>
    ''' Written by ntp and by gethartbeat2, so it holds whichever ran last.
    ''' </summary>
    Public nowtime As Date
    Public base_Time As Date
    Public Bouyomiflag As Boolean
#End Region

#Region "放送ID"
    ''' <summary>
    ''' livest builds its request from this field, so it must hold an ID before livest is called.
    ''' </summary>
    Public LIVEID As String

#End Region

#Region "一般と+184"
    Public ippancmd, ippancome As String
    Public uneicmd, uneicome As String
    ''' <summary>
    ''' Declared String here, while Liveinfo's fields of the same names are Integer; code inside
    ''' Liveinfo reaches its own fields, not these.
    ''' </summary>
    Public ThreadId, MessageServerAddress As String
    Public MessageServerPort As Integer
    Public userid As Long
    Public is_premium As Integer
    Public raijyou As String
    Public token As String
    Public end_time As Date
    Public ippan184 As Boolean
#End Region

#Region "放送タイトル"
    Public default_community, title As String
    Public livestatus, harat As String

#End Region

End Module
