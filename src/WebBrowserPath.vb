' Finds browser executables and searches directory trees for a file. Each browser lookup reads one
' registry value and returns "" if the key is missing or the read throws. Some lookups take the
' default value of an App Paths key under LocalMachine. Others take a DefaultIcon default value
' under ClassesRoot, cut after ".exe", and one reads a named value under CurrentUser. searchFile
' walks the tree depth-first by moving the process working directory and then restores it. osc
' turns the OS platform and version numbers into a Japanese description.
Imports Microsoft.Win32
Imports System.IO

Public Class WebBrowserPath
    ''' <summary>
    ''' Environment.GetEnvironmentVariable returns Nothing when APPDATA is not set, so callers may
    ''' get Nothing here.
    ''' </summary>
    Protected Function getAppdataPath() As String
        Dim rv As String = Environment.GetEnvironmentVariable("APPDATA")
        Return rv
    End Function

    '第1引数：調査対象のパス、第2引数：調査対象のファイル名、第3引数：サブディレクトリ内を調査するか
    Protected Function searchFile(ByVal path As String, ByVal filename As String, ByVal IsSearchSubdir As Boolean) As String
        Dim rv As String = "" '関数への戻り値
        Dim originalDirPath As String = "" '元の作業ディレクトリパス
        ' The working directory is saved first because searchFile_ moves it at every level.
        ' Without restoring it, relative paths used elsewhere in the process would resolve against
        ' the last directory visited.
        originalDirPath = System.Environment.CurrentDirectory
        rv = searchFile_(path, filename, IsSearchSubdir)
        System.Environment.CurrentDirectory = originalDirPath '戻すべき作業ディレクトリへ復帰する
        Return rv
    End Function

    '実処理
    '第1引数：調査対象のパス、第2引数：ファイル名、第3引数：サブディレクトリ内を調査するか
    '戻り値：見つかったファイルのパス。無ければ、空文字を返す。
    Private Function searchFile_(ByVal path As String, ByVal filename As String, ByVal IsSearchSubdir As Boolean) As String
        Dim isSucceeded As Boolean = False
        Dim rv As String = "" '関数の戻り値
        Try
            ' If the path cannot be entered, isSucceeded stays False and the method returns ""
            ' without looking further.
            Directory.SetCurrentDirectory(path)
            isSucceeded = True 'Try内の動作が完了していれば、もう失敗はしない
        Catch
            '指定されたパスは存在しないので戻る
        End Try

        If (isSucceeded) Then 'パスへ移動できた場合のみ
            Dim dirinfo As DirectoryInfo = New DirectoryInfo(".")
            Dim ifo_d As DirectoryInfo

            ' Only child directories are checked for the file; a file lying directly in path
            ' itself is never found.
            For Each ifo_d In dirinfo.GetDirectories()
                ' Each child is checked for the file itself first, then its subtree if asked,
                ' before moving to the next child. The first hit ends the search. The child's full
                ' path is used, since a search below it moves the current directory.
                If File.Exists(ifo_d.FullName + "\" + filename) Then 'ファイルが見つかった時
                    ' The result joins path and the child name directly, so path needs a trailing
                    ' "\". With "C:\A\", child "B" and file "x.ini" this gives "C:\A\B\x.ini";
                    ' without the backslash it would give "C:\AB\x.ini".
                    rv = path + ifo_d.Name + "\" + filename 'フルパスを返す文字列へ代入
                    Exit For
                Else 'ファイルが見つかっていないならば
                    If IsSearchSubdir Then 'サブディレクトリを調査する
                        ' The child's full path, ending in "\", is passed, so the deeper level
                        ' enters it wherever the current directory is and returns a full path.
                        Dim subVal As String = searchFile_(ifo_d.FullName + "\", filename, IsSearchSubdir)
                        If subVal <> "" Then 'ファイルが見つかった時
                            rv = subVal 'フルパスを返す文字列へ代入
                            Exit For
                        End If

                    End If
                End If
            Next
        End If
        Return rv
    End Function

    Public Function Iepath() As String
        Try
            ' An empty value name reads the key's default value, where App Paths keeps the
            ' executable's full path.
            Dim REGPATH As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\IEXPLORE.EXE"
            Dim REGNAME As String = ""
            Dim reg As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey(REGPATH)
            ' OpenSubKey returns Nothing for a missing key, so GetValue then throws, and the Catch
            ' turns that into "".
            Return CType(reg.GetValue(REGNAME), String)
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is typed Object, holding either the registry
    ''' string or "".
    ''' </summary>
    Public Function FirefoxPATH()
        Try
            Dim REGPATH As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\firefox.EXE"
            Dim REGNAME As String = ""
            Dim reg As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey(REGPATH)
            Return CType(reg.GetValue(REGNAME), String)
        Catch
            Return ""
        End Try
    End Function

    Public Function SafariPATH()
        Try
            Dim REGPATH As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\safari.exe"
            Dim REGNAME As String = ""
            Dim reg As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey(REGPATH)
            Return CType(reg.GetValue(REGNAME), String)
        Catch
            Return ""
        End Try
    End Function

    Public Function ChromePATH()
        Try
            ' The default value of this DefaultIcon key is cut just after the first ".exe".
            Dim REGPATH As String = "ChromeHTML\DefaultIcon"
            Dim REGNAME As String = ""
            Dim reg As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(REGPATH)
            Dim path As String
            path = CType(reg.GetValue(REGNAME), String)
            ' For "C:\B\x.exe,0", InStr finds ".exe" at 7, and 7 + 3 = 10 keeps "C:\B\x.exe". If
            ' ".exe" is absent, InStr gives 0, so only the first three characters come back.
            Return Mid(path, 1, InStr(1, path, ".exe") + 3)
        Catch
            Return ""
        End Try
    End Function

    Public Function OperaPATH()
        Try
            Dim REGPATH As String = "Software\Opera Software"
            ' Unlike the DefaultIcon lookups, this named value is returned as stored, with no cut
            ' after ".exe".
            Dim REGNAME As String = "Last CommandLine v2"
            Dim reg As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey(REGPATH, False)
            Return CType(reg.GetValue(REGNAME), String)
        Catch
            Return ""
        End Try
    End Function

    Public Function LunaPATH()
        Try
            Dim REGPATH As String = "Lunascape6.HTM\DefaultIcon"
            Dim REGNAME As String = ""
            Dim reg As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(REGPATH)
            Dim path As String
            path = CType(reg.GetValue(REGNAME), String)
            ' Uses the same cut after the first ".exe" as ChromePATH; for example, "D:\L\y.exe,1"
            ' becomes "D:\L\y.exe".
            Return Mid(path, 1, InStr(1, path, ".exe") + 3)
        Catch
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Unknown minor or major numbers keep the family's generic text. NT 5.1 gives the XP text, 6.0
    ''' and 6.1 give the same string, and 6.2 or 10.0 stay at the generic "NT 以降" text.
    ''' </summary>
    Private Function osc() As String
        'OSバージョン情報の取得
        Dim os As OperatingSystem = Environment.OSVersion

        'OSのバージョンを調べる
        Select Case os.Platform
            Case PlatformID.Win32Windows
                'Windows 95 系
                Dim os_str As String = "OSは Windows 95 以降です。"
                ' For this family, only major 4 and above look at the minor number. Minors 0, 10
                ' and 90 are named; any other minor keeps the generic string.
                If os.Version.Major >= 4 Then
                    Select Case os.Version.Minor
                        Case 0
                            os_str = "OSは Windows 95 です。"
                        Case 10
                            os_str = "OSは Windows 98 です。"
                        Case 90
                            os_str = "OSは Windows Me です。"
                    End Select
                End If
                Return os_str
            Case PlatformID.Win32NT
                'Windows NT 系
                Dim os_str As String = "OSは Windows NT 以降です。"
                Select Case os.Version.Major
                    Case 3
                        Select Case os.Version.Minor
                            Case 0
                                os_str = "OSは Windows NT 3 です。"
                            Case 1
                                os_str = "OSは Windows NT 3.1 です。"
                            Case 5
                                os_str = "OSは Windows NT 3.5 です。"
                            Case 51
                                os_str = "OSは Windows NT 3.51 です。"
                        End Select

                    Case 4
                        If os.Version.Minor = 0 Then
                            os_str = "OSは Windows NT 4.0 です。"
                        End If
                    Case 5

                        Select Case os.Version.Minor
                            Case 0
                                os_str = "OSは Windows 2000 です。"
                            Case 1
                                os_str = "OSは Windows XP です。"
                            Case 2
                                os_str = "OSは Windows Server 2003 です。"
                        End Select

                    Case 6

                        Select Case os.Version.Minor
                            Case 0
                                os_str = "OSは Windows Vista7"
                            Case 1
                                os_str = "OSは Windows Vista7"

                        End Select
                End Select
                Return os_str
            Case PlatformID.Win32S
                Return "OSは Win32s です。"
            Case PlatformID.WinCE
                Return "OSは Windows CE です。"
            Case PlatformID.Unix
                Return "OSは Unix です。"
            Case PlatformID.Xbox
                Return "開発プラットフォームは Xbox 360 です。"
            Case PlatformID.MacOSX
                Return "OSは Macintosh です。"
            Case Else
                Return "（不明）"
        End Select
    End Function
End Class
