' Sends a typed comment to the live broadcast's presscast API as a form POST. Enter in the BSPCOME
' box triggers the send button handler, and Enter and Escape keystrokes are swallowed so they make
' no sound. It also maps the Windows version to a short label, holds a plain record class for one
' comment, and declares delegate signatures for passing comment and status data. A REGEXP SQLite
' scalar function lets queries match text with .NET regular expressions.
Imports System.Net
Imports System.IO
Imports System.Web
Imports System.Text.RegularExpressions
Imports System.Data.SQLite
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only name and come are URL-encoded, as UTF-8; color goes into the body as given. BSPToken
    ''' and Module1.LIVEID must already hold the token and broadcast id, and cookies must carry the
    ''' logged-in session. The reply is read to the end and then dropped, so this method reports
    ''' nothing back.
    ''' </summary>
    Private Sub backpasspost(ByVal color, ByVal name, ByVal come, ByVal cookies)

        Dim encode As System.Text.Encoding

        encode = System.Text.Encoding.GetEncoding("utf-8")

        Dim ds As String
        Dim ps As String

        '名前とコメをURLエンコードします。

        ps = HttpUtility.UrlEncode(come, encode)
        ds = HttpUtility.UrlEncode(name, encode)

        Dim encoding As System.Text.Encoding, postStr As String
        Dim postData() As Byte
        '文字エンコード方式

        encoding = System.Text.Encoding.GetEncoding("UTF-8")

        '送信データ

        postStr = "body=" & ps & "&color=" & color & "&name=" & ds & "&mode=xml" & "&token=" & BSPToken

        ' ASCII is enough here because URL encoding leaves only ASCII characters in ps and ds; a
        ' non-ASCII character in color or BSPToken would become '?'.
        postData = System.Text.Encoding.ASCII.GetBytes(postStr)

        'WebRequestオブジェクトの作成

        Dim request As HttpWebRequest = CType(WebRequest.Create(("http://live.nicovideo.jp/api/presscast?v=" & Module1.LIVEID)), HttpWebRequest)

        request.CookieContainer = cookies
        request.Method = "POST"

        request.ContentType = "application/x-www-form-urlencoded"

        ' ContentLength must be set before GetRequestStream and must equal the number of bytes
        ' written below.
        request.ContentLength = postData.Length

        request.CookieContainer = cookies

        'データをPOST送信するためのストリームを取得
        Dim reqStream As Stream = request.GetRequestStream()

        'ストリームにPOSTデータを書き込み
        reqStream.Write(postData, 0, postData.Length)

        ' Closing the request stream finishes the body before GetResponse sends the request.
        reqStream.Close()

        '送信

        Dim response As WebResponse = request.GetResponse()


        Dim resStream As Stream = response.GetResponseStream()

        Dim sr As StreamReader = New StreamReader(resStream, encoding)
        Dim msg As String = sr.ReadToEnd()
        sr.Close()
        response.Close()

    End Sub
    Private Sub BSPCOME_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles BSPCOME.KeyDown
        If BSPCOME.Text = "" Then

        Else
            ' It sends on Enter only when the box is not empty, by running the send
            ' button handler with no sender or arguments.
            If e.KeyValue = Keys.Enter Then
                Button21_Click(Nothing, Nothing)

            End If
        End If
    End Sub

    Private Sub BSPCOME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BSPCOME.KeyPress
        ' ChrW(27) is Escape; marking it and Cr handled stops the beep a single-line TextBox gives
        ' for them.
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then
            '改行音を鳴らさない

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns a label from the version numbers: 5.0 gives "2000", 5.1 "XP", 5.2 "2003", and both
    ''' 6.0 and 6.1 give "Vista7". An NT version such as 6.2 matches no minor case and returns the
    ''' Japanese NT sentence set first. Any other major version ends the application, and so does a
    ''' non-NT platform, after a message box.
    ''' </summary>
    Private Function osc() As String


        Dim WinVer As System.OperatingSystem
        WinVer = System.Environment.OSVersion
        Dim resVer As String = ""

        Select Case WinVer.Platform
            Case System.PlatformID.Win32NT
                resVer = "OSは Windows NT 以降です。"

                Select Case WinVer.Version.Major
                    Case 5
                        Select Case WinVer.Version.Minor
                            Case 0
                                resVer = "2000"
                            Case 1
                                resVer = "XP"
                            Case 2
                                resVer = "2003"
                        End Select
                    Case 6
                        Select Case WinVer.Version.Minor
                            Case 0
                                resVer = "Vista7"
                            Case 1
                                resVer = "Vista7"
                        End Select
                    Case Else
                        End

                End Select
            Case Else
                MsgBox("対象外のOSです")
                End
                resVer = ""

        End Select
        Return resVer
    End Function


    Class comentyou
        Public _no As Integer
        Public _comment As String
        Public _id As String
        Public _mail As String
        Public _vpost As [String]
        Public _prepre As Int32
    End Class

    Private Delegate Sub datagridviewsort()

    Private Delegate Sub comes(ByVal no2, ByVal comment, ByVal id, ByVal mail, ByVal data, ByVal prepre)

    Public Delegate Sub ativeview(ByVal cometime, ByVal ippanid)

    Public Delegate Sub autocone(ByVal message As String)
    Public Delegate Sub dougasyutoku2(ByVal Status, ByVal amesssage, ByVal url)
    Public Delegate Sub nusitime(ByVal lestsecond As Double, ByVal mina As Double)
    Public Delegate Sub nusiyoucom(ByVal msg, ByVal url)

    Public Delegate Sub scroll1()

    Public Delegate Sub cometest(ByVal res)
    Public Delegate Sub realtimetuti(ByVal count, ByVal come)
    Public Delegate Sub come(ByVal no, ByVal messyage, ByVal command, ByVal time, ByVal name, ByVal id, ByVal pre, ByVal prepre, ByVal vpost, ByVal color, ByVal onlyname)
    ''' <summary>
    ''' args(0) is the text, args(1) the pattern and args(2) a RegexOptions value, so every call
    ''' needs all three, as in REGEXP(col, 'abc', 1), where 1 means IgnoreCase. The result is a
    ''' Boolean match flag.
    ''' </summary>
    <SQLiteFunctionAttribute(Name:="REGEXP", Arguments:=3, FuncType:=FunctionType.Scalar)> _
    Public Class Regexp
        Inherits SQLiteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Return Regex.IsMatch(Convert.ToString(args(0)), Convert.ToString(args(1)), CType(args(2), RegexOptions))
        End Function
    End Class

End Class
